Partial Class KABAN111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABAN111))
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "eMail", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt werde" &
        "n.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Das Angebot wird als eMailanhang verschickt [Nur PDF!]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GLADRESSEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KASTX009 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_WB = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AG = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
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
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_LHO = New System.Windows.Forms.SplitContainer()
        Me.WBANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.AGANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.RichTextBox = New System.Windows.Forms.RichTextBox()
        Me.TXANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_OUT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.MAIL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_EM = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_BA_ANZ = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Drucker = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_DRU = New System.Windows.Forms.ComboBox()
        Me.BA_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.CB_WORD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_BA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.RTF_TEXT = New combit.Reporting.ListLabelRTFControl(Me.components)
        Me.LL_RTFTexte = New combit.Reporting.ListLabel(Me.components)
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.AG_INFO = New System.Windows.Forms.TextBox()
        Me.CB_EM = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DD_DADI = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.E250_RTF = New combit.Reporting.ListLabelRTFControl(Me.components)
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_DRUCKEN = New System.Windows.Forms.ToolStripButton()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_TX = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_AG = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_WB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.tstb_NUMMER = New System.Windows.Forms.ToolStripTextBox()
        Me.tscb_DADI = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ts_PGM = New System.Windows.Forms.ToolStrip()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.FBD = New System.Windows.Forms.FolderBrowserDialog()
        Me.F10 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.SPLITTER_LHO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_LHO.Panel1.SuspendLayout()
        Me.SPLITTER_LHO.Panel2.SuspendLayout()
        Me.SPLITTER_LHO.SuspendLayout()
        CType(Me.WBANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AGANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox1.SuspendLayout()
        CType(Me.MAIL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BA_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_DADI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ts_PGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsmFunktion, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1262, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_PROGRAMME
        '
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator12, Me.tsm_GLADRESSEN, Me.tsm_KASTX009, Me.ToolStripSeparator14, Me.tsm_ENDE, Me.ToolStripSeparator22})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(99, 24)
        Me.tsm_PROGRAMME.Text = "&Programme"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_GLADRESSEN
        '
        Me.tsm_GLADRESSEN.Name = "tsm_GLADRESSEN"
        Me.tsm_GLADRESSEN.Size = New System.Drawing.Size(228, 24)
        Me.tsm_GLADRESSEN.Text = "A&dressverwaltung"
        '
        'tsm_KASTX009
        '
        Me.tsm_KASTX009.Name = "tsm_KASTX009"
        Me.tsm_KASTX009.Size = New System.Drawing.Size(228, 24)
        Me.tsm_KASTX009.Text = "Te&xtbausteine"
        Me.tsm_KASTX009.ToolTipText = "Verwaltung der Belegkreise für die Rechnungsschreibung"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(228, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(225, 6)
        '
        'tsmFunktion
        '
        Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tsm_WB, Me.tsm_AG, Me.ToolStripSeparator18, Me.tsm_NORM, Me.ToolStripSeparator4})
        Me.tsmFunktion.Name = "tsmFunktion"
        Me.tsmFunktion.Size = New System.Drawing.Size(93, 24)
        Me.tsmFunktion.Text = "Funktionen"
        Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(280, 6)
        '
        'tsm_WB
        '
        Me.tsm_WB.Name = "tsm_WB"
        Me.tsm_WB.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.tsm_WB.Size = New System.Drawing.Size(283, 24)
        Me.tsm_WB.Text = "Wörterbuch aktivieren"
        '
        'tsm_AG
        '
        Me.tsm_AG.Name = "tsm_AG"
        Me.tsm_AG.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_AG.Size = New System.Drawing.Size(283, 24)
        Me.tsm_AG.Text = "AG Info aktivieren"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(280, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(283, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(280, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator11, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator13})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(204, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(204, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(201, 6)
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
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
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
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(725, 907)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(130, 30)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8:  OK"
        UltraToolTipInfo5.ToolTipTextFormatted = "Speichern des Dokumentes in den Textbausteinen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo5)
        Me.F8.UseVisualStyleBackColor = False
        '
        'cnm218
        '
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(169, 160)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = CType(resources.GetObject("cnm218_Rechner.Image"), System.Drawing.Image)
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
        Me.cnm_CUT.Image = CType(resources.GetObject("cnm_CUT.Image"), System.Drawing.Image)
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(168, 24)
        Me.cnm_CUT.Text = "Ausschneiden"
        '
        'cnm_COPY
        '
        Me.cnm_COPY.Image = CType(resources.GetObject("cnm_COPY.Image"), System.Drawing.Image)
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(168, 24)
        Me.cnm_COPY.Text = "Kopieren"
        '
        'cnm_PASTE
        '
        Me.cnm_PASTE.Image = CType(resources.GetObject("cnm_PASTE.Image"), System.Drawing.Image)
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
        Me.START_GE.Location = New System.Drawing.Point(344, 1306)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(595, 907)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(130, 30)
        Me.F7.TabIndex = 101
        Me.F7.Text = "F7: Ende"
        UltraToolTipInfo3.ToolTipTextFormatted = "Ende ohne Speichern."
        Me.UTOOLTIP.SetUltraToolTip(Me.F7, UltraToolTipInfo3)
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(3, 57)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1250, 845)
        Me.Panel1.TabIndex = 295
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Location = New System.Drawing.Point(1, 1)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SPLITTER_LHO)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.RTF_TEXT)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.RichTextBox2)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.RichTextBox1)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSuGroupBox2)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1244, 840)
        Me.SPLITTER_VER.SplitterDistance = 362
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'SPLITTER_LHO
        '
        Me.SPLITTER_LHO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_LHO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_LHO.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_LHO.Name = "SPLITTER_LHO"
        Me.SPLITTER_LHO.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_LHO.Panel1
        '
        Me.SPLITTER_LHO.Panel1.Controls.Add(Me.WBANZ)
        Me.SPLITTER_LHO.Panel1.Controls.Add(Me.AGANZ)
        Me.SPLITTER_LHO.Panel1.Controls.Add(Me.RichTextBox)
        Me.SPLITTER_LHO.Panel1.Controls.Add(Me.TXANZ)
        '
        'SPLITTER_LHO.Panel2
        '
        Me.SPLITTER_LHO.Panel2.Controls.Add(Me.IBSuGroupBox1)
        Me.SPLITTER_LHO.Size = New System.Drawing.Size(362, 840)
        Me.SPLITTER_LHO.SplitterDistance = 722
        Me.SPLITTER_LHO.TabIndex = 375
        '
        'WBANZ
        '
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Appearance46.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.WBANZ.DisplayLayout.Appearance = Appearance46
        Me.WBANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.WBANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance49.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance49.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance49.BorderColor = System.Drawing.SystemColors.Window
        Me.WBANZ.DisplayLayout.GroupByBox.Appearance = Appearance49
        Appearance47.ForeColor = System.Drawing.SystemColors.GrayText
        Me.WBANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance47
        Me.WBANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance45.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance45.BackColor2 = System.Drawing.SystemColors.Control
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance45.ForeColor = System.Drawing.SystemColors.GrayText
        Me.WBANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance45
        Me.WBANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.WBANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WBANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance44
        Appearance43.BackColor = System.Drawing.SystemColors.Highlight
        Appearance43.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.WBANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance43
        Me.WBANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.WBANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Me.WBANZ.DisplayLayout.Override.CardAreaAppearance = Appearance42
        Appearance41.BorderColor = System.Drawing.Color.Silver
        Appearance41.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.WBANZ.DisplayLayout.Override.CellAppearance = Appearance41
        Me.WBANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.WBANZ.DisplayLayout.Override.CellPadding = 0
        Appearance53.BackColor = System.Drawing.SystemColors.Control
        Appearance53.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance53.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance53.BorderColor = System.Drawing.SystemColors.Window
        Me.WBANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance53
        Appearance66.TextHAlignAsString = "Left"
        Me.WBANZ.DisplayLayout.Override.HeaderAppearance = Appearance66
        Me.WBANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.WBANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance64.BackColor = System.Drawing.SystemColors.Window
        Appearance64.BorderColor = System.Drawing.Color.Silver
        Me.WBANZ.DisplayLayout.Override.RowAppearance = Appearance64
        Me.WBANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance58.BackColor = System.Drawing.SystemColors.ControlLight
        Me.WBANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance58
        Me.WBANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.WBANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.WBANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.WBANZ.iBSHilfe_Einsprung = Nothing
        Me.WBANZ.iBSMerkmal01 = Nothing
        Me.WBANZ.iBSMerkmal02 = Nothing
        Me.WBANZ.Location = New System.Drawing.Point(178, 51)
        Me.WBANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.WBANZ.Name = "WBANZ"
        Me.WBANZ.Size = New System.Drawing.Size(95, 174)
        Me.WBANZ.TabIndex = 377
        Me.WBANZ.Text = "IBSuGrid1"
        Me.WBANZ.Visible = False
        '
        'AGANZ
        '
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.AGANZ.DisplayLayout.Appearance = Appearance51
        Me.AGANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.AGANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance48.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance48.BorderColor = System.Drawing.SystemColors.Window
        Me.AGANZ.DisplayLayout.GroupByBox.Appearance = Appearance48
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.AGANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance52
        Me.AGANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance57.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance57.BackColor2 = System.Drawing.SystemColors.Control
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance57.ForeColor = System.Drawing.SystemColors.GrayText
        Me.AGANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance57
        Me.AGANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.AGANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Appearance56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AGANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance56
        Appearance55.BackColor = System.Drawing.SystemColors.Highlight
        Appearance55.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.AGANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance55
        Me.AGANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.AGANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Me.AGANZ.DisplayLayout.Override.CardAreaAppearance = Appearance54
        Appearance59.BorderColor = System.Drawing.Color.Silver
        Appearance59.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.AGANZ.DisplayLayout.Override.CellAppearance = Appearance59
        Me.AGANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.AGANZ.DisplayLayout.Override.CellPadding = 0
        Appearance60.BackColor = System.Drawing.SystemColors.Control
        Appearance60.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance60.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance60.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance60.BorderColor = System.Drawing.SystemColors.Window
        Me.AGANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance60
        Appearance62.TextHAlignAsString = "Left"
        Me.AGANZ.DisplayLayout.Override.HeaderAppearance = Appearance62
        Me.AGANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.AGANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Me.AGANZ.DisplayLayout.Override.RowAppearance = Appearance50
        Me.AGANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance65.BackColor = System.Drawing.SystemColors.ControlLight
        Me.AGANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance65
        Me.AGANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.AGANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.AGANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.AGANZ.iBSHilfe_Einsprung = Nothing
        Me.AGANZ.iBSMerkmal01 = Nothing
        Me.AGANZ.iBSMerkmal02 = Nothing
        Me.AGANZ.Location = New System.Drawing.Point(30, 51)
        Me.AGANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.AGANZ.Name = "AGANZ"
        Me.AGANZ.Size = New System.Drawing.Size(100, 174)
        Me.AGANZ.TabIndex = 376
        Me.AGANZ.Text = "IBSuGrid1"
        Me.AGANZ.Visible = False
        '
        'RichTextBox
        '
        Me.RichTextBox.Location = New System.Drawing.Point(22, 246)
        Me.RichTextBox.Name = "RichTextBox"
        Me.RichTextBox.Size = New System.Drawing.Size(78, 53)
        Me.RichTextBox.TabIndex = 298
        Me.RichTextBox.Text = ""
        Me.RichTextBox.Visible = False
        '
        'TXANZ
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.TXANZ.DisplayLayout.Appearance = Appearance1
        Me.TXANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.TXANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.TXANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TXANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.TXANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TXANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.TXANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.TXANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TXANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.TXANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.TXANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.TXANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.TXANZ.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.TXANZ.DisplayLayout.Override.CellAppearance = Appearance8
        Me.TXANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.TXANZ.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.TXANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.TXANZ.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.TXANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.TXANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.TXANZ.DisplayLayout.Override.RowAppearance = Appearance11
        Me.TXANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TXANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.TXANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.TXANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.TXANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.TXANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TXANZ.iBSHilfe_Einsprung = Nothing
        Me.TXANZ.iBSMerkmal01 = Nothing
        Me.TXANZ.iBSMerkmal02 = Nothing
        Me.TXANZ.Location = New System.Drawing.Point(0, 0)
        Me.TXANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.TXANZ.Name = "TXANZ"
        Me.TXANZ.Size = New System.Drawing.Size(360, 720)
        Me.TXANZ.TabIndex = 2
        Me.TXANZ.Text = "IBSuGrid1"
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rectangular
        Me.IBSuGroupBox1.Controls.Add(Me.B_OUT)
        Me.IBSuGroupBox1.Controls.Add(Me.MAIL)
        Me.IBSuGroupBox1.Controls.Add(Me.B_EM)
        Me.IBSuGroupBox1.Controls.Add(Me.B_BA_ANZ)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel1)
        Me.IBSuGroupBox1.Controls.Add(Me.LB_Drucker)
        Me.IBSuGroupBox1.Controls.Add(Me.DD_DRU)
        Me.IBSuGroupBox1.Controls.Add(Me.BA_ANZ)
        Me.IBSuGroupBox1.Controls.Add(Me.DRANZ)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_WORD)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_DRD)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_VOR)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_BA)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(348, 105)
        Me.IBSuGroupBox1.TabIndex = 418
        '
        'B_OUT
        '
        Me.B_OUT.Image = My.Resources.Resources.forwd_16
        Me.B_OUT.Location = New System.Drawing.Point(318, 9)
        Me.B_OUT.Name = "B_OUT"
        Me.B_OUT.Size = New System.Drawing.Size(27, 25)
        Me.B_OUT.TabIndex = 933
        UltraToolTipInfo2.ToolTipTextFormatted = "Outlook mit dem Dokument als Anlage aufrufen "
        Me.UTOOLTIP.SetUltraToolTip(Me.B_OUT, UltraToolTipInfo2)
        Me.B_OUT.UseVisualStyleBackColor = True
        '
        'MAIL
        '
        Appearance23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.MAIL.Appearance = Appearance23
        Me.MAIL.AutoSize = False
        Me.MAIL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.MAIL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAIL.iBSAutoSelect = False
        Me.MAIL.iBSFNr = 0
        Me.MAIL.iBSMerkmal01 = Nothing
        Me.MAIL.iBSMerkmal02 = Nothing
        Me.MAIL.iBSPruefStatus = Nothing
        Me.MAIL.iBSSMOD_ok = False
        Me.MAIL.Location = New System.Drawing.Point(10, 8)
        Me.MAIL.Margin = New System.Windows.Forms.Padding(4)
        Me.MAIL.MaxLength = 255
        Me.MAIL.Name = "MAIL"
        Me.MAIL.Size = New System.Drawing.Size(279, 25)
        Me.MAIL.TabIndex = 932
        UltraToolTipInfo1.ToolTipTextFormatted = "Mailadresse des Empfängers"
        Me.UTOOLTIP.SetUltraToolTip(Me.MAIL, UltraToolTipInfo1)
        Me.MAIL.WordWrap = False
        '
        'B_EM
        '
        Me.B_EM.Image = My.Resources.Resources.docs_16
        Me.B_EM.Location = New System.Drawing.Point(290, 8)
        Me.B_EM.Name = "B_EM"
        Me.B_EM.Size = New System.Drawing.Size(26, 25)
        Me.B_EM.TabIndex = 931
        UltraToolTipInfo8.ToolTipTextFormatted = "Hier wird das Anschreiben für die eMail verwaltet."
        UltraToolTipInfo8.ToolTipTitle = "eMail"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EM, UltraToolTipInfo8)
        Me.B_EM.UseVisualStyleBackColor = True
        '
        'B_BA_ANZ
        '
        Me.B_BA_ANZ.Image = CType(resources.GetObject("B_BA_ANZ.Image"), System.Drawing.Image)
        Me.B_BA_ANZ.Location = New System.Drawing.Point(318, 69)
        Me.B_BA_ANZ.Name = "B_BA_ANZ"
        Me.B_BA_ANZ.Size = New System.Drawing.Size(27, 25)
        Me.B_BA_ANZ.TabIndex = 929
        UltraToolTipInfo17.ToolTipTextFormatted = "Verzeichnis im Explorer wählen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BA_ANZ, UltraToolTipInfo17)
        Me.B_BA_ANZ.UseVisualStyleBackColor = True
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(10, 41)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(60, 25)
        Me.IBSLabel1.TabIndex = 928
        Me.IBSLabel1.Text = "Bauakte"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LB_Drucker
        '
        Me.LB_Drucker.iBSMerkmal01 = Nothing
        Me.LB_Drucker.iBSMerkmal02 = Nothing
        Me.LB_Drucker.Location = New System.Drawing.Point(6, 256)
        Me.LB_Drucker.Name = "LB_Drucker"
        Me.LB_Drucker.Size = New System.Drawing.Size(120, 25)
        Me.LB_Drucker.TabIndex = 927
        Me.LB_Drucker.Text = "Drucker"
        Me.LB_Drucker.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.LB_Drucker.Visible = False
        '
        'DD_DRU
        '
        Me.DD_DRU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(4, 268)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(340, 24)
        Me.DD_DRU.TabIndex = 926
        UltraToolTipInfo22.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt w" &
    "erden."
        UltraToolTipInfo22.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo22)
        Me.DD_DRU.Visible = False
        '
        'BA_ANZ
        '
        Appearance83.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BA_ANZ.Appearance = Appearance83
        Me.BA_ANZ.AutoSize = False
        Me.BA_ANZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BA_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_ANZ.iBSAutoSelect = False
        Me.BA_ANZ.iBSFNr = 0
        Me.BA_ANZ.iBSMerkmal01 = Nothing
        Me.BA_ANZ.iBSMerkmal02 = Nothing
        Me.BA_ANZ.iBSPruefStatus = Nothing
        Me.BA_ANZ.iBSSMOD_ok = False
        Me.BA_ANZ.Location = New System.Drawing.Point(10, 69)
        Me.BA_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_ANZ.MaxLength = 255
        Me.BA_ANZ.Name = "BA_ANZ"
        Me.BA_ANZ.ReadOnly = True
        Me.BA_ANZ.Size = New System.Drawing.Size(305, 25)
        Me.BA_ANZ.TabIndex = 924
        UltraToolTipInfo11.ToolTipTextFormatted = "Verzeichniss der Bauakte."
        Me.UTOOLTIP.SetUltraToolTip(Me.BA_ANZ, UltraToolTipInfo11)
        Me.BA_ANZ.WordWrap = False
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance80.BackColor = System.Drawing.SystemColors.Window
        Appearance80.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance80
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance81.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance81.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance81.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance81.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance81
        Appearance76.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance76
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance74.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance74.BackColor2 = System.Drawing.SystemColors.Control
        Appearance74.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance74.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance74
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Appearance73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance73
        Appearance72.BackColor = System.Drawing.SystemColors.Highlight
        Appearance72.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance72
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance71
        Appearance79.BorderColor = System.Drawing.Color.Silver
        Appearance79.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance79
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance85.BackColor = System.Drawing.SystemColors.Control
        Appearance85.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance85.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance85.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance85.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance85
        Appearance78.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance78
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance75.BackColor = System.Drawing.SystemColors.Window
        Appearance75.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance75
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance77.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance77
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(527, -22)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(25, 139)
        Me.DRANZ.TabIndex = 922
        Me.DRANZ.Visible = False
        '
        'CB_WORD
        '
        Me.CB_WORD.iBSMerkmal01 = Nothing
        Me.CB_WORD.iBSMerkmal02 = Nothing
        Me.CB_WORD.Location = New System.Drawing.Point(10, 178)
        Me.CB_WORD.Name = "CB_WORD"
        Me.CB_WORD.Size = New System.Drawing.Size(90, 25)
        Me.CB_WORD.TabIndex = 50
        Me.CB_WORD.Text = "WORD"
        UltraToolTipInfo14.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> Das Dokument wird in " &
    "WORD geöffnet.<br/><br/>"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_WORD, UltraToolTipInfo14)
        Me.CB_WORD.UseVisualStyleBackColor = True
        Me.CB_WORD.Visible = False
        '
        'CB_DRD
        '
        Me.CB_DRD.iBSMerkmal01 = Nothing
        Me.CB_DRD.iBSMerkmal02 = Nothing
        Me.CB_DRD.Location = New System.Drawing.Point(10, 203)
        Me.CB_DRD.Name = "CB_DRD"
        Me.CB_DRD.Size = New System.Drawing.Size(90, 25)
        Me.CB_DRD.TabIndex = 51
        Me.CB_DRD.Text = "Drucker"
        UltraToolTipInfo29.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> Der Druck wird sofort" &
    " auf dem eingestelltenStandardrucker ausgegeben."
        UltraToolTipInfo29.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo29)
        Me.CB_DRD.UseVisualStyleBackColor = True
        Me.CB_DRD.Visible = False
        '
        'CB_VOR
        '
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(10, 228)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.Size = New System.Drawing.Size(90, 25)
        Me.CB_VOR.TabIndex = 53
        Me.CB_VOR.Text = "Vorschau"
        UltraToolTipInfo31.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> Der Druck wird mit de" &
    "r Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo31)
        Me.CB_VOR.UseVisualStyleBackColor = True
        Me.CB_VOR.Visible = False
        '
        'CB_BA
        '
        Me.CB_BA.iBSMerkmal01 = Nothing
        Me.CB_BA.iBSMerkmal02 = Nothing
        Me.CB_BA.Location = New System.Drawing.Point(70, 47)
        Me.CB_BA.Name = "CB_BA"
        Me.CB_BA.Size = New System.Drawing.Size(20, 25)
        Me.CB_BA.TabIndex = 55
        Me.CB_BA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo12.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> Das Dokument wird in " &
    "der Bauakte gespeichert."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BA, UltraToolTipInfo12)
        Me.CB_BA.UseVisualStyleBackColor = True
        '
        'RTF_TEXT
        '
        Me.RTF_TEXT.ContextMenuStrip = Me.cnm218
        Me.RTF_TEXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTF_TEXT.Location = New System.Drawing.Point(0, 0)
        Me.RTF_TEXT.Name = "RTF_TEXT"
        Me.RTF_TEXT.ParentComponent = Me.LL_RTFTexte
        Me.RTF_TEXT.Size = New System.Drawing.Size(875, 838)
        Me.RTF_TEXT.TabIndex = 374
        '
        'LL_RTFTexte
        '
        Me.LL_RTFTexte.AutoPrinterSettingsStream = Nothing
        Me.LL_RTFTexte.AutoProjectStream = Nothing
        Me.LL_RTFTexte.DrilldownAvailable = True
        Me.LL_RTFTexte.EMFResolution = 100
        Me.LL_RTFTexte.FileRepository = Nothing
        Me.LL_RTFTexte.LockNextChar = 8288
        Me.LL_RTFTexte.MaxRTFVersion = 65280
        Me.LL_RTFTexte.PhantomSpace = 8203
        Me.LL_RTFTexte.PreviewControl = Nothing
        Me.LL_RTFTexte.Unit = combit.Reporting.LlUnits.Pixel
        Me.LL_RTFTexte.UseHardwareCopiesForLabels = False
        Me.LL_RTFTexte.UseTableSchemaForDesignMode = False
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Location = New System.Drawing.Point(446, 231)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.Size = New System.Drawing.Size(100, 96)
        Me.RichTextBox2.TabIndex = 373
        Me.RichTextBox2.Text = ""
        Me.RichTextBox2.Visible = False
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(446, 116)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(100, 96)
        Me.RichTextBox1.TabIndex = 372
        Me.RichTextBox1.Text = ""
        Me.RichTextBox1.Visible = False
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(0, 31)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(804, 2)
        Me.IBSuGroupBox2.TabIndex = 371
        '
        'AG_INFO
        '
        Me.AG_INFO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.AG_INFO.Location = New System.Drawing.Point(341, 906)
        Me.AG_INFO.Multiline = True
        Me.AG_INFO.Name = "AG_INFO"
        Me.AG_INFO.ReadOnly = True
        Me.AG_INFO.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.AG_INFO.Size = New System.Drawing.Size(59, 31)
        Me.AG_INFO.TabIndex = 375
        Me.AG_INFO.Visible = False
        '
        'CB_EM
        '
        Me.CB_EM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_EM.iBSMerkmal01 = Nothing
        Me.CB_EM.iBSMerkmal02 = Nothing
        Me.CB_EM.Location = New System.Drawing.Point(207, 912)
        Me.CB_EM.Name = "CB_EM"
        Me.CB_EM.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EM.Size = New System.Drawing.Size(115, 25)
        Me.CB_EM.TabIndex = 930
        Me.CB_EM.Text = "eMailversand"
        Me.CB_EM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo4.ToolTipText = "Aktiviert: Das Angebot wird als eMailanhang verschickt [Nur PDF!]"
        UltraToolTipInfo4.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br" &
    "/>Das Angebot wird als eMailanhang verschickt [Nur bei der Ausgabe <span style=""f" &
    "ont-weight:bold;"">PDF</span>!]"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EM, UltraToolTipInfo4)
        Me.CB_EM.UseVisualStyleBackColor = True
        Me.CB_EM.Visible = False
        '
        'DD_DADI
        '
        Me.DD_DADI.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.DD_DADI.Appearance = Appearance36
        Me.DD_DADI.AutoSize = False
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DADI.DisplayLayout.Appearance = Appearance37
        Me.DD_DADI.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DADI.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DADI.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance35.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DADI.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance35
        Me.DD_DADI.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance34.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance34.BackColor2 = System.Drawing.SystemColors.Control
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DADI.DisplayLayout.GroupByBox.PromptAppearance = Appearance34
        Me.DD_DADI.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DADI.DisplayLayout.MaxRowScrollRegions = 1
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DADI.DisplayLayout.Override.ActiveCellAppearance = Appearance33
        Appearance32.BackColor = System.Drawing.SystemColors.Highlight
        Appearance32.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DADI.DisplayLayout.Override.ActiveRowAppearance = Appearance32
        Me.DD_DADI.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DADI.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DADI.DisplayLayout.Override.CardAreaAppearance = Appearance30
        Appearance39.BorderColor = System.Drawing.Color.Silver
        Appearance39.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DADI.DisplayLayout.Override.CellAppearance = Appearance39
        Me.DD_DADI.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DADI.DisplayLayout.Override.CellPadding = 0
        Appearance29.BackColor = System.Drawing.SystemColors.Control
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DADI.DisplayLayout.Override.GroupByRowAppearance = Appearance29
        Appearance31.TextHAlignAsString = "Left"
        Me.DD_DADI.DisplayLayout.Override.HeaderAppearance = Appearance31
        Me.DD_DADI.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DADI.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BorderColor = System.Drawing.Color.Silver
        Me.DD_DADI.DisplayLayout.Override.RowAppearance = Appearance27
        Me.DD_DADI.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DADI.DisplayLayout.Override.TemplateAddRowAppearance = Appearance28
        Me.DD_DADI.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DADI.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DADI.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DADI.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_DADI.iBSMerkmal01 = Nothing
        Me.DD_DADI.iBSMerkmal02 = Nothing
        Me.DD_DADI.Location = New System.Drawing.Point(11, 907)
        Me.DD_DADI.MaxDropDownItems = 99
        Me.DD_DADI.Name = "DD_DADI"
        Me.DD_DADI.Size = New System.Drawing.Size(175, 30)
        Me.DD_DADI.TabIndex = 930
        UltraToolTipInfo27.ToolTipTextFormatted = "Wörterbucheintrag mit '↓' wählen und mit 'Enter' oder 'Tab' übernehmen. Dann im D" &
    "okument mit 'Strg+V' an beliebiger Stelle einfügen."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DADI, UltraToolTipInfo27)
        Me.DD_DADI.Visible = False
        '
        'E250_RTF
        '
        Me.E250_RTF.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.E250_RTF.Location = New System.Drawing.Point(419, 48)
        Me.E250_RTF.Name = "E250_RTF"
        Me.E250_RTF.ParentComponent = Me.LL_RTFTexte
        Me.E250_RTF.Size = New System.Drawing.Size(55, 186)
        Me.E250_RTF.TabIndex = 298
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.BackColor = System.Drawing.SystemColors.Control
        Me.F11.Location = New System.Drawing.Point(985, 907)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(130, 30)
        Me.F11.TabIndex = 298
        Me.F11.Text = "F11:  Drucken"
        UltraToolTipInfo6.ToolTipTextFormatted = "Erzeugung des PDF Dokumentes und evtl. Übergabe des Dokumentes im Verzeichnis der" &
    " angegebenen Bauakte (wenn aktiviert)."
        Me.UTOOLTIP.SetUltraToolTip(Me.F11, UltraToolTipInfo6)
        Me.F11.UseVisualStyleBackColor = False
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(1115, 907)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(130, 30)
        Me.F12.TabIndex = 297
        Me.F12.Text = "F12:  Löschen"
        Me.F12.UseVisualStyleBackColor = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_DRUCKEN
        '
        Me.tsb_DRUCKEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_DRUCKEN.Image = CType(resources.GetObject("tsb_DRUCKEN.Image"), System.Drawing.Image)
        Me.tsb_DRUCKEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_DRUCKEN.Name = "tsb_DRUCKEN"
        Me.tsb_DRUCKEN.Size = New System.Drawing.Size(23, 24)
        Me.tsb_DRUCKEN.Text = "Drucken"
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = CType(resources.GetObject("tsb_CALC.Image"), System.Drawing.Image)
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 24)
        Me.tsb_CALC.Text = "Rechner"
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = CType(resources.GetObject("tsb_EDITOR.Image"), System.Drawing.Image)
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 24)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 27)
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
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 27)
        '
        'tsm_TX
        '
        Me.tsm_TX.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tsm_TX.CheckOnClick = True
        Me.tsm_TX.Image = My.Resources.Resources.about_16
        Me.tsm_TX.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsm_TX.Name = "tsm_TX"
        Me.tsm_TX.Size = New System.Drawing.Size(120, 24)
        Me.tsm_TX.Text = "Textbausteine"
        Me.tsm_TX.ToolTipText = "Anzeigen der Textbausteine"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_AG
        '
        Me.tsb_AG.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tsb_AG.CheckOnClick = True
        Me.tsb_AG.Image = My.Resources.Resources.about_16
        Me.tsb_AG.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_AG.Name = "tsb_AG"
        Me.tsb_AG.Size = New System.Drawing.Size(79, 24)
        Me.tsb_AG.Text = "AG Info"
        Me.tsb_AG.ToolTipText = "Informationen des AG (AuftragGebers)."
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_WB
        '
        Me.tsb_WB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tsb_WB.CheckOnClick = True
        Me.tsb_WB.Image = My.Resources.Resources.about_16
        Me.tsb_WB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_WB.Name = "tsb_WB"
        Me.tsb_WB.Size = New System.Drawing.Size(106, 24)
        Me.tsb_WB.Text = "Wörterbuch"
        Me.tsb_WB.ToolTipText = "Wörterbuch (Allgemein, Auftraggeberdaten, Projektdaten...)."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = CType(resources.GetObject("tsb_NORM.Image"), System.Drawing.Image)
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'tstb_NUMMER
        '
        Me.tstb_NUMMER.BackColor = System.Drawing.Color.Lime
        Me.tstb_NUMMER.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tstb_NUMMER.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstb_NUMMER.MaxLength = 15
        Me.tstb_NUMMER.Name = "tstb_NUMMER"
        Me.tstb_NUMMER.Size = New System.Drawing.Size(150, 27)
        Me.tstb_NUMMER.ToolTipText = "Nummer des gewählten Textbausteines."
        '
        'tscb_DADI
        '
        Me.tscb_DADI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tscb_DADI.DropDownHeight = 1060
        Me.tscb_DADI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscb_DADI.IntegralHeight = False
        Me.tscb_DADI.MaxDropDownItems = 20
        Me.tscb_DADI.Name = "tscb_DADI"
        Me.tscb_DADI.Size = New System.Drawing.Size(400, 28)
        Me.tscb_DADI.ToolTipText = "Wörterbucheintrag mit '↓' wählen und mit 'Enter' oder 'Tab' übernehmen. Dann im D" &
    "okument mit 'Strg+V' an beliebiger Stelle einfügen."
        Me.tscb_DADI.Visible = False
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 27)
        '
        'ts_PGM
        '
        Me.ts_PGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ts_PGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator5, Me.tsb_DRUCKEN, Me.tsb_CALC, Me.tsb_EDITOR, Me.ToolStripSeparator15, Me.tsbHardCopy, Me.ToolStripSeparator19, Me.tsm_TX, Me.ToolStripSeparator16, Me.tsb_AG, Me.ToolStripSeparator20, Me.tsb_WB, Me.ToolStripSeparator3, Me.tsb_NORM, Me.tstb_NUMMER, Me.tscb_DADI, Me.ToolStripSeparator10})
        Me.ts_PGM.Location = New System.Drawing.Point(0, 28)
        Me.ts_PGM.Name = "ts_PGM"
        Me.ts_PGM.Size = New System.Drawing.Size(1262, 27)
        Me.ts_PGM.TabIndex = 126
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'F10
        '
        Me.F10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F10.BackColor = System.Drawing.SystemColors.Control
        Me.F10.Location = New System.Drawing.Point(855, 907)
        Me.F10.Margin = New System.Windows.Forms.Padding(4)
        Me.F10.Name = "F10"
        Me.F10.Size = New System.Drawing.Size(130, 30)
        Me.F10.TabIndex = 931
        Me.F10.Text = "F10:  WORD"
        UltraToolTipInfo7.ToolTipTextFormatted = "Übergabe des Dokumentes an <span style=""text-decoration:underline;"">Word</span> " &
    "im Verzeichnis der angegebenen Bauakte (wenn aktiviert)."
        Me.UTOOLTIP.SetUltraToolTip(Me.F10, UltraToolTipInfo7)
        Me.F10.UseVisualStyleBackColor = False
        '
        'KABAN111
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1262, 977)
        Me.Controls.Add(Me.F10)
        Me.Controls.Add(Me.DD_DADI)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.AG_INFO)
        Me.Controls.Add(Me.CB_EM)
        Me.Controls.Add(Me.F12)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.ts_PGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KABAN111"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABAN111 - Angebotstexte"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.ts_PGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.CB_EM, 0)
        Me.Controls.SetChildIndex(Me.AG_INFO, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.Controls.SetChildIndex(Me.DD_DADI, 0)
        Me.Controls.SetChildIndex(Me.F10, 0)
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
        Me.SPLITTER_LHO.Panel1.ResumeLayout(False)
        Me.SPLITTER_LHO.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_LHO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_LHO.ResumeLayout(False)
        CType(Me.WBANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AGANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox1.ResumeLayout(False)
        CType(Me.MAIL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BA_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_DADI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ts_PGM.ResumeLayout(False)
        Me.ts_PGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
