Partial Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KADPP995))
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
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("SQL Commando", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Mit KASTL", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Mit KASLON", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Mit KASGER", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Mit KASMAT", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zielfirma, in die geschrieben wird.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Quellfirma, aus der die Daten stammen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Löschen der markierten Positionen im LV!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbENDE = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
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
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.SQLANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.PPANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_XR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_XR = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_MAKA = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.DD_KA = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.B_MAKA = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_PLANER = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_PLANER = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_SQL = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.SELECT_E = New System.Windows.Forms.ComboBox()
        Me.SELECT_P = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.SELECT_B = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_PROJEKT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_PROJEKT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_PROTO = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_ADPROTO = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_KAVOR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.KAVOR_DATEN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_USER = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.B_KAVOR = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_STAMM = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_KASTL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KASLON = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KASGER = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KASMAT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.ZFIRMA = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.QFIRMA = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_STAMM = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_PRWG = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_WG = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_PRAD = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_ADRESSEN = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.SQLANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PPANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_XR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_XR.SuspendLayout()
        CType(Me.GB_MAKA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_MAKA.SuspendLayout()
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_PLANER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PLANER.SuspendLayout()
        CType(Me.GB_SQL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_SQL.SuspendLayout()
        CType(Me.SELECT_P, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PROJEKT.SuspendLayout()
        CType(Me.GB_PROTO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PROTO.SuspendLayout()
        CType(Me.GB_KAVOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_KAVOR.SuspendLayout()
        CType(Me.KAVOR_DATEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_USER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_STAMM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_STAMM.SuspendLayout()
        CType(Me.ZFIRMA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QFIRMA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_PRWG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PRWG.SuspendLayout()
        CType(Me.GB_PRAD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PRAD.SuspendLayout()
        Me.SuspendLayout()
        'toolstripPGM
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator12, Me.tsbENDE})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 31)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 27)
        Me.toolstripPGM.TabIndex = 126
        'tsb_CALC
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(29, 24)
        Me.tsb_CALC.Text = "Rechner"
        'tsbHardCopy
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(29, 24)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        'ToolStripSeparator12
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 27)
        'tsbENDE
        Me.tsbENDE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbENDE.Image = My.Resources.Resources.close_32
        Me.tsbENDE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbENDE.Name = "tsbENDE"
        Me.tsbENDE.Size = New System.Drawing.Size(29, 24)
        Me.tsbENDE.Text = "Ende"
        'mnuPGM
        Me.mnuPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE, Me.tsb_NORM})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1272, 31)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        'tsm_FUNKTIONEN
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.tsm_NORM, Me.ToolStripSeparator13, Me.tsm_ENDE, Me.ToolStripSeparator14})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(95, 27)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        'ToolStripSeparator2
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(250, 6)
        'tsm_NORM
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(253, 26)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        'ToolStripSeparator13
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(250, 6)
        'tsm_ENDE
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(253, 26)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        'ToolStripSeparator14
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(250, 6)
        'tsm_OPTIONEN
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator4, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(85, 27)
        Me.tsm_OPTIONEN.Text = "Optionen"
        'ToolStripSeparator4
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(215, 6)
        'tsm_SCHRIST
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(218, 26)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        'tsm_TT
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(218, 26)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        'ToolStripSeparator11
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(215, 6)
        'tsm_HILFE
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator8, Me.tsm_FAVI, Me.ToolStripSeparator10})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(30, 27)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        'tsm_INFO
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(174, 26)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        'ToolStripSeparator8
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(171, 6)
        'tsm_FAVI
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(174, 26)
        Me.tsm_FAVI.Text = "Fernwartung"
        'ToolStripSeparator10
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(171, 6)
        'tsb_NORM
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = CType(resources.GetObject("tsb_NORM.Image"), System.Drawing.Image)
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(29, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        'cmnAnzeige
        Me.cmnAnzeige.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.cmnAnzeige.Name = "cmnAnzeige"
        Me.cmnAnzeige.Size = New System.Drawing.Size(161, 28)
        'tsmiLoeschen
        Me.tsmiLoeschen.Name = "tsmiLoeschen"
        Me.tsmiLoeschen.Size = New System.Drawing.Size(160, 24)
        Me.tsmiLoeschen.Text = "Satz löschen"
        'EP
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        'F11
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F11.Location = New System.Drawing.Point(966, 888)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(160, 25)
        Me.F11.TabIndex = 294
        Me.F11.Text = "F11: Drucken"
        Me.F11.UseVisualStyleBackColor = True
        'cnm218
        Me.cnm218.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(173, 172)
        'cnm218_Rechner
        Me.cnm218_Rechner.Image = My.Resources.Resources.calc_32
        Me.cnm218_Rechner.Name = "cnm218_Rechner"
        Me.cnm218_Rechner.Size = New System.Drawing.Size(172, 26)
        Me.cnm218_Rechner.Text = "Rechner"
        'cnm218_Editor
        Me.cnm218_Editor.Name = "cnm218_Editor"
        Me.cnm218_Editor.Size = New System.Drawing.Size(172, 26)
        Me.cnm218_Editor.Text = "Editor"
        'ToolStripSeparator6
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(169, 6)
        'cnm_CUT
        Me.cnm_CUT.Image = My.Resources.Resources.cut_32
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(172, 26)
        Me.cnm_CUT.Text = "Ausschneiden"
        'cnm_COPY
        Me.cnm_COPY.Image = My.Resources.Resources.copy_32
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(172, 26)
        Me.cnm_COPY.Text = "Kopieren"
        'cnm_PASTE
        Me.cnm_PASTE.Image = My.Resources.Resources.docs_32
        Me.cnm_PASTE.Name = "cnm_PASTE"
        Me.cnm_PASTE.Size = New System.Drawing.Size(172, 26)
        Me.cnm_PASTE.Text = "Einfügen"
        'ToolStripSeparator9
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(169, 6)
        'tsmFernwartung
        Me.tsmFernwartung.Name = "tsmFernwartung"
        Me.tsmFernwartung.Size = New System.Drawing.Size(172, 26)
        Me.tsmFernwartung.Text = "Fernwartung"
        'START_GE
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 1186)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        'Panel1
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top) _
            Or System.Windows.Forms.AnchorStyles.Bottom, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(0, 30)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1271, 850)
        Me.Panel1.TabIndex = 283
        'SPLITTER_VER
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_VER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        'SPLITTER_VER.Panel1
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SQLANZ)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.PPANZ)
        'SPLITTER_VER.Panel2
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_XR)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_MAKA)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_PLANER)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_SQL)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_PROJEKT)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_PROTO)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_KAVOR)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_STAMM)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_PRWG)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_PRAD)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1269, 848)
        Me.SPLITTER_VER.SplitterDistance = 736
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 287
        'SQLANZ
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.SQLANZ.DisplayLayout.Appearance = Appearance1
        Me.SQLANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.SQLANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.SQLANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SQLANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.SQLANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SQLANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.SQLANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.SQLANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SQLANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.SQLANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.SQLANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.SQLANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.SQLANZ.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.SQLANZ.DisplayLayout.Override.CellAppearance = Appearance8
        Me.SQLANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.SQLANZ.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.SQLANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.SQLANZ.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.SQLANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.SQLANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.SQLANZ.DisplayLayout.Override.RowAppearance = Appearance11
        Me.SQLANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SQLANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.SQLANZ.DisplayLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Vertical
        Me.SQLANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.SQLANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.SQLANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.SQLANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SQLANZ.iBSHilfe_Einsprung = Nothing
        Me.SQLANZ.iBSMerkmal01 = Nothing
        Me.SQLANZ.iBSMerkmal02 = Nothing
        Me.SQLANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SQLANZ.Location = New System.Drawing.Point(0, 0)
        Me.SQLANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.SQLANZ.Name = "SQLANZ"
        Me.SQLANZ.Size = New System.Drawing.Size(732, 844)
        Me.SQLANZ.TabIndex = 1
        Me.SQLANZ.Visible = False
        'PPANZ
        Me.PPANZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top) _
            Or System.Windows.Forms.AnchorStyles.Bottom, System.Windows.Forms.AnchorStyles)
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PPANZ.DisplayLayout.Appearance = Appearance13
        Me.PPANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PPANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.PPANZ.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PPANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.PPANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PPANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.PPANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PPANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PPANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PPANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.PPANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PPANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.PPANZ.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PPANZ.DisplayLayout.Override.CellAppearance = Appearance20
        Me.PPANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.PPANZ.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.PPANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.PPANZ.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.PPANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PPANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.PPANZ.DisplayLayout.Override.RowAppearance = Appearance23
        Me.PPANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PPANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.PPANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PPANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PPANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PPANZ.iBSHilfe_Einsprung = Nothing
        Me.PPANZ.iBSMerkmal01 = Nothing
        Me.PPANZ.iBSMerkmal02 = Nothing
        Me.PPANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PPANZ.Location = New System.Drawing.Point(0, 0)
        Me.PPANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PPANZ.Name = "PPANZ"
        Me.PPANZ.Size = New System.Drawing.Size(732, 844)
        Me.PPANZ.TabIndex = 0
        'GB_XR
        Me.GB_XR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.GB_XR.Controls.Add(Me.B_XR)
        Me.GB_XR.iBSHilfe_Einsprung = Nothing
        Me.GB_XR.iBSMerkmal01 = Nothing
        Me.GB_XR.iBSMerkmal02 = Nothing
        Me.GB_XR.Location = New System.Drawing.Point(0, 540)
        Me.GB_XR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_XR.Name = "GB_XR"
        Me.GB_XR.Size = New System.Drawing.Size(461, 50)
        Me.GB_XR.TabIndex = 307
        Me.GB_XR.Visible = False
        'B_XR
        Me.B_XR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.B_XR.Location = New System.Drawing.Point(15, 12)
        Me.B_XR.Margin = New System.Windows.Forms.Padding(4)
        Me.B_XR.Name = "B_XR"
        Me.B_XR.Size = New System.Drawing.Size(433, 25)
        Me.B_XR.TabIndex = 5
        Me.B_XR.Text = "Prüfung einer XRechnung"
        UltraToolTipInfo1.ToolTipTextFormatted = "Auswahl und Prüfung einer erzeugten XRechnung."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_XR, UltraToolTipInfo1)
        'GB_MAKA
        Me.GB_MAKA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.GB_MAKA.Controls.Add(Me.DD_KA)
        Me.GB_MAKA.Controls.Add(Me.B_MAKA)
        Me.GB_MAKA.iBSHilfe_Einsprung = Nothing
        Me.GB_MAKA.iBSMerkmal01 = Nothing
        Me.GB_MAKA.iBSMerkmal02 = Nothing
        Me.GB_MAKA.Location = New System.Drawing.Point(15, 760)
        Me.GB_MAKA.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_MAKA.Name = "GB_MAKA"
        Me.GB_MAKA.Size = New System.Drawing.Size(461, 80)
        Me.GB_MAKA.TabIndex = 306
        Me.GB_MAKA.Visible = False
        'DD_KA
        Me.DD_KA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.DD_KA.AutoSize = False
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA.DisplayLayout.Appearance = Appearance25
        Me.DD_KA.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.DD_KA.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.DD_KA.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.DD_KA.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.CardAreaAppearance = Appearance31
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA.DisplayLayout.Override.CellAppearance = Appearance32
        Me.DD_KA.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DD_KA.DisplayLayout.Override.CellPadding = 0
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Appearance34.TextHAlignAsString = "Left"
        Me.DD_KA.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.DD_KA.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA.DisplayLayout.Override.RowAppearance = Appearance35
        Me.DD_KA.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.DD_KA.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_KA.iBSMerkmal01 = Nothing
        Me.DD_KA.iBSMerkmal02 = Nothing
        Me.DD_KA.Location = New System.Drawing.Point(15, 37)
        Me.DD_KA.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KA.Name = "DD_KA"
        Me.DD_KA.Size = New System.Drawing.Size(433, 25)
        Me.DD_KA.TabIndex = 104
        'B_MAKA
        Me.B_MAKA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.B_MAKA.Location = New System.Drawing.Point(15, 12)
        Me.B_MAKA.Margin = New System.Windows.Forms.Padding(4)
        Me.B_MAKA.Name = "B_MAKA"
        Me.B_MAKA.Size = New System.Drawing.Size(433, 25)
        Me.B_MAKA.TabIndex = 5
        Me.B_MAKA.Text = "Kostenarteninitalisierung der Materialtabelle"
        'GB_PLANER
        Me.GB_PLANER.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.GB_PLANER.Controls.Add(Me.B_PLANER)
        Me.GB_PLANER.iBSHilfe_Einsprung = Nothing
        Me.GB_PLANER.iBSMerkmal01 = Nothing
        Me.GB_PLANER.iBSMerkmal02 = Nothing
        Me.GB_PLANER.Location = New System.Drawing.Point(0, 250)
        Me.GB_PLANER.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PLANER.Name = "GB_PLANER"
        Me.GB_PLANER.Size = New System.Drawing.Size(461, 50)
        Me.GB_PLANER.TabIndex = 304
        'B_PLANER
        Me.B_PLANER.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.B_PLANER.Location = New System.Drawing.Point(15, 12)
        Me.B_PLANER.Margin = New System.Windows.Forms.Padding(4)
        Me.B_PLANER.Name = "B_PLANER"
        Me.B_PLANER.Size = New System.Drawing.Size(433, 25)
        Me.B_PLANER.TabIndex = 5
        Me.B_PLANER.Text = "Prüfung auf fehlende Planer in den Projekten"
        'GB_SQL
        Me.GB_SQL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.GB_SQL.Controls.Add(Me.SELECT_E)
        Me.GB_SQL.Controls.Add(Me.SELECT_P)
        Me.GB_SQL.Controls.Add(Me.SELECT_B)
        Me.GB_SQL.iBSHilfe_Einsprung = Nothing
        Me.GB_SQL.iBSMerkmal01 = Nothing
        Me.GB_SQL.iBSMerkmal02 = Nothing
        Me.GB_SQL.Location = New System.Drawing.Point(0, 468)
        Me.GB_SQL.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_SQL.Name = "GB_SQL"
        Me.GB_SQL.Size = New System.Drawing.Size(461, 72)
        Me.GB_SQL.TabIndex = 305
        'SELECT_E
        Me.SELECT_E.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.SELECT_E.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SELECT_E.FormattingEnabled = True
        Me.SELECT_E.Location = New System.Drawing.Point(15, 36)
        Me.SELECT_E.Name = "SELECT_E"
        Me.SELECT_E.Size = New System.Drawing.Size(433, 24)
        Me.SELECT_E.TabIndex = 404
        UltraToolTipInfo2.ToolTipText = "SQL Commando"
        Me.UTOOLTIP.SetUltraToolTip(Me.SELECT_E, UltraToolTipInfo2)
        'SELECT_P
        Me.SELECT_P.AutoSize = False
        Me.SELECT_P.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SELECT_P.iBSAutoSelect = False
        Me.SELECT_P.iBSFNr = 0
        Me.SELECT_P.iBSMerkmal01 = Nothing
        Me.SELECT_P.iBSMerkmal02 = Nothing
        Me.SELECT_P.iBSPruefStatus = Nothing
        Me.SELECT_P.iBSSMOD_ok = False
        Me.SELECT_P.Location = New System.Drawing.Point(15, 12)
        Me.SELECT_P.MaxLength = 5
        Me.SELECT_P.Name = "SELECT_P"
        Me.SELECT_P.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.SELECT_P.Size = New System.Drawing.Size(60, 25)
        Me.SELECT_P.TabIndex = 402
        Me.SELECT_P.TabStop = False
        UltraToolTipInfo3.ToolTipTextFormatted = "Paßwort (=<span style=""text-decoration:underline;"">PASSWORT1</span> | <span style=""t" & _
            "ext-decoration:underline;"">PASSWORT2</span>)"
        Me.UTOOLTIP.SetUltraToolTip(Me.SELECT_P, UltraToolTipInfo3)
        Me.SELECT_P.WordWrap = False
        'SELECT_B
        Me.SELECT_B.Image = My.Resources.Resources.forwd_16
        Me.SELECT_B.Location = New System.Drawing.Point(75, 12)
        Me.SELECT_B.Margin = New System.Windows.Forms.Padding(4)
        Me.SELECT_B.Name = "SELECT_B"
        Me.SELECT_B.Size = New System.Drawing.Size(48, 25)
        Me.SELECT_B.TabIndex = 5
        'GB_PROJEKT
        Me.GB_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.GB_PROJEKT.Controls.Add(Me.B_PROJEKT)
        Me.GB_PROJEKT.iBSHilfe_Einsprung = Nothing
        Me.GB_PROJEKT.iBSMerkmal01 = Nothing
        Me.GB_PROJEKT.iBSMerkmal02 = Nothing
        Me.GB_PROJEKT.Location = New System.Drawing.Point(0, 100)
        Me.GB_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PROJEKT.Name = "GB_PROJEKT"
        Me.GB_PROJEKT.Size = New System.Drawing.Size(461, 50)
        Me.GB_PROJEKT.TabIndex = 305
        'B_PROJEKT
        Me.B_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.B_PROJEKT.Location = New System.Drawing.Point(15, 12)
        Me.B_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.B_PROJEKT.Name = "B_PROJEKT"
        Me.B_PROJEKT.Size = New System.Drawing.Size(433, 25)
        Me.B_PROJEKT.TabIndex = 5
        Me.B_PROJEKT.Text = "Prüfung auf 'leere' Projekte"
        UltraToolTipInfo4.ToolTipTextFormatted = "Prüfung aller Projekte, bei denen der kalk.EP, der fakt.EP und der Ziel-EP gleich" & _
            " '0' sind."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_PROJEKT, UltraToolTipInfo4)
        'GB_PROTO
        Me.GB_PROTO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.GB_PROTO.Controls.Add(Me.B_ADPROTO)
        Me.GB_PROTO.iBSHilfe_Einsprung = Nothing
        Me.GB_PROTO.iBSMerkmal01 = Nothing
        Me.GB_PROTO.iBSMerkmal02 = Nothing
        Me.GB_PROTO.Location = New System.Drawing.Point(0, 200)
        Me.GB_PROTO.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PROTO.Name = "GB_PROTO"
        Me.GB_PROTO.Size = New System.Drawing.Size(461, 50)
        Me.GB_PROTO.TabIndex = 304
        'B_ADPROTO
        Me.B_ADPROTO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.B_ADPROTO.Location = New System.Drawing.Point(15, 12)
        Me.B_ADPROTO.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ADPROTO.Name = "B_ADPROTO"
        Me.B_ADPROTO.Size = New System.Drawing.Size(433, 25)
        Me.B_ADPROTO.TabIndex = 5
        Me.B_ADPROTO.Text = "Anzeigen der Protokolltabelle"
        'GB_KAVOR
        Me.GB_KAVOR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.GB_KAVOR.Controls.Add(Me.KAVOR_DATEN)
        Me.GB_KAVOR.Controls.Add(Me.DD_USER)
        Me.GB_KAVOR.Controls.Add(Me.B_KAVOR)
        Me.GB_KAVOR.iBSHilfe_Einsprung = Nothing
        Me.GB_KAVOR.iBSMerkmal01 = Nothing
        Me.GB_KAVOR.iBSMerkmal02 = Nothing
        Me.GB_KAVOR.Location = New System.Drawing.Point(0, 300)
        Me.GB_KAVOR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_KAVOR.Name = "GB_KAVOR"
        Me.GB_KAVOR.Size = New System.Drawing.Size(461, 160)
        Me.GB_KAVOR.TabIndex = 304
        'KAVOR_DATEN
        Me.KAVOR_DATEN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.KAVOR_DATEN.AutoSize = False
        Me.KAVOR_DATEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KAVOR_DATEN.iBSAutoSelect = True
        Me.KAVOR_DATEN.iBSFNr = 0
        Me.KAVOR_DATEN.iBSMerkmal01 = Nothing
        Me.KAVOR_DATEN.iBSMerkmal02 = Nothing
        Me.KAVOR_DATEN.iBSPruefStatus = Nothing
        Me.KAVOR_DATEN.iBSSMOD_ok = False
        Me.KAVOR_DATEN.Location = New System.Drawing.Point(15, 68)
        Me.KAVOR_DATEN.Margin = New System.Windows.Forms.Padding(4)
        Me.KAVOR_DATEN.MaxLength = 32000
        Me.KAVOR_DATEN.Multiline = True
        Me.KAVOR_DATEN.Name = "KAVOR_DATEN"
        Me.KAVOR_DATEN.Size = New System.Drawing.Size(433, 75)
        Me.KAVOR_DATEN.TabIndex = 104
        Me.KAVOR_DATEN.TabStop = False
        'DD_USER
        Me.DD_USER.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.DD_USER.AutoSize = False
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_USER.DisplayLayout.Appearance = Appearance37
        Me.DD_USER.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_USER.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_USER.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_USER.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.DD_USER.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance40.BackColor2 = System.Drawing.SystemColors.Control
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_USER.DisplayLayout.GroupByBox.PromptAppearance = Appearance40
        Me.DD_USER.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_USER.DisplayLayout.MaxRowScrollRegions = 1
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_USER.DisplayLayout.Override.ActiveCellAppearance = Appearance41
        Appearance42.BackColor = System.Drawing.SystemColors.Highlight
        Appearance42.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_USER.DisplayLayout.Override.ActiveRowAppearance = Appearance42
        Me.DD_USER.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_USER.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Me.DD_USER.DisplayLayout.Override.CardAreaAppearance = Appearance43
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Appearance44.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_USER.DisplayLayout.Override.CellAppearance = Appearance44
        Me.DD_USER.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DD_USER.DisplayLayout.Override.CellPadding = 0
        Appearance45.BackColor = System.Drawing.SystemColors.Control
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_USER.DisplayLayout.Override.GroupByRowAppearance = Appearance45
        Appearance46.TextHAlignAsString = "Left"
        Me.DD_USER.DisplayLayout.Override.HeaderAppearance = Appearance46
        Me.DD_USER.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_USER.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Me.DD_USER.DisplayLayout.Override.RowAppearance = Appearance47
        Me.DD_USER.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance48.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_USER.DisplayLayout.Override.TemplateAddRowAppearance = Appearance48
        Me.DD_USER.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_USER.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_USER.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_USER.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_USER.iBSMerkmal01 = Nothing
        Me.DD_USER.iBSMerkmal02 = Nothing
        Me.DD_USER.Location = New System.Drawing.Point(15, 39)
        Me.DD_USER.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_USER.Name = "DD_USER"
        Me.DD_USER.Size = New System.Drawing.Size(433, 25)
        Me.DD_USER.TabIndex = 103
        'B_KAVOR
        Me.B_KAVOR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.B_KAVOR.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.B_KAVOR.Location = New System.Drawing.Point(15, 14)
        Me.B_KAVOR.Margin = New System.Windows.Forms.Padding(4)
        Me.B_KAVOR.Name = "B_KAVOR"
        Me.B_KAVOR.Size = New System.Drawing.Size(433, 25)
        Me.B_KAVOR.TabIndex = 6
        Me.B_KAVOR.Text = "Anzeigen der Benutzervorgaben [KAVOR...]"
        'GB_STAMM
        Me.GB_STAMM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.GB_STAMM.Controls.Add(Me.CB_KASTL)
        Me.GB_STAMM.Controls.Add(Me.CB_KASLON)
        Me.GB_STAMM.Controls.Add(Me.CB_KASGER)
        Me.GB_STAMM.Controls.Add(Me.CB_KASMAT)
        Me.GB_STAMM.Controls.Add(Me.ZFIRMA)
        Me.GB_STAMM.Controls.Add(Me.QFIRMA)
        Me.GB_STAMM.Controls.Add(Me.B_STAMM)
        Me.GB_STAMM.iBSHilfe_Einsprung = Nothing
        Me.GB_STAMM.iBSMerkmal01 = Nothing
        Me.GB_STAMM.iBSMerkmal02 = Nothing
        Me.GB_STAMM.Location = New System.Drawing.Point(0, 150)
        Me.GB_STAMM.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_STAMM.Name = "GB_STAMM"
        Me.GB_STAMM.Size = New System.Drawing.Size(461, 50)
        Me.GB_STAMM.TabIndex = 304
        'CB_KASTL
        Me.CB_KASTL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_KASTL.iBSMerkmal01 = Nothing
        Me.CB_KASTL.iBSMerkmal02 = Nothing
        Me.CB_KASTL.Location = New System.Drawing.Point(425, 11)
        Me.CB_KASTL.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASTL.Name = "CB_KASTL"
        Me.CB_KASTL.Size = New System.Drawing.Size(20, 25)
        Me.CB_KASTL.TabIndex = 302
        UltraToolTipInfo5.ToolTipText = "Aktiviert: Mit KASTL"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASTL, UltraToolTipInfo5)
        Me.CB_KASTL.UseVisualStyleBackColor = True
        Me.CB_KASTL.Visible = False
        'CB_KASLON
        Me.CB_KASLON.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_KASLON.iBSMerkmal01 = Nothing
        Me.CB_KASLON.iBSMerkmal02 = Nothing
        Me.CB_KASLON.Location = New System.Drawing.Point(405, 11)
        Me.CB_KASLON.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASLON.Name = "CB_KASLON"
        Me.CB_KASLON.Size = New System.Drawing.Size(20, 25)
        Me.CB_KASLON.TabIndex = 301
        UltraToolTipInfo6.ToolTipText = "Aktiviert: Mit KASLON"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASLON, UltraToolTipInfo6)
        Me.CB_KASLON.UseVisualStyleBackColor = True
        Me.CB_KASLON.Visible = False
        'CB_KASGER
        Me.CB_KASGER.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_KASGER.iBSMerkmal01 = Nothing
        Me.CB_KASGER.iBSMerkmal02 = Nothing
        Me.CB_KASGER.Location = New System.Drawing.Point(385, 11)
        Me.CB_KASGER.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASGER.Name = "CB_KASGER"
        Me.CB_KASGER.Size = New System.Drawing.Size(20, 25)
        Me.CB_KASGER.TabIndex = 300
        UltraToolTipInfo7.ToolTipText = "Aktiviert: Mit KASGER"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASGER, UltraToolTipInfo7)
        Me.CB_KASGER.UseVisualStyleBackColor = True
        Me.CB_KASGER.Visible = False
        'CB_KASMAT
        Me.CB_KASMAT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_KASMAT.iBSMerkmal01 = Nothing
        Me.CB_KASMAT.iBSMerkmal02 = Nothing
        Me.CB_KASMAT.Location = New System.Drawing.Point(365, 11)
        Me.CB_KASMAT.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASMAT.Name = "CB_KASMAT"
        Me.CB_KASMAT.Size = New System.Drawing.Size(20, 25)
        Me.CB_KASMAT.TabIndex = 299
        UltraToolTipInfo8.ToolTipText = "Aktiviert: Mit KASMAT"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASMAT, UltraToolTipInfo8)
        Me.CB_KASMAT.UseVisualStyleBackColor = True
        Me.CB_KASMAT.Visible = False
        'ZFIRMA
        Me.ZFIRMA.AutoSize = False
        Me.ZFIRMA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZFIRMA.iBSAutoSelect = False
        Me.ZFIRMA.iBSFNr = 0
        Me.ZFIRMA.iBSMerkmal01 = Nothing
        Me.ZFIRMA.iBSMerkmal02 = Nothing
        Me.ZFIRMA.iBSPruefStatus = Nothing
        Me.ZFIRMA.iBSSMOD_ok = False
        Me.ZFIRMA.Location = New System.Drawing.Point(55, 11)
        Me.ZFIRMA.MaxLength = 3
        Me.ZFIRMA.Name = "ZFIRMA"
        Me.ZFIRMA.Size = New System.Drawing.Size(40, 25)
        Me.ZFIRMA.TabIndex = 7
        UltraToolTipInfo9.ToolTipText = "Zielfirma, in die geschrieben wird."
        Me.UTOOLTIP.SetUltraToolTip(Me.ZFIRMA, UltraToolTipInfo9)
        Me.ZFIRMA.WordWrap = False
        'QFIRMA
        Me.QFIRMA.AutoSize = False
        Me.QFIRMA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QFIRMA.iBSAutoSelect = False
        Me.QFIRMA.iBSFNr = 0
        Me.QFIRMA.iBSMerkmal01 = Nothing
        Me.QFIRMA.iBSMerkmal02 = Nothing
        Me.QFIRMA.iBSPruefStatus = Nothing
        Me.QFIRMA.iBSSMOD_ok = False
        Me.QFIRMA.Location = New System.Drawing.Point(15, 11)
        Me.QFIRMA.MaxLength = 3
        Me.QFIRMA.Name = "QFIRMA"
        Me.QFIRMA.Size = New System.Drawing.Size(40, 25)
        Me.QFIRMA.TabIndex = 6
        UltraToolTipInfo10.ToolTipText = "Quellfirma, aus der die Daten stammen."
        Me.UTOOLTIP.SetUltraToolTip(Me.QFIRMA, UltraToolTipInfo10)
        Me.QFIRMA.WordWrap = False
        'B_STAMM
        Me.B_STAMM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.B_STAMM.Location = New System.Drawing.Point(95, 11)
        Me.B_STAMM.Margin = New System.Windows.Forms.Padding(4)
        Me.B_STAMM.Name = "B_STAMM"
        Me.B_STAMM.Size = New System.Drawing.Size(262, 25)
        Me.B_STAMM.TabIndex = 5
        Me.B_STAMM.Text = "Stammdatenerzeugung"
        'GB_PRWG
        Me.GB_PRWG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.GB_PRWG.Controls.Add(Me.B_WG)
        Me.GB_PRWG.iBSHilfe_Einsprung = Nothing
        Me.GB_PRWG.iBSMerkmal01 = Nothing
        Me.GB_PRWG.iBSMerkmal02 = Nothing
        Me.GB_PRWG.Location = New System.Drawing.Point(0, 50)
        Me.GB_PRWG.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PRWG.Name = "GB_PRWG"
        Me.GB_PRWG.Size = New System.Drawing.Size(461, 50)
        Me.GB_PRWG.TabIndex = 303
        'B_WG
        Me.B_WG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.B_WG.Location = New System.Drawing.Point(15, 12)
        Me.B_WG.Margin = New System.Windows.Forms.Padding(4)
        Me.B_WG.Name = "B_WG"
        Me.B_WG.Size = New System.Drawing.Size(433, 25)
        Me.B_WG.TabIndex = 5
        Me.B_WG.Text = "Prüfung auf fehlende Warengruppen"
        'GB_PRAD
        Me.GB_PRAD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.GB_PRAD.Controls.Add(Me.B_ADRESSEN)
        Me.GB_PRAD.iBSHilfe_Einsprung = Nothing
        Me.GB_PRAD.iBSMerkmal01 = Nothing
        Me.GB_PRAD.iBSMerkmal02 = Nothing
        Me.GB_PRAD.Location = New System.Drawing.Point(0, 0)
        Me.GB_PRAD.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PRAD.Name = "GB_PRAD"
        Me.GB_PRAD.Size = New System.Drawing.Size(461, 50)
        Me.GB_PRAD.TabIndex = 302
        'B_ADRESSEN
        Me.B_ADRESSEN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.B_ADRESSEN.Location = New System.Drawing.Point(15, 12)
        Me.B_ADRESSEN.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ADRESSEN.Name = "B_ADRESSEN"
        Me.B_ADRESSEN.Size = New System.Drawing.Size(433, 25)
        Me.B_ADRESSEN.TabIndex = 5
        Me.B_ADRESSEN.Text = "Prüfung auf nicht benötigte Adressen|Anschriften."
        'F2
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(646, 888)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(160, 25)
        Me.F2.TabIndex = 295
        Me.F2.Text = "F2: Alle Markieren"
        'UTOOLTIP
        Me.UTOOLTIP.ContainingControl = Me
        'F12
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.Image = My.Resources.Resources.trash_161
        Me.F12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F12.Location = New System.Drawing.Point(1126, 888)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(140, 25)
        Me.F12.TabIndex = 305
        Me.F12.Text = "F12: Löschen"
        UltraToolTipInfo11.ToolTipText = "Löschen der markierten Positionen im LV!"
        Me.UTOOLTIP.SetUltraToolTip(Me.F12, UltraToolTipInfo11)
        Me.F12.UseVisualStyleBackColor = True
        'UPB
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(4, 888)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(250, 25)
        Me.UPB.TabIndex = 304
        Me.UPB.Text = "[Formatted]"
        'OFD
        Me.OFD.FileName = "OpenFileDialog1"
        'F7
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(806, 888)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(160, 25)
        Me.F7.TabIndex = 306
        Me.F7.Text = "F7: Ende"
        'KADPP995
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 951)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.F12)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.F11)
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
        Me.MinimizeBox = False
        Me.Name = "KADPP995"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KADPP995 - Prüfprogramme"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.SQLANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PPANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_XR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_XR.ResumeLayout(False)
        CType(Me.GB_MAKA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_MAKA.ResumeLayout(False)
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_PLANER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PLANER.ResumeLayout(False)
        CType(Me.GB_SQL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_SQL.ResumeLayout(False)
        CType(Me.SELECT_P, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PROJEKT.ResumeLayout(False)
        CType(Me.GB_PROTO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PROTO.ResumeLayout(False)
        CType(Me.GB_KAVOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_KAVOR.ResumeLayout(False)
        CType(Me.KAVOR_DATEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_USER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_STAMM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_STAMM.ResumeLayout(False)
        CType(Me.ZFIRMA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QFIRMA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_PRWG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PRWG.ResumeLayout(False)
        CType(Me.GB_PRAD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PRAD.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
