Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es werden nur EP's eingelesen.", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nummer des Arbeitsblattes (Worksheet)", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Alternativ zur Spalte 'Ordnungszahl' kann hier eine 'fiktive' Ordnungszahl eingegebe" & _
        "n werden, die dann automatisch hochgezählt wird. Die 'richtige' OZ steht dann in" & _
        " der Druck-OZ!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aus eingegebener Spalte  des Excelsheets.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aus eingegebener Spalte  des Excelsheets.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aus eingegebener Spalte  des Excelsheets.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aus eingegebener Spalte  des Excelsheets.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aus eingegebener Spalte  des Excelsheets.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aus eingegebener Spalte  des Excelsheets.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bis zu dieser Zeilennummer des Excelsheets wird eingelesen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ab dieser Zeilennummer des Excelsheets wird eingelesen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen/Dateien", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.GB_NEU.Visible = False
        Me.CB_EP.iBSMerkmal01 = Nothing
        Me.CB_EP.iBSMerkmal02 = Nothing
        Me.CB_EP.Location = New System.Drawing.Point(431, 178)
        Me.CB_EP.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EP.Name = "CB_EP"
        Me.CB_EP.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EP.Size = New System.Drawing.Size(214, 25)
        Me.CB_EP.TabIndex = 928
        Me.CB_EP.Text = "Nur Einheitspreise"
        Me.CB_EP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo25.ToolTipText = "Aktiviert: Es werden nur EP's eingelesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EP, UltraToolTipInfo25)
        Me.CB_EP.UseVisualStyleBackColor = True
        Me.IBSLabel54.iBSMerkmal01 = Nothing
        Me.IBSLabel54.iBSMerkmal02 = Nothing
        Me.IBSLabel54.Location = New System.Drawing.Point(267, 175)
        Me.IBSLabel54.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel54.Name = "IBSLabel54"
        Me.IBSLabel54.Size = New System.Drawing.Size(114, 25)
        Me.IBSLabel54.TabIndex = 947
        Me.IBSLabel54.Text = "Bieterpreise:"
        Me.IBSLabel54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel54.Visible = False
        Me.IBSLabel52.iBSMerkmal01 = Nothing
        Me.IBSLabel52.iBSMerkmal02 = Nothing
        Me.IBSLabel52.Location = New System.Drawing.Point(277, 258)
        Me.IBSLabel52.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel52.Name = "IBSLabel52"
        Me.IBSLabel52.Size = New System.Drawing.Size(66, 25)
        Me.IBSLabel52.TabIndex = 946
        Me.IBSLabel52.Text = "Bieter"
        Me.IBSLabel52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel52.Visible = False
        Me.IBSLabel50.iBSMerkmal01 = Nothing
        Me.IBSLabel50.iBSMerkmal02 = Nothing
        Me.IBSLabel50.Location = New System.Drawing.Point(277, 230)
        Me.IBSLabel50.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel50.Name = "IBSLabel50"
        Me.IBSLabel50.Size = New System.Drawing.Size(66, 25)
        Me.IBSLabel50.TabIndex = 945
        Me.IBSLabel50.Text = "Gewerk"
        Me.IBSLabel50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel50.Visible = False
        Me.IBSLabel45.iBSMerkmal01 = Nothing
        Me.IBSLabel45.iBSMerkmal02 = Nothing
        Me.IBSLabel45.Image = My.Resources.Resources.forwd_16
        Me.IBSLabel45.Location = New System.Drawing.Point(568, 315)
        Me.IBSLabel45.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel45.Name = "IBSLabel45"
        Me.IBSLabel45.Size = New System.Drawing.Size(25, 25)
        Me.IBSLabel45.TabIndex = 939
        Me.IBSLabel45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PABAR2.AutoSize = False
        Me.PABAR2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PABAR2.iBSAutoSelect = True
        Me.PABAR2.iBSFNr = 0
        Me.PABAR2.iBSMerkmal01 = Nothing
        Me.PABAR2.iBSMerkmal02 = Nothing
        Me.PABAR2.iBSPruefStatus = Nothing
        Me.PABAR2.iBSSMOD_ok = False
        Me.PABAR2.Location = New System.Drawing.Point(593, 315)
        Me.PABAR2.MaxLength = 3
        Me.PABAR2.Name = "PABAR2"
        Me.PABAR2.Size = New System.Drawing.Size(40, 25)
        Me.PABAR2.TabIndex = 938
        UltraToolTipInfo26.ToolTipTextFormatted = "Die Positionsart aus Excel wird beim Importieren auf diese Positionsart (1,2,...)" & _
        " der BAR umgesetzt.&edsp;"
        Me.UTOOLTIP.SetUltraToolTip(Me.PABAR2, UltraToolTipInfo26)
        Me.PABAR2.WordWrap = False
        Me.PAEX2.AutoSize = False
        Me.PAEX2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PAEX2.iBSAutoSelect = True
        Me.PAEX2.iBSFNr = 0
        Me.PAEX2.iBSMerkmal01 = Nothing
        Me.PAEX2.iBSMerkmal02 = Nothing
        Me.PAEX2.iBSPruefStatus = Nothing
        Me.PAEX2.iBSSMOD_ok = False
        Me.PAEX2.Location = New System.Drawing.Point(518, 315)
        Me.PAEX2.MaxLength = 50
        Me.PAEX2.Name = "PAEX2"
        Me.PAEX2.Size = New System.Drawing.Size(50, 25)
        Me.PAEX2.TabIndex = 937
        UltraToolTipInfo27.ToolTipTextFormatted = "Positionsart aus Excel z.B. <span style=""text-decoration:underline;"">Option <span" & _
        " style=""text-decoration:none;"">oder</span> Text.</span>"
        Me.UTOOLTIP.SetUltraToolTip(Me.PAEX2, UltraToolTipInfo27)
        Me.PAEX2.WordWrap = False
        Me.IBSLabel44.iBSMerkmal01 = Nothing
        Me.IBSLabel44.iBSMerkmal02 = Nothing
        Me.IBSLabel44.Image = My.Resources.Resources.forwd_16
        Me.IBSLabel44.Location = New System.Drawing.Point(267, 315)
        Me.IBSLabel44.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel44.Name = "IBSLabel44"
        Me.IBSLabel44.Size = New System.Drawing.Size(25, 25)
        Me.IBSLabel44.TabIndex = 936
        Me.IBSLabel44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PABAR1.AutoSize = False
        Me.PABAR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PABAR1.iBSAutoSelect = True
        Me.PABAR1.iBSFNr = 0
        Me.PABAR1.iBSMerkmal01 = Nothing
        Me.PABAR1.iBSMerkmal02 = Nothing
        Me.PABAR1.iBSPruefStatus = Nothing
        Me.PABAR1.iBSSMOD_ok = False
        Me.PABAR1.Location = New System.Drawing.Point(292, 315)
        Me.PABAR1.MaxLength = 3
        Me.PABAR1.Name = "PABAR1"
        Me.PABAR1.Size = New System.Drawing.Size(40, 25)
        Me.PABAR1.TabIndex = 935
        UltraToolTipInfo28.ToolTipTextFormatted = "Die Positionsart aus Excel wird beim Importieren auf diese Positionsart (1,2,3...)" & _
        " der BAR umgesetzt.&edsp;"
        Me.UTOOLTIP.SetUltraToolTip(Me.PABAR1, UltraToolTipInfo28)
        Me.PABAR1.WordWrap = False
        Me.PAEX1.AutoSize = False
        Me.PAEX1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PAEX1.iBSAutoSelect = True
        Me.PAEX1.iBSFNr = 0
        Me.PAEX1.iBSMerkmal01 = Nothing
        Me.PAEX1.iBSMerkmal02 = Nothing
        Me.PAEX1.iBSPruefStatus = Nothing
        Me.PAEX1.iBSSMOD_ok = False
        Me.PAEX1.Location = New System.Drawing.Point(217, 315)
        Me.PAEX1.MaxLength = 50
        Me.PAEX1.Name = "PAEX1"
        Me.PAEX1.Size = New System.Drawing.Size(50, 25)
        Me.PAEX1.TabIndex = 934
        UltraToolTipInfo29.ToolTipTextFormatted = "Positionsart aus Excel z.B. <span style=""text-decoration:underline;"">Option <span" & _
        " style=""text-decoration:none;"">oder</span> Text.</span>"
        Me.UTOOLTIP.SetUltraToolTip(Me.PAEX1, UltraToolTipInfo29)
        Me.PAEX1.WordWrap = False
        Me.NEU_SP8.AutoSize = False
        Me.NEU_SP8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP8.iBSAutoSelect = True
        Me.NEU_SP8.iBSFNr = 0
        Me.NEU_SP8.iBSMerkmal01 = Nothing
        Me.NEU_SP8.iBSMerkmal02 = Nothing
        Me.NEU_SP8.iBSPruefStatus = Nothing
        Me.NEU_SP8.iBSSMOD_ok = False
        Me.NEU_SP8.Location = New System.Drawing.Point(181, 315)
        Me.NEU_SP8.MaxLength = 1
        Me.NEU_SP8.Name = "NEU_SP8"
        Me.NEU_SP8.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP8.TabIndex = 933
        UltraToolTipInfo30.ToolTipTextFormatted = "Aus eingegebener Spalte des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP8, UltraToolTipInfo30)
        Me.NEU_SP8.WordWrap = False
        Me.IBSLabel43.iBSMerkmal01 = Nothing
        Me.IBSLabel43.iBSMerkmal02 = Nothing
        Me.IBSLabel43.Location = New System.Drawing.Point(9, 315)
        Me.IBSLabel43.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel43.Name = "IBSLabel43"
        Me.IBSLabel43.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel43.TabIndex = 932
        Me.IBSLabel43.Text = "Positionsart"
        Me.IBSLabel43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NEU_SP1_2.AutoSize = False
        Me.NEU_SP1_2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP1_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP1_2.iBSAutoSelect = True
        Me.NEU_SP1_2.iBSFNr = 0
        Me.NEU_SP1_2.iBSMerkmal01 = Nothing
        Me.NEU_SP1_2.iBSMerkmal02 = Nothing
        Me.NEU_SP1_2.iBSPruefStatus = Nothing
        Me.NEU_SP1_2.iBSSMOD_ok = False
        Me.NEU_SP1_2.Location = New System.Drawing.Point(231, 140)
        Me.NEU_SP1_2.MaxLength = 1
        Me.NEU_SP1_2.Name = "NEU_SP1_2"
        Me.NEU_SP1_2.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP1_2.TabIndex = 912
        UltraToolTipInfo31.ToolTipTextFormatted = "Spalte A,...,Z des Excelsheets (eventuell Teil 3 der Ordnungszahl)."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP1_2, UltraToolTipInfo31)
        Me.NEU_SP1_2.WordWrap = False
        Me.NEU_SP1_1.AutoSize = False
        Me.NEU_SP1_1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP1_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP1_1.iBSAutoSelect = True
        Me.NEU_SP1_1.iBSFNr = 0
        Me.NEU_SP1_1.iBSMerkmal01 = Nothing
        Me.NEU_SP1_1.iBSMerkmal02 = Nothing
        Me.NEU_SP1_1.iBSPruefStatus = Nothing
        Me.NEU_SP1_1.iBSSMOD_ok = False
        Me.NEU_SP1_1.Location = New System.Drawing.Point(206, 140)
        Me.NEU_SP1_1.MaxLength = 1
        Me.NEU_SP1_1.Name = "NEU_SP1_1"
        Me.NEU_SP1_1.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP1_1.TabIndex = 911
        UltraToolTipInfo32.ToolTipTextFormatted = "Spalte A,...,Z des Excelsheets (eventuell Teil 2 der Ordnungszahl)."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP1_1, UltraToolTipInfo32)
        Me.NEU_SP1_1.WordWrap = False
        Me.NEU_NR.AutoSize = False
        Me.NEU_NR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_NR.iBSAutoSelect = True
        Me.NEU_NR.iBSFNr = 0
        Me.NEU_NR.iBSMerkmal01 = Nothing
        Me.NEU_NR.iBSMerkmal02 = Nothing
        Me.NEU_NR.iBSPruefStatus = Nothing
        Me.NEU_NR.iBSSMOD_ok = False
        Me.NEU_NR.Location = New System.Drawing.Point(595, 51)
        Me.NEU_NR.MaxLength = 6
        Me.NEU_NR.Name = "NEU_NR"
        Me.NEU_NR.Size = New System.Drawing.Size(50, 25)
        Me.NEU_NR.TabIndex = 903
        UltraToolTipInfo33.ToolTipText = "Nummer des Arbeitsblattes (Worksheet)"
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_NR, UltraToolTipInfo33)
        Me.NEU_NR.WordWrap = False
        Me.IBSLabel40.iBSMerkmal01 = Nothing
        Me.IBSLabel40.iBSMerkmal02 = Nothing
        Me.IBSLabel40.Location = New System.Drawing.Point(465, 51)
        Me.IBSLabel40.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel40.Name = "IBSLabel40"
        Me.IBSLabel40.Size = New System.Drawing.Size(130, 25)
        Me.IBSLabel40.TabIndex = 903
        Me.IBSLabel40.Text = "Arbeitsblatt (1,2,...)"
        Me.IBSLabel40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance4.ThemedElementAlpha = CType(3, Infragistics.Win.Alpha)
        Me.UPB.FillAppearance = Appearance4
        Me.UPB.Location = New System.Drawing.Point(427, 374)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(210, 25)
        Me.UPB.TabIndex = 899
        Me.UPB.Text = "[Formatted]"
        Me.NEU_LFD.AutoSize = False
        Me.NEU_LFD.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_LFD.iBSAutoSelect = True
        Me.NEU_LFD.iBSFNr = 0
        Me.NEU_LFD.iBSMerkmal01 = Nothing
        Me.NEU_LFD.iBSMerkmal02 = Nothing
        Me.NEU_LFD.iBSPruefStatus = Nothing
        Me.NEU_LFD.iBSSMOD_ok = False
        Me.NEU_LFD.Location = New System.Drawing.Point(595, 140)
        Me.NEU_LFD.MaxLength = 6
        Me.NEU_LFD.Name = "NEU_LFD"
        Me.NEU_LFD.Size = New System.Drawing.Size(50, 25)
        Me.NEU_LFD.TabIndex = 915
        UltraToolTipInfo34.ToolTipText = "Alternativ zur Spalte 'Ordnungszahl' kann hier eine 'fiktive' Ordnungszahl eingeg" & _
        "eben werden, die dann automatisch hochgezählt wird. Die 'richtige' OZ steht dann" & _
        " in der Druck-OZ!"
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_LFD, UltraToolTipInfo34)
        Me.NEU_LFD.WordWrap = False
        Me.IBSLabel35.iBSMerkmal01 = Nothing
        Me.IBSLabel35.iBSMerkmal02 = Nothing
        Me.IBSLabel35.Location = New System.Drawing.Point(433, 140)
        Me.IBSLabel35.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel35.Name = "IBSLabel35"
        Me.IBSLabel35.Size = New System.Drawing.Size(160, 25)
        Me.IBSLabel35.TabIndex = 896
        Me.IBSLabel35.Text = "oder laufende Nummer:"
        Me.IBSLabel35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NEU_SP2.AutoSize = False
        Me.NEU_SP2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP2.iBSAutoSelect = True
        Me.NEU_SP2.iBSFNr = 0
        Me.NEU_SP2.iBSMerkmal01 = Nothing
        Me.NEU_SP2.iBSMerkmal02 = Nothing
        Me.NEU_SP2.iBSPruefStatus = Nothing
        Me.NEU_SP2.iBSSMOD_ok = False
        Me.NEU_SP2.Location = New System.Drawing.Point(181, 165)
        Me.NEU_SP2.MaxLength = 1
        Me.NEU_SP2.Name = "NEU_SP2"
        Me.NEU_SP2.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP2.TabIndex = 920
        UltraToolTipInfo35.ToolTipText = "Aus eingegebener Spalte  des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP2, UltraToolTipInfo35)
        Me.NEU_SP2.WordWrap = False
        Me.IBSLabel39.iBSMerkmal01 = Nothing
        Me.IBSLabel39.iBSMerkmal02 = Nothing
        Me.IBSLabel39.Location = New System.Drawing.Point(9, 165)
        Me.IBSLabel39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel39.Name = "IBSLabel39"
        Me.IBSLabel39.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel39.TabIndex = 894
        Me.IBSLabel39.Text = "LV Menge"
        Me.IBSLabel39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NEU_SP3.AutoSize = False
        Me.NEU_SP3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP3.iBSAutoSelect = True
        Me.NEU_SP3.iBSFNr = 0
        Me.NEU_SP3.iBSMerkmal01 = Nothing
        Me.NEU_SP3.iBSMerkmal02 = Nothing
        Me.NEU_SP3.iBSPruefStatus = Nothing
        Me.NEU_SP3.iBSSMOD_ok = False
        Me.NEU_SP3.Location = New System.Drawing.Point(181, 190)
        Me.NEU_SP3.MaxLength = 1
        Me.NEU_SP3.Name = "NEU_SP3"
        Me.NEU_SP3.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP3.TabIndex = 921
        UltraToolTipInfo36.ToolTipText = "Aus eingegebener Spalte  des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP3, UltraToolTipInfo36)
        Me.NEU_SP3.WordWrap = False
        Me.IBSLabel38.iBSMerkmal01 = Nothing
        Me.IBSLabel38.iBSMerkmal02 = Nothing
        Me.IBSLabel38.Location = New System.Drawing.Point(9, 265)
        Me.IBSLabel38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel38.Name = "IBSLabel38"
        Me.IBSLabel38.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel38.TabIndex = 892
        Me.IBSLabel38.Text = "EP"
        Me.IBSLabel38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NEU_SP4.AutoSize = False
        Me.NEU_SP4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP4.iBSAutoSelect = True
        Me.NEU_SP4.iBSFNr = 0
        Me.NEU_SP4.iBSMerkmal01 = Nothing
        Me.NEU_SP4.iBSMerkmal02 = Nothing
        Me.NEU_SP4.iBSPruefStatus = Nothing
        Me.NEU_SP4.iBSSMOD_ok = False
        Me.NEU_SP4.Location = New System.Drawing.Point(181, 215)
        Me.NEU_SP4.MaxLength = 1
        Me.NEU_SP4.Name = "NEU_SP4"
        Me.NEU_SP4.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP4.TabIndex = 922
        UltraToolTipInfo37.ToolTipText = "Aus eingegebener Spalte  des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP4, UltraToolTipInfo37)
        Me.NEU_SP4.WordWrap = False
        Me.IBSLabel37.iBSMerkmal01 = Nothing
        Me.IBSLabel37.iBSMerkmal02 = Nothing
        Me.IBSLabel37.Location = New System.Drawing.Point(9, 240)
        Me.IBSLabel37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel37.Name = "IBSLabel37"
        Me.IBSLabel37.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel37.TabIndex = 890
        Me.IBSLabel37.Text = "Langtext"
        Me.IBSLabel37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NEU_SP5.AutoSize = False
        Me.NEU_SP5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP5.iBSAutoSelect = True
        Me.NEU_SP5.iBSFNr = 0
        Me.NEU_SP5.iBSMerkmal01 = Nothing
        Me.NEU_SP5.iBSMerkmal02 = Nothing
        Me.NEU_SP5.iBSPruefStatus = Nothing
        Me.NEU_SP5.iBSSMOD_ok = False
        Me.NEU_SP5.Location = New System.Drawing.Point(181, 240)
        Me.NEU_SP5.MaxLength = 1
        Me.NEU_SP5.Name = "NEU_SP5"
        Me.NEU_SP5.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP5.TabIndex = 923
        UltraToolTipInfo38.ToolTipText = "Aus eingegebener Spalte  des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP5, UltraToolTipInfo38)
        Me.NEU_SP5.WordWrap = False
        Me.IBSLabel36.iBSMerkmal01 = Nothing
        Me.IBSLabel36.iBSMerkmal02 = Nothing
        Me.IBSLabel36.Location = New System.Drawing.Point(9, 215)
        Me.IBSLabel36.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel36.Name = "IBSLabel36"
        Me.IBSLabel36.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel36.TabIndex = 888
        Me.IBSLabel36.Text = "Kurztext"
        Me.IBSLabel36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NEU_SP6.AutoSize = False
        Me.NEU_SP6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP6.iBSAutoSelect = True
        Me.NEU_SP6.iBSFNr = 0
        Me.NEU_SP6.iBSMerkmal01 = Nothing
        Me.NEU_SP6.iBSMerkmal02 = Nothing
        Me.NEU_SP6.iBSPruefStatus = Nothing
        Me.NEU_SP6.iBSSMOD_ok = False
        Me.NEU_SP6.Location = New System.Drawing.Point(181, 265)
        Me.NEU_SP6.MaxLength = 1
        Me.NEU_SP6.Name = "NEU_SP6"
        Me.NEU_SP6.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP6.TabIndex = 924
        UltraToolTipInfo39.ToolTipText = "Aus eingegebener Spalte  des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP6, UltraToolTipInfo39)
        Me.NEU_SP6.WordWrap = False
        Me.NEU_SP7.AutoSize = False
        Me.NEU_SP7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP7.iBSAutoSelect = True
        Me.NEU_SP7.iBSFNr = 0
        Me.NEU_SP7.iBSMerkmal01 = Nothing
        Me.NEU_SP7.iBSMerkmal02 = Nothing
        Me.NEU_SP7.iBSPruefStatus = Nothing
        Me.NEU_SP7.iBSSMOD_ok = False
        Me.NEU_SP7.Location = New System.Drawing.Point(181, 290)
        Me.NEU_SP7.MaxLength = 1
        Me.NEU_SP7.Name = "NEU_SP7"
        Me.NEU_SP7.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP7.TabIndex = 925
        UltraToolTipInfo40.ToolTipText = "Aus eingegebener Spalte  des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP7, UltraToolTipInfo40)
        Me.NEU_SP7.WordWrap = False
        Me.IBSLabel34.iBSMerkmal01 = Nothing
        Me.IBSLabel34.iBSMerkmal02 = Nothing
        Me.IBSLabel34.Location = New System.Drawing.Point(9, 290)
        Me.IBSLabel34.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel34.Name = "IBSLabel34"
        Me.IBSLabel34.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel34.TabIndex = 884
        Me.IBSLabel34.Text = "Druck OZ"
        Me.IBSLabel34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel33.iBSMerkmal01 = Nothing
        Me.IBSLabel33.iBSMerkmal02 = Nothing
        Me.IBSLabel33.Location = New System.Drawing.Point(9, 190)
        Me.IBSLabel33.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel33.Name = "IBSLabel33"
        Me.IBSLabel33.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel33.TabIndex = 882
        Me.IBSLabel33.Text = "Mengeneinheit"
        Me.IBSLabel33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NEU_SP1_0.AutoSize = False
        Me.NEU_SP1_0.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP1_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP1_0.iBSAutoSelect = True
        Me.NEU_SP1_0.iBSFNr = 0
        Me.NEU_SP1_0.iBSMerkmal01 = Nothing
        Me.NEU_SP1_0.iBSMerkmal02 = Nothing
        Me.NEU_SP1_0.iBSPruefStatus = Nothing
        Me.NEU_SP1_0.iBSSMOD_ok = False
        Me.NEU_SP1_0.Location = New System.Drawing.Point(181, 140)
        Me.NEU_SP1_0.MaxLength = 1
        Me.NEU_SP1_0.Name = "NEU_SP1_0"
        Me.NEU_SP1_0.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP1_0.TabIndex = 910
        UltraToolTipInfo41.ToolTipTextFormatted = "Spalte A,...,Z des Excelsheets (Teil 1)."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP1_0, UltraToolTipInfo41)
        Me.NEU_SP1_0.WordWrap = False
        Me.IBSLabel32.iBSMerkmal01 = Nothing
        Me.IBSLabel32.iBSMerkmal02 = Nothing
        Me.IBSLabel32.Location = New System.Drawing.Point(181, 108)
        Me.IBSLabel32.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel32.Name = "IBSLabel32"
        Me.IBSLabel32.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel32.TabIndex = 880
        Me.IBSLabel32.Text = "Spalte [A,B,...,Z]"
        Me.IBSLabel32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel29.iBSMerkmal01 = Nothing
        Me.IBSLabel29.iBSMerkmal02 = Nothing
        Me.IBSLabel29.Location = New System.Drawing.Point(244, 51)
        Me.IBSLabel29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel29.Name = "IBSLabel29"
        Me.IBSLabel29.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel29.TabIndex = 879
        Me.IBSLabel29.Text = " ▪ "
        Me.IBSLabel29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NEU_ZBIS.AutoSize = False
        Me.NEU_ZBIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_ZBIS.iBSAutoSelect = True
        Me.NEU_ZBIS.iBSFNr = 0
        Me.NEU_ZBIS.iBSMerkmal01 = Nothing
        Me.NEU_ZBIS.iBSMerkmal02 = Nothing
        Me.NEU_ZBIS.iBSPruefStatus = Nothing
        Me.NEU_ZBIS.iBSSMOD_ok = False
        Me.NEU_ZBIS.Location = New System.Drawing.Point(277, 51)
        Me.NEU_ZBIS.MaxLength = 6
        Me.NEU_ZBIS.Name = "NEU_ZBIS"
        Me.NEU_ZBIS.Size = New System.Drawing.Size(50, 25)
        Me.NEU_ZBIS.TabIndex = 902
        UltraToolTipInfo42.ToolTipText = "Bis zu dieser Zeilennummer des Excelsheets wird eingelesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_ZBIS, UltraToolTipInfo42)
        Me.NEU_ZBIS.WordWrap = False
        Me.NEU_ZVON.AutoSize = False
        Me.NEU_ZVON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_ZVON.iBSAutoSelect = True
        Me.NEU_ZVON.iBSFNr = 0
        Me.NEU_ZVON.iBSMerkmal01 = Nothing
        Me.NEU_ZVON.iBSMerkmal02 = Nothing
        Me.NEU_ZVON.iBSPruefStatus = Nothing
        Me.NEU_ZVON.iBSSMOD_ok = False
        Me.NEU_ZVON.Location = New System.Drawing.Point(181, 51)
        Me.NEU_ZVON.MaxLength = 6
        Me.NEU_ZVON.Name = "NEU_ZVON"
        Me.NEU_ZVON.Size = New System.Drawing.Size(50, 25)
        Me.NEU_ZVON.TabIndex = 901
        UltraToolTipInfo43.ToolTipText = "Ab dieser Zeilennummer des Excelsheets wird eingelesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_ZVON, UltraToolTipInfo43)
        Me.NEU_ZVON.WordWrap = False
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 103)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(730, 2)
        Me.GroupBox2.TabIndex = 876
        Me.GroupBox2.TabStop = False
        Me.IBSLabel30.iBSMerkmal01 = Nothing
        Me.IBSLabel30.iBSMerkmal02 = Nothing
        Me.IBSLabel30.Location = New System.Drawing.Point(9, 140)
        Me.IBSLabel30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel30.Name = "IBSLabel30"
        Me.IBSLabel30.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel30.TabIndex = 850
        Me.IBSLabel30.Text = "Ordnungszahl"
        Me.IBSLabel30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel31.iBSMerkmal01 = Nothing
        Me.IBSLabel31.iBSMerkmal02 = Nothing
        Me.IBSLabel31.Location = New System.Drawing.Point(9, 51)
        Me.IBSLabel31.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel31.Name = "IBSLabel31"
        Me.IBSLabel31.Size = New System.Drawing.Size(160, 25)
        Me.IBSLabel31.TabIndex = 847
        Me.IBSLabel31.Text = "Einlesen Zeile Von/Bis"
        Me.IBSLabel31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NEU_B_EIN.Image = My.Resources.Resources.srch_16
        Me.NEU_B_EIN.Location = New System.Drawing.Point(643, 26)
        Me.NEU_B_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_B_EIN.Name = "NEU_B_EIN"
        Me.NEU_B_EIN.Size = New System.Drawing.Size(36, 25)
        Me.NEU_B_EIN.TabIndex = 846
        UltraToolTipInfo44.ToolTipText = "Suchen nach Verzeichnissen/Dateien"
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_B_EIN, UltraToolTipInfo44)
        Me.NEU_B_EIN.UseVisualStyleBackColor = True
        Me.NEU_EIN.AutoSize = False
        Me.NEU_EIN.iBSAutoSelect = False
        Me.NEU_EIN.iBSFNr = 0
        Me.NEU_EIN.iBSMerkmal01 = Nothing
        Me.NEU_EIN.iBSMerkmal02 = Nothing
        Me.NEU_EIN.iBSPruefStatus = Nothing
        Me.NEU_EIN.iBSSMOD_ok = False
        Me.NEU_EIN.Location = New System.Drawing.Point(181, 26)
        Me.NEU_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_EIN.MaxLength = 255
        Me.NEU_EIN.Name = "NEU_EIN"
        Me.NEU_EIN.Size = New System.Drawing.Size(465, 25)
        Me.NEU_EIN.TabIndex = 900
        UltraToolTipInfo45.ToolTipTextFormatted = "Exceldatei mit den Positionen."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_EIN, UltraToolTipInfo45)
        Me.NEU_EIN.WordWrap = False
        Me.REBU_LB_VON.iBSMerkmal01 = Nothing
        Me.REBU_LB_VON.iBSMerkmal02 = Nothing
        Me.REBU_LB_VON.Location = New System.Drawing.Point(9, 26)
        Me.REBU_LB_VON.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.REBU_LB_VON.Name = "REBU_LB_VON"
        Me.REBU_LB_VON.Size = New System.Drawing.Size(120, 25)
        Me.REBU_LB_VON.TabIndex = 841
        Me.REBU_LB_VON.Text = "Eingabedatei"
        Me.REBU_LB_VON.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NEU_AB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NEU_AB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_AB.iBSHilfe_Einsprung = Nothing
        Me.NEU_AB.iBSMerkmal01 = Nothing
        Me.NEU_AB.iBSMerkmal02 = Nothing
        Me.NEU_AB.Location = New System.Drawing.Point(7, 374)
        Me.NEU_AB.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_AB.Name = "NEU_AB"
        Me.NEU_AB.Size = New System.Drawing.Size(210, 25)
        Me.NEU_AB.TabIndex = 931
        Me.NEU_AB.Text = "Abbruch"
        Me.NEU_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NEU_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_OK.iBSHilfe_Einsprung = Nothing
        Me.NEU_OK.iBSMerkmal01 = Nothing
        Me.NEU_OK.iBSMerkmal02 = Nothing
        Me.NEU_OK.Location = New System.Drawing.Point(217, 374)
        Me.NEU_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_OK.Name = "NEU_OK"
        Me.NEU_OK.Size = New System.Drawing.Size(210, 25)
        Me.NEU_OK.TabIndex = 930
        Me.NEU_OK.Text = "OK"
        Me.B_EXCEL.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.B_EXCEL.Location = New System.Drawing.Point(27, 781)
        Me.B_EXCEL.Name = "B_EXCEL"
        Me.B_EXCEL.Size = New System.Drawing.Size(420, 25)
        Me.B_EXCEL.TabIndex = 946
        Me.B_EXCEL.Text = "Excelsheet wählen"
        Me.B_EXCEL.UseVisualStyleBackColor = True
        Me.GB_EIN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_EIN.Controls.Add(Me.CB_19N)
        Me.GB_EIN.Controls.Add(Me.CB_20N)
        Me.GB_EIN.Controls.Add(Me.CB_19I)
        Me.GB_EIN.Controls.Add(Me.B_BIETER)
        Me.GB_EIN.Controls.Add(Me.H_BIETER)
        Me.GB_EIN.Controls.Add(Me.CB_20I)
        Me.GB_EIN.Controls.Add(Me.CB_19P)
        Me.GB_EIN.Controls.Add(Me.DD_PA)
        Me.GB_EIN.Controls.Add(Me.DD_GEW)
        Me.GB_EIN.Controls.Add(Me.CB_20P)
        Me.GB_EIN.Controls.Add(Me.CB_201)
        Me.GB_EIN.Controls.Add(Me.CB_191)
        Me.GB_EIN.Controls.Add(Me.CB_202)
        Me.GB_EIN.Controls.Add(Me.CB_192)
        Me.GB_EIN.Controls.Add(Me.CB_203)
        Me.GB_EIN.Controls.Add(Me.CB_193)
        Me.GB_EIN.Controls.Add(Me.CB_204)
        Me.GB_EIN.Controls.Add(Me.CB_194)
        Me.GB_EIN.Controls.Add(Me.CB_205)
        Me.GB_EIN.Controls.Add(Me.CB_195)
        Me.GB_EIN.Controls.Add(Me.IBSLabel42)
        Me.GB_EIN.Controls.Add(Me.IBSLabel41)
        Me.GB_EIN.Controls.Add(Me.CB_EP1)
        Me.GB_EIN.Controls.Add(Me.CB_18N)
        Me.GB_EIN.Controls.Add(Me.CB_18I)
        Me.GB_EIN.Controls.Add(Me.CB_18P)
        Me.GB_EIN.Controls.Add(Me.CB_181)
        Me.GB_EIN.Controls.Add(Me.CB_182)
        Me.GB_EIN.Controls.Add(Me.CB_183)
        Me.GB_EIN.Controls.Add(Me.CB_184)
        Me.GB_EIN.Controls.Add(Me.CB_185)
        Me.GB_EIN.Controls.Add(Me.CB_17N)
        Me.GB_EIN.Controls.Add(Me.CB_17I)
        Me.GB_EIN.Controls.Add(Me.CB_17P)
        Me.GB_EIN.Controls.Add(Me.CB_171)
        Me.GB_EIN.Controls.Add(Me.CB_172)
        Me.GB_EIN.Controls.Add(Me.CB_173)
        Me.GB_EIN.Controls.Add(Me.CB_174)
        Me.GB_EIN.Controls.Add(Me.CB_175)
        Me.GB_EIN.Controls.Add(Me.CB_16N)
        Me.GB_EIN.Controls.Add(Me.CB_16I)
        Me.GB_EIN.Controls.Add(Me.CB_16P)
        Me.GB_EIN.Controls.Add(Me.CB_161)
        Me.GB_EIN.Controls.Add(Me.CB_162)
        Me.GB_EIN.Controls.Add(Me.CB_163)
        Me.GB_EIN.Controls.Add(Me.CB_164)
        Me.GB_EIN.Controls.Add(Me.CB_165)
        Me.GB_EIN.Controls.Add(Me.IBSLabel28)
        Me.GB_EIN.Controls.Add(Me.IBSLabel27)
        Me.GB_EIN.Controls.Add(Me.IBSLabel26)
        Me.GB_EIN.Controls.Add(Me.GroupBox1)
        Me.GB_EIN.Controls.Add(Me.CB_META_5)
        Me.GB_EIN.Controls.Add(Me.CB_META_4)
        Me.GB_EIN.Controls.Add(Me.CB_META_3)
        Me.GB_EIN.Controls.Add(Me.CB_META_1)
        Me.GB_EIN.Controls.Add(Me.CB_META_2)
        Me.GB_EIN.Controls.Add(Me.META_KT)
        Me.GB_EIN.Controls.Add(Me.META_ST)
        Me.GB_EIN.Controls.Add(Me.META_Label)
        Me.GB_EIN.Controls.Add(Me.IBSLabel25)
        Me.GB_EIN.Controls.Add(Me.EIN_BIS)
        Me.GB_EIN.Controls.Add(Me.EIN_VON)

    End Sub

End Class
