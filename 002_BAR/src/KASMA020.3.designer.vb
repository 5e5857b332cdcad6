Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. 
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KASMA020))
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. ", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Materialkatalog", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo58 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeige der Umsatzsteuerschlüssel", Infragistics.Win.ToolTipImage.[Default], "Umsatzsteuer", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo59 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übergabe und Anzeige in Excel/PDF", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dynamisches Suchen [Aktivierung mit Strg+F(inden)]", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo61 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Starten der Suche. Keine Eingabe: Es wird alles angezeigt.", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo62 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeige der Warengruppen", Infragistics.Win.ToolTipImage.[Default], "Gruppen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo63 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeige der Kostenarten", Infragistics.Win.ToolTipImage.[Default], "Kostenarten", Infragistics.Win.DefaultableBoolean.[Default])
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.Text = "Druckvorlagen"
        Me.LB_Druckvorlagen.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(7, 124)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(150, 25)
        Me.IBSLabel7.TabIndex = 555
        Me.IBSLabel7.Text = "Art der Druckausgabe"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_VOR
        '
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(359, 124)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.Size = New System.Drawing.Size(100, 25)
        Me.CB_VOR.TabIndex = 107
        Me.CB_VOR.Text = "Vorschau"
        UltraToolTipInfo50.ToolTipText = "Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo50)
        Me.CB_VOR.UseVisualStyleBackColor = True
        '
        'CB_DRD
        '
        Me.CB_DRD.iBSMerkmal01 = Nothing
        Me.CB_DRD.iBSMerkmal02 = Nothing
        Me.CB_DRD.Location = New System.Drawing.Point(259, 124)
        Me.CB_DRD.Name = "CB_DRD"
        Me.CB_DRD.Size = New System.Drawing.Size(100, 25)
        Me.CB_DRD.TabIndex = 106
        Me.CB_DRD.Text = "Drucker"
        UltraToolTipInfo51.ToolTipText = "Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo51)
        Me.CB_DRD.UseVisualStyleBackColor = True
        '
        'CB_PDF
        '
        Me.CB_PDF.iBSMerkmal01 = Nothing
        Me.CB_PDF.iBSMerkmal02 = Nothing
        Me.CB_PDF.Location = New System.Drawing.Point(159, 124)
        Me.CB_PDF.Name = "CB_PDF"
        Me.CB_PDF.Size = New System.Drawing.Size(100, 25)
        Me.CB_PDF.TabIndex = 105
        Me.CB_PDF.Text = "PDF"
        UltraToolTipInfo52.ToolTipText = "Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. "
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo52)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 101)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(565, 2)
        Me.GroupBox1.TabIndex = 480
        Me.GroupBox1.TabStop = False
        '
        'LB_BIS
        '
        Me.LB_BIS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LB_BIS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_BIS.iBSMerkmal01 = Nothing
        Me.LB_BIS.iBSMerkmal02 = Nothing
        Me.LB_BIS.Location = New System.Drawing.Point(207, 44)
        Me.LB_BIS.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_BIS.Name = "LB_BIS"
        Me.LB_BIS.Size = New System.Drawing.Size(367, 25)
        Me.LB_BIS.TabIndex = 280
        Me.LB_BIS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MA_BIS
        '
        Me.MA_BIS.AutoSize = False
        Me.MA_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.MA_BIS.iBSAutoSelect = False
        Me.MA_BIS.iBSFNr = 0
        Me.MA_BIS.iBSMerkmal01 = Nothing
        Me.MA_BIS.iBSMerkmal02 = Nothing
        Me.MA_BIS.iBSPruefStatus = Nothing
        Me.MA_BIS.iBSSMOD_ok = False
        Me.MA_BIS.Location = New System.Drawing.Point(107, 44)
        Me.MA_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.MA_BIS.MaxLength = 15
        Me.MA_BIS.Name = "MA_BIS"
        Me.MA_BIS.Size = New System.Drawing.Size(100, 25)
        Me.MA_BIS.TabIndex = 101
        '
        'IBSLabel15
        '
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(7, 44)
        Me.IBSLabel15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel15.TabIndex = 279
        Me.IBSLabel15.Text = "Material Bis"
        Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_VON
        '
        Me.LB_VON.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LB_VON.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_VON.iBSMerkmal01 = Nothing
        Me.LB_VON.iBSMerkmal02 = Nothing
        Me.LB_VON.Location = New System.Drawing.Point(207, 19)
        Me.LB_VON.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_VON.Name = "LB_VON"
        Me.LB_VON.Size = New System.Drawing.Size(367, 25)
        Me.LB_VON.TabIndex = 277
        Me.LB_VON.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MA_VON
        '
        Me.MA_VON.AutoSize = False
        Me.MA_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.MA_VON.iBSAutoSelect = False
        Me.MA_VON.iBSFNr = 0
        Me.MA_VON.iBSMerkmal01 = Nothing
        Me.MA_VON.iBSMerkmal02 = Nothing
        Me.MA_VON.iBSPruefStatus = Nothing
        Me.MA_VON.iBSSMOD_ok = False
        Me.MA_VON.Location = New System.Drawing.Point(107, 19)
        Me.MA_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.MA_VON.MaxLength = 15
        Me.MA_VON.Name = "MA_VON"
        Me.MA_VON.Size = New System.Drawing.Size(100, 25)
        Me.MA_VON.TabIndex = 100
        '
        'OZ_Label
        '
        Me.OZ_Label.iBSMerkmal01 = Nothing
        Me.OZ_Label.iBSMerkmal02 = Nothing
        Me.OZ_Label.Location = New System.Drawing.Point(7, 19)
        Me.OZ_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OZ_Label.Name = "OZ_Label"
        Me.OZ_Label.Size = New System.Drawing.Size(100, 25)
        Me.OZ_Label.TabIndex = 276
        Me.OZ_Label.Text = "Material Von"
        Me.OZ_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_AB
        '
        Me.B_AB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_AB.Location = New System.Drawing.Point(7, 208)
        Me.B_AB.Name = "B_AB"
        Me.B_AB.Size = New System.Drawing.Size(120, 25)
        Me.B_AB.TabIndex = 109
        Me.B_AB.Text = "Abbruch"
        Me.B_AB.UseVisualStyleBackColor = True
        '
        'B_OK
        '
        Me.B_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_OK.Location = New System.Drawing.Point(127, 208)
        Me.B_OK.Name = "B_OK"
        Me.B_OK.Size = New System.Drawing.Size(120, 25)
        Me.B_OK.TabIndex = 110
        Me.B_OK.Text = "Drucken"
        Me.B_OK.UseVisualStyleBackColor = True
        '
        'IBSLabel16
        '
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(9, 168)
        Me.IBSLabel16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(121, 25)
        Me.IBSLabel16.TabIndex = 826
        Me.IBSLabel16.Text = "Preis per ..."
        Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RB_10
        '
        Me.RB_10.Location = New System.Drawing.Point(211, 168)
        Me.RB_10.Name = "RB_10"
        Me.RB_10.Size = New System.Drawing.Size(76, 25)
        Me.RB_10.TabIndex = 824
        Me.RB_10.TabStop = True
        Me.RB_10.Text = "per 10"
        UltraToolTipInfo53.ToolTipTextFormatted = "Preis für <span style=""text-decoration:underline;"">10</span> Einheiten."
        Me.UTOOLTIP.SetUltraToolTip(Me.RB_10, UltraToolTipInfo53)
        Me.RB_10.UseVisualStyleBackColor = True
        '
        'RB_100
        '
        Me.RB_100.Location = New System.Drawing.Point(295, 168)
        Me.RB_100.Name = "RB_100"
        Me.RB_100.Size = New System.Drawing.Size(85, 25)
        Me.RB_100.TabIndex = 823
        Me.RB_100.TabStop = True
        Me.RB_100.Text = "per 100"
        UltraToolTipInfo54.ToolTipTextFormatted = "Preis für <span style=""text-decoration:underline;"">100</span> Einheiten."
        Me.UTOOLTIP.SetUltraToolTip(Me.RB_100, UltraToolTipInfo54)
        Me.RB_100.UseVisualStyleBackColor = True
        '
        'RB_1000
        '
        Me.RB_1000.Location = New System.Drawing.Point(388, 168)
        Me.RB_1000.Name = "RB_1000"
        Me.RB_1000.Size = New System.Drawing.Size(96, 25)
        Me.RB_1000.TabIndex = 822
        Me.RB_1000.TabStop = True
        Me.RB_1000.Text = "per 1000"
        UltraToolTipInfo55.ToolTipTextFormatted = "Preis für <span style=""text-decoration:underline;"">1000</span> Einheiten."
        Me.UTOOLTIP.SetUltraToolTip(Me.RB_1000, UltraToolTipInfo55)
        Me.RB_1000.UseVisualStyleBackColor = True
        '
        'RB_1
        '
        Me.RB_1.Location = New System.Drawing.Point(141, 168)
        Me.RB_1.Name = "RB_1"
        Me.RB_1.Size = New System.Drawing.Size(62, 25)
        Me.RB_1.TabIndex = 821
        Me.RB_1.TabStop = True
        Me.RB_1.Text = "per 1"
        UltraToolTipInfo56.ToolTipTextFormatted = "Preis für <span style=""text-decoration:underline;"">1</span> Einheit."
        Me.UTOOLTIP.SetUltraToolTip(Me.RB_1, UltraToolTipInfo56)
        Me.RB_1.UseVisualStyleBackColor = True
        '
        'IBSLabel1
        '
        Me.IBSLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(410, 93)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel1.TabIndex = 819
        Me.IBSLabel1.Text = "Preis alt"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KPREIS_ALT
        '
        Me.KPREIS_ALT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KPREIS_ALT.AutoSize = False
        Me.KPREIS_ALT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KPREIS_ALT.iBSAutoSelect = True
        Me.KPREIS_ALT.iBSFNr = 0
        Me.KPREIS_ALT.iBSMerkmal01 = Nothing
        Me.KPREIS_ALT.iBSMerkmal02 = Nothing
        Me.KPREIS_ALT.iBSPruefStatus = Nothing
        Me.KPREIS_ALT.iBSSMOD_ok = False
        Me.KPREIS_ALT.Location = New System.Drawing.Point(496, 93)
        Me.KPREIS_ALT.MaskInput = "-nnn,nnn,nnn.nn"
        Me.KPREIS_ALT.Name = "KPREIS_ALT"
        Me.KPREIS_ALT.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.KPREIS_ALT.Size = New System.Drawing.Size(120, 25)
        Me.KPREIS_ALT.TabIndex = 818
        Me.KPREIS_ALT.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'H_ME
        '
        Me.H_ME.AutoSize = False
        Me.H_ME.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.H_ME.DisplayLayout.Appearance = Appearance47
        Me.H_ME.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.H_ME.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance70.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance70.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance70.BorderColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.GroupByBox.Appearance = Appearance70
        Appearance48.ForeColor = System.Drawing.SystemColors.GrayText
        Me.H_ME.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance48
        Me.H_ME.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance49.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance49.BackColor2 = System.Drawing.SystemColors.Control
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance49.ForeColor = System.Drawing.SystemColors.GrayText
        Me.H_ME.DisplayLayout.GroupByBox.PromptAppearance = Appearance49
        Me.H_ME.DisplayLayout.MaxColScrollRegions = 1
        Me.H_ME.DisplayLayout.MaxRowScrollRegions = 1
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.H_ME.DisplayLayout.Override.ActiveCellAppearance = Appearance50
        Appearance51.BackColor = System.Drawing.SystemColors.Highlight
        Appearance51.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.H_ME.DisplayLayout.Override.ActiveRowAppearance = Appearance51
        Me.H_ME.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.H_ME.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance52.BackColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.Override.CardAreaAppearance = Appearance52
        Appearance53.BorderColor = System.Drawing.Color.Silver
        Appearance53.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.H_ME.DisplayLayout.Override.CellAppearance = Appearance53
        Me.H_ME.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.H_ME.DisplayLayout.Override.CellPadding = 0
        Appearance54.BackColor = System.Drawing.SystemColors.Control
        Appearance54.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance54.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance54.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance54.BorderColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.Override.GroupByRowAppearance = Appearance54
        Appearance55.TextHAlignAsString = "Left"
        Me.H_ME.DisplayLayout.Override.HeaderAppearance = Appearance55
        Me.H_ME.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.H_ME.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Appearance56.BorderColor = System.Drawing.Color.Silver
        Me.H_ME.DisplayLayout.Override.RowAppearance = Appearance56
        Me.H_ME.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.H_ME.DisplayLayout.Override.TemplateAddRowAppearance = Appearance1
        Me.H_ME.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.H_ME.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.H_ME.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.H_ME.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ME.iBSMerkmal01 = Nothing
        Me.H_ME.iBSMerkmal02 = Nothing
        Me.H_ME.Location = New System.Drawing.Point(261, 68)
        Me.H_ME.MaxLength = 4
        Me.H_ME.Name = "H_ME"
        Me.H_ME.Size = New System.Drawing.Size(70, 25)
        Me.H_ME.TabIndex = 4
        '
        'DD_KAT
        '
        Me.DD_KAT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_KAT.AutoSize = False
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KAT.DisplayLayout.Appearance = Appearance2
        Me.DD_KAT.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KAT.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KAT.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KAT.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.DD_KAT.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KAT.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.DD_KAT.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KAT.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KAT.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KAT.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.DD_KAT.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KAT.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KAT.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KAT.DisplayLayout.Override.CellAppearance = Appearance9
        Me.DD_KAT.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KAT.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KAT.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.DD_KAT.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.DD_KAT.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KAT.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.DD_KAT.DisplayLayout.Override.RowAppearance = Appearance12
        Me.DD_KAT.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KAT.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.DD_KAT.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KAT.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KAT.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_KAT.iBSMerkmal01 = Nothing
        Me.DD_KAT.iBSMerkmal02 = Nothing
        Me.DD_KAT.Location = New System.Drawing.Point(365, 225)
        Me.DD_KAT.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KAT.Name = "DD_KAT"
        Me.DD_KAT.Size = New System.Drawing.Size(73, 25)
        Me.DD_KAT.TabIndex = 388
        UltraToolTipInfo57.ToolTipText = "Materialkatalog"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_KAT, UltraToolTipInfo57)
        Me.DD_KAT.Visible = False
        '
        'B_UST
        '
        Me.B_UST.Image = My.Resources.Resources.srch_16
        Me.B_UST.Location = New System.Drawing.Point(261, 359)
        Me.B_UST.Margin = New System.Windows.Forms.Padding(4)
        Me.B_UST.Name = "B_UST"
        Me.B_UST.Size = New System.Drawing.Size(36, 25)
        Me.B_UST.TabIndex = 374
        UltraToolTipInfo58.ToolTipText = "Anzeige der Umsatzsteuerschlüssel"
        UltraToolTipInfo58.ToolTipTitle = "Umsatzsteuer"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_UST, UltraToolTipInfo58)
        Me.B_UST.UseVisualStyleBackColor = True
        '
        'UST
        '
        Me.UST.AutoSize = False
        Me.UST.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.UST.iBSAutoSelect = True
        Me.UST.iBSFNr = 0
        Me.UST.iBSMerkmal01 = Nothing
        Me.UST.iBSMerkmal02 = Nothing
        Me.UST.iBSPruefStatus = Nothing
        Me.UST.iBSSMOD_ok = False
        Me.UST.Location = New System.Drawing.Point(141, 359)
        Me.UST.Margin = New System.Windows.Forms.Padding(4)
        Me.UST.MaxLength = 3
        Me.UST.Name = "UST"
        Me.UST.Size = New System.Drawing.Size(60, 25)
        Me.UST.TabIndex = 16
        Me.UST.WordWrap = False
        '
        'B_EXCEL
        '
        Me.B_EXCEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_EXCEL.Image = CType(resources.GetObject("B_EXCEL.Image"), System.Drawing.Image)
        Me.B_EXCEL.Location = New System.Drawing.Point(469, 359)
        Me.B_EXCEL.Margin = New System.Windows.Forms.Padding(4)
        Me.B_EXCEL.Name = "B_EXCEL"
        Me.B_EXCEL.Size = New System.Drawing.Size(29, 25)
        Me.B_EXCEL.TabIndex = 58
        UltraToolTipInfo59.ToolTipText = "Übergabe und Anzeige in Excel/PDF"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EXCEL, UltraToolTipInfo59)
        Me.B_EXCEL.UseVisualStyleBackColor = True
        Me.B_EXCEL.Visible = False
        '
        'IBSLabel14
        '
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(9, 359)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(107, 25)
        Me.IBSLabel14.TabIndex = 373
        Me.IBSLabel14.Text = "Umsatzsteuer"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SUEIN_ALT
        '
        Me.SUEIN_ALT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SUEIN_ALT.AutoSize = False
        Me.SUEIN_ALT.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN_ALT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN_ALT.iBSMerkmal01 = Nothing
        Me.SUEIN_ALT.iBSMerkmal02 = Nothing
        Me.SUEIN_ALT.Location = New System.Drawing.Point(307, 271)
        Me.SUEIN_ALT.Name = "SUEIN_ALT"
        Me.SUEIN_ALT.Size = New System.Drawing.Size(212, 25)
        Me.SUEIN_ALT.TabIndex = 816
        UltraToolTipInfo60.ToolTipText = "Dynamisches Suchen [Aktivierung mit Strg+F(inden)]"
        UltraToolTipInfo60.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN_ALT, UltraToolTipInfo60)
        Me.SUEIN_ALT.Visible = False
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = My.Resources.Resources.forwd_16
        Me.B_SUCH.Location = New System.Drawing.Point(411, 359)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(27, 25)
        Me.B_SUCH.TabIndex = 817
        UltraToolTipInfo61.ToolTipText = "Starten der Suche. Keine Eingabe: Es wird alles angezeigt."
        UltraToolTipInfo61.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo61)
        Me.B_SUCH.UseVisualStyleBackColor = True
        Me.B_SUCH.Visible = False
        '
        'B_WG
        '
        Me.B_WG.Image = My.Resources.Resources.srch_16
        Me.B_WG.Location = New System.Drawing.Point(261, 334)
        Me.B_WG.Margin = New System.Windows.Forms.Padding(4)
        Me.B_WG.Name = "B_WG"
        Me.B_WG.Size = New System.Drawing.Size(36, 25)
        Me.B_WG.TabIndex = 371
        UltraToolTipInfo62.ToolTipText = "Anzeige der Warengruppen"
        UltraToolTipInfo62.ToolTipTitle = "Gruppen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_WG, UltraToolTipInfo62)
        Me.B_WG.UseVisualStyleBackColor = True
        '
        'WG
        '
        Me.WG.AutoSize = False
        Me.WG.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.WG.iBSAutoSelect = True
        Me.WG.iBSFNr = 0
        Me.WG.iBSMerkmal01 = Nothing
        Me.WG.iBSMerkmal02 = Nothing
        Me.WG.iBSPruefStatus = Nothing
        Me.WG.iBSSMOD_ok = False
        Me.WG.Location = New System.Drawing.Point(141, 334)
        Me.WG.Margin = New System.Windows.Forms.Padding(4)
        Me.WG.MaxLength = 10
        Me.WG.Name = "WG"
        Me.WG.Size = New System.Drawing.Size(120, 25)
        Me.WG.TabIndex = 15
        Me.WG.WordWrap = False
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(9, 334)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(107, 25)
        Me.IBSLabel12.TabIndex = 370
        Me.IBSLabel12.Text = "Warengruppe"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_KA
        '
        Me.B_KA.Image = My.Resources.Resources.srch_16
        Me.B_KA.Location = New System.Drawing.Point(261, 309)
        Me.B_KA.Margin = New System.Windows.Forms.Padding(4)
        Me.B_KA.Name = "B_KA"
        Me.B_KA.Size = New System.Drawing.Size(36, 25)
        Me.B_KA.TabIndex = 368
        UltraToolTipInfo63.ToolTipText = "Anzeige der Kostenarten"
        UltraToolTipInfo63.ToolTipTitle = "Kostenarten"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_KA, UltraToolTipInfo63)
        Me.B_KA.UseVisualStyleBackColor = True
        '
        'KA
        '
        Me.KA.AutoSize = False
        Me.KA.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA.iBSAutoSelect = True
        Me.KA.iBSFNr = 0
        Me.KA.iBSMerkmal01 = Nothing
        Me.KA.iBSMerkmal02 = Nothing
        Me.KA.iBSPruefStatus = Nothing
        Me.KA.iBSSMOD_ok = False
        Me.KA.Location = New System.Drawing.Point(141, 309)
        Me.KA.Margin = New System.Windows.Forms.Padding(4)
        Me.KA.MaxLength = 10
        Me.KA.Name = "KA"
        Me.KA.Size = New System.Drawing.Size(120, 25)
        Me.KA.TabIndex = 14
        Me.KA.WordWrap = False
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(9, 309)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(107, 25)
        Me.IBSLabel13.TabIndex = 367
        Me.IBSLabel13.Text = "Kostenart"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SACH_KTO
        '
        Me.SACH_KTO.AutoSize = False
        Me.SACH_KTO.iBSAutoSelect = True
        Me.SACH_KTO.iBSFNr = 0
        Me.SACH_KTO.iBSMerkmal01 = Nothing
        Me.SACH_KTO.iBSMerkmal02 = Nothing
        Me.SACH_KTO.iBSPruefStatus = Nothing
        Me.SACH_KTO.iBSSMOD_ok = False
        Me.SACH_KTO.Location = New System.Drawing.Point(141, 271)
        Me.SACH_KTO.Margin = New System.Windows.Forms.Padding(4)
        Me.SACH_KTO.MaxLength = 10
        Me.SACH_KTO.Name = "SACH_KTO"
        Me.SACH_KTO.Size = New System.Drawing.Size(120, 25)
        Me.SACH_KTO.TabIndex = 13
        Me.SACH_KTO.WordWrap = False
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(9, 271)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(107, 25)
        Me.IBSLabel11.TabIndex = 365
        Me.IBSLabel11.Text = "Kostenträger"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KOST
        '
        Me.KOST.AutoSize = False
        Me.KOST.iBSAutoSelect = True
        Me.KOST.iBSFNr = 0
        Me.KOST.iBSMerkmal01 = Nothing
        Me.KOST.iBSMerkmal02 = Nothing
        Me.KOST.iBSPruefStatus = Nothing
        Me.KOST.iBSSMOD_ok = False
        Me.KOST.Location = New System.Drawing.Point(141, 246)
        Me.KOST.Margin = New System.Windows.Forms.Padding(4)
        Me.KOST.MaxLength = 10
        Me.KOST.Name = "KOST"
        Me.KOST.Size = New System.Drawing.Size(120, 25)
        Me.KOST.TabIndex = 12
        Me.KOST.WordWrap = False
        '
        'IBSLabel10
        '
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(9, 246)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(107, 25)
        Me.IBSLabel10.TabIndex = 363
        Me.IBSLabel10.Text = "Kostenstelle"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ELKO
        '
        Me.ELKO.AutoSize = False
        Me.ELKO.iBSAutoSelect = True
        Me.ELKO.iBSFNr = 0
        Me.ELKO.iBSMerkmal01 = Nothing
        Me.ELKO.iBSMerkmal02 = Nothing
        Me.ELKO.iBSPruefStatus = Nothing
        Me.ELKO.iBSSMOD_ok = False
        Me.ELKO.Location = New System.Drawing.Point(141, 221)
        Me.ELKO.Margin = New System.Windows.Forms.Padding(4)
        Me.ELKO.MaxLength = 10
        Me.ELKO.Name = "ELKO"
        Me.ELKO.Size = New System.Drawing.Size(120, 25)
        Me.ELKO.TabIndex = 11
        Me.ELKO.WordWrap = False
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(9, 221)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(107, 25)
        Me.IBSLabel9.TabIndex = 361
        Me.IBSLabel9.Text = "Erlöskonto"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SAKO
        '
        Me.SAKO.AutoSize = False
        Me.SAKO.iBSAutoSelect = True
        Me.SAKO.iBSFNr = 0
        Me.SAKO.iBSMerkmal01 = Nothing
        Me.SAKO.iBSMerkmal02 = Nothing
        Me.SAKO.iBSPruefStatus = Nothing
        Me.SAKO.iBSSMOD_ok = False
        Me.SAKO.Location = New System.Drawing.Point(141, 196)
        Me.SAKO.Margin = New System.Windows.Forms.Padding(4)
        Me.SAKO.MaxLength = 10
        Me.SAKO.Name = "SAKO"
        Me.SAKO.Size = New System.Drawing.Size(120, 25)
        Me.SAKO.TabIndex = 10
        Me.SAKO.WordWrap = False
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(9, 196)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(107, 25)
        Me.IBSLabel8.TabIndex = 359
        Me.IBSLabel8.Text = "Sachkonto"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Druck_Label
        '
        Me.Druck_Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Druck_Label.iBSMerkmal01 = Nothing
        Me.Druck_Label.iBSMerkmal02 = Nothing
        Me.Druck_Label.Location = New System.Drawing.Point(410, 68)
        Me.Druck_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Druck_Label.Name = "Druck_Label"
        Me.Druck_Label.Size = New System.Drawing.Size(80, 25)
        Me.Druck_Label.TabIndex = 356
        Me.Druck_Label.Text = "Preis vom"
        Me.Druck_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KPREIS_VOM
        '
        Me.KPREIS_VOM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KPREIS_VOM.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.KPREIS_VOM.AutoSize = False
        Me.KPREIS_VOM.Location = New System.Drawing.Point(495, 68)
        Me.KPREIS_VOM.Margin = New System.Windows.Forms.Padding(4)
        Me.KPREIS_VOM.Name = "KPREIS_VOM"
        Me.KPREIS_VOM.Size = New System.Drawing.Size(123, 25)
        Me.KPREIS_VOM.TabIndex = 5
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(9, 143)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(121, 25)
        Me.IBSLabel6.TabIndex = 346
        Me.IBSLabel6.Text = "Endpreis €"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KPREIS_NEU
        '
        Me.KPREIS_NEU.AutoSize = False
        Me.KPREIS_NEU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KPREIS_NEU.iBSAutoSelect = True
        Me.KPREIS_NEU.iBSFNr = 0
        Me.KPREIS_NEU.iBSMerkmal01 = Nothing
        Me.KPREIS_NEU.iBSMerkmal02 = Nothing
        Me.KPREIS_NEU.iBSPruefStatus = Nothing
        Me.KPREIS_NEU.iBSSMOD_ok = False
        Me.KPREIS_NEU.Location = New System.Drawing.Point(141, 143)
        Me.KPREIS_NEU.MaskInput = "-nnn,nnn,nnn.nn"
        Me.KPREIS_NEU.Name = "KPREIS_NEU"
        Me.KPREIS_NEU.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.KPREIS_NEU.ReadOnly = True
        Me.KPREIS_NEU.Size = New System.Drawing.Size(120, 25)
        Me.KPREIS_NEU.TabIndex = 8
        Me.KPREIS_NEU.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'RAB_DM
        '
        Me.RAB_DM.AutoSize = False
        Me.RAB_DM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RAB_DM.iBSAutoSelect = True
        Me.RAB_DM.iBSFNr = 0
        Me.RAB_DM.iBSMerkmal01 = Nothing
        Me.RAB_DM.iBSMerkmal02 = Nothing
        Me.RAB_DM.iBSPruefStatus = Nothing
        Me.RAB_DM.iBSSMOD_ok = False
        Me.RAB_DM.Location = New System.Drawing.Point(141, 118)
        Me.RAB_DM.MaskInput = "-nnn,nnn,nnn.nn"
        Me.RAB_DM.Name = "RAB_DM"
        Me.RAB_DM.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.RAB_DM.Size = New System.Drawing.Size(120, 25)
        Me.RAB_DM.TabIndex = 7
        Me.RAB_DM.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'RAB_PRO
        '
        Me.RAB_PRO.AutoSize = False
        Me.RAB_PRO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RAB_PRO.iBSAutoSelect = True
        Me.RAB_PRO.iBSFNr = 0
        Me.RAB_PRO.iBSMerkmal01 = Nothing
        Me.RAB_PRO.iBSMerkmal02 = Nothing
        Me.RAB_PRO.iBSPruefStatus = Nothing
        Me.RAB_PRO.iBSSMOD_ok = False
        Me.RAB_PRO.Location = New System.Drawing.Point(141, 93)
    End Sub

End Class
