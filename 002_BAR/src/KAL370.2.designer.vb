Partial Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt werden.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anschreiben für eMail verwalten.", Infragistics.Win.ToolTipImage.Default, "eMail", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aufrufen der Verteilersteuerung", Infragistics.Win.ToolTipImage.Default, "Verteiler", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Bieterliste", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Textbaustein z.B. für Unterschriftszeilen oder dgl.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Textbaustein suchen/holen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es werden nur Positionen gedruckt, bei denen ein Mengenzuwachs vorhanden ist.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "OZ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "OZ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL370))
        Me.IBSuTextEditor1.iBSPruefStatus = Nothing
        Me.IBSuTextEditor1.iBSSMOD_ok = False
        Me.IBSuTextEditor1.Location = New System.Drawing.Point(661, 16)
        Me.IBSuTextEditor1.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSuTextEditor1.MaxLength = 255
        Me.IBSuTextEditor1.Name = "IBSuTextEditor1"
        Me.IBSuTextEditor1.Size = New System.Drawing.Size(309, 25)
        Me.IBSuTextEditor1.TabIndex = 456
        Me.IBSuTextEditor1.WordWrap = False
        '
        'IBSCheckBox6
        '
        Me.IBSCheckBox6.iBSMerkmal01 = Nothing
        Me.IBSCheckBox6.iBSMerkmal02 = Nothing
        Me.IBSCheckBox6.Location = New System.Drawing.Point(564, 16)
        Me.IBSCheckBox6.Name = "IBSCheckBox6"
        Me.IBSCheckBox6.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.IBSCheckBox6.Size = New System.Drawing.Size(96, 25)
        Me.IBSCheckBox6.TabIndex = 54
        Me.IBSCheckBox6.Text = "Bauakte"
        Me.IBSCheckBox6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo1.ToolTipText = "Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSCheckBox6, UltraToolTipInfo1)
        Me.IBSCheckBox6.UseVisualStyleBackColor = True
        '
        'CB_EP
        '
        Me.CB_EP.iBSMerkmal01 = Nothing
        Me.CB_EP.iBSMerkmal02 = Nothing
        Me.CB_EP.Location = New System.Drawing.Point(14, 95)
        Me.CB_EP.Name = "CB_EP"
        Me.CB_EP.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EP.Size = New System.Drawing.Size(160, 25)
        Me.CB_EP.TabIndex = 879
        Me.CB_EP.Text = "Ausgabe EP"
        Me.CB_EP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> <br/>" & _
            "Der EP der Position wird in dem Feld 'EP_Optional' zusätzlich dem Formulardesigne" & _
            "r zur Verfügung gestellt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EP, UltraToolTipInfo2)
        Me.CB_EP.UseVisualStyleBackColor = True
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(461, 15)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(64, 24)
        Me.RichTextBox1.TabIndex = 4
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.Visible = False
        '
        'CB_1OZ
        '
        Me.CB_1OZ.iBSMerkmal01 = Nothing
        Me.CB_1OZ.iBSMerkmal02 = Nothing
        Me.CB_1OZ.Location = New System.Drawing.Point(14, 20)
        Me.CB_1OZ.Name = "CB_1OZ"
        Me.CB_1OZ.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_1OZ.Size = New System.Drawing.Size(160, 25)
        Me.CB_1OZ.TabIndex = 25
        Me.CB_1OZ.Text = "Eine Position/Seite"
        Me.CB_1OZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo3.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> <br/>" & _
            "Nach jeder Position wird eine neue Seite begonnen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_1OZ, UltraToolTipInfo3)
        Me.CB_1OZ.UseVisualStyleBackColor = True
        '
        'CB_UNZ
        '
        Me.CB_UNZ.iBSMerkmal01 = Nothing
        Me.CB_UNZ.iBSMerkmal02 = Nothing
        Me.CB_UNZ.Location = New System.Drawing.Point(14, 70)
        Me.CB_UNZ.Name = "CB_UNZ"
        Me.CB_UNZ.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_UNZ.Size = New System.Drawing.Size(160, 25)
        Me.CB_UNZ.TabIndex = 872
        Me.CB_UNZ.Text = "Unterschriftenzeile"
        Me.CB_UNZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo4.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo10.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_UNZ, UltraToolTipInfo4)
        Me.CB_UNZ.UseVisualStyleBackColor = True
        '
        'CB_1BL
        '
        Me.CB_1BL.iBSMerkmal01 = Nothing
        Me.CB_1BL.iBSMerkmal02 = Nothing
        Me.CB_1BL.Location = New System.Drawing.Point(14, 45)
        Me.CB_1BL.Name = "CB_1BL"
        Me.CB_1BL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_1BL.Size = New System.Drawing.Size(160, 25)
        Me.CB_1BL.TabIndex = 875
        Me.CB_1BL.Text = "Ein Blatt/Seite"
        Me.CB_1BL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo5.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> <br/>" & _
            "Seitenwechsel nach (REB!) Aufmassblatt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_1BL, UltraToolTipInfo5)
        Me.CB_1BL.UseVisualStyleBackColor = True
        '
        'IND_VON
        '
        Me.IND_VON.AutoSize = False
        Me.IND_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IND_VON.iBSAutoSelect = False
        Me.IND_VON.iBSFNr = 0
        Me.IND_VON.iBSMerkmal01 = Nothing
        Me.IND_VON.iBSMerkmal02 = Nothing
        Me.IND_VON.iBSPruefStatus = Nothing
        Me.IND_VON.iBSSMOD_ok = False
        Me.IND_VON.Location = New System.Drawing.Point(441, 58)
        Me.IND_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.IND_VON.MaxLength = 3
        Me.IND_VON.Name = "IND_VON"
        Me.IND_VON.Size = New System.Drawing.Size(40, 25)
        Me.IND_VON.TabIndex = 6
        '
        'IND_BIS
        '
        Me.IND_BIS.AutoSize = False
        Me.IND_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IND_BIS.iBSAutoSelect = False
        Me.IND_BIS.iBSFNr = 0
        Me.IND_BIS.iBSMerkmal01 = Nothing
        Me.IND_BIS.iBSMerkmal02 = Nothing
        Me.IND_BIS.iBSPruefStatus = Nothing
        Me.IND_BIS.iBSSMOD_ok = False
        Me.IND_BIS.Location = New System.Drawing.Point(441, 83)
        Me.IND_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.IND_BIS.MaxLength = 3
        Me.IND_BIS.Name = "IND_BIS"
        Me.IND_BIS.Size = New System.Drawing.Size(40, 25)
        Me.IND_BIS.TabIndex = 13
        '
        'LIUEB
        '
        Me.LIUEB.AutoSize = False
        Me.LIUEB.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LIUEB.iBSAutoSelect = False
        Me.LIUEB.iBSFNr = 0
        Me.LIUEB.iBSMerkmal01 = Nothing
        Me.LIUEB.iBSMerkmal02 = Nothing
        Me.LIUEB.iBSPruefStatus = Nothing
        Me.LIUEB.iBSSMOD_ok = False
        Me.LIUEB.Location = New System.Drawing.Point(141, 284)
        Me.LIUEB.Margin = New System.Windows.Forms.Padding(4)
        Me.LIUEB.MaxLength = 255
        Me.LIUEB.Name = "LIUEB"
        Me.LIUEB.Size = New System.Drawing.Size(406, 25)
        Me.LIUEB.TabIndex = 30
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(4, 284)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(110, 25)
        Me.IBSLabel2.TabIndex = 876
        Me.IBSLabel2.Text = "Listüberschrift"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_ERG
        '
        Me.CB_ERG.iBSMerkmal01 = Nothing
        Me.CB_ERG.iBSMerkmal02 = Nothing
        Me.CB_ERG.Location = New System.Drawing.Point(357, 224)
        Me.CB_ERG.Name = "CB_ERG"
        Me.CB_ERG.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ERG.Size = New System.Drawing.Size(190, 25)
        Me.CB_ERG.TabIndex = 874
        Me.CB_ERG.Text = "Ergebnisse ausgeben"
        Me.CB_ERG.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo6.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo12.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ERG, UltraToolTipInfo6)
        Me.CB_ERG.UseVisualStyleBackColor = True
        '
        'LB_LEADR
        '
        Me.LB_LEADR.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_LEADR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LB_LEADR.iBSMerkmal01 = Nothing
        Me.LB_LEADR.iBSMerkmal02 = Nothing
        Me.LB_LEADR.Location = New System.Drawing.Point(357, 135)
        Me.LB_LEADR.Name = "LB_LEADR"
        Me.LB_LEADR.Size = New System.Drawing.Size(186, 14)
        Me.LB_LEADR.TabIndex = 873
        Me.LB_LEADR.Text = "Letzte gedruckte Adresse: 4711A0"
        Me.LB_LEADR.Visible = False
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(572, 284)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(98, 25)
        Me.IBSLabel12.TabIndex = 871
        Me.IBSLabel12.Text = "Kostenträger"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_Drucker
        '
        Me.LB_Drucker.iBSMerkmal01 = Nothing
        Me.LB_Drucker.iBSMerkmal02 = Nothing
        Me.LB_Drucker.Location = New System.Drawing.Point(572, 656)
        Me.LB_Drucker.Name = "LB_Drucker"
        Me.LB_Drucker.Size = New System.Drawing.Size(150, 25)
        Me.LB_Drucker.TabIndex = 869
        Me.LB_Drucker.Text = "Drucker"
        Me.LB_Drucker.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DD_DRU
        '
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(572, 684)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(402, 24)
        Me.DD_DRU.TabIndex = 868
        UltraToolTipInfo7.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt we" & _
            "rden."
        UltraToolTipInfo7.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo7)
        '
        'B_EM
        '
        Me.B_EM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_EM.Image = My.Resources.Resources.docs_16
        Me.B_EM.Location = New System.Drawing.Point(514, 541)
        Me.B_EM.Name = "B_EM"
        Me.B_EM.Size = New System.Drawing.Size(26, 25)
        Me.B_EM.TabIndex = 867
        UltraToolTipInfo8.ToolTipText = "Anschreiben für eMail verwalten."
        UltraToolTipInfo8.ToolTipTitle = "eMail"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EM, UltraToolTipInfo8)
        Me.B_EM.UseVisualStyleBackColor = True
        Me.B_EM.Visible = False
        '
        'B_VT
        '
        Me.B_VT.Location = New System.Drawing.Point(3, 541)
        Me.B_VT.Name = "B_VT"
        Me.B_VT.Size = New System.Drawing.Size(230, 25)
        Me.B_VT.TabIndex = 866
        Me.B_VT.TabStop = False
        Me.B_VT.Text = "Verteiler"
        UltraToolTipInfo9.ToolTipText = "Aufrufen der Verteilersteuerung"
        UltraToolTipInfo9.ToolTipTitle = "Verteiler"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_VT, UltraToolTipInfo9)
        Me.B_VT.UseVisualStyleBackColor = True
        '
        'BAUHERR
        '
        Me.BAUHERR.AcceptsReturn = True
        Me.BAUHERR.AutoSize = False
        Me.BAUHERR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAUHERR.iBSAutoSelect = False
        Me.BAUHERR.iBSFNr = 0
        Me.BAUHERR.iBSMerkmal01 = Nothing
        Me.BAUHERR.iBSMerkmal02 = Nothing
        Me.BAUHERR.iBSPruefStatus = Nothing
        Me.BAUHERR.iBSSMOD_ok = False
        Me.BAUHERR.Location = New System.Drawing.Point(777, 175)
        Me.BAUHERR.Margin = New System.Windows.Forms.Padding(4)
        Me.BAUHERR.Multiline = True
        Me.BAUHERR.Name = "BAUHERR"
        Me.BAUHERR.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.BAUHERR.Size = New System.Drawing.Size(110, 80)
        Me.BAUHERR.TabIndex = 858
        Me.BAUHERR.Visible = False
        '
        'B_TB_LOE
        '
        Me.B_TB_LOE.Image = My.Resources.Resources.del_16
        Me.B_TB_LOE.Location = New System.Drawing.Point(108, 480)
        Me.B_TB_LOE.Margin = New System.Windows.Forms.Padding(4)
        Me.B_TB_LOE.Name = "B_TB_LOE"
        Me.B_TB_LOE.Size = New System.Drawing.Size(27, 25)
        Me.B_TB_LOE.TabIndex = 857
        Me.B_TB_LOE.TabStop = False
        UltraToolTipInfo16.ToolTipTitle = "Bieterliste"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_TB_LOE, UltraToolTipInfo16)
        Me.B_TB_LOE.UseVisualStyleBackColor = True
        '
        'TXANZ
        '
        Me.TXANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance78.BackColor = System.Drawing.SystemColors.Window
        Appearance78.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.TXANZ.DisplayLayout.Appearance = Appearance78
        Me.TXANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.TXANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance79.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance79.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance79.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance79.BorderColor = System.Drawing.SystemColors.Window
        Me.TXANZ.DisplayLayout.GroupByBox.Appearance = Appearance79
        Appearance80.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TXANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance80
        Me.TXANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance81.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance81.BackColor2 = System.Drawing.SystemColors.Control
        Appearance81.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance81.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TXANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance81
        Me.TXANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.TXANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance82.BackColor = System.Drawing.SystemColors.Window
        Appearance82.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TXANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance82
        Appearance83.BackColor = System.Drawing.SystemColors.Highlight
        Appearance83.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.TXANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance83
        Me.TXANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.TXANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance84.BackColor = System.Drawing.SystemColors.Window
        Me.TXANZ.DisplayLayout.Override.CardAreaAppearance = Appearance84
        Appearance85.BorderColor = System.Drawing.Color.Silver
        Appearance85.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.TXANZ.DisplayLayout.Override.CellAppearance = Appearance85
        Me.TXANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.TXANZ.DisplayLayout.Override.CellPadding = 0
        Appearance86.BackColor = System.Drawing.SystemColors.Control
        Appearance86.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance86.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance86.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance86.BorderColor = System.Drawing.SystemColors.Window
        Me.TXANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance86
        Appearance87.TextHAlignAsString = "Left"
        Me.TXANZ.DisplayLayout.Override.HeaderAppearance = Appearance87
        Me.TXANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.TXANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance88.BackColor = System.Drawing.SystemColors.Window
        Appearance88.BorderColor = System.Drawing.Color.Silver
        Me.TXANZ.DisplayLayout.Override.RowAppearance = Appearance88
        Me.TXANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance89.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TXANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance89
        Me.TXANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.TXANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.TXANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.TXANZ.iBSHilfe_Einsprung = Nothing
        Me.TXANZ.iBSMerkmal01 = Nothing
        Me.TXANZ.iBSMerkmal02 = Nothing
        Me.TXANZ.Location = New System.Drawing.Point(572, 331)
        Me.TXANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.TXANZ.Name = "TXANZ"
        Me.TXANZ.Size = New System.Drawing.Size(208, 144)
        Me.TXANZ.TabIndex = 856
        Me.TXANZ.Text = "IBSuGrid1"
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(3, 455)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(99, 25)
        Me.IBSLabel5.TabIndex = 855
        Me.IBSLabel5.Text = "Textbaustein"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_TB
        '
        Me.H_TB.Location = New System.Drawing.Point(141, 455)
        Me.H_TB.Name = "H_TB"
        Me.H_TB.Size = New System.Drawing.Size(406, 75)
        Me.H_TB.TabIndex = 33
        Me.H_TB.TabStop = False
        Me.H_TB.Text = ""
        UltraToolTipInfo10.ToolTipText = "Textbaustein z.B. für Unterschriftszeilen oder dgl."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_TB, UltraToolTipInfo10)
        '
        'B_TB
        '
        Me.B_TB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_TB.Image = My.Resources.Resources.forwd_16
        Me.B_TB.Location = New System.Drawing.Point(108, 455)
        Me.B_TB.Name = "B_TB"
        Me.B_TB.Size = New System.Drawing.Size(27, 25)
        Me.B_TB.TabIndex = 854
        Me.B_TB.TabStop = False
        UltraToolTipInfo11.ToolTipText = "Textbaustein suchen/holen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_TB, UltraToolTipInfo11)
        Me.B_TB.UseVisualStyleBackColor = True
        '
        'DRANZ_PANEL
        '
        Me.DRANZ_PANEL.Controls.Add(Me.DRANZ)
        Me.DRANZ_PANEL.Location = New System.Drawing.Point(623, 158)
        Me.DRANZ_PANEL.Name = "DRANZ_PANEL"
        Me.DRANZ_PANEL.Size = New System.Drawing.Size(89, 91)
        Me.DRANZ_PANEL.TabIndex = 851
        Me.DRANZ_PANEL.Visible = False
        '
        'DRANZ
        '
        Appearance90.BackColor = System.Drawing.SystemColors.Window
        Appearance90.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance90
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance91.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance91.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance91.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance91.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance91
        Appearance92.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance92
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance93.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance93.BackColor2 = System.Drawing.SystemColors.Control
        Appearance93.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance93.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance93
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance94.BackColor = System.Drawing.SystemColors.Window
        Appearance94.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance94
        Appearance95.BackColor = System.Drawing.SystemColors.Highlight
        Appearance95.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance95
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance96.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance96
        Appearance97.BorderColor = System.Drawing.Color.Silver
        Appearance97.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance97
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance98.BackColor = System.Drawing.SystemColors.Control
        Appearance98.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance98.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance98.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance98.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance98
        Appearance99.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance99
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance100.BackColor = System.Drawing.SystemColors.Window
        Appearance100.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance100
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance101.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance101
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(0, 0)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(89, 91)
        Me.DRANZ.TabIndex = 308
        Me.DRANZ.Visible = False
        '
        'LB_KOM3
        '
        Me.LB_KOM3.iBSMerkmal01 = Nothing
        Me.LB_KOM3.iBSMerkmal02 = Nothing
        Me.LB_KOM3.Location = New System.Drawing.Point(3, 405)
        Me.LB_KOM3.Name = "LB_KOM3"
        Me.LB_KOM3.Size = New System.Drawing.Size(110, 25)
        Me.LB_KOM3.TabIndex = 502
        Me.LB_KOM3.Text = "Kommentar 3"
        Me.LB_KOM3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_KOM2
        '
        Me.LB_KOM2.iBSMerkmal01 = Nothing
        Me.LB_KOM2.iBSMerkmal02 = Nothing
        Me.LB_KOM2.Location = New System.Drawing.Point(3, 380)
        Me.LB_KOM2.Name = "LB_KOM2"
        Me.LB_KOM2.Size = New System.Drawing.Size(110, 25)
        Me.LB_KOM2.TabIndex = 500
        Me.LB_KOM2.Text = "Kommentar 2"
        Me.LB_KOM2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_KOM1
        '
        Me.LB_KOM1.iBSMerkmal01 = Nothing
        Me.LB_KOM1.iBSMerkmal02 = Nothing
        Me.LB_KOM1.Location = New System.Drawing.Point(3, 355)
        Me.LB_KOM1.Name = "LB_KOM1"
        Me.LB_KOM1.Size = New System.Drawing.Size(110, 25)
        Me.LB_KOM1.TabIndex = 498
        Me.LB_KOM1.Text = "Kommentar 1"
        Me.LB_KOM1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSuGroupBox7
        '
        Me.IBSuGroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox7.Controls.Add(Me.IBSuGroupBox8)
        Me.IBSuGroupBox7.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox7.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox7.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox7.Location = New System.Drawing.Point(7, 448)
        Me.IBSuGroupBox7.Name = "IBSuGroupBox7"
        Me.IBSuGroupBox7.Size = New System.Drawing.Size(551, 2)
        Me.IBSuGroupBox7.TabIndex = 496
        '
        'IBSuGroupBox8
        '
        Me.IBSuGroupBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox8.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox8.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox8.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox8.Location = New System.Drawing.Point(0, 45)
        Me.IBSuGroupBox8.Name = "IBSuGroupBox8"
        Me.IBSuGroupBox8.Size = New System.Drawing.Size(551, 2)
        Me.IBSuGroupBox8.TabIndex = 373
        '
        'CB_EINBLA
        '
        Me.CB_EINBLA.iBSMerkmal01 = Nothing
        Me.CB_EINBLA.iBSMerkmal02 = Nothing
        Me.CB_EINBLA.Location = New System.Drawing.Point(357, 194)
        Me.CB_EINBLA.Name = "CB_EINBLA"
        Me.CB_EINBLA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EINBLA.Size = New System.Drawing.Size(190, 25)
        Me.CB_EINBLA.TabIndex = 26
        Me.CB_EINBLA.Text = "Einzelblattausdruck"
        Me.CB_EINBLA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo12.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> <br/>" & _
            "Die Aufmaßblätter werden einzeln gedruckt (Eventuell wird eine vorhandene Grafik " & _
            "gedruckt)."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EINBLA, UltraToolTipInfo12)
        Me.CB_EINBLA.UseVisualStyleBackColor = True
        '
        'FILTER
        '
        Me.FILTER.AutoSize = False
        Me.FILTER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FILTER.iBSAutoSelect = False
        Me.FILTER.iBSFNr = 0
        Me.FILTER.iBSMerkmal01 = Nothing
        Me.FILTER.iBSMerkmal02 = Nothing
        Me.FILTER.iBSPruefStatus = Nothing
        Me.FILTER.iBSSMOD_ok = False
        Me.FILTER.Location = New System.Drawing.Point(411, 155)
        Me.FILTER.Margin = New System.Windows.Forms.Padding(4)
        Me.FILTER.MaxLength = 80
        Me.FILTER.Name = "FILTER"
        Me.FILTER.Size = New System.Drawing.Size(136, 25)
        Me.FILTER.TabIndex = 22
        UltraToolTipInfo13.ToolTipTextFormatted = "Es werden nur Aufmaßblätter gedruckt, in denen im Aufmassblattkopf, 1.Zeile, diese" & _
            "s Textmuster vorkommt!"
        Me.UTOOLTIP.SetUltraToolTip(Me.FILTER, UltraToolTipInfo13)
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(357, 155)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(46, 25)
        Me.IBSLabel4.TabIndex = 492
        Me.IBSLabel4.Text = "Filter"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_ZUWACHS
        '
        Me.CB_ZUWACHS.iBSMerkmal01 = Nothing
        Me.CB_ZUWACHS.iBSMerkmal02 = Nothing
        Me.CB_ZUWACHS.Location = New System.Drawing.Point(324, 574)
        Me.CB_ZUWACHS.Name = "CB_ZUWACHS"
        Me.CB_ZUWACHS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ZUWACHS.Size = New System.Drawing.Size(190, 25)
        Me.CB_ZUWACHS.TabIndex = 29
        Me.CB_ZUWACHS.Text = "Nur Zuwachsmengen"
        Me.CB_ZUWACHS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo14.ToolTipText = "Aktiviert: Es werden nur Positionen gedruckt, bei denen ein Mengenzuwachs vorhan" & _
            "den ist."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ZUWACHS, UltraToolTipInfo14)
        Me.CB_ZUWACHS.UseVisualStyleBackColor = True
        Me.CB_ZUWACHS.Visible = False
        '
        'IBSuGroupBox5
        '
        Me.IBSuGroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox5.Controls.Add(Me.IBSuGroupBox6)
        Me.IBSuGroupBox5.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox5.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox5.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox5.Location = New System.Drawing.Point(7, 185)
        Me.IBSuGroupBox5.Name = "IBSuGroupBox5"
        Me.IBSuGroupBox5.Size = New System.Drawing.Size(551, 2)
        Me.IBSuGroupBox5.TabIndex = 490
        '
        'IBSuGroupBox6
        '
        Me.IBSuGroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox6.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox6.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox6.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox6.Location = New System.Drawing.Point(0, 45)
        Me.IBSuGroupBox6.Name = "IBSuGroupBox6"
        Me.IBSuGroupBox6.Size = New System.Drawing.Size(551, 2)
        Me.IBSuGroupBox6.TabIndex = 373
        '
        'CB_VORTRAG
        '
        Me.CB_VORTRAG.iBSMerkmal01 = Nothing
        Me.CB_VORTRAG.iBSMerkmal02 = Nothing
        Me.CB_VORTRAG.Location = New System.Drawing.Point(4, 194)
        Me.CB_VORTRAG.Name = "CB_VORTRAG"
        Me.CB_VORTRAG.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_VORTRAG.Size = New System.Drawing.Size(156, 25)
        Me.CB_VORTRAG.TabIndex = 23
        Me.CB_VORTRAG.Text = "Mengenvortrag"
        Me.CB_VORTRAG.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo17.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> <br/>" & _
            "Es wird die Gesamtmenge der Positionen aus vorigen Aufmaßblättern ermittelt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VORTRAG, UltraToolTipInfo17)
        Me.CB_VORTRAG.UseVisualStyleBackColor = True
        '
        'ADR_BIS
        '
        Me.ADR_BIS.AutoSize = False
        Me.ADR_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ADR_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ADR_BIS.iBSAutoSelect = False
        Me.ADR_BIS.iBSFNr = 0
        Me.ADR_BIS.iBSMerkmal01 = Nothing
        Me.ADR_BIS.iBSMerkmal02 = Nothing
        Me.ADR_BIS.iBSPruefStatus = Nothing
        Me.ADR_BIS.iBSSMOD_ok = False
        Me.ADR_BIS.Location = New System.Drawing.Point(249, 113)
        Me.ADR_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ADR_BIS.MaxLength = 6
        Me.ADR_BIS.Name = "ADR_BIS"
        Me.ADR_BIS.Size = New System.Drawing.Size(94, 25)
        Me.ADR_BIS.TabIndex = 16
        '
        'ADR_VON
        '
        Me.ADR_VON.AutoSize = False
        Me.ADR_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ADR_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ADR_VON.iBSAutoSelect = False
        Me.ADR_VON.iBSFNr = 0
        Me.ADR_VON.iBSMerkmal01 = Nothing
        Me.ADR_VON.iBSMerkmal02 = Nothing
        Me.ADR_VON.iBSPruefStatus = Nothing
        Me.ADR_VON.iBSSMOD_ok = False
        Me.ADR_VON.Location = New System.Drawing.Point(141, 113)
        Me.ADR_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ADR_VON.MaxLength = 6
        Me.ADR_VON.Name = "ADR_VON"
        Me.ADR_VON.Size = New System.Drawing.Size(94, 25)
        Me.ADR_VON.TabIndex = 15
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(4, 113)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(113, 25)
        Me.IBSLabel3.TabIndex = 485
        Me.IBSLabel3.Text = "Adresse Von/Bis"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_BIS
        '
        Me.B_BIS.Image = My.Resources.Resources.back_16
        Me.B_BIS.Location = New System.Drawing.Point(481, 83)
        Me.B_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.B_BIS.Name = "B_BIS"
        Me.B_BIS.Size = New System.Drawing.Size(62, 25)
        Me.B_BIS.TabIndex = 482
        Me.B_BIS.TabStop = False
        UltraToolTipInfo18.ToolTipTextFormatted = "Übernahme der aktuellen Positionsnummer."
        UltraToolTipInfo18.ToolTipTitle = "OZ"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BIS, UltraToolTipInfo18)
        Me.B_BIS.UseVisualStyleBackColor = True
        '
        'B_VON
        '
        Me.B_VON.Image = My.Resources.Resources.back_16
        Me.B_VON.Location = New System.Drawing.Point(481, 58)
        Me.B_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.B_VON.Name = "B_VON"
        Me.B_VON.Size = New System.Drawing.Size(62, 25)
        Me.B_VON.TabIndex = 481
        Me.B_VON.TabStop = False
        UltraToolTipInfo19.ToolTipTextFormatted = "Übernahme der aktuellen Positionsnummer"
        UltraToolTipInfo19.ToolTipTitle = "OZ"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_VON, UltraToolTipInfo19)
        Me.B_VON.UseVisualStyleBackColor = True
        '
        'POS_BIS
        '
        Me.POS_BIS.AutoSize = False
        Me.POS_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.POS_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_BIS.iBSAutoSelect = False
        Me.POS_BIS.iBSFNr = 0
        Me.POS_BIS.iBSMerkmal01 = Nothing
        Me.POS_BIS.iBSMerkmal02 = Nothing
        Me.POS_BIS.iBSPruefStatus = Nothing
        Me.POS_BIS.iBSSMOD_ok = False
        Me.POS_BIS.Location = New System.Drawing.Point(341, 83)
        Me.POS_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_BIS.MaxLength = 8
        Me.POS_BIS.Name = "POS_BIS"
        Me.POS_BIS.Size = New System.Drawing.Size(100, 25)
        Me.POS_BIS.TabIndex = 12
        '
        'ST1_BIS
        '
        Me.ST1_BIS.AutoSize = False
        Me.ST1_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST1_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST1_BIS.iBSAutoSelect = False
        Me.ST1_BIS.iBSFNr = 0
        Me.ST1_BIS.iBSMerkmal01 = Nothing
        Me.ST1_BIS.iBSMerkmal02 = Nothing
        Me.ST1_BIS.iBSPruefStatus = Nothing
        Me.ST1_BIS.iBSSMOD_ok = False
        Me.ST1_BIS.Location = New System.Drawing.Point(301, 83)
        Me.ST1_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_BIS.MaxLength = 3
        Me.ST1_BIS.Name = "ST1_BIS"
        Me.ST1_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST1_BIS.TabIndex = 11
    End Sub
End Class
