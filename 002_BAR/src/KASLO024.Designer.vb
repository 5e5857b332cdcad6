Partial Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KASLO024))
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance127 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance137 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance138 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance139 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo204 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt werden.", Infragistics.Win.ToolTipImage.[Default], "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance165 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance167 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance175 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance176 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance171 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance172 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance174 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance170 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance169 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance173 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo203 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo202 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo201 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. ", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo283 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeige der Lohngruppen", Infragistics.Win.ToolTipImage.[Default], "Gruppen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo281 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeige der Kostenarten", Infragistics.Win.ToolTipImage.[Default], "Kostenarten", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo127 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Um diese Zahl wird die Nummer nach dem Anklicken von '+' automatisch erhöht.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo328 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuen Satz mit der aktuellen Nummer +angegebener Schrittweite anlegen oder Nummer eingeben und mit Enter auslösen.", Infragistics.Win.ToolTipImage.[Default], "Neuanlage", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance307 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance308 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance313 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance317 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance318 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance311 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance312 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance316 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance315 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance314 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance309 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance310 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo117 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Materialkatalog", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo303 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo161 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den vorigen Datensatz anzeigen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo162 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den nächsten Datensatz anzeigen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo200 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Auf Grund der Stammdatenmaske [-->Programme] wird die Struktur der Daten dargestellt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo240 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter oder Strg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo279 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuer Datensatz", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.ts_PGM = New System.Windows.Forms.ToolStrip()
        Me.tsb_380 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LOESCHEN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.ProgrammeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KASKA010 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KASGW006 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KASSM025 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_N = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_X = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TON = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KW = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscb_KAT = New System.Windows.Forms.ToolStripComboBox()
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
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.XXANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.WGANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.KAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.LOANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_ALG = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.PANEL_VOR = New System.Windows.Forms.Panel()
        Me.GB_VOR = New System.Windows.Forms.GroupBox()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_DRU = New System.Windows.Forms.ComboBox()
        Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.LB_Druckvorlagen = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LB_BIS = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LO_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_VON = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LO_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OZ_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_AB = New System.Windows.Forms.Button()
        Me.B_OK = New System.Windows.Forms.Button()
        Me.B_WG = New CYLARIA.ENTW.iBS.iBSButton()
        Me.WG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_KA = New CYLARIA.ENTW.iBS.iBSButton()
        Me.KA = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_ME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.STD = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.SAKO_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_KA_NR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.SCHRITT = New System.Windows.Forms.NumericUpDown()
        Me.B_NEU = New CYLARIA.ENTW.iBS.iBSButton()
        Me.LB_KATALOG = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_KAT = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.H_NUMMER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_Nummer = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.ts_PGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.XXANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WGANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ALG.SuspendLayout()
        Me.PANEL_VOR.SuspendLayout()
        Me.GB_VOR.SuspendLayout()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LO_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LO_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_KA_NR.SuspendLayout()
        CType(Me.SCHRITT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ts_PGM
        '
        Me.ts_PGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_380, Me.ToolStripSeparator16, Me.tsb_CALC, Me.ToolStripSeparator19, Me.tsb_EDITOR, Me.ToolStripSeparator20, Me.tsbHardCopy, Me.ToolStripSeparator7, Me.tsb_LOESCHEN, Me.ToolStripSeparator8, Me.tsb_QUICKY, Me.ToolStripSeparator18, Me.ToolStripSeparator24, Me.tsb_NORM, Me.ToolStripSeparator25})
        Me.ts_PGM.Location = New System.Drawing.Point(0, 28)
        Me.ts_PGM.Name = "ts_PGM"
        Me.ts_PGM.Size = New System.Drawing.Size(992, 25)
        Me.ts_PGM.TabIndex = 126
        '
        'tsb_380
        '
        Me.tsb_380.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_380.Image = CType(resources.GetObject("tsb_380.Image"), System.Drawing.Image)
        Me.tsb_380.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_380.Name = "tsb_380"
        Me.tsb_380.Size = New System.Drawing.Size(23, 22)
        Me.tsb_380.Text = "Drucken"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = CType(resources.GetObject("tsb_EDITOR.Image"), System.Drawing.Image)
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LOESCHEN
        '
        Me.tsb_LOESCHEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOESCHEN.Image = My.Resources.Resources.trash_16
        Me.tsb_LOESCHEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOESCHEN.Name = "tsb_LOESCHEN"
        Me.tsb_LOESCHEN.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(6, 25)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgrammeToolStripMenuItem, Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE, Me.tsm_KW})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(992, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'ProgrammeToolStripMenuItem
        '
        Me.ProgrammeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.tsm_KASKA010, Me.tsm_KASGW006, Me.tsm_KASSM025, Me.ToolStripSeparator27, Me.tsm_ENDE, Me.ToolStripSeparator26})
        Me.ProgrammeToolStripMenuItem.Name = "ProgrammeToolStripMenuItem"
        Me.ProgrammeToolStripMenuItem.Size = New System.Drawing.Size(99, 24)
        Me.ProgrammeToolStripMenuItem.Text = "&Programme"
        Me.ProgrammeToolStripMenuItem.ToolTipText = "Positionsverwaltung, Kalkulation, Faktura, Datenaustausch, Einstellungen..."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(243, 6)
        '
        'tsm_KASKA010
        '
        Me.tsm_KASKA010.Name = "tsm_KASKA010"
        Me.tsm_KASKA010.Size = New System.Drawing.Size(246, 24)
        Me.tsm_KASKA010.Text = "&Kostenarten"
        Me.tsm_KASKA010.ToolTipText = "Verwaltung der Stammkostenarten"
        '
        'tsm_KASGW006
        '
        Me.tsm_KASGW006.Name = "tsm_KASGW006"
        Me.tsm_KASGW006.Size = New System.Drawing.Size(246, 24)
        Me.tsm_KASGW006.Text = "&Gruppen [Lohngruppen...]"
        Me.tsm_KASGW006.ToolTipText = "Verwaltung der Stammgruppen: Gewerke, Warengruppen, Gerätegruppen, Lohngruppen..." &
    "."
        '
        'tsm_KASSM025
        '
        Me.tsm_KASSM025.Name = "tsm_KASSM025"
        Me.tsm_KASSM025.Size = New System.Drawing.Size(246, 24)
        Me.tsm_KASSM025.Text = "Stammdaten&masken"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(243, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(246, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(243, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_F, Me.tsm_N, Me.tsm_X, Me.ToolStripSeparator15, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_QUICKY, Me.ToolStripSeparator17, Me.tsm_NORM, Me.ToolStripSeparator22})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_F
        '
        Me.tsm_F.Name = "tsm_F"
        Me.tsm_F.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_F.Size = New System.Drawing.Size(269, 24)
        Me.tsm_F.Text = "&Finden"
        Me.tsm_F.ToolTipText = "Einen Suchbegriff dynamisch eingeben, dann mit 'Enter' oder Strg+N navigieren."
        '
        'tsm_N
        '
        Me.tsm_N.Name = "tsm_N"
        Me.tsm_N.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsm_N.Size = New System.Drawing.Size(269, 24)
        Me.tsm_N.Text = "&Navigieren"
        Me.tsm_N.ToolTipText = "Im Datengrid navigieren"
        '
        'tsm_X
        '
        Me.tsm_X.Name = "tsm_X"
        Me.tsm_X.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_X.Size = New System.Drawing.Size(269, 24)
        Me.tsm_X.Text = "&Nummer X..."
        Me.tsm_X.ToolTipText = "Eine Nummer eingeben"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(269, 24)
        Me.tsm_EXCEL.Text = "Export --> Excel|PDF"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(269, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(269, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator23, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_SCHRIST, Me.tsm_TT, Me.tsm_TON, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator10, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator13})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(228, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(220, 6)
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(223, 24)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(220, 6)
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(225, 6)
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
        'tsm_TON
        '
        Me.tsm_TON.CheckOnClick = True
        Me.tsm_TON.Name = "tsm_TON"
        Me.tsm_TON.Size = New System.Drawing.Size(228, 24)
        Me.tsm_TON.Text = "Programmendeton"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator4, Me.tsm_FAVI, Me.ToolStripSeparator5})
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_KW
        '
        Me.tsm_KW.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsm_KW.AutoSize = False
        Me.tsm_KW.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscb_KAT})
        Me.tsm_KW.Image = My.Resources.Resources.ref_16
        Me.tsm_KW.Name = "tsm_KW"
        Me.tsm_KW.Size = New System.Drawing.Size(200, 22)
        Me.tsm_KW.Text = "Katalogwechsel"
        '
        'tscb_KAT
        '
        Me.tscb_KAT.Name = "tscb_KAT"
        Me.tscb_KAT.Size = New System.Drawing.Size(200, 28)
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
        Me.F8.Location = New System.Drawing.Point(627, 405)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(120, 25)
        Me.F8.TabIndex = 50
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo51.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo51)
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
        Me.START_GE.Location = New System.Drawing.Point(344, 701)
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
        Me.F7.Location = New System.Drawing.Point(507, 405)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(120, 25)
        Me.F7.TabIndex = 51
        Me.F7.Text = "F7: Ende"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(0, 57)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(992, 343)
        Me.Panel1.TabIndex = 295
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Location = New System.Drawing.Point(1, 1)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.XXANZ)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.WGANZ)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.KAANZ)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.LOANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_ALG)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_KA_NR)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(988, 338)
        Me.SPLITTER_VER.SplitterDistance = 300
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'XXANZ
        '
        Me.XXANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.XXANZ.DisplayLayout.Appearance = Appearance11
        Me.XXANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.XXANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.XXANZ.DisplayLayout.GroupByBox.Appearance = Appearance9
        Appearance23.ForeColor = System.Drawing.SystemColors.GrayText
        Me.XXANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance23
        Me.XXANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.XXANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.XXANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.XXANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XXANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance25
        Appearance97.BackColor = System.Drawing.SystemColors.Highlight
        Appearance97.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.XXANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance97
        Me.XXANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.XXANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance99.BackColor = System.Drawing.SystemColors.Window
        Me.XXANZ.DisplayLayout.Override.CardAreaAppearance = Appearance99
        Appearance98.BorderColor = System.Drawing.Color.Silver
        Appearance98.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.XXANZ.DisplayLayout.Override.CellAppearance = Appearance98
        Me.XXANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.XXANZ.DisplayLayout.Override.CellPadding = 0
        Appearance2.BackColor = System.Drawing.SystemColors.Control
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.XXANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance2
        Appearance3.TextHAlignAsString = "Left"
        Me.XXANZ.DisplayLayout.Override.HeaderAppearance = Appearance3
        Me.XXANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.XXANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Me.XXANZ.DisplayLayout.Override.RowAppearance = Appearance10
        Me.XXANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance101.BackColor = System.Drawing.SystemColors.ControlLight
        Me.XXANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance101
        Me.XXANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.XXANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.XXANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.XXANZ.iBSHilfe_Einsprung = Nothing
        Me.XXANZ.iBSMerkmal01 = Nothing
        Me.XXANZ.iBSMerkmal02 = Nothing
        Me.XXANZ.Location = New System.Drawing.Point(0, 0)
        Me.XXANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.XXANZ.Name = "XXANZ"
        Me.XXANZ.Size = New System.Drawing.Size(250, 124)
        Me.XXANZ.TabIndex = 820
        '
        'WGANZ
        '
        Me.WGANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance102.BackColor = System.Drawing.SystemColors.Window
        Appearance102.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.WGANZ.DisplayLayout.Appearance = Appearance102
        Me.WGANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.WGANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance103.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance103.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance103.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance103.BorderColor = System.Drawing.SystemColors.Window
        Me.WGANZ.DisplayLayout.GroupByBox.Appearance = Appearance103
        Appearance105.ForeColor = System.Drawing.SystemColors.GrayText
        Me.WGANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance105
        Me.WGANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance106.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance106.BackColor2 = System.Drawing.SystemColors.Control
        Appearance106.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance106.ForeColor = System.Drawing.SystemColors.GrayText
        Me.WGANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance106
        Me.WGANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.WGANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance108.BackColor = System.Drawing.SystemColors.Window
        Appearance108.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WGANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance108
        Appearance109.BackColor = System.Drawing.SystemColors.Highlight
        Appearance109.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.WGANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance109
        Me.WGANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.WGANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance107.BackColor = System.Drawing.SystemColors.Window
        Me.WGANZ.DisplayLayout.Override.CardAreaAppearance = Appearance107
        Appearance111.BorderColor = System.Drawing.Color.Silver
        Appearance111.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.WGANZ.DisplayLayout.Override.CellAppearance = Appearance111
        Me.WGANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.WGANZ.DisplayLayout.Override.CellPadding = 0
        Appearance112.BackColor = System.Drawing.SystemColors.Control
        Appearance112.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance112.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance112.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance112.BorderColor = System.Drawing.SystemColors.Window
        Me.WGANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance112
        Appearance110.TextHAlignAsString = "Left"
        Me.WGANZ.DisplayLayout.Override.HeaderAppearance = Appearance110
        Me.WGANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.WGANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance114.BackColor = System.Drawing.SystemColors.Window
        Appearance114.BorderColor = System.Drawing.Color.Silver
        Me.WGANZ.DisplayLayout.Override.RowAppearance = Appearance114
        Me.WGANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance115.BackColor = System.Drawing.SystemColors.ControlLight
        Me.WGANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance115
        Me.WGANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.WGANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.WGANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.WGANZ.iBSHilfe_Einsprung = Nothing
        Me.WGANZ.iBSMerkmal01 = Nothing
        Me.WGANZ.iBSMerkmal02 = Nothing
        Me.WGANZ.Location = New System.Drawing.Point(0, 0)
        Me.WGANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.WGANZ.Name = "WGANZ"
        Me.WGANZ.Size = New System.Drawing.Size(0, 162)
        Me.WGANZ.TabIndex = 819
        Me.WGANZ.Text = "IBSuGrid1"
        '
        'KAANZ
        '
        Me.KAANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance116.BackColor = System.Drawing.SystemColors.Window
        Appearance116.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KAANZ.DisplayLayout.Appearance = Appearance116
        Me.KAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance117.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance117.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance117.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance117.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.GroupByBox.Appearance = Appearance117
        Appearance119.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance119
        Me.KAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance120.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance120.BackColor2 = System.Drawing.SystemColors.Control
        Appearance120.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance120.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance120
        Me.KAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.KAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance123.BackColor = System.Drawing.SystemColors.Window
        Appearance123.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance123
        Appearance124.BackColor = System.Drawing.SystemColors.Highlight
        Appearance124.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance124
        Me.KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance122.BackColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance122
        Appearance126.BorderColor = System.Drawing.Color.Silver
        Appearance126.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KAANZ.DisplayLayout.Override.CellAppearance = Appearance126
        Me.KAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance127.BackColor = System.Drawing.SystemColors.Control
        Appearance127.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance127.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance127.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance127.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance127
        Appearance125.TextHAlignAsString = "Left"
        Me.KAANZ.DisplayLayout.Override.HeaderAppearance = Appearance125
        Me.KAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance113.BackColor = System.Drawing.SystemColors.Window
        Appearance113.BorderColor = System.Drawing.Color.Silver
        Me.KAANZ.DisplayLayout.Override.RowAppearance = Appearance113
        Me.KAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance118.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance118
        Me.KAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KAANZ.iBSHilfe_Einsprung = Nothing
        Me.KAANZ.iBSMerkmal01 = Nothing
        Me.KAANZ.iBSMerkmal02 = Nothing
        Me.KAANZ.Location = New System.Drawing.Point(0, 0)
        Me.KAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KAANZ.Name = "KAANZ"
        Me.KAANZ.Size = New System.Drawing.Size(0, 10)
        Me.KAANZ.TabIndex = 818
        Me.KAANZ.Text = "IBSuGrid1"
        '
        'LOANZ
        '
        Appearance128.BackColor = System.Drawing.SystemColors.Window
        Appearance128.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.LOANZ.DisplayLayout.Appearance = Appearance128
        Me.LOANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.LOANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance129.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance129.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance129.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance129.BorderColor = System.Drawing.SystemColors.Window
        Me.LOANZ.DisplayLayout.GroupByBox.Appearance = Appearance129
        Appearance130.ForeColor = System.Drawing.SystemColors.GrayText
        Me.LOANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance130
        Me.LOANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance131.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance131.BackColor2 = System.Drawing.SystemColors.Control
        Appearance131.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance131.ForeColor = System.Drawing.SystemColors.GrayText
        Me.LOANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance131
        Me.LOANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.LOANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance132.BackColor = System.Drawing.SystemColors.Window
        Appearance132.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LOANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance132
        Appearance133.BackColor = System.Drawing.SystemColors.Highlight
        Appearance133.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LOANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance133
        Me.LOANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.LOANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance134.BackColor = System.Drawing.SystemColors.Window
        Me.LOANZ.DisplayLayout.Override.CardAreaAppearance = Appearance134
        Appearance135.BorderColor = System.Drawing.Color.Silver
        Appearance135.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.LOANZ.DisplayLayout.Override.CellAppearance = Appearance135
        Me.LOANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.LOANZ.DisplayLayout.Override.CellPadding = 0
        Appearance136.BackColor = System.Drawing.SystemColors.Control
        Appearance136.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance136.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance136.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance136.BorderColor = System.Drawing.SystemColors.Window
        Me.LOANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance136
        Appearance137.TextHAlignAsString = "Left"
        Me.LOANZ.DisplayLayout.Override.HeaderAppearance = Appearance137
        Me.LOANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.LOANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance138.BackColor = System.Drawing.SystemColors.Window
        Appearance138.BorderColor = System.Drawing.Color.Silver
        Me.LOANZ.DisplayLayout.Override.RowAppearance = Appearance138
        Me.LOANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance139.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LOANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance139
        Me.LOANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.LOANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.LOANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.LOANZ.iBSHilfe_Einsprung = Nothing
        Me.LOANZ.iBSMerkmal01 = Nothing
        Me.LOANZ.iBSMerkmal02 = Nothing
        Me.LOANZ.Location = New System.Drawing.Point(0, 0)
        Me.LOANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.LOANZ.Name = "LOANZ"
        Me.LOANZ.Size = New System.Drawing.Size(189, 274)
        Me.LOANZ.TabIndex = 60
        '
        'GB_ALG
        '
        Me.GB_ALG.Controls.Add(Me.PANEL_VOR)
        Me.GB_ALG.Controls.Add(Me.B_WG)
        Me.GB_ALG.Controls.Add(Me.WG)
        Me.GB_ALG.Controls.Add(Me.IBSLabel12)
        Me.GB_ALG.Controls.Add(Me.B_KA)
        Me.GB_ALG.Controls.Add(Me.KA)
        Me.GB_ALG.Controls.Add(Me.IBSLabel13)
        Me.GB_ALG.Controls.Add(Me.H_ME)
        Me.GB_ALG.Controls.Add(Me.STD)
        Me.GB_ALG.Controls.Add(Me.SAKO_Label)
        Me.GB_ALG.Controls.Add(Me.IBSLabel2)
        Me.GB_ALG.Controls.Add(Me.BEZ)
        Me.GB_ALG.iBSHilfe_Einsprung = Nothing
        Me.GB_ALG.iBSMerkmal01 = Nothing
        Me.GB_ALG.iBSMerkmal02 = Nothing
        Me.GB_ALG.Location = New System.Drawing.Point(4, 69)
        Me.GB_ALG.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ALG.Name = "GB_ALG"
        Me.GB_ALG.Size = New System.Drawing.Size(662, 265)
        Me.GB_ALG.TabIndex = 291
        '
        'PANEL_VOR
        '
        Me.PANEL_VOR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PANEL_VOR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PANEL_VOR.Controls.Add(Me.GB_VOR)
        Me.PANEL_VOR.Location = New System.Drawing.Point(0, 10)
        Me.PANEL_VOR.Margin = New System.Windows.Forms.Padding(4)
        Me.PANEL_VOR.Name = "PANEL_VOR"
        Me.PANEL_VOR.Size = New System.Drawing.Size(602, 245)
        Me.PANEL_VOR.TabIndex = 826
        Me.PANEL_VOR.Visible = False
        '
        'GB_VOR
        '
        Me.GB_VOR.Controls.Add(Me.IBSLabel3)
        Me.GB_VOR.Controls.Add(Me.DD_DRU)
        Me.GB_VOR.Controls.Add(Me.DD_DV)
        Me.GB_VOR.Controls.Add(Me.LB_Druckvorlagen)
        Me.GB_VOR.Controls.Add(Me.IBSLabel7)
        Me.GB_VOR.Controls.Add(Me.CB_VOR)
        Me.GB_VOR.Controls.Add(Me.CB_DRD)
        Me.GB_VOR.Controls.Add(Me.CB_PDF)
        Me.GB_VOR.Controls.Add(Me.GroupBox1)
        Me.GB_VOR.Controls.Add(Me.LB_BIS)
        Me.GB_VOR.Controls.Add(Me.LO_BIS)
        Me.GB_VOR.Controls.Add(Me.IBSLabel15)
        Me.GB_VOR.Controls.Add(Me.LB_VON)
        Me.GB_VOR.Controls.Add(Me.LO_VON)
        Me.GB_VOR.Controls.Add(Me.OZ_Label)
        Me.GB_VOR.Controls.Add(Me.B_AB)
        Me.GB_VOR.Controls.Add(Me.B_OK)
        Me.GB_VOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GB_VOR.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GB_VOR.Location = New System.Drawing.Point(0, 0)
        Me.GB_VOR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_VOR.Name = "GB_VOR"
        Me.GB_VOR.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_VOR.Size = New System.Drawing.Size(600, 243)
        Me.GB_VOR.TabIndex = 0
        Me.GB_VOR.TabStop = False
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(259, 150)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(96, 25)
        Me.IBSLabel3.TabIndex = 490
        Me.IBSLabel3.Text = "Drucker"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DD_DRU
        '
        Me.DD_DRU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(259, 177)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(310, 24)
        Me.DD_DRU.TabIndex = 489
        UltraToolTipInfo204.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt werden."
        UltraToolTipInfo204.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo204)
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance165.BackColor = System.Drawing.SystemColors.Window
        Appearance165.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance165
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance166.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance166.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance166.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance166.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance166
        Appearance167.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance167
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance175.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance175.BackColor2 = System.Drawing.SystemColors.Control
        Appearance175.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance175.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance175
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance176.BackColor = System.Drawing.SystemColors.Window
        Appearance176.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance176
        Appearance171.BackColor = System.Drawing.SystemColors.Highlight
        Appearance171.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance171
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance172.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance172
        Appearance168.BorderColor = System.Drawing.Color.Silver
        Appearance168.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance168
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance174.BackColor = System.Drawing.SystemColors.Control
        Appearance174.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance174.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance174.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance174.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance174
        Appearance170.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance170
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance169.BackColor = System.Drawing.SystemColors.Window
        Appearance169.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance169
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance173.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance173
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(7, 177)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(238, 25)
        Me.DD_DV.TabIndex = 108
        Me.DD_DV.TabStop = False
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.iBSMerkmal01 = Nothing
        Me.LB_Druckvorlagen.iBSMerkmal02 = Nothing
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(7, 149)
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.LB_Druckvorlagen.Size = New System.Drawing.Size(412, 25)
        Me.LB_Druckvorlagen.TabIndex = 486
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
        UltraToolTipInfo203.ToolTipText = "Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo203)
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
        UltraToolTipInfo202.ToolTipText = "Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo202)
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
        UltraToolTipInfo201.ToolTipText = "Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. "
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo201)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 76)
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
        'LO_BIS
        '
        Me.LO_BIS.AutoSize = False
        Me.LO_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LO_BIS.iBSAutoSelect = False
        Me.LO_BIS.iBSFNr = 0
        Me.LO_BIS.iBSMerkmal01 = Nothing
        Me.LO_BIS.iBSMerkmal02 = Nothing
        Me.LO_BIS.iBSPruefStatus = Nothing
        Me.LO_BIS.iBSSMOD_ok = False
        Me.LO_BIS.Location = New System.Drawing.Point(107, 44)
        Me.LO_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.LO_BIS.MaxLength = 10
        Me.LO_BIS.Name = "LO_BIS"
        Me.LO_BIS.Size = New System.Drawing.Size(100, 25)
        Me.LO_BIS.TabIndex = 101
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
        Me.IBSLabel15.Text = "Lohn Bis"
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
        'LO_VON
        '
        Me.LO_VON.AutoSize = False
        Me.LO_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LO_VON.iBSAutoSelect = False
        Me.LO_VON.iBSFNr = 0
        Me.LO_VON.iBSMerkmal01 = Nothing
        Me.LO_VON.iBSMerkmal02 = Nothing
        Me.LO_VON.iBSPruefStatus = Nothing
        Me.LO_VON.iBSSMOD_ok = False
        Me.LO_VON.Location = New System.Drawing.Point(107, 19)
        Me.LO_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.LO_VON.MaxLength = 10
        Me.LO_VON.Name = "LO_VON"
        Me.LO_VON.Size = New System.Drawing.Size(100, 25)
        Me.LO_VON.TabIndex = 100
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
        Me.OZ_Label.Text = "Lohn Von"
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
        'B_WG
        '
        Me.B_WG.Image = My.Resources.Resources.srch_16
        Me.B_WG.Location = New System.Drawing.Point(261, 144)
        Me.B_WG.Margin = New System.Windows.Forms.Padding(4)
        Me.B_WG.Name = "B_WG"
        Me.B_WG.Size = New System.Drawing.Size(36, 25)
        Me.B_WG.TabIndex = 371
        UltraToolTipInfo283.ToolTipText = "Anzeige der Lohngruppen"
        UltraToolTipInfo283.ToolTipTitle = "Gruppen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_WG, UltraToolTipInfo283)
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
        Me.WG.Location = New System.Drawing.Point(141, 144)
        Me.WG.Margin = New System.Windows.Forms.Padding(4)
        Me.WG.MaxLength = 10
        Me.WG.Name = "WG"
        Me.WG.Size = New System.Drawing.Size(120, 25)
        Me.WG.TabIndex = 6
        Me.WG.WordWrap = False
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(9, 144)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(107, 25)
        Me.IBSLabel12.TabIndex = 370
        Me.IBSLabel12.Text = "Lohngruppe"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_KA
        '
        Me.B_KA.Image = My.Resources.Resources.srch_16
        Me.B_KA.Location = New System.Drawing.Point(261, 119)
        Me.B_KA.Margin = New System.Windows.Forms.Padding(4)
        Me.B_KA.Name = "B_KA"
        Me.B_KA.Size = New System.Drawing.Size(36, 25)
        Me.B_KA.TabIndex = 368
        UltraToolTipInfo281.ToolTipText = "Anzeige der Kostenarten"
        UltraToolTipInfo281.ToolTipTitle = "Kostenarten"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_KA, UltraToolTipInfo281)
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
        Me.KA.Location = New System.Drawing.Point(141, 119)
        Me.KA.Margin = New System.Windows.Forms.Padding(4)
        Me.KA.MaxLength = 10
        Me.KA.Name = "KA"
        Me.KA.Size = New System.Drawing.Size(120, 25)
        Me.KA.TabIndex = 5
        Me.KA.WordWrap = False
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(9, 119)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(107, 25)
        Me.IBSLabel13.TabIndex = 367
        Me.IBSLabel13.Text = "Kostenart"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_ME
        '
        Me.H_ME.AutoSize = False
        Me.H_ME.iBSAutoSelect = True
        Me.H_ME.iBSFNr = 0
        Me.H_ME.iBSMerkmal01 = Nothing
        Me.H_ME.iBSMerkmal02 = Nothing
        Me.H_ME.iBSPruefStatus = Nothing
        Me.H_ME.iBSSMOD_ok = False
        Me.H_ME.Location = New System.Drawing.Point(261, 68)
        Me.H_ME.Margin = New System.Windows.Forms.Padding(4)
        Me.H_ME.MaxLength = 4
        Me.H_ME.Name = "H_ME"
        Me.H_ME.Size = New System.Drawing.Size(65, 25)
        Me.H_ME.TabIndex = 4
        Me.H_ME.WordWrap = False
        '
        'STD
        '
        Me.STD.AutoSize = False
        Me.STD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.STD.iBSAutoSelect = True
        Me.STD.iBSFNr = 0
        Me.STD.iBSMerkmal01 = Nothing
        Me.STD.iBSMerkmal02 = Nothing
        Me.STD.iBSPruefStatus = Nothing
        Me.STD.iBSSMOD_ok = False
        Me.STD.Location = New System.Drawing.Point(141, 68)
        Me.STD.MaskInput = "-nnn,nnn,nnn.nnn"
        Me.STD.Name = "STD"
        Me.STD.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.STD.Size = New System.Drawing.Size(120, 25)
        Me.STD.TabIndex = 3
        Me.STD.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'SAKO_Label
        '
        Me.SAKO_Label.iBSMerkmal01 = Nothing
        Me.SAKO_Label.iBSMerkmal02 = Nothing
        Me.SAKO_Label.Location = New System.Drawing.Point(9, 68)
        Me.SAKO_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SAKO_Label.Name = "SAKO_Label"
        Me.SAKO_Label.Size = New System.Drawing.Size(121, 25)
        Me.SAKO_Label.TabIndex = 336
        Me.SAKO_Label.Text = "Ansatz h/ME"
        Me.SAKO_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 16)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel2.TabIndex = 294
        Me.IBSLabel2.Text = "Bezeichnung"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BEZ
        '
        Me.BEZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BEZ.AutoSize = False
        Me.BEZ.iBSAutoSelect = True
        Me.BEZ.iBSFNr = 0
        Me.BEZ.iBSMerkmal01 = Nothing
        Me.BEZ.iBSMerkmal02 = Nothing
        Me.BEZ.iBSPruefStatus = Nothing
        Me.BEZ.iBSSMOD_ok = False
        Me.BEZ.Location = New System.Drawing.Point(141, 16)
        Me.BEZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BEZ.MaxLength = 80
        Me.BEZ.Name = "BEZ"
        Me.BEZ.Size = New System.Drawing.Size(515, 25)
        Me.BEZ.TabIndex = 2
        Me.BEZ.WordWrap = False
        '
        'GB_KA_NR
        '
        Me.GB_KA_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_KA_NR.Controls.Add(Me.SCHRITT)
        Me.GB_KA_NR.Controls.Add(Me.B_NEU)
        Me.GB_KA_NR.Controls.Add(Me.LB_KATALOG)
        Me.GB_KA_NR.Controls.Add(Me.DD_KAT)
        Me.GB_KA_NR.Controls.Add(Me.H_NUMMER)
        Me.GB_KA_NR.Controls.Add(Me.LB_Nummer)
        Me.GB_KA_NR.iBSHilfe_Einsprung = Nothing
        Me.GB_KA_NR.iBSMerkmal01 = Nothing
        Me.GB_KA_NR.iBSMerkmal02 = Nothing
        Me.GB_KA_NR.Location = New System.Drawing.Point(4, 4)
        Me.GB_KA_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_KA_NR.Name = "GB_KA_NR"
        Me.GB_KA_NR.Size = New System.Drawing.Size(658, 58)
        Me.GB_KA_NR.TabIndex = 290
        '
        'SCHRITT
        '
        Me.SCHRITT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SCHRITT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCHRITT.Location = New System.Drawing.Point(298, 17)
        Me.SCHRITT.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.SCHRITT.Name = "SCHRITT"
        Me.SCHRITT.Size = New System.Drawing.Size(50, 22)
        Me.SCHRITT.TabIndex = 396
        UltraToolTipInfo127.ToolTipText = "Um diese Zahl wird die Nummer nach dem Anklicken von '+' automatisch erhöht."
        Me.UTOOLTIP.SetUltraToolTip(Me.SCHRITT, UltraToolTipInfo127)
        '
        'B_NEU
        '
        Me.B_NEU.Image = CType(resources.GetObject("B_NEU.Image"), System.Drawing.Image)
        Me.B_NEU.Location = New System.Drawing.Point(262, 15)
        Me.B_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.B_NEU.Name = "B_NEU"
        Me.B_NEU.Size = New System.Drawing.Size(36, 25)
        Me.B_NEU.TabIndex = 395
        UltraToolTipInfo328.ToolTipText = "Neuen Satz mit der aktuellen Nummer +angegebener Schrittweite anlegen oder Nummer eingeben und mit Enter auslösen."
        UltraToolTipInfo328.ToolTipTitle = "Neuanlage"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_NEU, UltraToolTipInfo328)
        Me.B_NEU.UseVisualStyleBackColor = True
        '
        'LB_KATALOG
        '
        Me.LB_KATALOG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_KATALOG.ForeColor = System.Drawing.Color.Blue
        Me.LB_KATALOG.iBSMerkmal01 = Nothing
        Me.LB_KATALOG.iBSMerkmal02 = Nothing
        Me.LB_KATALOG.Location = New System.Drawing.Point(360, 15)
        Me.LB_KATALOG.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_KATALOG.Name = "LB_KATALOG"
        Me.LB_KATALOG.Size = New System.Drawing.Size(300, 25)
        Me.LB_KATALOG.TabIndex = 392
        Me.LB_KATALOG.Text = "Katalog"
        Me.LB_KATALOG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_KAT
        '
        Me.DD_KAT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_KAT.AutoSize = False
        Appearance307.BackColor = System.Drawing.SystemColors.Window
        Appearance307.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KAT.DisplayLayout.Appearance = Appearance307
        Me.DD_KAT.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KAT.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance308.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance308.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance308.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance308.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KAT.DisplayLayout.GroupByBox.Appearance = Appearance308
        Appearance313.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KAT.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance313
        Me.DD_KAT.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance317.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance317.BackColor2 = System.Drawing.SystemColors.Control
        Appearance317.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance317.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KAT.DisplayLayout.GroupByBox.PromptAppearance = Appearance317
        Me.DD_KAT.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KAT.DisplayLayout.MaxRowScrollRegions = 1
        Appearance318.BackColor = System.Drawing.SystemColors.Window
        Appearance318.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KAT.DisplayLayout.Override.ActiveCellAppearance = Appearance318
        Appearance311.BackColor = System.Drawing.SystemColors.Highlight
        Appearance311.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KAT.DisplayLayout.Override.ActiveRowAppearance = Appearance311
        Me.DD_KAT.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KAT.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance312.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KAT.DisplayLayout.Override.CardAreaAppearance = Appearance312
        Appearance316.BorderColor = System.Drawing.Color.Silver
        Appearance316.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KAT.DisplayLayout.Override.CellAppearance = Appearance316
        Me.DD_KAT.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KAT.DisplayLayout.Override.CellPadding = 0
        Appearance315.BackColor = System.Drawing.SystemColors.Control
        Appearance315.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance315.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance315.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance315.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KAT.DisplayLayout.Override.GroupByRowAppearance = Appearance315
        Appearance314.TextHAlignAsString = "Left"
        Me.DD_KAT.DisplayLayout.Override.HeaderAppearance = Appearance314
        Me.DD_KAT.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KAT.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance309.BackColor = System.Drawing.SystemColors.Window
        Appearance309.BorderColor = System.Drawing.Color.Silver
        Me.DD_KAT.DisplayLayout.Override.RowAppearance = Appearance309
        Me.DD_KAT.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance310.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KAT.DisplayLayout.Override.TemplateAddRowAppearance = Appearance310
        Me.DD_KAT.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KAT.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KAT.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_KAT.iBSMerkmal01 = Nothing
        Me.DD_KAT.iBSMerkmal02 = Nothing
        Me.DD_KAT.Location = New System.Drawing.Point(410, 15)
        Me.DD_KAT.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KAT.Name = "DD_KAT"
        Me.DD_KAT.Size = New System.Drawing.Size(69, 25)
        Me.DD_KAT.TabIndex = 388
        UltraToolTipInfo117.ToolTipText = "Materialkatalog"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_KAT, UltraToolTipInfo117)
        Me.DD_KAT.Visible = False
        '
        'H_NUMMER
        '
        Me.H_NUMMER.AutoSize = False
        Me.H_NUMMER.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_NUMMER.iBSAutoSelect = True
        Me.H_NUMMER.iBSFNr = 0
        Me.H_NUMMER.iBSMerkmal01 = Nothing
        Me.H_NUMMER.iBSMerkmal02 = Nothing
        Me.H_NUMMER.iBSPruefStatus = Nothing
        Me.H_NUMMER.iBSSMOD_ok = False
        Me.H_NUMMER.Location = New System.Drawing.Point(141, 15)
        Me.H_NUMMER.Margin = New System.Windows.Forms.Padding(4)
        Me.H_NUMMER.MaxLength = 15
        Me.H_NUMMER.Name = "H_NUMMER"
        Me.H_NUMMER.Size = New System.Drawing.Size(121, 25)
        Me.H_NUMMER.TabIndex = 0
        UltraToolTipInfo303.ToolTipText = "Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_NUMMER, UltraToolTipInfo303)
        Me.H_NUMMER.WordWrap = False
        '
        'LB_Nummer
        '
        Me.LB_Nummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Nummer.ForeColor = System.Drawing.Color.Blue
        Me.LB_Nummer.iBSMerkmal01 = Nothing
        Me.LB_Nummer.iBSMerkmal02 = Nothing
        Me.LB_Nummer.Location = New System.Drawing.Point(9, 15)
        Me.LB_Nummer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Nummer.Name = "LB_Nummer"
        Me.LB_Nummer.Size = New System.Drawing.Size(129, 25)
        Me.LB_Nummer.TabIndex = 293
        Me.LB_Nummer.Text = "Nummer"
        Me.LB_Nummer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(267, 405)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(120, 25)
        Me.F5.TabIndex = 53
        Me.F5.Text = "F5 (˄): -"
        UltraToolTipInfo161.ToolTipText = "Den vorigen Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo161)
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(387, 405)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(120, 25)
        Me.F6.TabIndex = 52
        Me.F6.Text = "F6 (˅): +"
        UltraToolTipInfo162.ToolTipText = "Den nächsten Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F6, UltraToolTipInfo162)
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(867, 405)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(120, 25)
        Me.F12.TabIndex = 60
        Me.F12.Text = "F12:  Löschen"
        Me.F12.UseVisualStyleBackColor = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(147, 405)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(120, 25)
        Me.F2.TabIndex = 333
        Me.F2.Text = "F2: Struktur Ein"
        UltraToolTipInfo200.ToolTipText = "Auf Grund der Stammdatenmaske [-->Programme] wird die Struktur der Daten dargestellt."
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo200)
        '
        'SUEIN
        '
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSAutoSelect = True
        Me.SUEIN.iBSFNr = 0
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.iBSPruefStatus = Nothing
        Me.SUEIN.iBSSMOD_ok = False
        Me.SUEIN.Location = New System.Drawing.Point(226, 26)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(250, 25)
        Me.SUEIN.TabIndex = 334
        UltraToolTipInfo240.ToolTipText = "Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter oder " &
        "Strg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem S" &
        "chema: Beginnt mit..."
        UltraToolTipInfo240.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo240)
        Me.SUEIN.WordWrap = False
        '
        'F1
        '
        Me.F1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F1.Location = New System.Drawing.Point(27, 405)
        Me.F1.Margin = New System.Windows.Forms.Padding(4)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(120, 25)
        Me.F1.TabIndex = 826
        Me.F1.Text = "F1: Neuer Satz"
        UltraToolTipInfo279.ToolTipText = "Neuer Datensatz"
        Me.UTOOLTIP.SetUltraToolTip(Me.F1, UltraToolTipInfo279)
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(27, 405)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(50, 25)
        Me.UPB.TabIndex = 331
        Me.UPB.Text = "[Formatted]"
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(747, 405)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(120, 25)
        Me.F11.TabIndex = 332
        Me.F11.Text = "F11: Drucken"
        '
        'KASLO024
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(992, 466)
        Me.Controls.Add(Me.F1)
        Me.Controls.Add(Me.SUEIN)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.F12)
        Me.Controls.Add(Me.F6)
        Me.Controls.Add(Me.F5)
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
        Me.Name = "KASLO024"
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KASLO024 - Lohnansätze"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.ts_PGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.F6, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.SUEIN, 0)
        Me.Controls.SetChildIndex(Me.F1, 0)
        Me.ts_PGM.ResumeLayout(False)
        Me.ts_PGM.PerformLayout()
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
        CType(Me.XXANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WGANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LOANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALG.ResumeLayout(False)
        Me.PANEL_VOR.ResumeLayout(False)
        Me.GB_VOR.ResumeLayout(False)
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LO_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LO_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_KA_NR.ResumeLayout(False)
        CType(Me.SCHRITT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
