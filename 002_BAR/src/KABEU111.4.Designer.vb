Partial Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()

        Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die eingelesene Teilmenge wird um die bereits vorhandenen Mengenermittlungsdaten vermindert!", Infragistics.Win.ToolTipImage.Default, "Adresse", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo81 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bezeichnung für dieses Aufmaßblatt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo82 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Mengen werden in dieses Aufmaßblatt übertragen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo83 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nummer des Arbeitsblattes (Worksheet)", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo86 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Spalte der Teilmengen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo86a As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo87 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bis zu dieser Zeilennummer des Excelsheets wird eingelesen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo88 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ab dieser Zeilennummer des Excelsheets wird eingelesen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo89 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen/Dateien", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo90 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Bauakte", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8a As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Bauakte", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33a As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Bauakte", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.GB_ITM.Controls.Add(Me.ITM_SP4)
        Me.GB_ITM.Controls.Add(Me.IBSLabel53)
        Me.GB_ITM.Controls.Add(Me.ITM_SP1)
        Me.GB_ITM.Controls.Add(Me.IBSLabel60)
        Me.GB_ITM.Controls.Add(Me.ITM_ZBIS)
        Me.GB_ITM.Controls.Add(Me.ITM_ZVON)
        Me.GB_ITM.Controls.Add(Me.IBSLabel62)
        Me.GB_ITM.Controls.Add(Me.IBSLabel63)
        Me.GB_ITM.Controls.Add(Me.ITM_B_EIN)
        Me.GB_ITM.Controls.Add(Me.ITM_EIN)
        Me.GB_ITM.Controls.Add(Me.IBSLabel64)
        Me.GB_ITM.Controls.Add(Me.ITM_AB)
        Me.GB_ITM.Controls.Add(Me.ITM_OK)
        Me.GB_ITM.iBSHilfe_Einsprung = Nothing
        Me.GB_ITM.iBSMerkmal01 = Nothing
        Me.GB_ITM.iBSMerkmal02 = Nothing
        Me.GB_ITM.Location = New System.Drawing.Point(468, 252)
        Me.GB_ITM.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ITM.Name = "GB_ITM"
        Me.GB_ITM.Size = New System.Drawing.Size(787, 245)
        Me.GB_ITM.TabIndex = 941
        Me.GB_ITM.Text = "Einlesen von Teilmengen aus Excel"
        Me.GB_ITM.Visible = False
        '
        'CB_ZUWACHS
        '
        Me.CB_ZUWACHS.Checked = True
        Me.CB_ZUWACHS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CB_ZUWACHS.iBSMerkmal01 = Nothing
        Me.CB_ZUWACHS.iBSMerkmal02 = Nothing
        Me.CB_ZUWACHS.Location = New System.Drawing.Point(428, 147)
        Me.CB_ZUWACHS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ZUWACHS.Name = "CB_ZUWACHS"
        Me.CB_ZUWACHS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ZUWACHS.Size = New System.Drawing.Size(217, 25)
        Me.CB_ZUWACHS.TabIndex = 939
        Me.CB_ZUWACHS.Text = "Zuwachsmengenermittlung"
        UltraToolTipInfo57.ToolTipText = "Aktiviert: Die eingelesene Teilmenge wird um die bereits vorhandenen Mengenermit" & _
    "tlungsdaten vermindert!"
        UltraToolTipInfo57.ToolTipTitle = "Adresse"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ZUWACHS, UltraToolTipInfo57)
        Me.CB_ZUWACHS.UseVisualStyleBackColor = True
        '
        'ITM_TIN
        '
        Me.ITM_TIN.AutoSize = False
        Me.ITM_TIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITM_TIN.iBSAutoSelect = True
        Me.ITM_TIN.iBSFNr = 0
        Me.ITM_TIN.iBSMerkmal01 = Nothing
        Me.ITM_TIN.iBSMerkmal02 = Nothing
        Me.ITM_TIN.iBSPruefStatus = Nothing
        Me.ITM_TIN.iBSSMOD_ok = False
        Me.ITM_TIN.Location = New System.Drawing.Point(181, 147)
        Me.ITM_TIN.MaxLength = 1
        Me.ITM_TIN.Name = "ITM_TIN"
        Me.ITM_TIN.Size = New System.Drawing.Size(25, 25)
        Me.ITM_TIN.TabIndex = 936
        UltraToolTipInfo55.ToolTipTextFormatted = "Ein evtl. vorhandenes Trennzeichen zwischen Positionsnummer und Index, z.B. '.'."
        Me.UTOOLTIP.SetUltraToolTip(Me.ITM_TIN, UltraToolTipInfo55)
        Me.ITM_TIN.WordWrap = False
        '
        'IBSLabel49
        '
        Me.IBSLabel49.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel49.iBSMerkmal01 = Nothing
        Me.IBSLabel49.iBSMerkmal02 = Nothing
        Me.IBSLabel49.Location = New System.Drawing.Point(14, 147)
        Me.IBSLabel49.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel49.Name = "IBSLabel49"
        Me.IBSLabel49.Size = New System.Drawing.Size(163, 25)
        Me.IBSLabel49.TabIndex = 935
        Me.IBSLabel49.Text = "Trennzeichen Index"
        Me.IBSLabel49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_SP4
        '
        Me.LB_SP4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LB_SP4.iBSMerkmal01 = Nothing
        Me.LB_SP4.iBSMerkmal02 = Nothing
        Me.LB_SP4.Location = New System.Drawing.Point(643, 207)
        Me.LB_SP4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_SP4.Name = "LB_SP4"
        Me.LB_SP4.Size = New System.Drawing.Size(90, 25)
        Me.LB_SP4.TabIndex = 934
        Me.LB_SP4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_SP1
        '
        Me.LB_SP1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LB_SP1.iBSMerkmal01 = Nothing
        Me.LB_SP1.iBSMerkmal02 = Nothing
        Me.LB_SP1.Location = New System.Drawing.Point(435, 207)
        Me.LB_SP1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_SP1.Name = "LB_SP1"
        Me.LB_SP1.Size = New System.Drawing.Size(200, 25)
        Me.LB_SP1.TabIndex = 933
        Me.LB_SP1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ITM_BEZ
        '
        Me.ITM_BEZ.AutoSize = False
        Me.ITM_BEZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITM_BEZ.iBSAutoSelect = True
        Me.ITM_BEZ.iBSFNr = 0
        Me.ITM_BEZ.iBSMerkmal01 = Nothing
        Me.ITM_BEZ.iBSMerkmal02 = Nothing
        Me.ITM_BEZ.iBSPruefStatus = Nothing
        Me.ITM_BEZ.iBSSMOD_ok = False
        Me.ITM_BEZ.Location = New System.Drawing.Point(349, 80)
        Me.ITM_BEZ.MaxLength = 55
        Me.ITM_BEZ.Name = "ITM_BEZ"
        Me.ITM_BEZ.Size = New System.Drawing.Size(296, 25)
        Me.ITM_BEZ.TabIndex = 905
        UltraToolTipInfo81.ToolTipText = "Bezeichnung für dieses Aufmaßblatt"
        Me.UTOOLTIP.SetUltraToolTip(Me.ITM_BEZ, UltraToolTipInfo81)
        Me.ITM_BEZ.WordWrap = False
        '
        'ITM_ANR
        '
        Me.ITM_ANR.AutoSize = False
        Me.ITM_ANR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ITM_ANR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITM_ANR.iBSAutoSelect = True
        Me.ITM_ANR.iBSFNr = 0
        Me.ITM_ANR.iBSMerkmal01 = Nothing
        Me.ITM_ANR.iBSMerkmal02 = Nothing
        Me.ITM_ANR.iBSPruefStatus = Nothing
        Me.ITM_ANR.iBSSMOD_ok = False
        Me.ITM_ANR.Location = New System.Drawing.Point(181, 80)
        Me.ITM_ANR.MaxLength = 10
        Me.ITM_ANR.Name = "ITM_ANR"
        Me.ITM_ANR.Size = New System.Drawing.Size(146, 25)
        Me.ITM_ANR.TabIndex = 904
        UltraToolTipInfo82.ToolTipText = "Die Mengen werden in dieses Aufmaßblatt übertragen."
        Me.UTOOLTIP.SetUltraToolTip(Me.ITM_ANR, UltraToolTipInfo82)
        Me.ITM_ANR.WordWrap = False
        '
        'IBSLabel48
        '
        Me.IBSLabel48.iBSMerkmal01 = Nothing
        Me.IBSLabel48.iBSMerkmal02 = Nothing
        Me.IBSLabel48.Location = New System.Drawing.Point(9, 80)
        Me.IBSLabel48.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel48.Name = "IBSLabel48"
        Me.IBSLabel48.Size = New System.Drawing.Size(160, 25)
        Me.IBSLabel48.TabIndex = 932
        Me.IBSLabel48.Text = "Aufmaßblatt [JJMMTT/01...]"
        Me.IBSLabel48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ITM_NR
        '
        Me.ITM_NR.AutoSize = False
        Me.ITM_NR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITM_NR.iBSAutoSelect = True
        Me.ITM_NR.iBSFNr = 0
        Me.ITM_NR.iBSMerkmal01 = Nothing
        Me.ITM_NR.iBSMerkmal02 = Nothing
        Me.ITM_NR.iBSPruefStatus = Nothing
        Me.ITM_NR.iBSSMOD_ok = False
        Me.ITM_NR.Location = New System.Drawing.Point(479, 51)
        Me.ITM_NR.MaxLength = 50
        Me.ITM_NR.Name = "ITM_NR"
        Me.ITM_NR.Size = New System.Drawing.Size(166, 25)
        Me.ITM_NR.TabIndex = 903
        UltraToolTipInfo83.ToolTipText = "Nummer des Arbeitsblattes (Worksheet)"
        Me.UTOOLTIP.SetUltraToolTip(Me.ITM_NR, UltraToolTipInfo83)
        Me.ITM_NR.WordWrap = False
        '
        'IBSLabel51
        '
        Me.IBSLabel51.iBSMerkmal01 = Nothing
        Me.IBSLabel51.iBSMerkmal02 = Nothing
        Me.IBSLabel51.Location = New System.Drawing.Point(349, 51)
        Me.IBSLabel51.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel51.Name = "IBSLabel51"
        Me.IBSLabel51.Size = New System.Drawing.Size(130, 25)
        Me.IBSLabel51.TabIndex = 903
        Me.IBSLabel51.Text = "Arbeitsblatt"
        Me.IBSLabel51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ITM_SP4
        '
        Me.ITM_SP4.AutoSize = False
        Me.ITM_SP4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ITM_SP4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITM_SP4.iBSAutoSelect = True
        Me.ITM_SP4.iBSFNr = 0
        Me.ITM_SP4.iBSMerkmal01 = Nothing
        Me.ITM_SP4.iBSMerkmal02 = Nothing
        Me.ITM_SP4.iBSPruefStatus = Nothing
        Me.ITM_SP4.iBSSMOD_ok = False
        Me.ITM_SP4.Location = New System.Drawing.Point(620, 105)
        Me.ITM_SP4.MaxLength = 1
        Me.ITM_SP4.Name = "ITM_SP4"
        Me.ITM_SP4.Size = New System.Drawing.Size(25, 25)
        Me.ITM_SP4.TabIndex = 907
        UltraToolTipInfo86.ToolTipText = "Spalte der Teilmengen."
        Me.UTOOLTIP.SetUltraToolTip(Me.ITM_SP4, UltraToolTipInfo86)
        Me.ITM_SP4.WordWrap = False
        '
        'IBSLabel53
        '
        Me.IBSLabel53.iBSMerkmal01 = Nothing
        Me.IBSLabel53.iBSMerkmal02 = Nothing
        Me.IBSLabel53.Location = New System.Drawing.Point(473, 105)
        Me.IBSLabel53.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel53.Name = "IBSLabel53"
        Me.IBSLabel53.Size = New System.Drawing.Size(140, 25)
        Me.IBSLabel53.TabIndex = 894
        Me.IBSLabel53.Text = "Teilmenge [A,B,...Z]"
        Me.IBSLabel53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ITM_SP1
        '
        Me.ITM_SP1.AutoSize = False
        Me.ITM_SP1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ITM_SP1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITM_SP1.iBSAutoSelect = True
        Me.ITM_SP1.iBSFNr = 0
        Me.ITM_SP1.iBSMerkmal01 = Nothing
        Me.ITM_SP1.iBSMerkmal02 = Nothing
        Me.ITM_SP1.iBSPruefStatus = Nothing
        Me.ITM_SP1.iBSSMOD_ok = False
        Me.ITM_SP1.Location = New System.Drawing.Point(181, 105)
        Me.ITM_SP1.MaxLength = 1
        Me.ITM_SP1.Name = "ITM_SP1"
        Me.ITM_SP1.Size = New System.Drawing.Size(25, 25)
        Me.ITM_SP1.TabIndex = 906
        UltraToolTipInfo86a.ToolTipTextFormatted = "Spalte A,...,Z des Excelsheets (Teil 1)."
        Me.UTOOLTIP.SetUltraToolTip(Me.ITM_SP1, UltraToolTipInfo86a)
        Me.ITM_SP1.WordWrap = False
        '
        'IBSLabel60
        '
        Me.IBSLabel60.iBSMerkmal01 = Nothing
        Me.IBSLabel60.iBSMerkmal02 = Nothing
        Me.IBSLabel60.Location = New System.Drawing.Point(244, 51)
        Me.IBSLabel60.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel60.Name = "IBSLabel60"
        Me.IBSLabel60.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel60.TabIndex = 879
        Me.IBSLabel60.Text = " ▪ "
        Me.IBSLabel60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ITM_ZBIS
        '
        Me.ITM_ZBIS.AutoSize = False
        Me.ITM_ZBIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITM_ZBIS.iBSAutoSelect = True
        Me.ITM_ZBIS.iBSFNr = 0
        Me.ITM_ZBIS.iBSMerkmal01 = Nothing
        Me.ITM_ZBIS.iBSMerkmal02 = Nothing
        Me.ITM_ZBIS.iBSPruefStatus = Nothing
        Me.ITM_ZBIS.iBSSMOD_ok = False
        Me.ITM_ZBIS.Location = New System.Drawing.Point(277, 51)
        Me.ITM_ZBIS.MaxLength = 6
        Me.ITM_ZBIS.Name = "ITM_ZBIS"
        Me.ITM_ZBIS.Size = New System.Drawing.Size(50, 25)
        Me.ITM_ZBIS.TabIndex = 902
        UltraToolTipInfo87.ToolTipText = "Bis zu dieser Zeilennummer des Excelsheets wird eingelesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.ITM_ZBIS, UltraToolTipInfo87)
        Me.ITM_ZBIS.WordWrap = False
        '
        'ITM_ZVON
        '
        Me.ITM_ZVON.AutoSize = False
        Me.ITM_ZVON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITM_ZVON.iBSAutoSelect = True
        Me.ITM_ZVON.iBSFNr = 0
        Me.ITM_ZVON.iBSMerkmal01 = Nothing
        Me.ITM_ZVON.iBSMerkmal02 = Nothing
        Me.ITM_ZVON.iBSPruefStatus = Nothing
        Me.ITM_ZVON.iBSSMOD_ok = False
        Me.ITM_ZVON.Location = New System.Drawing.Point(181, 51)
        Me.ITM_ZVON.MaxLength = 6
        Me.ITM_ZVON.Name = "ITM_ZVON"
        Me.ITM_ZVON.Size = New System.Drawing.Size(50, 25)
        Me.ITM_ZVON.TabIndex = 901
        UltraToolTipInfo88.ToolTipText = "Ab dieser Zeilennummer des Excelsheets wird eingelesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.ITM_ZVON, UltraToolTipInfo88)
        Me.ITM_ZVON.WordWrap = False
        '
        'IBSLabel62
        '
        Me.IBSLabel62.iBSMerkmal01 = Nothing
        Me.IBSLabel62.iBSMerkmal02 = Nothing
        Me.IBSLabel62.Location = New System.Drawing.Point(9, 105)
        Me.IBSLabel62.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel62.Name = "IBSLabel62"
        Me.IBSLabel62.Size = New System.Drawing.Size(165, 25)
        Me.IBSLabel62.TabIndex = 850
        Me.IBSLabel62.Text = "Ordnungszahl [A,B...Z]"
        Me.IBSLabel62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel63
        '
        Me.IBSLabel63.iBSMerkmal01 = Nothing
        Me.IBSLabel63.iBSMerkmal02 = Nothing
        Me.IBSLabel63.Location = New System.Drawing.Point(9, 51)
        Me.IBSLabel63.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel63.Name = "IBSLabel63"
        Me.IBSLabel63.Size = New System.Drawing.Size(160, 25)
        Me.IBSLabel63.TabIndex = 847
        Me.IBSLabel63.Text = "Einlesen Zeile Von/Bis"
        Me.IBSLabel63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ITM_B_EIN
        '
        Me.ITM_B_EIN.Image = My.Resources.Resources.srch_16
        Me.ITM_B_EIN.Location = New System.Drawing.Point(643, 26)
        Me.ITM_B_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.ITM_B_EIN.Name = "ITM_B_EIN"
        Me.ITM_B_EIN.Size = New System.Drawing.Size(36, 25)
        Me.ITM_B_EIN.TabIndex = 846
        UltraToolTipInfo89.ToolTipText = "Suchen nach Verzeichnissen/Dateien"
        Me.UTOOLTIP.SetUltraToolTip(Me.ITM_B_EIN, UltraToolTipInfo89)
        Me.ITM_B_EIN.UseVisualStyleBackColor = True
        '
        'ITM_EIN
        '
        Me.ITM_EIN.AutoSize = False
        Me.ITM_EIN.iBSAutoSelect = False
        Me.ITM_EIN.iBSFNr = 0
        Me.ITM_EIN.iBSMerkmal01 = Nothing
        Me.ITM_EIN.iBSMerkmal02 = Nothing
        Me.ITM_EIN.iBSPruefStatus = Nothing
        Me.ITM_EIN.iBSSMOD_ok = False
        Me.ITM_EIN.Location = New System.Drawing.Point(181, 26)
        Me.ITM_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.ITM_EIN.MaxLength = 255
        Me.ITM_EIN.Name = "ITM_EIN"
        Me.ITM_EIN.Size = New System.Drawing.Size(465, 25)
        Me.ITM_EIN.TabIndex = 900
        UltraToolTipInfo90.ToolTipTextFormatted = "Exceldatei mit den Positionen."
        Me.UTOOLTIP.SetUltraToolTip(Me.ITM_EIN, UltraToolTipInfo90)
        Me.ITM_EIN.WordWrap = False
        '
        'IBSLabel64
        '
        Me.IBSLabel64.iBSMerkmal01 = Nothing
        Me.IBSLabel64.iBSMerkmal02 = Nothing
        Me.IBSLabel64.Location = New System.Drawing.Point(9, 26)
        Me.IBSLabel64.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel64.Name = "IBSLabel64"
        Me.IBSLabel64.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel64.TabIndex = 841
        Me.IBSLabel64.Text = "Eingabedatei"
        Me.IBSLabel64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ITM_AB
        '
        Me.ITM_AB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITM_AB.iBSHilfe_Einsprung = Nothing
        Me.ITM_AB.iBSMerkmal01 = Nothing
        Me.ITM_AB.iBSMerkmal02 = Nothing
        Me.ITM_AB.Location = New System.Drawing.Point(7, 207)
        Me.ITM_AB.Margin = New System.Windows.Forms.Padding(4)
        Me.ITM_AB.Name = "ITM_AB"
        Me.ITM_AB.Size = New System.Drawing.Size(210, 25)
        Me.ITM_AB.TabIndex = 931
        Me.ITM_AB.Text = "Abbruch"
        '
        'ITM_OK
        '
        Me.ITM_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ITM_OK.iBSHilfe_Einsprung = Nothing
        Me.ITM_OK.iBSMerkmal01 = Nothing
        Me.ITM_OK.iBSMerkmal02 = Nothing
        Me.ITM_OK.Location = New System.Drawing.Point(217, 207)
        Me.ITM_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.ITM_OK.Name = "ITM_OK"
        Me.ITM_OK.Size = New System.Drawing.Size(210, 25)
        Me.ITM_OK.TabIndex = 930
        Me.ITM_OK.Text = "OK"
        '
        'GB_Calvavel
        '
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GB_Calvavel.Appearance = Appearance2
        Me.GB_Calvavel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid
        Me.GB_Calvavel.Controls.Add(Me.RTB)
        Me.GB_Calvavel.Controls.Add(Me.B_Calvavel_OZ_EIN1)
        Me.GB_Calvavel.Controls.Add(Me.B_Calvavel_AD_EIN1)
        Me.GB_Calvavel.Controls.Add(Me.B_Calvavel_PR_EIN1)
        Me.GB_Calvavel.Controls.Add(Me.Calvavel_AD_WS)
        Me.GB_Calvavel.Controls.Add(Me.Calvavel_PR_WS)
        Me.GB_Calvavel.Controls.Add(Me.Calvavel_OZ_WS)
        Me.GB_Calvavel.Controls.Add(Me.B_Calvavel_AD_EIN)
        Me.GB_Calvavel.Controls.Add(Me.Calvavel_AD_EIN)
        Me.GB_Calvavel.Controls.Add(Me.IBSLabel47)
        Me.GB_Calvavel.Controls.Add(Me.B_Calvavel_OZ_EIN)
        Me.GB_Calvavel.Controls.Add(Me.Calvavel_OZ_EIN)
        Me.GB_Calvavel.Controls.Add(Me.IBSLabel46)
        Me.GB_Calvavel.Controls.Add(Me.B_Calvavel_PR_EIN)
        Me.GB_Calvavel.Controls.Add(Me.Calvavel_PR_EIN)
        Me.GB_Calvavel.Controls.Add(Me.IBSLabel61)
        Me.GB_Calvavel.Controls.Add(Me.B_Calvavel_AB)
        Me.GB_Calvavel.Controls.Add(Me.B_Calvavel_OK)
        Me.GB_Calvavel.iBSHilfe_Einsprung = Nothing
        Me.GB_Calvavel.iBSMerkmal01 = Nothing
        Me.GB_Calvavel.iBSMerkmal02 = Nothing
        Me.GB_Calvavel.Location = New System.Drawing.Point(0, 79)
        Me.GB_Calvavel.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_Calvavel.Name = "GB_Calvavel"
        Me.GB_Calvavel.Size = New System.Drawing.Size(790, 165)
        Me.GB_Calvavel.TabIndex = 941
        Me.GB_Calvavel.Text = "Import Calvavel Arbeitsblätter"
        Me.GB_Calvavel.Visible = False
        '
        'RTB
        '
        Me.RTB.Location = New System.Drawing.Point(468, 141)
        Me.RTB.Name = "RTB"
        Me.RTB.Size = New System.Drawing.Size(48, 24)
        Me.RTB.TabIndex = 942
        Me.RTB.Text = ""
        Me.RTB.Visible = False
        '
        'B_Calvavel_OZ_EIN1
        '
        Me.B_Calvavel_OZ_EIN1.Image = My.Resources.Resources.forwd_16
        Me.B_Calvavel_OZ_EIN1.Location = New System.Drawing.Point(150, 51)
        Me.B_Calvavel_OZ_EIN1.Name = "B_Calvavel_OZ_EIN1"
        Me.B_Calvavel_OZ_EIN1.Size = New System.Drawing.Size(27, 25)
        Me.B_Calvavel_OZ_EIN1.TabIndex = 946
        UltraToolTipInfo8.ToolTipTextFormatted = "Minimieren/Maximieren des Bauaktenverzeichnisses."
        UltraToolTipInfo8.ToolTipTitle = "Bauakte"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_Calvavel_OZ_EIN1, UltraToolTipInfo8)
        Me.B_Calvavel_OZ_EIN1.UseVisualStyleBackColor = True
        Me.B_Calvavel_OZ_EIN1.Visible = False
        '
        'B_Calvavel_AD_EIN1
        '
        Me.B_Calvavel_AD_EIN1.Image = My.Resources.Resources.forwd_16
        Me.B_Calvavel_AD_EIN1.Location = New System.Drawing.Point(150, 76)
        Me.B_Calvavel_AD_EIN1.Name = "B_Calvavel_AD_EIN1"
        Me.B_Calvavel_AD_EIN1.Size = New System.Drawing.Size(27, 25)
        Me.B_Calvavel_AD_EIN1.TabIndex = 945
        UltraToolTipInfo8a.ToolTipTextFormatted = "Minimieren/Maximieren des Bauaktenverzeichnisses."
        UltraToolTipInfo8a.ToolTipTitle = "Bauakte"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_Calvavel_AD_EIN1, UltraToolTipInfo8a)
        Me.B_Calvavel_AD_EIN1.UseVisualStyleBackColor = True
        Me.B_Calvavel_AD_EIN1.Visible = False
        '
        'B_Calvavel_PR_EIN1
        '
        Me.B_Calvavel_PR_EIN1.Image = My.Resources.Resources.forwd_16
        Me.B_Calvavel_PR_EIN1.Location = New System.Drawing.Point(150, 26)
        Me.B_Calvavel_PR_EIN1.Name = "B_Calvavel_PR_EIN1"
        Me.B_Calvavel_PR_EIN1.Size = New System.Drawing.Size(27, 25)
        Me.B_Calvavel_PR_EIN1.TabIndex = 944
        UltraToolTipInfo33a.ToolTipTextFormatted = "Minimieren/Maximieren des Bauaktenverzeichnisses."
        UltraToolTipInfo33a.ToolTipTitle = "Bauakte"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_Calvavel_PR_EIN1, UltraToolTipInfo33a)
        Me.B_Calvavel_PR_EIN1.UseVisualStyleBackColor = True
        Me.B_Calvavel_PR_EIN1.Visible = False
        '
        'Calvavel_AD_WS
        '
        Me.Calvavel_AD_WS.AutoSize = False
        Me.Calvavel_AD_WS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Calvavel_AD_WS.iBSAutoSelect = True
        Me.Calvavel_AD_WS.iBSFNr = 0
        Me.Calvavel_AD_WS.iBSMerkmal01 = Nothing
        Me.Calvavel_AD_WS.iBSMerkmal02 = Nothing
        Me.Calvavel_AD_WS.iBSPruefStatus = Nothing
        Me.Calvavel_AD_WS.iBSSMOD_ok = False
        Me.Calvavel_AD_WS.Location = New System.Drawing.Point(682, 76)
        Me.Calvavel_AD_WS.MaxLength = 26
        Me.Calvavel_AD_WS.Name = "Calvavel_AD_WS"
        Me.Calvavel_AD_WS.Size = New System.Drawing.Size(90, 25)
        Me.Calvavel_AD_WS.TabIndex = 943
        UltraToolTipInfo16.ToolTipTextFormatted = "Arbeitsblatt (=Worksheet) dieser Exceldatei (Standard=<span style=""text-decoratio" & _
    "n:underline;"">Data</span>)."
        Me.UTOOLTIP.SetUltraToolTip(Me.Calvavel_AD_WS, UltraToolTipInfo16)
        Me.Calvavel_AD_WS.Visible = False
        Me.Calvavel_AD_WS.WordWrap = False
        '
        'Calvavel_PR_WS
        '
        Me.Calvavel_PR_WS.AutoSize = False
        Me.Calvavel_PR_WS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Calvavel_PR_WS.iBSAutoSelect = True
        Me.Calvavel_PR_WS.iBSFNr = 0
        Me.Calvavel_PR_WS.iBSMerkmal01 = Nothing
        Me.Calvavel_PR_WS.iBSMerkmal02 = Nothing
        Me.Calvavel_PR_WS.iBSPruefStatus = Nothing
        Me.Calvavel_PR_WS.iBSSMOD_ok = False
        Me.Calvavel_PR_WS.Location = New System.Drawing.Point(682, 26)
        Me.Calvavel_PR_WS.MaxLength = 26
        Me.Calvavel_PR_WS.Name = "Calvavel_PR_WS"
        Me.Calvavel_PR_WS.Size = New System.Drawing.Size(90, 25)
        Me.Calvavel_PR_WS.TabIndex = 942
        UltraToolTipInfo17.ToolTipTextFormatted = "Arbeitsblatt (=Worksheet) dieser Exceldatei (Standard=<span style=""text-decoratio" & _
    "n:underline;"">Data</span>)."
        Me.UTOOLTIP.SetUltraToolTip(Me.Calvavel_PR_WS, UltraToolTipInfo17)
        Me.Calvavel_PR_WS.WordWrap = False
        '
        'Calvavel_OZ_WS
        '
        Me.Calvavel_OZ_WS.AutoSize = False
        Me.Calvavel_OZ_WS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Calvavel_OZ_WS.iBSAutoSelect = True
        Me.Calvavel_OZ_WS.iBSFNr = 0
        Me.Calvavel_OZ_WS.iBSMerkmal01 = Nothing
        Me.Calvavel_OZ_WS.iBSMerkmal02 = Nothing
        Me.Calvavel_OZ_WS.iBSPruefStatus = Nothing
        Me.Calvavel_OZ_WS.iBSSMOD_ok = False
        Me.Calvavel_OZ_WS.Location = New System.Drawing.Point(682, 51)
        Me.Calvavel_OZ_WS.MaxLength = 26
        Me.Calvavel_OZ_WS.Name = "Calvavel_OZ_WS"
        Me.Calvavel_OZ_WS.Size = New System.Drawing.Size(90, 25)
        Me.Calvavel_OZ_WS.TabIndex = 941
        UltraToolTipInfo18.ToolTipTextFormatted = "Arbeitsblatt (=Worksheet) dieser Exceldatei (Standard=<span style=""text-decoratio" & _
    "n:underline;"">Data</span>)."
        Me.UTOOLTIP.SetUltraToolTip(Me.Calvavel_OZ_WS, UltraToolTipInfo18)
        Me.Calvavel_OZ_WS.WordWrap = False
        '
        'B_Calvavel_AD_EIN
        '
        Me.B_Calvavel_AD_EIN.Image = My.Resources.Resources.srch_16
        Me.B_Calvavel_AD_EIN.Location = New System.Drawing.Point(646, 76)
        Me.B_Calvavel_AD_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.B_Calvavel_AD_EIN.Name = "B_Calvavel_AD_EIN"
        Me.B_Calvavel_AD_EIN.Size = New System.Drawing.Size(36, 25)
        Me.B_Calvavel_AD_EIN.TabIndex = 936
        UltraToolTipInfo20.ToolTipTextFormatted = "Suchen nach Verzeichnissen/Dateien."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_Calvavel_AD_EIN, UltraToolTipInfo20)
        Me.B_Calvavel_AD_EIN.UseVisualStyleBackColor = True
        Me.B_Calvavel_AD_EIN.Visible = False
        '
        'Calvavel_AD_EIN
        '
        Me.Calvavel_AD_EIN.AutoSize = False
        Me.Calvavel_AD_EIN.iBSAutoSelect = False
        Me.Calvavel_AD_EIN.iBSFNr = 0
        Me.Calvavel_AD_EIN.iBSMerkmal01 = Nothing
        Me.Calvavel_AD_EIN.iBSMerkmal02 = Nothing
        Me.Calvavel_AD_EIN.iBSPruefStatus = Nothing
        Me.Calvavel_AD_EIN.iBSSMOD_ok = False
        Me.Calvavel_AD_EIN.Location = New System.Drawing.Point(181, 76)
        Me.Calvavel_AD_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.Calvavel_AD_EIN.MaxLength = 255
        Me.Calvavel_AD_EIN.Name = "Calvavel_AD_EIN"
        Me.Calvavel_AD_EIN.Size = New System.Drawing.Size(465, 25)
        Me.Calvavel_AD_EIN.TabIndex = 937
        UltraToolTipInfo22.ToolTipTextFormatted = "Exceldatei mit den Unternehmensdaten (Affaires)."
        Me.UTOOLTIP.SetUltraToolTip(Me.Calvavel_AD_EIN, UltraToolTipInfo22)
        Me.Calvavel_AD_EIN.Visible = False
        Me.Calvavel_AD_EIN.WordWrap = False
        '
        'IBSLabel47
        '
        Me.IBSLabel47.iBSMerkmal01 = Nothing
        Me.IBSLabel47.iBSMerkmal02 = Nothing
        Me.IBSLabel47.Location = New System.Drawing.Point(9, 76)
        Me.IBSLabel47.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel47.Name = "IBSLabel47"
        Me.IBSLabel47.Size = New System.Drawing.Size(130, 25)
        Me.IBSLabel47.TabIndex = 935
        Me.IBSLabel47.Text = "AG (Affaires)"
        Me.IBSLabel47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IBSLabel47.Visible = False
        '
        'B_Calvavel_OZ_EIN
        '
        Me.B_Calvavel_OZ_EIN.Image = My.Resources.Resources.srch_16
        Me.B_Calvavel_OZ_EIN.Location = New System.Drawing.Point(646, 51)
        Me.B_Calvavel_OZ_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.B_Calvavel_OZ_EIN.Name = "B_Calvavel_OZ_EIN"
        Me.B_Calvavel_OZ_EIN.Size = New System.Drawing.Size(36, 25)
        Me.B_Calvavel_OZ_EIN.TabIndex = 933
        UltraToolTipInfo24.ToolTipTextFormatted = "Suchen nach Verzeichnissen/Dateien."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_Calvavel_OZ_EIN, UltraToolTipInfo24)
        Me.B_Calvavel_OZ_EIN.UseVisualStyleBackColor = True
        '
        'Calvavel_OZ_EIN
        '
        Me.Calvavel_OZ_EIN.AutoSize = False
        Me.Calvavel_OZ_EIN.iBSAutoSelect = False
        Me.Calvavel_OZ_EIN.iBSFNr = 0
        Me.Calvavel_OZ_EIN.iBSMerkmal01 = Nothing
        Me.Calvavel_OZ_EIN.iBSMerkmal02 = Nothing
        Me.Calvavel_OZ_EIN.iBSPruefStatus = Nothing
        Me.Calvavel_OZ_EIN.iBSSMOD_ok = False
        Me.Calvavel_OZ_EIN.Location = New System.Drawing.Point(181, 51)
        Me.Calvavel_OZ_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.Calvavel_OZ_EIN.MaxLength = 255
        Me.Calvavel_OZ_EIN.Name = "Calvavel_OZ_EIN"
        Me.Calvavel_OZ_EIN.Size = New System.Drawing.Size(465, 25)
        Me.Calvavel_OZ_EIN.TabIndex = 934
        UltraToolTipInfo25.ToolTipTextFormatted = "Exceldatei mit den Positionen (Etude)."
        Me.UTOOLTIP.SetUltraToolTip(Me.Calvavel_OZ_EIN, UltraToolTipInfo25)
        Me.Calvavel_OZ_EIN.WordWrap = False
        '
        'IBSLabel46
        '
        Me.IBSLabel46.iBSMerkmal01 = Nothing
        Me.IBSLabel46.iBSMerkmal02 = Nothing
        Me.IBSLabel46.Location = New System.Drawing.Point(9, 51)
        Me.IBSLabel46.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel46.Name = "IBSLabel46"
        Me.IBSLabel46.Size = New System.Drawing.Size(130, 25)
        Me.IBSLabel46.TabIndex = 932
        Me.IBSLabel46.Text = "Positionen (Etude)"
        Me.IBSLabel46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_Calvavel_PR_EIN
        '
        Me.B_Calvavel_PR_EIN.Image = My.Resources.Resources.srch_16
        Me.B_Calvavel_PR_EIN.Location = New System.Drawing.Point(646, 26)
        Me.B_Calvavel_PR_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.B_Calvavel_PR_EIN.Name = "B_Calvavel_PR_EIN"
        Me.B_Calvavel_PR_EIN.Size = New System.Drawing.Size(36, 25)
        Me.B_Calvavel_PR_EIN.TabIndex = 846
        UltraToolTipInfo26.ToolTipTextFormatted = "Suchen nach Verzeichnissen/Dateien."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_Calvavel_PR_EIN, UltraToolTipInfo26)
        Me.B_Calvavel_PR_EIN.UseVisualStyleBackColor = True
        '
        'Calvavel_PR_EIN
        '
        Me.Calvavel_PR_EIN.AutoSize = False
        Me.Calvavel_PR_EIN.iBSAutoSelect = False
        Me.Calvavel_PR_EIN.iBSFNr = 0
        Me.Calvavel_PR_EIN.iBSMerkmal01 = Nothing
        Me.Calvavel_PR_EIN.iBSMerkmal02 = Nothing
        Me.Calvavel_PR_EIN.iBSPruefStatus = Nothing
        Me.Calvavel_PR_EIN.iBSSMOD_ok = False
        Me.Calvavel_PR_EIN.Location = New System.Drawing.Point(181, 26)
        Me.Calvavel_PR_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.Calvavel_PR_EIN.MaxLength = 255
        Me.Calvavel_PR_EIN.Name = "Calvavel_PR_EIN"
        Me.Calvavel_PR_EIN.Size = New System.Drawing.Size(465, 25)
        Me.Calvavel_PR_EIN.TabIndex = 900
        UltraToolTipInfo27.ToolTipTextFormatted = "Exceldatei mit den Projektbeschreibungen (Etude)."
        Me.UTOOLTIP.SetUltraToolTip(Me.Calvavel_PR_EIN, UltraToolTipInfo27)
        Me.Calvavel_PR_EIN.WordWrap = False
        '
        'IBSLabel61
        '
        Me.IBSLabel61.iBSMerkmal01 = Nothing
        Me.IBSLabel61.iBSMerkmal02 = Nothing
        Me.IBSLabel61.Location = New System.Drawing.Point(9, 26)
        Me.IBSLabel61.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel61.Name = "IBSLabel61"
        Me.IBSLabel61.Size = New System.Drawing.Size(130, 25)
        Me.IBSLabel61.TabIndex = 841
        Me.IBSLabel61.Text = "Projekt (Devis)"
        Me.IBSLabel61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_Calvavel_AB
        '
        Me.B_Calvavel_AB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_Calvavel_AB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_Calvavel_AB.iBSHilfe_Einsprung = Nothing
        Me.B_Calvavel_AB.iBSMerkmal01 = Nothing
        Me.B_Calvavel_AB.iBSMerkmal02 = Nothing
        Me.B_Calvavel_AB.Location = New System.Drawing.Point(7, 118)
        Me.B_Calvavel_AB.Margin = New System.Windows.Forms.Padding(4)
        Me.B_Calvavel_AB.Name = "B_Calvavel_AB"
        Me.B_Calvavel_AB.Size = New System.Drawing.Size(170, 25)
        Me.B_Calvavel_AB.TabIndex = 931
        Me.B_Calvavel_AB.Text = "Abbruch"
        '
        'B_Calvavel_OK
        '
        Me.B_Calvavel_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_Calvavel_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_Calvavel_OK.iBSHilfe_Einsprung = Nothing
        Me.B_Calvavel_OK.iBSMerkmal01 = Nothing
        Me.B_Calvavel_OK.iBSMerkmal02 = Nothing
        Me.B_Calvavel_OK.Location = New System.Drawing.Point(181, 118)
        Me.B_Calvavel_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.B_Calvavel_OK.Name = "B_Calvavel_OK"
        Me.B_Calvavel_OK.Size = New System.Drawing.Size(591, 25)
        Me.B_Calvavel_OK.TabIndex = 930
        Me.B_Calvavel_OK.Text = "OK"
        '
        'GB_NEU
        '
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GB_NEU.Appearance = Appearance1
        Me.GB_NEU.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularSolid
        Me.GB_NEU.Controls.Add(Me.CB_EP)
        Me.GB_NEU.Controls.Add(Me.IBSLabel54)
        Me.GB_NEU.Controls.Add(Me.IBSLabel52)
        Me.GB_NEU.Controls.Add(Me.IBSLabel50)
        Me.GB_NEU.Controls.Add(Me.IBSLabel45)
        Me.GB_NEU.Controls.Add(Me.PABAR2)
        Me.GB_NEU.Controls.Add(Me.PAEX2)
        Me.GB_NEU.Controls.Add(Me.IBSLabel44)
        Me.GB_NEU.Controls.Add(Me.PABAR1)
        Me.GB_NEU.Controls.Add(Me.PAEX1)
        Me.GB_NEU.Controls.Add(Me.NEU_SP8)
        Me.GB_NEU.Controls.Add(Me.IBSLabel43)
        Me.GB_NEU.Controls.Add(Me.NEU_SP1_2)
        Me.GB_NEU.Controls.Add(Me.NEU_SP1_1)
        Me.GB_NEU.Controls.Add(Me.NEU_NR)
        Me.GB_NEU.Controls.Add(Me.IBSLabel40)
        Me.GB_NEU.Controls.Add(Me.UPB)
        Me.GB_NEU.Controls.Add(Me.NEU_LFD)
        Me.GB_NEU.Controls.Add(Me.IBSLabel35)
        Me.GB_NEU.Controls.Add(Me.NEU_SP2)
        Me.GB_NEU.Controls.Add(Me.IBSLabel39)
        Me.GB_NEU.Controls.Add(Me.NEU_SP3)
        Me.GB_NEU.Controls.Add(Me.IBSLabel38)
        Me.GB_NEU.Controls.Add(Me.NEU_SP4)
        Me.GB_NEU.Controls.Add(Me.IBSLabel37)
        Me.GB_NEU.Controls.Add(Me.NEU_SP5)
        Me.GB_NEU.Controls.Add(Me.IBSLabel36)
        Me.GB_NEU.Controls.Add(Me.NEU_SP6)
        Me.GB_NEU.Controls.Add(Me.NEU_SP7)
        Me.GB_NEU.Controls.Add(Me.IBSLabel34)
        Me.GB_NEU.Controls.Add(Me.IBSLabel33)
        Me.GB_NEU.Controls.Add(Me.NEU_SP1_0)
        Me.GB_NEU.Controls.Add(Me.IBSLabel32)
        Me.GB_NEU.Controls.Add(Me.IBSLabel29)
        Me.GB_NEU.Controls.Add(Me.NEU_ZBIS)
        Me.GB_NEU.Controls.Add(Me.NEU_ZVON)
        Me.GB_NEU.Controls.Add(Me.GroupBox2)
        Me.GB_NEU.Controls.Add(Me.IBSLabel30)
        Me.GB_NEU.Controls.Add(Me.IBSLabel31)
        Me.GB_NEU.Controls.Add(Me.NEU_B_EIN)
        Me.GB_NEU.Controls.Add(Me.NEU_EIN)
        Me.GB_NEU.Controls.Add(Me.REBU_LB_VON)
        Me.GB_NEU.Controls.Add(Me.NEU_AB)
        Me.GB_NEU.Controls.Add(Me.NEU_OK)
        Me.GB_NEU.iBSHilfe_Einsprung = Nothing
        Me.GB_NEU.iBSMerkmal01 = Nothing
        Me.GB_NEU.iBSMerkmal02 = Nothing
        Me.GB_NEU.Location = New System.Drawing.Point(0, 361)
        Me.GB_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_NEU.Name = "GB_NEU"
        Me.GB_NEU.Size = New System.Drawing.Size(747, 408)
        Me.GB_NEU.TabIndex = 903
        Me.GB_NEU.Text = "Einlesen aus Excel direkt:"
    End Sub

End Class
