Partial Class KABRA710
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABRA710))
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo69 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Archivverzeichnis wechseln", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Positionen werden eingelesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Eine evtl. vorhandene archivierte Anschriften werden in die Adressenverwaltung übernommen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Vorhandene Ausschreibungsdaten werden übernommen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die vorhandenen Positionen werden übernommen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die vorhandene Kalkulation wird übernommen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Vorhandene Mengenermittlungsdaten werden übernommen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Projektkopfdaten werden rearchiviert", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator77 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator78 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Valnolio = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator79 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Miberen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_I_Fenrivia = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator80 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Beck = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator81 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.FIRMA = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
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
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_ADR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_AUS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_POS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KAL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_MAS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_PRO = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.MUSTER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.MUSTER1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ADDIDENT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuTextEditor1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.ARANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.CB_FIBUCH = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.PASSWORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_ART = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.GB_EIN = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.FBD = New System.Windows.Forms.FolderBrowserDialog()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FIRMA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        CType(Me.PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MUSTER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MUSTER1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ADDIDENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuTextEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.ARANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PASSWORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ART, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ART.SuspendLayout()
        CType(Me.GB_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_EIN.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsb_CALC, Me.ToolStripSeparator7, Me.tsbHardCopy, Me.ToolStripSeparator11, Me.tsb_QUICKY, Me.ToolStripSeparator3, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 22)
        Me.tsb_CALC.Text = "Rechner"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = My.Resources.Resources.open_24
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(23, 22)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 22)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFunktion, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1272, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmFunktion
        '
        Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsm_QUICKY, Me.ToolStripSeparator12, Me.tsm_NORM, Me.ToolStripSeparator4, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsmFunktion.Name = "tsmFunktion"
        Me.tsmFunktion.Size = New System.Drawing.Size(93, 24)
        Me.tsmFunktion.Text = "Funktionen"
        Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(239, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(239, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(239, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator5})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(209, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(212, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(212, 24)
        Me.tsm_TT.Text = "Quicktipps anzeigen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(209, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator1, Me.tsm_FAVI, Me.ToolStripSeparator2})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(28, 24)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator77, Me.tsm_INFO_I, Me.ToolStripSeparator78, Me.tsm_I_Valnolio, Me.ToolStripSeparator79, Me.tsm_I_Miberen, Me.tsm_I_Fenrivia, Me.ToolStripSeparator80, Me.tsm_I_Beck, Me.ToolStripSeparator81})
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator77
        '
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.ToolStripSeparator77.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_INFO_I
        '
        Me.tsm_INFO_I.Image = My.Resources.Resources.about_16
        Me.tsm_INFO_I.Name = "tsm_INFO_I"
        Me.tsm_INFO_I.Size = New System.Drawing.Size(459, 24)
        Me.tsm_INFO_I.Text = "Programminformation"
        '
        'ToolStripSeparator78
        '
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Valnolio
        '
        Me.tsm_I_Valnolio.Image = CType(resources.GetObject("tsm_I_Valnolio.Image"), System.Drawing.Image)
        Me.tsm_I_Valnolio.Name = "tsm_I_Valnolio"
        Me.tsm_I_Valnolio.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Valnolio.Text = "Systemhaus Muster · 0000 00 000 · www.systemhaus.example/"
        Me.tsm_I_Valnolio.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator79
        '
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Miberen
        '
        Me.tsm_I_Miberen.Image = CType(resources.GetObject("tsm_I_Miberen.Image"), System.Drawing.Image)
        Me.tsm_I_Miberen.Name = "tsm_I_Miberen"
        Me.tsm_I_Miberen.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Miberen.Text = "M. Entwickler · 0000 000000 · bar@entwickler.example"
        Me.tsm_I_Miberen.ToolTipText = "Bauauftragsrechnung"
        '
        'tsm_I_Fenrivia
        '
        Me.tsm_I_Fenrivia.Image = CType(resources.GetObject("tsm_I_Fenrivia.Image"), System.Drawing.Image)
        Me.tsm_I_Fenrivia.Name = "tsm_I_Fenrivia"
        Me.tsm_I_Fenrivia.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Fenrivia.Text = "M. Berater · 0000 00000 · m_berater@systemhaus.example"
        Me.tsm_I_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        '
        'ToolStripSeparator80
        '
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.ToolStripSeparator80.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Beck
        '
        Me.tsm_I_Beck.Image = CType(resources.GetObject("tsm_I_Beck.Image"), System.Drawing.Image)
        Me.tsm_I_Beck.Name = "tsm_I_Beck"
        Me.tsm_I_Beck.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Beck.Text = "U. Betreuer · 0000 0000000 · u_betreuer@systemhaus.example"
        Me.tsm_I_Beck.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator81
        '
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(456, 6)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(157, 6)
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
        'FIRMA
        '
        Me.FIRMA.iBSAutoSelect = False
        Me.FIRMA.iBSFNr = 0
        Me.FIRMA.iBSMerkmal01 = Nothing
        Me.FIRMA.iBSMerkmal02 = Nothing
        Me.FIRMA.iBSPruefStatus = Nothing
        Me.FIRMA.iBSSMOD_ok = False
        Me.FIRMA.Location = New System.Drawing.Point(117, 32)
        Me.FIRMA.Margin = New System.Windows.Forms.Padding(4)
        Me.FIRMA.MaskInput = "nnnnnn"
        Me.FIRMA.MaxValue = 999
        Me.FIRMA.MinValue = 0
        Me.FIRMA.Name = "FIRMA"
        Me.FIRMA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.FIRMA.Size = New System.Drawing.Size(64, 24)
        Me.FIRMA.TabIndex = 1
        Me.FIRMA.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo23.ToolTipTextFormatted = "Eventuell abweichende Firmennummer, unter der dieses Projekt rearchiviert werden " &
    "soll."
        Me.UTOOLTIP.SetUltraToolTip(Me.FIRMA, UltraToolTipInfo23)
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
        Me.START_GE.Location = New System.Drawing.Point(344, 1061)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(14, 31)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(105, 25)
        Me.IBSLabel7.TabIndex = 382
        Me.IBSLabel7.Text = "Firma"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo4.ToolTipText = "Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel7, UltraToolTipInfo4)
        '
        'F2
        '
        Me.F2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                 Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(0, 763)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(903, 25)
        Me.F2.TabIndex = 22
        Me.F2.Text = "F2: Archivverzeichnis wechseln"
        UltraToolTipInfo69.ToolTipText = "Archivverzeichnis wechseln"
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo69)
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(1086, 763)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(180, 25)
        Me.F8.TabIndex = 20
        Me.F8.Text = "F8:  OK"
        UltraToolTipInfo7.ToolTipText = "Die Positionen werden eingelesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo7)
        Me.F8.UseVisualStyleBackColor = False
        '
        'CB_ADR
        '
        Me.CB_ADR.iBSMerkmal01 = Nothing
        Me.CB_ADR.iBSMerkmal02 = Nothing
        Me.CB_ADR.Location = New System.Drawing.Point(14, 413)
        Me.CB_ADR.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ADR.Name = "CB_ADR"
        Me.CB_ADR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ADR.Size = New System.Drawing.Size(187, 25)
        Me.CB_ADR.TabIndex = 15
        Me.CB_ADR.Text = "Anschriften"
        Me.CB_ADR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo35.ToolTipText = "Aktiviert: Eine evtl. vorhandene archivierte Anschriften werden in die Adressenve" &
    "rwaltung übernommen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ADR, UltraToolTipInfo35)
        Me.CB_ADR.UseVisualStyleBackColor = True
        Me.CB_ADR.Visible = False
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(14, 56)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(97, 25)
        Me.IBSLabel2.TabIndex = 383
        Me.IBSLabel2.Text = "Kennung"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo1.ToolTipText = "Stelle wird überlesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel2, UltraToolTipInfo1)
        '
        'PROJEKT
        '
        Me.PROJEKT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PROJEKT.iBSAutoSelect = False
        Me.PROJEKT.iBSFNr = 0
        Me.PROJEKT.iBSMerkmal01 = Nothing
        Me.PROJEKT.iBSMerkmal02 = Nothing
        Me.PROJEKT.iBSPruefStatus = Nothing
        Me.PROJEKT.iBSSMOD_ok = False
        Me.PROJEKT.Location = New System.Drawing.Point(117, 56)
        Me.PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.PROJEKT.MaxLength = 10
        Me.PROJEKT.Name = "PROJEKT"
        Me.PROJEKT.Size = New System.Drawing.Size(95, 24)
        Me.PROJEKT.TabIndex = 2
        UltraToolTipInfo20.ToolTipTextFormatted = "Projektummer unter der dieses <span style=""text-decoration:underline;"">einzelne</s" &
    "pan> Projekt rearchiviert werden soll."
        Me.UTOOLTIP.SetUltraToolTip(Me.PROJEKT, UltraToolTipInfo20)
        '
        'CB_AUS
        '
        Me.CB_AUS.iBSMerkmal01 = Nothing
        Me.CB_AUS.iBSMerkmal02 = Nothing
        Me.CB_AUS.Location = New System.Drawing.Point(14, 335)
        Me.CB_AUS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_AUS.Name = "CB_AUS"
        Me.CB_AUS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_AUS.Size = New System.Drawing.Size(187, 25)
        Me.CB_AUS.TabIndex = 14
        Me.CB_AUS.Text = "Ausschreibung"
        Me.CB_AUS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo3.ToolTipText = "Aktiviert: Vorhandene Ausschreibungsdaten werden übernommen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_AUS, UltraToolTipInfo3)
        Me.CB_AUS.UseVisualStyleBackColor = True
        '
        'CB_POS
        '
        Me.CB_POS.iBSMerkmal01 = Nothing
        Me.CB_POS.iBSMerkmal02 = Nothing
        Me.CB_POS.Location = New System.Drawing.Point(14, 101)
        Me.CB_POS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_POS.Name = "CB_POS"
        Me.CB_POS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_POS.Size = New System.Drawing.Size(187, 25)
        Me.CB_POS.TabIndex = 11
        Me.CB_POS.Text = "Positionen"
        Me.CB_POS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo55.ToolTipText = "Aktiviert: Die vorhandenen Positionen werden übernommen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_POS, UltraToolTipInfo55)
        Me.CB_POS.UseVisualStyleBackColor = True
        '
        'CB_KAL
        '
        Me.CB_KAL.iBSMerkmal01 = Nothing
        Me.CB_KAL.iBSMerkmal02 = Nothing
        Me.CB_KAL.Location = New System.Drawing.Point(14, 179)
        Me.CB_KAL.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KAL.Name = "CB_KAL"
        Me.CB_KAL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KAL.Size = New System.Drawing.Size(187, 25)
        Me.CB_KAL.TabIndex = 12
        Me.CB_KAL.Text = "Kalkulation"
        Me.CB_KAL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo56.ToolTipText = "Aktiviert: Die vorhandene Kalkulation wird übernommen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KAL, UltraToolTipInfo56)
        Me.CB_KAL.UseVisualStyleBackColor = True
        '
        'CB_MAS
        '
        Me.CB_MAS.iBSMerkmal01 = Nothing
        Me.CB_MAS.iBSMerkmal02 = Nothing
        Me.CB_MAS.Location = New System.Drawing.Point(14, 257)
        Me.CB_MAS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_MAS.Name = "CB_MAS"
        Me.CB_MAS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_MAS.Size = New System.Drawing.Size(187, 25)
        Me.CB_MAS.TabIndex = 13
        Me.CB_MAS.Text = "Mengenermittlung"
        Me.CB_MAS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo57.ToolTipText = "Aktiviert: Vorhandene Mengenermittlungsdaten werden übernommen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_MAS, UltraToolTipInfo57)
        Me.CB_MAS.UseVisualStyleBackColor = True
        '
        'CB_PRO
        '
        Me.CB_PRO.iBSMerkmal01 = Nothing
        Me.CB_PRO.iBSMerkmal02 = Nothing
        Me.CB_PRO.Location = New System.Drawing.Point(14, 23)
        Me.CB_PRO.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_PRO.Name = "CB_PRO"
        Me.CB_PRO.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_PRO.Size = New System.Drawing.Size(187, 25)
        Me.CB_PRO.TabIndex = 10
        Me.CB_PRO.Text = "Projektkopfdaten"
        Me.CB_PRO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2.ToolTipText = "Aktiviert: Die Projektkopfdaten werden rearchiviert"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PRO, UltraToolTipInfo2)
        Me.CB_PRO.UseVisualStyleBackColor = True
        '
        'MUSTER
        '
        Me.MUSTER.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.MUSTER.Font = New System.Drawing.Font("Courier New", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MUSTER.iBSAutoSelect = False
        Me.MUSTER.iBSFNr = 0
        Me.MUSTER.iBSMerkmal01 = Nothing
        Me.MUSTER.iBSMerkmal02 = Nothing
        Me.MUSTER.iBSPruefStatus = Nothing
        Me.MUSTER.iBSSMOD_ok = False
        Me.MUSTER.Location = New System.Drawing.Point(117, 94)
        Me.MUSTER.Margin = New System.Windows.Forms.Padding(4)
        Me.MUSTER.MaxLength = 10
        Me.MUSTER.Name = "MUSTER"
        Me.MUSTER.Size = New System.Drawing.Size(95, 24)
        Me.MUSTER.TabIndex = 3
        UltraToolTipInfo25.ToolTipTextFormatted = "Neuaufbau der Projektnummer: z.B. Die 1.Stelle bei der Eingabe = '3' bedeutet, dass" &
    " die '3'.Stelle der Originalprojektnummer zur 1.Stelle wird usw."
        Me.UTOOLTIP.SetUltraToolTip(Me.MUSTER, UltraToolTipInfo25)
        '
        'MUSTER1
        '
        Me.MUSTER1.Font = New System.Drawing.Font("Courier New", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MUSTER1.iBSAutoSelect = False
        Me.MUSTER1.iBSFNr = 0
        Me.MUSTER1.iBSMerkmal01 = Nothing
        Me.MUSTER1.iBSMerkmal02 = Nothing
        Me.MUSTER1.iBSPruefStatus = Nothing
        Me.MUSTER1.iBSSMOD_ok = False
        Me.MUSTER1.Location = New System.Drawing.Point(117, 118)
        Me.MUSTER1.Margin = New System.Windows.Forms.Padding(4)
        Me.MUSTER1.MaxLength = 10
        Me.MUSTER1.Name = "MUSTER1"
        Me.MUSTER1.ReadOnly = True
        Me.MUSTER1.Size = New System.Drawing.Size(95, 24)
        Me.MUSTER1.TabIndex = 385
        Me.MUSTER1.Text = "1234567890"
        UltraToolTipInfo26.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo11.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.MUSTER1, UltraToolTipInfo26)
        '
        'ADDIDENT
        '
        Me.ADDIDENT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ADDIDENT.Font = New System.Drawing.Font("Courier New", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ADDIDENT.iBSAutoSelect = False
        Me.ADDIDENT.iBSFNr = 0
        Me.ADDIDENT.iBSMerkmal01 = Nothing
        Me.ADDIDENT.iBSMerkmal02 = Nothing
        Me.ADDIDENT.iBSPruefStatus = Nothing
        Me.ADDIDENT.iBSSMOD_ok = False
        Me.ADDIDENT.Location = New System.Drawing.Point(212, 94)
        Me.ADDIDENT.Margin = New System.Windows.Forms.Padding(4)
        Me.ADDIDENT.MaxLength = 10
        Me.ADDIDENT.Name = "ADDIDENT"
        Me.ADDIDENT.Size = New System.Drawing.Size(95, 24)
        Me.ADDIDENT.TabIndex = 4
        UltraToolTipInfo11.ToolTipTextFormatted = "Um diese Zahl werden alle <span style=""text-decoration:underline;"">Identnummern</" &
    "span> der im Projekt vorhandenen Adressen erhöht!"
        Me.UTOOLTIP.SetUltraToolTip(Me.ADDIDENT, UltraToolTipInfo11)
        '
        'IBSuTextEditor1
        '
        Me.IBSuTextEditor1.Font = New System.Drawing.Font("Courier New", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSuTextEditor1.iBSAutoSelect = False
        Me.IBSuTextEditor1.iBSFNr = 0
        Me.IBSuTextEditor1.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor1.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor1.iBSPruefStatus = Nothing
        Me.IBSuTextEditor1.iBSSMOD_ok = False
        Me.IBSuTextEditor1.Location = New System.Drawing.Point(212, 118)
        Me.IBSuTextEditor1.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSuTextEditor1.MaxLength = 10
        Me.IBSuTextEditor1.Name = "IBSuTextEditor1"
        Me.IBSuTextEditor1.ReadOnly = True
        Me.IBSuTextEditor1.Size = New System.Drawing.Size(95, 23)
        Me.IBSuTextEditor1.TabIndex = 387
        Me.IBSuTextEditor1.Text = "ID Addition"
        UltraToolTipInfo9.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo9.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSuTextEditor1, UltraToolTipInfo9)
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(0, 52)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1275, 705)
        Me.Panel1.TabIndex = 296
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.ARANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.CB_FIBUCH)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PASSWORT)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_ART)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_EIN)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1268, 705)
        Me.SPLITTER_VER.SplitterDistance = 904
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 284
        '
        'ARANZ
        '
        Me.ARANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ARANZ.DisplayLayout.Appearance = Appearance9
        Me.ARANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ARANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.ARANZ.DisplayLayout.GroupByBox.Appearance = Appearance10
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ARANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance11
        Me.ARANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance12.BackColor2 = System.Drawing.SystemColors.Control
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance12.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ARANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance12
        Me.ARANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.ARANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ARANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance13
        Appearance14.BackColor = System.Drawing.SystemColors.Highlight
        Appearance14.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ARANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance14
        Me.ARANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ARANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Me.ARANZ.DisplayLayout.Override.CardAreaAppearance = Appearance15
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Appearance16.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ARANZ.DisplayLayout.Override.CellAppearance = Appearance16
        Me.ARANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ARANZ.DisplayLayout.Override.CellPadding = 0
        Appearance17.BackColor = System.Drawing.SystemColors.Control
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.ARANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance17
        Appearance18.TextHAlignAsString = "Left"
        Me.ARANZ.DisplayLayout.Override.HeaderAppearance = Appearance18
        Me.ARANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ARANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.Color.Silver
        Me.ARANZ.DisplayLayout.Override.RowAppearance = Appearance19
        Me.ARANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ARANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance8
        Me.ARANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ARANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ARANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ARANZ.iBSHilfe_Einsprung = Nothing
        Me.ARANZ.iBSMerkmal01 = Nothing
        Me.ARANZ.iBSMerkmal02 = Nothing
        Me.ARANZ.Location = New System.Drawing.Point(0, 0)
        Me.ARANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ARANZ.Name = "ARANZ"
        Me.ARANZ.Size = New System.Drawing.Size(902, 701)
        Me.ARANZ.TabIndex = 284
        '
        'CB_FIBUCH
        '
        Me.CB_FIBUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CB_FIBUCH.iBSMerkmal01 = Nothing
        Me.CB_FIBUCH.iBSMerkmal02 = Nothing
        Me.CB_FIBUCH.Location = New System.Drawing.Point(21, 663)
        Me.CB_FIBUCH.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_FIBUCH.Name = "CB_FIBUCH"
        Me.CB_FIBUCH.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_FIBUCH.Size = New System.Drawing.Size(100, 25)
        Me.CB_FIBUCH.TabIndex = 16
        Me.CB_FIBUCH.Text = "FIBUCH"
        Me.CB_FIBUCH.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_FIBUCH.UseVisualStyleBackColor = True
        '
        'PASSWORT
        '
        Me.PASSWORT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PASSWORT.AutoSize = False
        Me.PASSWORT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PASSWORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PASSWORT.iBSAutoSelect = False
        Me.PASSWORT.iBSFNr = 0
        Me.PASSWORT.iBSMerkmal01 = Nothing
        Me.PASSWORT.iBSMerkmal02 = Nothing
        Me.PASSWORT.iBSPruefStatus = Nothing
        Me.PASSWORT.iBSSMOD_ok = False
        Me.PASSWORT.Location = New System.Drawing.Point(121, 663)
        Me.PASSWORT.MaxLength = 10
        Me.PASSWORT.Name = "PASSWORT"
        Me.PASSWORT.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PASSWORT.Size = New System.Drawing.Size(60, 25)
        Me.PASSWORT.TabIndex = 51
        Me.PASSWORT.WordWrap = False
        '
        'GB_ART
        '
        Me.GB_ART.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ART.Controls.Add(Me.CB_MAS)
        Me.GB_ART.Controls.Add(Me.CB_KAL)
        Me.GB_ART.Controls.Add(Me.CB_POS)
        Me.GB_ART.Controls.Add(Me.CB_AUS)
        Me.GB_ART.Controls.Add(Me.CB_PRO)
        Me.GB_ART.Controls.Add(Me.CB_ADR)
        Me.GB_ART.iBSHilfe_Einsprung = Nothing
        Me.GB_ART.iBSMerkmal01 = Nothing
        Me.GB_ART.iBSMerkmal02 = Nothing
        Me.GB_ART.Location = New System.Drawing.Point(5, 164)
        Me.GB_ART.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ART.Name = "GB_ART"
        Me.GB_ART.Size = New System.Drawing.Size(330, 464)
        Me.GB_ART.TabIndex = 373
        Me.GB_ART.Text = "Rearchivieren von..."
        '
        'GB_EIN
        '
        Me.GB_EIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_EIN.Controls.Add(Me.IBSuTextEditor1)
        Me.GB_EIN.Controls.Add(Me.ADDIDENT)
        Me.GB_EIN.Controls.Add(Me.MUSTER1)
        Me.GB_EIN.Controls.Add(Me.MUSTER)
        Me.GB_EIN.Controls.Add(Me.IBSLabel1)
        Me.GB_EIN.Controls.Add(Me.PROJEKT)
        Me.GB_EIN.Controls.Add(Me.FIRMA)
        Me.GB_EIN.Controls.Add(Me.IBSLabel2)
        Me.GB_EIN.Controls.Add(Me.IBSLabel7)
        Me.GB_EIN.iBSHilfe_Einsprung = Nothing
        Me.GB_EIN.iBSMerkmal01 = Nothing
        Me.GB_EIN.iBSMerkmal02 = Nothing
        Me.GB_EIN.Location = New System.Drawing.Point(4, 4)
        Me.GB_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_EIN.Name = "GB_EIN"
        Me.GB_EIN.Size = New System.Drawing.Size(330, 152)
        Me.GB_EIN.TabIndex = 372
        '
        'IBSLabel1
        '
        Me.IBSLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(14, 93)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(100, 48)
        Me.IBSLabel1.TabIndex = 384
        Me.IBSLabel1.Text = "Muster für die neue Projektnummer"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(906, 763)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(180, 25)
        Me.F7.TabIndex = 21
        Me.F7.Text = "F7: Ende"
        '
        'KABRA710
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 826)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.F2)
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
        Me.Name = "KABRA710"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABRA710 - Projektrearchivierung"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FIRMA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        CType(Me.PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MUSTER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MUSTER1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ADDIDENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.ARANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PASSWORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ART, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ART.ResumeLayout(False)
        CType(Me.GB_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_EIN.ResumeLayout(False)
        Me.GB_EIN.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
