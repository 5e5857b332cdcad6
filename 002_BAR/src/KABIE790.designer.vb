Partial Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows-Formular-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows-Formular-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABIE790))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Exportieren Material", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Name der Exportdatei", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Verzeichnis der Exportdatei.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Name der Importdatei", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Verzeichnis der Importdatei.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Alle Kontrollkästchen für den Export aktivieren oder deaktivieren.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Evtuell vorhandene Datensätze werden beim Importieren überschrieben.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es werden die Daten 'aller' Firmen exportiert. Deaktiviert: Nur die Dat" &
        "en der aktuellen [angemeldeten] Firma.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Exportieren Lohnansätze", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Exportieren Geräte", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Exportieren Stammkostenarten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Exportieren Stammpositionsarten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Exportieren der Stammteilleistungen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Exportieren der Formelbausteine", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Exportieren der Mengeneinheiten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Exportieren von Anschriften/Adressen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die  Anschriften/Adressen werden alphabetisch ausgegeben, sonst nach Id" &
        "entnummern.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Exportieren Stammgruppen [Gewerke, Warengruppen...].", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Exportieren der Stammdatenarten.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Exportieren der Projektstatusdefinitionen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Exportieren der Kataloge.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Exportieren der Belegkreise.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Diese Firmennummer beim Importieren ändern in ...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("In diese Firmennummer übernehmen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.CB_KASMAT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_EXPORT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.EXPORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_IMPORT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IMPORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_MARK = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_DEL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_FNR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KASLON = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KASGER = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KASKOA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KASPOA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KASTL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KASFOR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_GLME = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_GLADRES = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_ALFA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KASGEW = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KASSDA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KASPST = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KASKAT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KASBKR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.FIRMA_Q = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.FIRMA_Z = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_KAUSER = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NAME_KAUSER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.LB_EXIM = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GB_OPT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_EX = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.GB_EIN = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.FBD = New System.Windows.Forms.FolderBrowserDialog()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.SFD = New System.Windows.Forms.SaveFileDialog()
        Me.KST_FIBUCH = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_FIBUCH = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        CType(Me.EXPORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMPORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FIRMA_Q, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FIRMA_Z, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NAME_KAUSER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GB_OPT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_OPT.SuspendLayout()
        CType(Me.GB_EX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_EX.SuspendLayout()
        CType(Me.GB_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_EIN.SuspendLayout()
        CType(Me.KST_FIBUCH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator11, Me.tsb_CALC, Me.ToolStripSeparator13, Me.tsbHardCopy, Me.ToolStripSeparator5, Me.tsb_QUICKY, Me.ToolStripSeparator14, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(842, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = CType(resources.GetObject("tsb_CALC.Image"), System.Drawing.Image)
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 22)
        Me.tsb_CALC.Text = "Rechner"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = CType(resources.GetObject("tsb_QUICKY.Image"), System.Drawing.Image)
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(23, 22)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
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
        Me.mnuPGM.Size = New System.Drawing.Size(842, 24)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmFunktion
        '
        Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsm_QUICKY, Me.ToolStripSeparator29, Me.tsm_NORM, Me.ToolStripSeparator4, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsmFunktion.Name = "tsmFunktion"
        Me.tsmFunktion.Size = New System.Drawing.Size(79, 20)
        Me.tsmFunktion.Text = "Funktionen"
        Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(200, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(203, 22)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(200, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(203, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(200, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(203, 22)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(200, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator12, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator3})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 20)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(174, 22)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(174, 22)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator1, Me.tsm_FAVI, Me.ToolStripSeparator2})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(24, 20)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator77, Me.tsm_INFO_I, Me.ToolStripSeparator78, Me.tsm_I_Valnolio, Me.ToolStripSeparator79, Me.tsm_I_Miberen, Me.tsm_I_Fenrivia, Me.ToolStripSeparator80, Me.tsm_I_Beck, Me.ToolStripSeparator81})
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(141, 22)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator77
        '
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.ToolStripSeparator77.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_INFO_I
        '
        Me.tsm_INFO_I.Image = My.Resources.Resources.about_16
        Me.tsm_INFO_I.Name = "tsm_INFO_I"
        Me.tsm_INFO_I.Size = New System.Drawing.Size(377, 22)
        Me.tsm_INFO_I.Text = "Programminformation"
        '
        'ToolStripSeparator78
        '
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_I_Valnolio
        '
        Me.tsm_I_Valnolio.Image = CType(resources.GetObject("tsm_I_Valnolio.Image"), System.Drawing.Image)
        Me.tsm_I_Valnolio.Name = "tsm_I_Valnolio"
        Me.tsm_I_Valnolio.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Valnolio.Text = "EDV-Service Musterstadt · 0000 00 000 · www.edv-service.example/"
        Me.tsm_I_Valnolio.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator79
        '
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_I_Miberen
        '
        Me.tsm_I_Miberen.Image = CType(resources.GetObject("tsm_I_Miberen.Image"), System.Drawing.Image)
        Me.tsm_I_Miberen.Name = "tsm_I_Miberen"
        Me.tsm_I_Miberen.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Miberen.Text = "M. Muster · 0000 000000 · bar@muster.example"
        Me.tsm_I_Miberen.ToolTipText = "Bauauftragsrechnung"
        '
        'tsm_I_Fenrivia
        '
        Me.tsm_I_Fenrivia.Image = CType(resources.GetObject("tsm_I_Fenrivia.Image"), System.Drawing.Image)
        Me.tsm_I_Fenrivia.Name = "tsm_I_Fenrivia"
        Me.tsm_I_Fenrivia.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Fenrivia.Text = "A. Beispiel · 0000 00000 · a_beispiel@edv-service.example"
        Me.tsm_I_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        '
        'ToolStripSeparator80
        '
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.ToolStripSeparator80.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_I_Beck
        '
        Me.tsm_I_Beck.Image = CType(resources.GetObject("tsm_I_Beck.Image"), System.Drawing.Image)
        Me.tsm_I_Beck.Name = "tsm_I_Beck"
        Me.tsm_I_Beck.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Beck.Text = "K. Schmidt · 0000 0000000 · k_schmidt@edv-service.example"
        Me.tsm_I_Beck.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator81
        '
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(374, 6)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(138, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(141, 22)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(138, 6)
        '
        'cmnAnzeige
        '
        Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.cmnAnzeige.Name = "cmnAnzeige"
        Me.cmnAnzeige.Size = New System.Drawing.Size(140, 26)
        '
        'tsmiLoeschen
        '
        Me.tsmiLoeschen.Name = "tsmiLoeschen"
        Me.tsmiLoeschen.Size = New System.Drawing.Size(139, 22)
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
        Me.cnm218.Size = New System.Drawing.Size(149, 148)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = CType(resources.GetObject("cnm218_Rechner.Image"), System.Drawing.Image)
        Me.cnm218_Rechner.Name = "cnm218_Rechner"
        Me.cnm218_Rechner.Size = New System.Drawing.Size(148, 22)
        Me.cnm218_Rechner.Text = "Rechner"
        '
        'cnm218_Editor
        '
        Me.cnm218_Editor.Name = "cnm218_Editor"
        Me.cnm218_Editor.Size = New System.Drawing.Size(148, 22)
        Me.cnm218_Editor.Text = "Editor"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(145, 6)
        '
        'cnm_CUT
        '
        Me.cnm_CUT.Image = CType(resources.GetObject("cnm_CUT.Image"), System.Drawing.Image)
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(148, 22)
        Me.cnm_CUT.Text = "Ausschneiden"
        '
        'cnm_COPY
        '
        Me.cnm_COPY.Image = My.Resources.Resources.copy_32
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(148, 22)
        Me.cnm_COPY.Text = "Kopieren"
        '
        'cnm_PASTE
        '
        Me.cnm_PASTE.Image = CType(resources.GetObject("cnm_PASTE.Image"), System.Drawing.Image)
        Me.cnm_PASTE.Name = "cnm_PASTE"
        Me.cnm_PASTE.Size = New System.Drawing.Size(148, 22)
        Me.cnm_PASTE.Text = "Einfügen"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(145, 6)
        '
        'tsmFernwartung
        '
        Me.tsmFernwartung.Name = "tsmFernwartung"
        Me.tsmFernwartung.Size = New System.Drawing.Size(148, 22)
        Me.tsmFernwartung.Text = "Fernwartung"
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 758)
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
        'CB_KASMAT
        '
        Me.CB_KASMAT.iBSMerkmal01 = Nothing
        Me.CB_KASMAT.iBSMerkmal02 = Nothing
        Me.CB_KASMAT.Location = New System.Drawing.Point(11, 22)
        Me.CB_KASMAT.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASMAT.Name = "CB_KASMAT"
        Me.CB_KASMAT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KASMAT.Size = New System.Drawing.Size(160, 25)
        Me.CB_KASMAT.TabIndex = 30
        Me.CB_KASMAT.Text = ". . . . . . . . . .Material"
        Me.CB_KASMAT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo1.ToolTipText = "Aktiviert: Exportieren Material"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASMAT, UltraToolTipInfo1)
        Me.CB_KASMAT.UseVisualStyleBackColor = True
        '
        'B_EXPORT
        '
        Me.B_EXPORT.Image = My.Resources.Resources.srch_16
        Me.B_EXPORT.Location = New System.Drawing.Point(788, 18)
        Me.B_EXPORT.Name = "B_EXPORT"
        Me.B_EXPORT.Size = New System.Drawing.Size(27, 24)
        Me.B_EXPORT.TabIndex = 385
        UltraToolTipInfo2.ToolTipText = "Name der Exportdatei"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EXPORT, UltraToolTipInfo2)
        Me.B_EXPORT.UseVisualStyleBackColor = True
        '
        'EXPORT
        '
        Me.EXPORT.iBSAutoSelect = False
        Me.EXPORT.iBSFNr = 0
        Me.EXPORT.iBSMerkmal01 = Nothing
        Me.EXPORT.iBSMerkmal02 = Nothing
        Me.EXPORT.iBSPruefStatus = Nothing
        Me.EXPORT.iBSSMOD_ok = False
        Me.EXPORT.Location = New System.Drawing.Point(145, 18)
        Me.EXPORT.Margin = New System.Windows.Forms.Padding(4)
        Me.EXPORT.MaxLength = 255
        Me.EXPORT.Name = "EXPORT"
        Me.EXPORT.Size = New System.Drawing.Size(642, 21)
        Me.EXPORT.TabIndex = 10
        UltraToolTipInfo3.ToolTipText = "Verzeichnis der Exportdatei."
        Me.UTOOLTIP.SetUltraToolTip(Me.EXPORT, UltraToolTipInfo3)
        '
        'B_IMPORT
        '
        Me.B_IMPORT.Image = My.Resources.Resources.srch_16
        Me.B_IMPORT.Location = New System.Drawing.Point(788, 43)
        Me.B_IMPORT.Name = "B_IMPORT"
        Me.B_IMPORT.Size = New System.Drawing.Size(27, 24)
        Me.B_IMPORT.TabIndex = 388
        UltraToolTipInfo4.ToolTipText = "Name der Importdatei"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_IMPORT, UltraToolTipInfo4)
        Me.B_IMPORT.UseVisualStyleBackColor = True
        '
        'IMPORT
        '
        Me.IMPORT.iBSAutoSelect = False
        Me.IMPORT.iBSFNr = 0
        Me.IMPORT.iBSMerkmal01 = Nothing
        Me.IMPORT.iBSMerkmal02 = Nothing
        Me.IMPORT.iBSPruefStatus = Nothing
        Me.IMPORT.iBSSMOD_ok = False
        Me.IMPORT.Location = New System.Drawing.Point(145, 43)
        Me.IMPORT.Margin = New System.Windows.Forms.Padding(4)
        Me.IMPORT.MaxLength = 255
        Me.IMPORT.Name = "IMPORT"
        Me.IMPORT.Size = New System.Drawing.Size(642, 21)
        Me.IMPORT.TabIndex = 20
        UltraToolTipInfo5.ToolTipText = "Verzeichnis der Importdatei."
        Me.UTOOLTIP.SetUltraToolTip(Me.IMPORT, UltraToolTipInfo5)
        '
        'B_MARK
        '
        Me.B_MARK.Location = New System.Drawing.Point(2, 460)
        Me.B_MARK.Margin = New System.Windows.Forms.Padding(4)
        Me.B_MARK.Name = "B_MARK"
        Me.B_MARK.Size = New System.Drawing.Size(150, 25)
        Me.B_MARK.TabIndex = 300
        Me.B_MARK.Text = "Alle Aktivieren"
        UltraToolTipInfo6.ToolTipText = "Alle Kontrollkästchen für den Export aktivieren oder deaktivieren."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_MARK, UltraToolTipInfo6)
        '
        'CB_DEL
        '
        Me.CB_DEL.iBSMerkmal01 = Nothing
        Me.CB_DEL.iBSMerkmal02 = Nothing
        Me.CB_DEL.Location = New System.Drawing.Point(11, 16)
        Me.CB_DEL.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_DEL.Name = "CB_DEL"
        Me.CB_DEL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_DEL.Size = New System.Drawing.Size(300, 25)
        Me.CB_DEL.TabIndex = 170
        Me.CB_DEL.Text = "Import: Überschreiben vorhandene Sätze"
        Me.CB_DEL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo7.ToolTipText = "Aktiviert: Evtuell vorhandene Datensätze werden beim Importieren überschrieben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DEL, UltraToolTipInfo7)
        Me.CB_DEL.UseVisualStyleBackColor = True
        '
        'CB_FNR
        '
        Me.CB_FNR.iBSMerkmal01 = Nothing
        Me.CB_FNR.iBSMerkmal02 = Nothing
        Me.CB_FNR.Location = New System.Drawing.Point(518, 16)
        Me.CB_FNR.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_FNR.Name = "CB_FNR"
        Me.CB_FNR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_FNR.Size = New System.Drawing.Size(300, 25)
        Me.CB_FNR.TabIndex = 180
        Me.CB_FNR.Text = "Export: Nur die Daten der aktuellen Firma"
        Me.CB_FNR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo8.ToolTipText = "Aktiviert: Es werden die Daten 'aller' Firmen exportiert. Deaktiviert: Nur die D" &
    "aten der aktuellen [angemeldeten] Firma."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_FNR, UltraToolTipInfo8)
        Me.CB_FNR.UseVisualStyleBackColor = True
        '
        'CB_KASLON
        '
        Me.CB_KASLON.iBSMerkmal01 = Nothing
        Me.CB_KASLON.iBSMerkmal02 = Nothing
        Me.CB_KASLON.Location = New System.Drawing.Point(11, 72)
        Me.CB_KASLON.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASLON.Name = "CB_KASLON"
        Me.CB_KASLON.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KASLON.Size = New System.Drawing.Size(160, 25)
        Me.CB_KASLON.TabIndex = 50
        Me.CB_KASLON.Text = ". . . . . .Lohnansätze"
        Me.CB_KASLON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo9.ToolTipText = "Aktiviert: Exportieren Lohnansätze"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASLON, UltraToolTipInfo9)
        Me.CB_KASLON.UseVisualStyleBackColor = True
        '
        'CB_KASGER
        '
        Me.CB_KASGER.iBSMerkmal01 = Nothing
        Me.CB_KASGER.iBSMerkmal02 = Nothing
        Me.CB_KASGER.Location = New System.Drawing.Point(11, 47)
        Me.CB_KASGER.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASGER.Name = "CB_KASGER"
        Me.CB_KASGER.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KASGER.Size = New System.Drawing.Size(160, 25)
        Me.CB_KASGER.TabIndex = 40
        Me.CB_KASGER.Text = ". . . . . . . . . . .Geräte"
        Me.CB_KASGER.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo10.ToolTipText = "Aktiviert: Exportieren Geräte"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASGER, UltraToolTipInfo10)
        Me.CB_KASGER.UseVisualStyleBackColor = True
        '
        'CB_KASKOA
        '
        Me.CB_KASKOA.iBSMerkmal01 = Nothing
        Me.CB_KASKOA.iBSMerkmal02 = Nothing
        Me.CB_KASKOA.Location = New System.Drawing.Point(11, 122)
        Me.CB_KASKOA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASKOA.Name = "CB_KASKOA"
        Me.CB_KASKOA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KASKOA.Size = New System.Drawing.Size(160, 25)
        Me.CB_KASKOA.TabIndex = 70
        Me.CB_KASKOA.Text = ". . . . . . .Kostenarten"
        Me.CB_KASKOA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo11.ToolTipText = "Aktiviert: Exportieren Stammkostenarten"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASKOA, UltraToolTipInfo11)
        Me.CB_KASKOA.UseVisualStyleBackColor = True
        '
        'CB_KASPOA
        '
        Me.CB_KASPOA.iBSMerkmal01 = Nothing
        Me.CB_KASPOA.iBSMerkmal02 = Nothing
        Me.CB_KASPOA.Location = New System.Drawing.Point(11, 147)
        Me.CB_KASPOA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASPOA.Name = "CB_KASPOA"
        Me.CB_KASPOA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KASPOA.Size = New System.Drawing.Size(160, 25)
        Me.CB_KASPOA.TabIndex = 80
        Me.CB_KASPOA.Text = ". . . . .Positionsarten"
        Me.CB_KASPOA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo12.ToolTipText = "Aktiviert: Exportieren Stammpositionsarten"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASPOA, UltraToolTipInfo12)
        Me.CB_KASPOA.UseVisualStyleBackColor = True
        '
        'CB_KASTL
        '
        Me.CB_KASTL.iBSMerkmal01 = Nothing
        Me.CB_KASTL.iBSMerkmal02 = Nothing
        Me.CB_KASTL.Location = New System.Drawing.Point(11, 97)
        Me.CB_KASTL.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASTL.Name = "CB_KASTL"
        Me.CB_KASTL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KASTL.Size = New System.Drawing.Size(160, 25)
        Me.CB_KASTL.TabIndex = 60
        Me.CB_KASTL.Text = "Stammteilleistungen"
        Me.CB_KASTL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo13.ToolTipText = "Aktiviert: Exportieren der Stammteilleistungen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASTL, UltraToolTipInfo13)
        Me.CB_KASTL.UseVisualStyleBackColor = True
        '
        'CB_KASFOR
        '
        Me.CB_KASFOR.iBSMerkmal01 = Nothing
        Me.CB_KASFOR.iBSMerkmal02 = Nothing
        Me.CB_KASFOR.Location = New System.Drawing.Point(518, 72)
        Me.CB_KASFOR.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASFOR.Name = "CB_KASFOR"
        Me.CB_KASFOR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KASFOR.Size = New System.Drawing.Size(160, 25)
        Me.CB_KASFOR.TabIndex = 140
        Me.CB_KASFOR.Text = ". . .Formelbausteine"
        Me.CB_KASFOR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo14.ToolTipText = "Aktiviert: Exportieren der Formelbausteine"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASFOR, UltraToolTipInfo14)
        Me.CB_KASFOR.UseVisualStyleBackColor = True
        '
        'CB_GLME
        '
        Me.CB_GLME.iBSMerkmal01 = Nothing
        Me.CB_GLME.iBSMerkmal02 = Nothing
        Me.CB_GLME.Location = New System.Drawing.Point(518, 47)
        Me.CB_GLME.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_GLME.Name = "CB_GLME"
        Me.CB_GLME.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_GLME.Size = New System.Drawing.Size(160, 25)
        Me.CB_GLME.TabIndex = 130
        Me.CB_GLME.Text = ". . .Mengeneinheiten"
        Me.CB_GLME.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo15.ToolTipText = "Aktiviert: Exportieren der Mengeneinheiten"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_GLME, UltraToolTipInfo15)
        Me.CB_GLME.UseVisualStyleBackColor = True
        '
        'CB_GLADRES
        '
        Me.CB_GLADRES.iBSMerkmal01 = Nothing
        Me.CB_GLADRES.iBSMerkmal02 = Nothing
        Me.CB_GLADRES.Location = New System.Drawing.Point(518, 22)
        Me.CB_GLADRES.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_GLADRES.Name = "CB_GLADRES"
        Me.CB_GLADRES.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_GLADRES.Size = New System.Drawing.Size(160, 25)
        Me.CB_GLADRES.TabIndex = 110
        Me.CB_GLADRES.Text = ". . . . . . . . .Adressen"
        Me.CB_GLADRES.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo16.ToolTipText = "Aktiviert: Exportieren von Anschriften/Adressen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_GLADRES, UltraToolTipInfo16)
        Me.CB_GLADRES.UseVisualStyleBackColor = True
        '
        'CB_ALFA
        '
        Me.CB_ALFA.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_ALFA.iBSMerkmal01 = Nothing
        Me.CB_ALFA.iBSMerkmal02 = Nothing
        Me.CB_ALFA.Location = New System.Drawing.Point(700, 22)
        Me.CB_ALFA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ALFA.Name = "CB_ALFA"
        Me.CB_ALFA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ALFA.Size = New System.Drawing.Size(110, 25)
        Me.CB_ALFA.TabIndex = 111
        Me.CB_ALFA.Text = "Alphabetisch"
        Me.CB_ALFA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo17.ToolTipText = "Aktiviert: Die  Anschriften/Adressen werden alphabetisch ausgegeben, sonst nach " &
    "Identnummern."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ALFA, UltraToolTipInfo17)
        Me.CB_ALFA.UseVisualStyleBackColor = True
        '
        'CB_KASGEW
        '
        Me.CB_KASGEW.iBSMerkmal01 = Nothing
        Me.CB_KASGEW.iBSMerkmal02 = Nothing
        Me.CB_KASGEW.Location = New System.Drawing.Point(11, 172)
        Me.CB_KASGEW.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASGEW.Name = "CB_KASGEW"
        Me.CB_KASGEW.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KASGEW.Size = New System.Drawing.Size(160, 25)
        Me.CB_KASGEW.TabIndex = 90
        Me.CB_KASGEW.Text = ". . . .Stammgruppen"
        Me.CB_KASGEW.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo18.ToolTipText = "Aktiviert: Exportieren Stammgruppen [Gewerke, Warengruppen...]."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASGEW, UltraToolTipInfo18)
        Me.CB_KASGEW.UseVisualStyleBackColor = True
        '
        'CB_KASSDA
        '
        Me.CB_KASSDA.iBSMerkmal01 = Nothing
        Me.CB_KASSDA.iBSMerkmal02 = Nothing
        Me.CB_KASSDA.Location = New System.Drawing.Point(11, 197)
        Me.CB_KASSDA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASSDA.Name = "CB_KASSDA"
        Me.CB_KASSDA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KASSDA.Size = New System.Drawing.Size(160, 25)
        Me.CB_KASSDA.TabIndex = 100
        Me.CB_KASSDA.Text = ". . Stammdatenarten"
        Me.CB_KASSDA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo19.ToolTipText = "Aktiviert: Exportieren der Stammdatenarten."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASSDA, UltraToolTipInfo19)
        Me.CB_KASSDA.UseVisualStyleBackColor = True
        '
        'CB_KASPST
        '
        Me.CB_KASPST.iBSMerkmal01 = Nothing
        Me.CB_KASPST.iBSMerkmal02 = Nothing
        Me.CB_KASPST.Location = New System.Drawing.Point(518, 97)
        Me.CB_KASPST.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASPST.Name = "CB_KASPST"
        Me.CB_KASPST.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KASPST.Size = New System.Drawing.Size(160, 25)
        Me.CB_KASPST.TabIndex = 150
        Me.CB_KASPST.Text = ". . . . . .Projektstatus"
        Me.CB_KASPST.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo20.ToolTipText = "Aktiviert: Exportieren der Projektstatusdefinitionen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASPST, UltraToolTipInfo20)
        Me.CB_KASPST.UseVisualStyleBackColor = True
        '
        'CB_KASKAT
        '
        Me.CB_KASKAT.iBSMerkmal01 = Nothing
        Me.CB_KASKAT.iBSMerkmal02 = Nothing
        Me.CB_KASKAT.Location = New System.Drawing.Point(518, 122)
        Me.CB_KASKAT.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASKAT.Name = "CB_KASKAT"
        Me.CB_KASKAT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KASKAT.Size = New System.Drawing.Size(160, 25)
        Me.CB_KASKAT.TabIndex = 160
        Me.CB_KASKAT.Text = ". . . . . . . . .Kataloge"
        Me.CB_KASKAT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo21.ToolTipText = "Aktiviert: Exportieren der Kataloge."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASKAT, UltraToolTipInfo21)
        Me.CB_KASKAT.UseVisualStyleBackColor = True
        '
        'CB_KASBKR
        '
        Me.CB_KASBKR.iBSMerkmal01 = Nothing
        Me.CB_KASBKR.iBSMerkmal02 = Nothing
        Me.CB_KASBKR.Location = New System.Drawing.Point(518, 147)
        Me.CB_KASBKR.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KASBKR.Name = "CB_KASBKR"
        Me.CB_KASBKR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KASBKR.Size = New System.Drawing.Size(160, 25)
        Me.CB_KASBKR.TabIndex = 161
        Me.CB_KASBKR.Text = " . . . . . . .Belegkreise"
        Me.CB_KASBKR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo22.ToolTipText = "Aktiviert: Exportieren der Belegkreise."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KASBKR, UltraToolTipInfo22)
        Me.CB_KASBKR.UseVisualStyleBackColor = True
        '
        'FIRMA_Q
        '
        Me.FIRMA_Q.AutoSize = False
        Me.FIRMA_Q.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FIRMA_Q.iBSAutoSelect = True
        Me.FIRMA_Q.iBSFNr = 0
        Me.FIRMA_Q.iBSMerkmal01 = Nothing
        Me.FIRMA_Q.iBSMerkmal02 = Nothing
        Me.FIRMA_Q.iBSPruefStatus = Nothing
        Me.FIRMA_Q.iBSSMOD_ok = False
        Me.FIRMA_Q.Location = New System.Drawing.Point(186, 42)
        Me.FIRMA_Q.MaxLength = 3
        Me.FIRMA_Q.Name = "FIRMA_Q"
        Me.FIRMA_Q.Size = New System.Drawing.Size(40, 25)
        Me.FIRMA_Q.TabIndex = 171
        UltraToolTipInfo23.ToolTipText = "Diese Firmennummer beim Importieren ändern in ..."
        Me.UTOOLTIP.SetUltraToolTip(Me.FIRMA_Q, UltraToolTipInfo23)
        Me.FIRMA_Q.WordWrap = False
        '
        'FIRMA_Z
        '
        Me.FIRMA_Z.AutoSize = False
        Me.FIRMA_Z.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FIRMA_Z.iBSAutoSelect = True
        Me.FIRMA_Z.iBSFNr = 0
        Me.FIRMA_Z.iBSMerkmal01 = Nothing
        Me.FIRMA_Z.iBSMerkmal02 = Nothing
        Me.FIRMA_Z.iBSPruefStatus = Nothing
        Me.FIRMA_Z.iBSSMOD_ok = False
        Me.FIRMA_Z.Location = New System.Drawing.Point(256, 42)
        Me.FIRMA_Z.MaxLength = 3
        Me.FIRMA_Z.Name = "FIRMA_Z"
        Me.FIRMA_Z.Size = New System.Drawing.Size(40, 25)
        Me.FIRMA_Z.TabIndex = 172
        UltraToolTipInfo24.ToolTipText = "In diese Firmennummer übernehmen."
        Me.UTOOLTIP.SetUltraToolTip(Me.FIRMA_Z, UltraToolTipInfo24)
        Me.FIRMA_Z.WordWrap = False
        '
        'CB_KAUSER
        '
        Me.CB_KAUSER.iBSMerkmal01 = Nothing
        Me.CB_KAUSER.iBSMerkmal02 = Nothing
        Me.CB_KAUSER.Location = New System.Drawing.Point(518, 172)
        Me.CB_KAUSER.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KAUSER.Name = "CB_KAUSER"
        Me.CB_KAUSER.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KAUSER.Size = New System.Drawing.Size(160, 25)
        Me.CB_KAUSER.TabIndex = 162
        Me.CB_KAUSER.Text = "..Benutzervorgaben"
        Me.CB_KAUSER.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo25.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Exportieren der " &
    "Benutzervorgaben (KAVOR...)."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KAUSER, UltraToolTipInfo25)
        Me.CB_KAUSER.UseVisualStyleBackColor = True
        '
        'NAME_KAUSER
        '
        Me.NAME_KAUSER.AutoSize = False
        Me.NAME_KAUSER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NAME_KAUSER.iBSAutoSelect = True
        Me.NAME_KAUSER.iBSFNr = 0
        Me.NAME_KAUSER.iBSMerkmal01 = Nothing
        Me.NAME_KAUSER.iBSMerkmal02 = Nothing
        Me.NAME_KAUSER.iBSPruefStatus = Nothing
        Me.NAME_KAUSER.iBSSMOD_ok = False
        Me.NAME_KAUSER.Location = New System.Drawing.Point(700, 172)
        Me.NAME_KAUSER.MaxLength = 20
        Me.NAME_KAUSER.Name = "NAME_KAUSER"
        Me.NAME_KAUSER.Size = New System.Drawing.Size(110, 25)
        Me.NAME_KAUSER.TabIndex = 163
        UltraToolTipInfo26.ToolTipTextFormatted = "Es werden nur die Benutzereinstellung des eingegebenen Benutzers exportiert."
        Me.UTOOLTIP.SetUltraToolTip(Me.NAME_KAUSER, UltraToolTipInfo26)
        Me.NAME_KAUSER.WordWrap = False
        '
        'F8
        '
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(678, 460)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(150, 25)
        Me.F8.TabIndex = 200
        Me.F8.Text = "F8:  OK"
        Me.F8.UseVisualStyleBackColor = False
        '
        'LB_EXIM
        '
        Me.LB_EXIM.iBSMerkmal01 = Nothing
        Me.LB_EXIM.iBSMerkmal02 = Nothing
        Me.LB_EXIM.Location = New System.Drawing.Point(11, 18)
        Me.LB_EXIM.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_EXIM.Name = "LB_EXIM"
        Me.LB_EXIM.Size = New System.Drawing.Size(134, 24)
        Me.LB_EXIM.TabIndex = 384
        Me.LB_EXIM.Text = "Exportdateiname"
        Me.LB_EXIM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.GB_OPT)
        Me.Panel1.Controls.Add(Me.GB_EX)
        Me.Panel1.Controls.Add(Me.GB_EIN)
        Me.Panel1.Location = New System.Drawing.Point(0, 55)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(842, 398)
        Me.Panel1.TabIndex = 296
        '
        'GB_OPT
        '
        Me.GB_OPT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_OPT.Controls.Add(Me.FIRMA_Z)
        Me.GB_OPT.Controls.Add(Me.IBSLabel3)
        Me.GB_OPT.Controls.Add(Me.FIRMA_Q)
        Me.GB_OPT.Controls.Add(Me.IBSLabel2)
        Me.GB_OPT.Controls.Add(Me.CB_FNR)
        Me.GB_OPT.Controls.Add(Me.CB_DEL)
        Me.GB_OPT.iBSHilfe_Einsprung = Nothing
        Me.GB_OPT.iBSMerkmal01 = Nothing
        Me.GB_OPT.iBSMerkmal02 = Nothing
        Me.GB_OPT.Location = New System.Drawing.Point(3, 323)
        Me.GB_OPT.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_OPT.Name = "GB_OPT"
        Me.GB_OPT.Size = New System.Drawing.Size(830, 70)
        Me.GB_OPT.TabIndex = 389
        Me.GB_OPT.Text = "Optionen"
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(226, 42)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(30, 25)
        Me.IBSLabel3.TabIndex = 390
        Me.IBSLabel3.Text = "-->"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(11, 42)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(175, 25)
        Me.IBSLabel2.TabIndex = 389
        Me.IBSLabel2.Text = "Firmennummer anpassen"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_EX
        '
        Me.GB_EX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_EX.Controls.Add(Me.KST_FIBUCH)
        Me.GB_EX.Controls.Add(Me.CB_FIBUCH)
        Me.GB_EX.Controls.Add(Me.NAME_KAUSER)
        Me.GB_EX.Controls.Add(Me.CB_KAUSER)
        Me.GB_EX.Controls.Add(Me.CB_KASBKR)
        Me.GB_EX.Controls.Add(Me.CB_KASKAT)
        Me.GB_EX.Controls.Add(Me.CB_KASPST)
        Me.GB_EX.Controls.Add(Me.CB_KASSDA)
        Me.GB_EX.Controls.Add(Me.CB_KASGEW)
        Me.GB_EX.Controls.Add(Me.CB_ALFA)
        Me.GB_EX.Controls.Add(Me.CB_GLADRES)
        Me.GB_EX.Controls.Add(Me.CB_GLME)
        Me.GB_EX.Controls.Add(Me.CB_KASFOR)
        Me.GB_EX.Controls.Add(Me.CB_KASTL)
        Me.GB_EX.Controls.Add(Me.CB_KASPOA)
        Me.GB_EX.Controls.Add(Me.CB_KASKOA)
        Me.GB_EX.Controls.Add(Me.CB_KASGER)
        Me.GB_EX.Controls.Add(Me.CB_KASLON)
        Me.GB_EX.Controls.Add(Me.CB_KASMAT)
        Me.GB_EX.iBSHilfe_Einsprung = Nothing
        Me.GB_EX.iBSMerkmal01 = Nothing
        Me.GB_EX.iBSMerkmal02 = Nothing
        Me.GB_EX.Location = New System.Drawing.Point(3, 94)
        Me.GB_EX.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_EX.Name = "GB_EX"
        Me.GB_EX.Size = New System.Drawing.Size(830, 230)
        Me.GB_EX.TabIndex = 386
        Me.GB_EX.Text = "Tabellen [Export]"
        '
        'GB_EIN
        '
        Me.GB_EIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_EIN.Controls.Add(Me.B_IMPORT)
        Me.GB_EIN.Controls.Add(Me.IBSLabel1)
        Me.GB_EIN.Controls.Add(Me.IMPORT)
        Me.GB_EIN.Controls.Add(Me.B_EXPORT)
        Me.GB_EIN.Controls.Add(Me.LB_EXIM)
        Me.GB_EIN.Controls.Add(Me.EXPORT)
        Me.GB_EIN.iBSHilfe_Einsprung = Nothing
        Me.GB_EIN.iBSMerkmal01 = Nothing
        Me.GB_EIN.iBSMerkmal02 = Nothing
        Me.GB_EIN.Location = New System.Drawing.Point(3, 9)
        Me.GB_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_EIN.Name = "GB_EIN"
        Me.GB_EIN.Size = New System.Drawing.Size(830, 85)
        Me.GB_EIN.TabIndex = 373
        Me.GB_EIN.Text = "Export|Import Dateinamen"
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(11, 43)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(134, 24)
        Me.IBSLabel1.TabIndex = 387
        Me.IBSLabel1.Text = "Importdateiname"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F7
        '
        Me.F7.Location = New System.Drawing.Point(528, 460)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(150, 25)
        Me.F7.TabIndex = 210
        Me.F7.Text = "F7: Ende"
        '
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(2, 460)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(50, 25)
        Me.UPB.TabIndex = 297
        Me.UPB.Text = "[Formatted]"
        '
        'KST_FIBUCH
        '
        Me.KST_FIBUCH.AutoSize = False
        Me.KST_FIBUCH.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KST_FIBUCH.iBSAutoSelect = True
        Me.KST_FIBUCH.iBSFNr = 0
        Me.KST_FIBUCH.iBSMerkmal01 = Nothing
        Me.KST_FIBUCH.iBSMerkmal02 = Nothing
        Me.KST_FIBUCH.iBSPruefStatus = Nothing
        Me.KST_FIBUCH.iBSSMOD_ok = False
        Me.KST_FIBUCH.Location = New System.Drawing.Point(700, 197)
        Me.KST_FIBUCH.MaxLength = 20
        Me.KST_FIBUCH.Name = "KST_FIBUCH"
        Me.KST_FIBUCH.Size = New System.Drawing.Size(110, 25)
        Me.KST_FIBUCH.TabIndex = 165
        UltraToolTipInfo27.ToolTipTextFormatted = "Es werden nur die Daten der eingegebenen Kostenstelle exportiert."
        Me.UTOOLTIP.SetUltraToolTip(Me.KST_FIBUCH, UltraToolTipInfo27)
        Me.KST_FIBUCH.WordWrap = False
        '
        'CB_FIBUCH
        '
        Me.CB_FIBUCH.iBSMerkmal01 = Nothing
        Me.CB_FIBUCH.iBSMerkmal02 = Nothing
        Me.CB_FIBUCH.Location = New System.Drawing.Point(518, 197)
        Me.CB_FIBUCH.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_FIBUCH.Name = "CB_FIBUCH"
        Me.CB_FIBUCH.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_FIBUCH.Size = New System.Drawing.Size(160, 25)
        Me.CB_FIBUCH.TabIndex = 164
        Me.CB_FIBUCH.Text = "..Buchungen"
        Me.CB_FIBUCH.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo28.ToolTipTextFormatted = "<span style=""text-decoration: underline;"">Aktiviert:</span> <br/>Exportieren de" &
    "r Buchungsdatei (FIBUCH) der FIBU."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_FIBUCH, UltraToolTipInfo28)
        Me.CB_FIBUCH.UseVisualStyleBackColor = True
        '
        'KABIE790
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(842, 523)
        Me.Controls.Add(Me.B_MARK)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F8)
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
        Me.MaximizeBox = False
        Me.Name = "KABIE790"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABIE790 - Stammdaten Export+Import"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.B_MARK, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        CType(Me.EXPORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMPORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FIRMA_Q, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FIRMA_Z, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NAME_KAUSER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GB_OPT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_OPT.ResumeLayout(False)
        CType(Me.GB_EX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_EX.ResumeLayout(False)
        CType(Me.GB_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_EIN.ResumeLayout(False)
        Me.GB_EIN.PerformLayout()
        CType(Me.KST_FIBUCH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
