Partial Class KABAD310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Die Verwendung des Code-Editors ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABAD310))
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sortierreihenfolge: Adressen.", Infragistics.Win.ToolTipImage.Default, "Sortierreihenfolge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sortierreihenfolge: Blatt | Positionen.", Infragistics.Win.ToolTipImage.Default, "Adresse", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sortierreihenfolge: Positionen  Blätter.", Infragistics.Win.ToolTipImage.Default, "Sortierreihenfolge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Löschen der markierten Positionen im LV!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("F8: Übergabe aller [oder der markierten] Positionen an Excel oder PDF", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CB_BNR = New System.Windows.Forms.ToolStripComboBox()
        Me.B_BNR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.CB_KTR = New System.Windows.Forms.ToolStripComboBox()
        Me.B_KTR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_SUMME = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_Funktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MKZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MKZ_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MKZ_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MKZ_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BLATT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstb_BNR = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tstb_KZ = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_SUMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SORT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SORT_ADR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SORT_BLA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SORT_POS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.cnm218 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cnm218_Rechner = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm218_Editor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cnm_CUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm_COPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm_PASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmFernwartung = New System.Windows.Forms.ToolStripMenuItem()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ADANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.CB_ADR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_BLA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_POS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_GP = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_MARK = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.ADANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator2, Me.CB_BNR, Me.B_BNR, Me.ToolStripSeparator31, Me.CB_KTR, Me.B_KTR, Me.ToolStripSeparator24, Me.tsb_NORM, Me.ToolStripSeparator26, Me.ToolStripSeparator21, Me.tsb_SUMME, Me.ToolStripSeparator28})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(932, 27)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 24)
        Me.tsb_CALC.Text = "Rechner"
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 24)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'CB_BNR
        '
        Me.CB_BNR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CB_BNR.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_BNR.ForeColor = System.Drawing.Color.Blue
        Me.CB_BNR.Name = "CB_BNR"
        Me.CB_BNR.Size = New System.Drawing.Size(100, 27)
        Me.CB_BNR.ToolTipText = "Aufmaßblattverzeichnis"
        '
        'B_BNR
        '
        Me.B_BNR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_BNR.Image = My.Resources.Resources.forwd_16
        Me.B_BNR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_BNR.Name = "B_BNR"
        Me.B_BNR.Size = New System.Drawing.Size(23, 24)
        Me.B_BNR.ToolTipText = "Übernahme des Aufmaßblattes in die markierten Ansätze."
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(6, 27)
        '
        'CB_KTR
        '
        Me.CB_KTR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.CB_KTR.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_KTR.ForeColor = System.Drawing.Color.Blue
        Me.CB_KTR.Name = "CB_KTR"
        Me.CB_KTR.Size = New System.Drawing.Size(100, 27)
        Me.CB_KTR.ToolTipText = "Kostenträgerverzeichnis zur Übernahme in die Ansätze"
        '
        'B_KTR
        '
        Me.B_KTR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.B_KTR.Image = My.Resources.Resources.forwd_16
        Me.B_KTR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_KTR.Name = "B_KTR"
        Me.B_KTR.Size = New System.Drawing.Size(23, 24)
        Me.B_KTR.ToolTipText = "Übernahme des Kostenträgers in die markierten Ansätze."
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 27)
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_SUMME
        '
        Me.tsb_SUMME.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tsb_SUMME.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_SUMME.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_SUMME.Name = "tsb_SUMME"
        Me.tsb_SUMME.Size = New System.Drawing.Size(23, 24)
        Me.tsb_SUMME.Text = "Σ"
        Me.tsb_SUMME.ToolTipText = "Summe (€) der markierten Adressen."
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(6, 27)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_Funktion, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(932, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_Funktion
        '
        Me.tsm_Funktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator17, Me.tsm_MKZ, Me.ToolStripSeparator1, Me.tsm_BLATT, Me.tsm_KZ, Me.tsm_SUMME, Me.ToolStripSeparator19, Me.tsm_SORT, Me.ToolStripSeparator16, Me.tsm_EXCEL, Me.ToolStripSeparator15, Me.tsm_NORM, Me.ToolStripSeparator20, Me.tsm_ENDE, Me.ToolStripSeparator22})
        Me.tsm_Funktion.Name = "tsm_Funktion"
        Me.tsm_Funktion.Size = New System.Drawing.Size(93, 24)
        Me.tsm_Funktion.Text = "Funktionen"
        Me.tsm_Funktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(282, 6)
        '
        'tsm_MKZ
        '
        Me.tsm_MKZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator25, Me.tsm_MKZ_1, Me.tsm_MKZ_2, Me.tsm_MKZ_3, Me.ToolStripSeparator27})
        Me.tsm_MKZ.Name = "tsm_MKZ"
        Me.tsm_MKZ.Size = New System.Drawing.Size(285, 24)
        Me.tsm_MKZ.Text = "Mengenkennzeichen normieren"
        Me.tsm_MKZ.ToolTipText = "Das Mengenkennzeichen [MKZ] der markierten Adressen wird auf das gewählte Kennzei" &
    "chen gesetzt."
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(214, 6)
        '
        'tsm_MKZ_1
        '
        Me.tsm_MKZ_1.Name = "tsm_MKZ_1"
        Me.tsm_MKZ_1.Size = New System.Drawing.Size(217, 24)
        Me.tsm_MKZ_1.Text = "MKZ = 1 (LV Menge)"
        '
        'tsm_MKZ_2
        '
        Me.tsm_MKZ_2.Name = "tsm_MKZ_2"
        Me.tsm_MKZ_2.Size = New System.Drawing.Size(217, 24)
        Me.tsm_MKZ_2.Text = "MKZ = 2 (VA Menge)"
        '
        'tsm_MKZ_3
        '
        Me.tsm_MKZ_3.Name = "tsm_MKZ_3"
        Me.tsm_MKZ_3.Size = New System.Drawing.Size(217, 24)
        Me.tsm_MKZ_3.Text = "MKZ = 3 (FA Menge)"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(214, 6)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(282, 6)
        '
        'tsm_BLATT
        '
        Me.tsm_BLATT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator29, Me.tstb_BNR, Me.ToolStripSeparator30})
        Me.tsm_BLATT.Image = My.Resources.Resources.fastf_16
        Me.tsm_BLATT.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tsm_BLATT.Name = "tsm_BLATT"
        Me.tsm_BLATT.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsm_BLATT.Size = New System.Drawing.Size(285, 24)
        Me.tsm_BLATT.Text = "Blattnummer ändern"
        Me.tsm_BLATT.ToolTipText = "Ändern der Aufmaßblattnummer der markierten Ansätze."
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(157, 6)
        '
        'tstb_BNR
        '
        Me.tstb_BNR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tstb_BNR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tstb_BNR.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstb_BNR.MaxLength = 10
        Me.tstb_BNR.Name = "tstb_BNR"
        Me.tstb_BNR.Size = New System.Drawing.Size(100, 27)
        Me.tstb_BNR.ToolTipText = "In dieses Aufmaßblatt werden die markierten Ansätze verschoben."
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_KZ
        '
        Me.tsm_KZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstb_KZ})
        Me.tsm_KZ.Image = My.Resources.Resources.edit_16
        Me.tsm_KZ.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tsm_KZ.Name = "tsm_KZ"
        Me.tsm_KZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.tsm_KZ.Size = New System.Drawing.Size(285, 24)
        Me.tsm_KZ.Text = "KZ ändern"
        Me.tsm_KZ.ToolTipText = "Ändern des Mengenkennzeichens der markierten Ansätze /'H' (=Hilfsrechnung),  '*' " &
    "(=Kommentarzeile) oder '- '(=Leerzeichen)."
        '
        'tstb_KZ
        '
        Me.tstb_KZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tstb_KZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tstb_KZ.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstb_KZ.MaxLength = 10
        Me.tstb_KZ.Name = "tstb_KZ"
        Me.tstb_KZ.Size = New System.Drawing.Size(20, 27)
        Me.tstb_KZ.ToolTipText = "Dieses Kennzeichen ('H', '*' oder '- '(=Leerzeichen) wird in die markierten Ansät" &
    "ze übernommen."
        '
        'tsm_SUMME
        '
        Me.tsm_SUMME.Image = My.Resources.Resources.zoomi_16
        Me.tsm_SUMME.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tsm_SUMME.Name = "tsm_SUMME"
        Me.tsm_SUMME.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsm_SUMME.Size = New System.Drawing.Size(285, 24)
        Me.tsm_SUMME.Text = "Summierung"
        Me.tsm_SUMME.ToolTipText = "Summierung (€) aller markierten Ansätze."
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(282, 6)
        '
        'tsm_SORT
        '
        Me.tsm_SORT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator4, Me.tsm_SORT_ADR, Me.tsm_SORT_BLA, Me.tsm_SORT_POS, Me.ToolStripSeparator5})
        Me.tsm_SORT.Name = "tsm_SORT"
        Me.tsm_SORT.Size = New System.Drawing.Size(285, 24)
        Me.tsm_SORT.Text = "Sortierreihenfolge"
        Me.tsm_SORT.ToolTipText = "Einstellung der Sortierreihenfolge"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(299, 6)
        '
        'tsm_SORT_ADR
        '
        Me.tsm_SORT_ADR.CheckOnClick = True
        Me.tsm_SORT_ADR.Name = "tsm_SORT_ADR"
        Me.tsm_SORT_ADR.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_SORT_ADR.Size = New System.Drawing.Size(302, 24)
        Me.tsm_SORT_ADR.Text = "Nach Adressen"
        Me.tsm_SORT_ADR.ToolTipText = "Einstellung der Sortierreihenfolge: Nach Adressen aufsteigend."
        '
        'tsm_SORT_BLA
        '
        Me.tsm_SORT_BLA.CheckOnClick = True
        Me.tsm_SORT_BLA.Name = "tsm_SORT_BLA"
        Me.tsm_SORT_BLA.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsm_SORT_BLA.Size = New System.Drawing.Size(302, 24)
        Me.tsm_SORT_BLA.Text = "Nach Blatt | Positionen"
        Me.tsm_SORT_BLA.ToolTipText = "Einstellung der Sortierreihenfolge: Nach Blatt | Positionen aufsteigend."
        '
        'tsm_SORT_POS
        '
        Me.tsm_SORT_POS.CheckOnClick = True
        Me.tsm_SORT_POS.Name = "tsm_SORT_POS"
        Me.tsm_SORT_POS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_SORT_POS.Size = New System.Drawing.Size(302, 24)
        Me.tsm_SORT_POS.Text = "Nach Positionen | Blättern"
        Me.tsm_SORT_POS.ToolTipText = "Einstellung der Sortierreihenfolge: Nach Positionen | Blättern aufsteigend."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(299, 6)
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(282, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Image = CType(resources.GetObject("tsm_EXCEL.Image"), System.Drawing.Image)
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.Size = New System.Drawing.Size(285, 24)
        Me.tsm_EXCEL.Text = "Export --> Excel/PDF"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(282, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(285, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(282, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(285, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(282, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator23, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator12, Me.tsm_QUER, Me.ToolStripSeparator14})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(228, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_EXART_EXCEL
        '
        Me.tsm_EXART_EXCEL.CheckOnClick = True
        Me.tsm_EXART_EXCEL.Name = "tsm_EXART_EXCEL"
        Me.tsm_EXART_EXCEL.Size = New System.Drawing.Size(223, 24)
        Me.tsm_EXART_EXCEL.Text = "Excel"
        '
        'tsm_EXART_PDF
        '
        Me.tsm_EXART_PDF.CheckOnClick = True
        Me.tsm_EXART_PDF.Name = "tsm_EXART_PDF"
        Me.tsm_EXART_PDF.Size = New System.Drawing.Size(223, 24)
        Me.tsm_EXART_PDF.Text = "PDF"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(223, 24)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(228, 24)
        Me.tsm_GRAD.Text = "Schriftgrad [Export]"
        '
        'tsm_08
        '
        Me.tsm_08.CheckOnClick = True
        Me.tsm_08.Name = "tsm_08"
        Me.tsm_08.Size = New System.Drawing.Size(142, 24)
        Me.tsm_08.Text = "8 Punkte"
        '
        'tsm_09
        '
        Me.tsm_09.CheckOnClick = True
        Me.tsm_09.Name = "tsm_09"
        Me.tsm_09.Size = New System.Drawing.Size(142, 24)
        Me.tsm_09.Text = "9 Punkte"
        '
        'tsm_10
        '
        Me.tsm_10.CheckOnClick = True
        Me.tsm_10.Name = "tsm_10"
        Me.tsm_10.Size = New System.Drawing.Size(142, 24)
        Me.tsm_10.Text = "10 Punkte"
        '
        'tsm_11
        '
        Me.tsm_11.CheckOnClick = True
        Me.tsm_11.Name = "tsm_11"
        Me.tsm_11.Size = New System.Drawing.Size(142, 24)
        Me.tsm_11.Text = "11 Punkte"
        '
        'tsm_12
        '
        Me.tsm_12.CheckOnClick = True
        Me.tsm_12.Name = "tsm_12"
        Me.tsm_12.Size = New System.Drawing.Size(142, 24)
        Me.tsm_12.Text = "12 Punkte"
        '
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(228, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(228, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(228, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator8, Me.tsm_FAVI, Me.ToolStripSeparator10})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(28, 24)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(157, 6)
        '
        'cmnAnzeige
        '
        Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.cmnAnzeige.Name = "cmnAnzeige"
        Me.cmnAnzeige.Size = New System.Drawing.Size(161, 28)
        '
        'tsmiLoeschen
        '
        Me.tsmiLoeschen.Name = "tsmiLoeschen"
        Me.tsmiLoeschen.Size = New System.Drawing.Size(160, 24)
        Me.tsmiLoeschen.Text = "Satz löschen"
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'cnm218
        '
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(169, 160)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = My.Resources.Resources.calc_32
        Me.cnm218_Rechner.Name = "cnm218_Rechner"
        Me.cnm218_Rechner.Size = New System.Drawing.Size(168, 24)
        Me.cnm218_Rechner.Text = "Rechner"
        '
        'cnm218_Editor
        '
        Me.cnm218_Editor.Name = "cnm218_Editor"
        Me.cnm218_Editor.Size = New System.Drawing.Size(168, 24)
        Me.cnm218_Editor.Text = "Editor"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(165, 6)
        '
        'cnm_CUT
        '
        Me.cnm_CUT.Image = My.Resources.Resources.cut_32
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(168, 24)
        Me.cnm_CUT.Text = "Ausschneiden"
        '
        'cnm_COPY
        '
        Me.cnm_COPY.Image = My.Resources.Resources.copy_32
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(168, 24)
        Me.cnm_COPY.Text = "Kopieren"
        '
        'cnm_PASTE
        '
        Me.cnm_PASTE.Image = My.Resources.Resources.docs_32
        Me.cnm_PASTE.Name = "cnm_PASTE"
        Me.cnm_PASTE.Size = New System.Drawing.Size(168, 24)
        Me.cnm_PASTE.Text = "Einfügen"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(165, 6)
        '
        'tsmFernwartung
        '
        Me.tsmFernwartung.Name = "tsmFernwartung"
        Me.tsmFernwartung.Size = New System.Drawing.Size(168, 24)
        Me.tsmFernwartung.Text = "Fernwartung"
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 972)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ADANZ)
        Me.Panel1.Location = New System.Drawing.Point(0, 60)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(923, 580)
        Me.Panel1.TabIndex = 283
        '
        'ADANZ
        '
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ADANZ.DisplayLayout.Appearance = Appearance43
        Me.ADANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ADANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance44.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance44.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance44.BorderColor = System.Drawing.SystemColors.Window
        Me.ADANZ.DisplayLayout.GroupByBox.Appearance = Appearance44
        Appearance45.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ADANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance45
        Me.ADANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance46.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance46.BackColor2 = System.Drawing.SystemColors.Control
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance46.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ADANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance46
        Me.ADANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.ADANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ADANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance47
        Appearance48.BackColor = System.Drawing.SystemColors.Highlight
        Appearance48.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ADANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance48
        Me.ADANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ADANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Me.ADANZ.DisplayLayout.Override.CardAreaAppearance = Appearance54
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Appearance13.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ADANZ.DisplayLayout.Override.CellAppearance = Appearance13
        Me.ADANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ADANZ.DisplayLayout.Override.CellPadding = 0
        Appearance49.BackColor = System.Drawing.SystemColors.Control
        Appearance49.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance49.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance49.BorderColor = System.Drawing.SystemColors.Window
        Me.ADANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance49
        Appearance50.TextHAlignAsString = "Left"
        Me.ADANZ.DisplayLayout.Override.HeaderAppearance = Appearance50
        Me.ADANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ADANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.BorderColor = System.Drawing.Color.Silver
        Me.ADANZ.DisplayLayout.Override.RowAppearance = Appearance51
        Me.ADANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance52.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ADANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance52
        Me.ADANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ADANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ADANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ADANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ADANZ.iBSHilfe_Einsprung = Nothing
        Me.ADANZ.iBSMerkmal01 = Nothing
        Me.ADANZ.iBSMerkmal02 = Nothing
        Me.ADANZ.Location = New System.Drawing.Point(0, 0)
        Me.ADANZ.Name = "ADANZ"
        Me.ADANZ.Size = New System.Drawing.Size(921, 578)
        Me.ADANZ.TabIndex = 822
        Me.ADANZ.Visible = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'CB_ADR
        '
        Me.CB_ADR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_ADR.iBSMerkmal01 = Nothing
        Me.CB_ADR.iBSMerkmal02 = Nothing
        Me.CB_ADR.Location = New System.Drawing.Point(471, 28)
        Me.CB_ADR.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ADR.Name = "CB_ADR"
        Me.CB_ADR.Size = New System.Drawing.Size(100, 25)
        Me.CB_ADR.TabIndex = 305
        Me.CB_ADR.Text = "Adressen"
        UltraToolTipInfo1.ToolTipText = "Sortierreihenfolge: Adressen."
        UltraToolTipInfo1.ToolTipTitle = "Sortierreihenfolge"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ADR, UltraToolTipInfo1)
        Me.CB_ADR.UseVisualStyleBackColor = True
        '
        'CB_BLA
        '
        Me.CB_BLA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_BLA.iBSMerkmal01 = Nothing
        Me.CB_BLA.iBSMerkmal02 = Nothing
        Me.CB_BLA.Location = New System.Drawing.Point(571, 28)
        Me.CB_BLA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_BLA.Name = "CB_BLA"
        Me.CB_BLA.Size = New System.Drawing.Size(140, 25)
        Me.CB_BLA.TabIndex = 307
        Me.CB_BLA.Text = "Blatt | Positionen."
        UltraToolTipInfo2.ToolTipText = "Sortierreihenfolge: Blatt | Positionen."
        UltraToolTipInfo2.ToolTipTitle = "Adresse"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BLA, UltraToolTipInfo2)
        Me.CB_BLA.UseVisualStyleBackColor = True
        '
        'CB_POS
        '
        Me.CB_POS.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_POS.iBSMerkmal01 = Nothing
        Me.CB_POS.iBSMerkmal02 = Nothing
        Me.CB_POS.Location = New System.Drawing.Point(721, 28)
        Me.CB_POS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_POS.Name = "CB_POS"
        Me.CB_POS.Size = New System.Drawing.Size(150, 25)
        Me.CB_POS.TabIndex = 308
        Me.CB_POS.Text = "Positionen | Blätter"
        UltraToolTipInfo3.ToolTipText = "Sortierreihenfolge: Positionen  Blätter."
        UltraToolTipInfo3.ToolTipTitle = "Sortierreihenfolge"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_POS, UltraToolTipInfo3)
        Me.CB_POS.UseVisualStyleBackColor = True
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.Image = My.Resources.Resources.trash_161
        Me.F12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F12.Location = New System.Drawing.Point(781, 652)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(140, 25)
        Me.F12.TabIndex = 309
        Me.F12.Text = "F12: Löschen"
        UltraToolTipInfo4.ToolTipText = "Löschen der markierten Positionen im LV!"
        Me.UTOOLTIP.SetUltraToolTip(Me.F12, UltraToolTipInfo4)
        Me.F12.UseVisualStyleBackColor = True
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Image = CType(resources.GetObject("F8.Image"), System.Drawing.Image)
        Me.F8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F8.Location = New System.Drawing.Point(641, 652)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(140, 25)
        Me.F8.TabIndex = 310
        Me.F8.Text = "F8: Excel/PDF"
        UltraToolTipInfo5.ToolTipText = "F8: Übergabe aller [oder der markierten] Positionen an Excel oder PDF"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo5)
        Me.F8.UseVisualStyleBackColor = True
        '
        'CB_GP
        '
        Me.CB_GP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_GP.iBSMerkmal01 = Nothing
        Me.CB_GP.iBSMerkmal02 = Nothing
        Me.CB_GP.Location = New System.Drawing.Point(871, 28)
        Me.CB_GP.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_GP.Name = "CB_GP"
        Me.CB_GP.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_GP.Size = New System.Drawing.Size(21, 25)
        Me.CB_GP.TabIndex = 312
        UltraToolTipInfo6.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Nach jeder Posit" &
    "ion wird eine Zeile mit der Menge x EP = GP ausgewiesen.!"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_GP, UltraToolTipInfo6)
        Me.CB_GP.UseVisualStyleBackColor = True
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(7, 652)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(250, 25)
        Me.UPB.TabIndex = 302
        Me.UPB.Text = "[Formatted]"
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(491, 652)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(150, 25)
        Me.F7.TabIndex = 301
        Me.F7.Text = "F7: Ende"
        '
        'IBSLabel6
        '
        Me.IBSLabel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(386, 28)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel6.TabIndex = 306
        Me.IBSLabel6.Text = "Sortierung:"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_MARK
        '
        Me.B_MARK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_MARK.Location = New System.Drawing.Point(7, 652)
        Me.B_MARK.Margin = New System.Windows.Forms.Padding(4)
        Me.B_MARK.Name = "B_MARK"
        Me.B_MARK.Size = New System.Drawing.Size(200, 25)
        Me.B_MARK.TabIndex = 311
        Me.B_MARK.Text = "Alle Markieren"
        '
        'KABAD310
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(932, 721)
        Me.Controls.Add(Me.CB_GP)
        Me.Controls.Add(Me.B_MARK)
        Me.Controls.Add(Me.F12)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.CB_POS)
        Me.Controls.Add(Me.CB_BLA)
        Me.Controls.Add(Me.IBSLabel6)
        Me.Controls.Add(Me.CB_ADR)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KABAD310"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABAD310 - Adressliste"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.CB_ADR, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel6, 0)
        Me.Controls.SetChildIndex(Me.CB_BLA, 0)
        Me.Controls.SetChildIndex(Me.CB_POS, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.B_MARK, 0)
        Me.Controls.SetChildIndex(Me.CB_GP, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.ADANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
