Partial Class KADGL920
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Hier liegt das Hauptverzeichnis aller Bauakten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Programme inkl. DLL's", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen/Dateien", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen/Dateien", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen/Dateien", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Fastviewer.EXE Datei", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Hier liegt das Hauptverzeichnis aller Bauakten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KADGL920))
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen/Dateien", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen/Dateien", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Das L&L DLL Verzeichnis z.B. I:\DOTNET\LL20.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Verzeichnis der REB Formelbilder", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen/Dateien", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Excelverzeichnis", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Firma der Allgemeinfaktura = Firma der Projekte. Deaktiviert: Firma der " & _
                "Allgemeinfaktura = Anmeldefirma.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Alle Winkeleingaben werden in Altgrad berechnet. Deaktiviert: Standard " & _
                "in Neugrad", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Verzeichnis der REB Formelbilder", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Standardzeichengröße bei RTF", Infragistics.Win.ToolTipImage.Default, "RTF", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Entfernen der angemeldeten Benutzer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Einstellungen für Benutzer eMail", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Verzeichnis der Druckvorlagen z.B.: I:\IBS\KA\DOTNET\DRUCKVORLAGEN", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Textbearbeitsungsfunktionen für Positionen, Angebotstexte...", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen/Dateien", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Hier liegt das Verzeichnis aller archivierten Projekte z.B.: I:\IBS\ARCHIV", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen/Dateien", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Hier liegt das INFO Verzeichnis der Programme z.B.: I:\IBS\KA\DOTNET\INFO", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aufrufen des Windows Explorers", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.LB_DLL = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BAUAKTE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PROG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_BAUAKTE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_PROG = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_FASTVIEWER = New CYLARIA.ENTW.iBS.iBSButton()
        Me.FASTVIEWER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GB_ALLE = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BAUAKTE_PR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_PDF_VIEWER = New CYLARIA.ENTW.iBS.iBSButton()
        Me.PDF_VIEWER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_PDF_VIEWER = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BARCODE_PW = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BARCODE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_SQL_DEVELOPER = New CYLARIA.ENTW.iBS.iBSButton()
        Me.SQL_DEVELOPER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_LL_DLL = New CYLARIA.ENTW.iBS.iBSButton()
        Me.LL_DLL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_LL = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_FASTVIEWER = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_TMP = New CYLARIA.ENTW.iBS.iBSButton()
        Me.TMP = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_EXL = New CYLARIA.ENTW.iBS.iBSButton()
        Me.EXL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CB_ALF_FIRMA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_ALTGRAD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_REB = New CYLARIA.ENTW.iBS.iBSButton()
        Me.REB = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.SP_RTF_CPI = New System.Windows.Forms.NumericUpDown()
        Me.GB_MODULE = New System.Windows.Forms.GroupBox()
        Me.B_BARSTART = New CYLARIA.ENTW.iBS.iBSButton()
        Me.LIZAKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_LIZAKT = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AUANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.LB_LIZMAX = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LIZMAX = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_DB = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.PASSWORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_ALF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_MAS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_AUS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KAL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSButton1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_DRUCKVORLAGEN = New CYLARIA.ENTW.iBS.iBSButton()
        Me.DRUCKVORLAGEN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_RTF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_ARCHIV = New CYLARIA.ENTW.iBS.iBSButton()
        Me.ARCHIV = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_ANZ_INFO = New CYLARIA.ENTW.iBS.iBSButton()
        Me.ANZ_INFO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.F3 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.FBD = New System.Windows.Forms.FolderBrowserDialog()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.ts_PGM = New System.Windows.Forms.ToolStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssb_SCHEMA = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssi_I_NEU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssi_I_ALT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssi_MB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NEUDA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssb_LW = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssb_LW_C = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_E = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_F = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_G = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_H = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_J = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_K = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_L = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_M = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_N = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_O = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_P = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_Q = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_R = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_S = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_T = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_U = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_V = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_W = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_X = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_Y = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_LW_Z = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator131 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_HardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BAUAKTE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PROG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FASTVIEWER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GB_ALLE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ALLE.SuspendLayout()
        CType(Me.BAUAKTE_PR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PDF_VIEWER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BARCODE_PW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BARCODE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SQL_DEVELOPER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LL_DLL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TMP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EXL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.REB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SP_RTF_CPI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_MODULE.SuspendLayout()
        CType(Me.LIZAKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AUANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LIZMAX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PASSWORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRUCKVORLAGEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ARCHIV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_INFO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ts_PGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'LB_DLL
        '
        Me.LB_DLL.iBSMerkmal01 = Nothing
        Me.LB_DLL.iBSMerkmal02 = Nothing
        Me.LB_DLL.Location = New System.Drawing.Point(13, 137)
        Me.LB_DLL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_DLL.Name = "LB_DLL"
        Me.LB_DLL.Size = New System.Drawing.Size(199, 25)
        Me.LB_DLL.TabIndex = 277
        Me.LB_DLL.Text = "Programmverzeichnis"
        Me.LB_DLL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(13, 112)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(199, 25)
        Me.IBSLabel4.TabIndex = 288
        Me.IBSLabel4.Text = "INFO Verzeichnis"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BAUAKTE
        '
        Me.BAUAKTE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BAUAKTE.AutoSize = False
        Me.BAUAKTE.iBSAutoSelect = False
        Me.BAUAKTE.iBSFNr = 0
        Me.BAUAKTE.iBSMerkmal01 = Nothing
        Me.BAUAKTE.iBSMerkmal02 = Nothing
        Me.BAUAKTE.iBSPruefStatus = Nothing
        Me.BAUAKTE.iBSSMOD_ok = False
        Me.BAUAKTE.Location = New System.Drawing.Point(228, 27)
        Me.BAUAKTE.Margin = New System.Windows.Forms.Padding(4)
        Me.BAUAKTE.MaxLength = 255
        Me.BAUAKTE.Name = "BAUAKTE"
        Me.BAUAKTE.Size = New System.Drawing.Size(379, 25)
        Me.BAUAKTE.TabIndex = 0
        UltraToolTipInfo9.ToolTipText = "Hier liegt das Hauptverzeichnis aller Bauakten"
        Me.UTOOLTIP.SetUltraToolTip(Me.BAUAKTE, UltraToolTipInfo9)
        Me.BAUAKTE.WordWrap = False
        '
        'PROG
        '
        Me.PROG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PROG.AutoSize = False
        Me.PROG.iBSAutoSelect = False
        Me.PROG.iBSFNr = 0
        Me.PROG.iBSMerkmal01 = Nothing
        Me.PROG.iBSMerkmal02 = Nothing
        Me.PROG.iBSPruefStatus = Nothing
        Me.PROG.iBSSMOD_ok = False
        Me.PROG.Location = New System.Drawing.Point(228, 137)
        Me.PROG.Margin = New System.Windows.Forms.Padding(4)
        Me.PROG.MaxLength = 255
        Me.PROG.Name = "PROG"
        Me.PROG.Size = New System.Drawing.Size(379, 25)
        Me.PROG.TabIndex = 3
        UltraToolTipInfo1.ToolTipText = "Programme inkl. DLL's"
        Me.UTOOLTIP.SetUltraToolTip(Me.PROG, UltraToolTipInfo1)
        Me.PROG.WordWrap = False
        '
        'B_BAUAKTE
        '
        Me.B_BAUAKTE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_BAUAKTE.Image = CType(resources.GetObject("B_BAUAKTE.Image"), System.Drawing.Image)
        Me.B_BAUAKTE.Location = New System.Drawing.Point(607, 27)
        Me.B_BAUAKTE.Margin = New System.Windows.Forms.Padding(4)
        Me.B_BAUAKTE.Name = "B_BAUAKTE"
        Me.B_BAUAKTE.Size = New System.Drawing.Size(36, 25)
        Me.B_BAUAKTE.TabIndex = 281
        Me.B_BAUAKTE.TabStop = False
        UltraToolTipInfo4.ToolTipText = "Suchen nach Verzeichnissen/Dateien"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BAUAKTE, UltraToolTipInfo4)
        Me.B_BAUAKTE.UseVisualStyleBackColor = True
        '
        'B_PROG
        '
        Me.B_PROG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_PROG.Image = CType(resources.GetObject("B_PROG.Image"), System.Drawing.Image)
        Me.B_PROG.Location = New System.Drawing.Point(607, 137)
        Me.B_PROG.Margin = New System.Windows.Forms.Padding(4)
        Me.B_PROG.Name = "B_PROG"
        Me.B_PROG.Size = New System.Drawing.Size(36, 25)
        Me.B_PROG.TabIndex = 282
        Me.B_PROG.TabStop = False
        UltraToolTipInfo5.ToolTipText = "Suchen nach Verzeichnissen/Dateien"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_PROG, UltraToolTipInfo5)
        Me.B_PROG.UseVisualStyleBackColor = True
        '
        'B_FASTVIEWER
        '
        Me.B_FASTVIEWER.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_FASTVIEWER.Image = CType(resources.GetObject("B_FASTVIEWER.Image"), System.Drawing.Image)
        Me.B_FASTVIEWER.Location = New System.Drawing.Point(607, 212)
        Me.B_FASTVIEWER.Margin = New System.Windows.Forms.Padding(4)
        Me.B_FASTVIEWER.Name = "B_FASTVIEWER"
        Me.B_FASTVIEWER.Size = New System.Drawing.Size(36, 25)
        Me.B_FASTVIEWER.TabIndex = 286
        Me.B_FASTVIEWER.TabStop = False
        UltraToolTipInfo3.ToolTipText = "Suchen nach Verzeichnissen/Dateien"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_FASTVIEWER, UltraToolTipInfo3)
        Me.B_FASTVIEWER.UseVisualStyleBackColor = True
        '
        'FASTVIEWER
        '
        Me.FASTVIEWER.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FASTVIEWER.AutoSize = False
        Me.FASTVIEWER.iBSAutoSelect = False
        Me.FASTVIEWER.iBSFNr = 0
        Me.FASTVIEWER.iBSMerkmal01 = Nothing
        Me.FASTVIEWER.iBSMerkmal02 = Nothing
        Me.FASTVIEWER.iBSPruefStatus = Nothing
        Me.FASTVIEWER.iBSSMOD_ok = False
        Me.FASTVIEWER.Location = New System.Drawing.Point(228, 212)
        Me.FASTVIEWER.Margin = New System.Windows.Forms.Padding(4)
        Me.FASTVIEWER.MaxLength = 255
        Me.FASTVIEWER.Name = "FASTVIEWER"
        Me.FASTVIEWER.Size = New System.Drawing.Size(380, 25)
        Me.FASTVIEWER.TabIndex = 6
        UltraToolTipInfo10.ToolTipText = "Die Fastviewer.EXE Datei"
        Me.UTOOLTIP.SetUltraToolTip(Me.FASTVIEWER, UltraToolTipInfo10)
        Me.FASTVIEWER.WordWrap = False
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 996)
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
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GB_ALLE)
        Me.Panel1.Location = New System.Drawing.Point(0, 30)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(667, 686)
        Me.Panel1.TabIndex = 263
        '
        'GB_ALLE
        '
        Me.GB_ALLE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ALLE.Controls.Add(Me.GroupBox2)
        Me.GB_ALLE.Controls.Add(Me.IBSLabel6)
        Me.GB_ALLE.Controls.Add(Me.IBSLabel3)
        Me.GB_ALLE.Controls.Add(Me.BAUAKTE_PR)
        Me.GB_ALLE.Controls.Add(Me.B_PDF_VIEWER)
        Me.GB_ALLE.Controls.Add(Me.PDF_VIEWER)
        Me.GB_ALLE.Controls.Add(Me.LB_PDF_VIEWER)
        Me.GB_ALLE.Controls.Add(Me.BARCODE_PW)
        Me.GB_ALLE.Controls.Add(Me.IBSLabel13)
        Me.GB_ALLE.Controls.Add(Me.BARCODE)
        Me.GB_ALLE.Controls.Add(Me.B_SQL_DEVELOPER)
        Me.GB_ALLE.Controls.Add(Me.SQL_DEVELOPER)
        Me.GB_ALLE.Controls.Add(Me.IBSLabel11)
        Me.GB_ALLE.Controls.Add(Me.B_LL_DLL)
        Me.GB_ALLE.Controls.Add(Me.LL_DLL)
        Me.GB_ALLE.Controls.Add(Me.LB_LL)
        Me.GB_ALLE.Controls.Add(Me.B_FASTVIEWER)
        Me.GB_ALLE.Controls.Add(Me.FASTVIEWER)
        Me.GB_ALLE.Controls.Add(Me.LB_FASTVIEWER)
        Me.GB_ALLE.Controls.Add(Me.IBSLabel2)
        Me.GB_ALLE.Controls.Add(Me.B_TMP)
        Me.GB_ALLE.Controls.Add(Me.TMP)
        Me.GB_ALLE.Controls.Add(Me.B_EXL)
        Me.GB_ALLE.Controls.Add(Me.EXL)
        Me.GB_ALLE.Controls.Add(Me.IBSLabel1)
        Me.GB_ALLE.Controls.Add(Me.GroupBox1)
        Me.GB_ALLE.Controls.Add(Me.CB_ALF_FIRMA)
        Me.GB_ALLE.Controls.Add(Me.CB_ALTGRAD)
        Me.GB_ALLE.Controls.Add(Me.B_REB)
        Me.GB_ALLE.Controls.Add(Me.REB)
        Me.GB_ALLE.Controls.Add(Me.IBSLabel9)
        Me.GB_ALLE.Controls.Add(Me.IBSLabel8)
        Me.GB_ALLE.Controls.Add(Me.SP_RTF_CPI)
        Me.GB_ALLE.Controls.Add(Me.GB_MODULE)
        Me.GB_ALLE.Controls.Add(Me.B_DRUCKVORLAGEN)
        Me.GB_ALLE.Controls.Add(Me.DRUCKVORLAGEN)
        Me.GB_ALLE.Controls.Add(Me.IBSLabel7)
        Me.GB_ALLE.Controls.Add(Me.CB_RTF)
        Me.GB_ALLE.Controls.Add(Me.B_ARCHIV)
        Me.GB_ALLE.Controls.Add(Me.ARCHIV)
        Me.GB_ALLE.Controls.Add(Me.IBSLabel5)
        Me.GB_ALLE.Controls.Add(Me.B_ANZ_INFO)
        Me.GB_ALLE.Controls.Add(Me.ANZ_INFO)
        Me.GB_ALLE.Controls.Add(Me.IBSLabel4)
        Me.GB_ALLE.Controls.Add(Me.B_PROG)
        Me.GB_ALLE.Controls.Add(Me.B_BAUAKTE)
        Me.GB_ALLE.Controls.Add(Me.PROG)
        Me.GB_ALLE.Controls.Add(Me.LB_DLL)
        Me.GB_ALLE.Controls.Add(Me.IBSLabel12)
        Me.GB_ALLE.Controls.Add(Me.BAUAKTE)
        Me.GB_ALLE.iBSHilfe_Einsprung = Nothing
        Me.GB_ALLE.iBSMerkmal01 = Nothing
        Me.GB_ALLE.iBSMerkmal02 = Nothing
        Me.GB_ALLE.Location = New System.Drawing.Point(4, 4)
        Me.GB_ALLE.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ALLE.Name = "GB_ALLE"
        Me.GB_ALLE.Size = New System.Drawing.Size(655, 629)
        Me.GB_ALLE.TabIndex = 4
        Me.GB_ALLE.Text = "Allgemein"
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(228, 52)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(27, 25)
        Me.IBSLabel6.TabIndex = 674
        Me.IBSLabel6.Text = "-->"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(13, 52)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(199, 25)
        Me.IBSLabel3.TabIndex = 673
        Me.IBSLabel3.Text = "Bauakte [Projekunterverzeichnis]"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BAUAKTE_PR
        '
        Me.BAUAKTE_PR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BAUAKTE_PR.AutoSize = False
        Me.BAUAKTE_PR.iBSAutoSelect = False
        Me.BAUAKTE_PR.iBSFNr = 0
        Me.BAUAKTE_PR.iBSMerkmal01 = Nothing
        Me.BAUAKTE_PR.iBSMerkmal02 = Nothing
        Me.BAUAKTE_PR.iBSPruefStatus = Nothing
        Me.BAUAKTE_PR.iBSSMOD_ok = False
        Me.BAUAKTE_PR.Location = New System.Drawing.Point(257, 52)
        Me.BAUAKTE_PR.Margin = New System.Windows.Forms.Padding(4)
        Me.BAUAKTE_PR.MaxLength = 255
        Me.BAUAKTE_PR.Name = "BAUAKTE_PR"
        Me.BAUAKTE_PR.Size = New System.Drawing.Size(350, 25)
        Me.BAUAKTE_PR.TabIndex = 672
        UltraToolTipInfo20.ToolTipText = "Hier liegt das Hauptverzeichnis aller Bauakten"
        Me.UTOOLTIP.SetUltraToolTip(Me.BAUAKTE_PR, UltraToolTipInfo20)
        Me.BAUAKTE_PR.WordWrap = False
        '
        'B_PDF_VIEWER
        '
        Me.B_PDF_VIEWER.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_PDF_VIEWER.Image = CType(resources.GetObject("B_PDF_VIEWER.Image"), System.Drawing.Image)
        Me.B_PDF_VIEWER.Location = New System.Drawing.Point(607, 337)
        Me.B_PDF_VIEWER.Margin = New System.Windows.Forms.Padding(4)
        Me.B_PDF_VIEWER.Name = "B_PDF_VIEWER"
        Me.B_PDF_VIEWER.Size = New System.Drawing.Size(36, 25)
        Me.B_PDF_VIEWER.TabIndex = 671
        Me.B_PDF_VIEWER.TabStop = False
        UltraToolTipInfo16.ToolTipTextFormatted = "Suchen nach dem <span style=""text-decoration:underline;"">PDF</span> Standardanzei" & _
            "geprogramm (Keine Eingabe, dann <span style=""text-decoration:underline;"">AcroRd" & _
            "32.exe).</span>"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_PDF_VIEWER, UltraToolTipInfo16)
        Me.B_PDF_VIEWER.UseVisualStyleBackColor = True
        '
        'PDF_VIEWER
        '
        Me.PDF_VIEWER.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PDF_VIEWER.AutoSize = False
        Me.PDF_VIEWER.iBSAutoSelect = False
        Me.PDF_VIEWER.iBSFNr = 0
        Me.PDF_VIEWER.iBSMerkmal01 = Nothing
        Me.PDF_VIEWER.iBSMerkmal02 = Nothing
        Me.PDF_VIEWER.iBSPruefStatus = Nothing
        Me.PDF_VIEWER.iBSSMOD_ok = False
        Me.PDF_VIEWER.Location = New System.Drawing.Point(228, 337)
        Me.PDF_VIEWER.Margin = New System.Windows.Forms.Padding(4)
        Me.PDF_VIEWER.MaxLength = 255
        Me.PDF_VIEWER.Name = "PDF_VIEWER"
        Me.PDF_VIEWER.Size = New System.Drawing.Size(379, 25)
        Me.PDF_VIEWER.TabIndex = 669
        UltraToolTipInfo17.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo4.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.PDF_VIEWER, UltraToolTipInfo17)
        Me.PDF_VIEWER.WordWrap = False
        '
        'LB_PDF_VIEWER
        '
        Me.LB_PDF_VIEWER.iBSMerkmal01 = Nothing
        Me.LB_PDF_VIEWER.iBSMerkmal02 = Nothing
        Me.LB_PDF_VIEWER.Location = New System.Drawing.Point(13, 337)
        Me.LB_PDF_VIEWER.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_PDF_VIEWER.Name = "LB_PDF_VIEWER"
        Me.LB_PDF_VIEWER.Size = New System.Drawing.Size(199, 25)
        Me.LB_PDF_VIEWER.TabIndex = 670
        Me.LB_PDF_VIEWER.Text = "PDF Anzeigeprogramm"
        Me.LB_PDF_VIEWER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BARCODE_PW
        '
        Me.BARCODE_PW.AutoSize = False
        Me.BARCODE_PW.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.BARCODE_PW.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BARCODE_PW.iBSAutoSelect = False
        Me.BARCODE_PW.iBSFNr = 0
        Me.BARCODE_PW.iBSMerkmal01 = Nothing
        Me.BARCODE_PW.iBSMerkmal02 = Nothing
        Me.BARCODE_PW.iBSPruefStatus = Nothing
        Me.BARCODE_PW.iBSSMOD_ok = False
        Me.BARCODE_PW.Location = New System.Drawing.Point(458, 423)
        Me.BARCODE_PW.MaxLength = 4
        Me.BARCODE_PW.Name = "BARCODE_PW"
        Me.BARCODE_PW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.BARCODE_PW.Size = New System.Drawing.Size(60, 25)
        Me.BARCODE_PW.TabIndex = 401
        Me.BARCODE_PW.TabStop = False
        Me.BARCODE_PW.WordWrap = False
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(383, 423)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(75, 25)
        Me.IBSLabel13.TabIndex = 401
        Me.IBSLabel13.Text = "Barcode"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BARCODE
        '
        Me.BARCODE.AutoSize = False
        Me.BARCODE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BARCODE.iBSAutoSelect = False
        Me.BARCODE.iBSFNr = 0
        Me.BARCODE.iBSMerkmal01 = Nothing
        Me.BARCODE.iBSMerkmal02 = Nothing
        Me.BARCODE.iBSPruefStatus = Nothing
        Me.BARCODE.iBSSMOD_ok = False
        Me.BARCODE.Location = New System.Drawing.Point(518, 423)
        Me.BARCODE.MaxLength = 12
        Me.BARCODE.Name = "BARCODE"
        Me.BARCODE.Size = New System.Drawing.Size(120, 25)
        Me.BARCODE.TabIndex = 402
        Me.BARCODE.TabStop = False
        Me.BARCODE.WordWrap = False
        '
        'B_SQL_DEVELOPER
        '
        Me.B_SQL_DEVELOPER.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SQL_DEVELOPER.Image = CType(resources.GetObject("B_SQL_DEVELOPER.Image"), System.Drawing.Image)
        Me.B_SQL_DEVELOPER.Location = New System.Drawing.Point(607, 312)
        Me.B_SQL_DEVELOPER.Margin = New System.Windows.Forms.Padding(4)
        Me.B_SQL_DEVELOPER.Name = "B_SQL_DEVELOPER"
        Me.B_SQL_DEVELOPER.Size = New System.Drawing.Size(36, 25)
        Me.B_SQL_DEVELOPER.TabIndex = 668
        Me.B_SQL_DEVELOPER.TabStop = False
        UltraToolTipInfo6.ToolTipText = "Suchen nach Verzeichnissen/Dateien"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SQL_DEVELOPER, UltraToolTipInfo6)
        Me.B_SQL_DEVELOPER.UseVisualStyleBackColor = True
        '
        'SQL_DEVELOPER
        '
        Me.SQL_DEVELOPER.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SQL_DEVELOPER.AutoSize = False
        Me.SQL_DEVELOPER.iBSAutoSelect = False
        Me.SQL_DEVELOPER.iBSFNr = 0
        Me.SQL_DEVELOPER.iBSMerkmal01 = Nothing
        Me.SQL_DEVELOPER.iBSMerkmal02 = Nothing
        Me.SQL_DEVELOPER.iBSPruefStatus = Nothing
        Me.SQL_DEVELOPER.iBSSMOD_ok = False
        Me.SQL_DEVELOPER.Location = New System.Drawing.Point(228, 312)
        Me.SQL_DEVELOPER.Margin = New System.Windows.Forms.Padding(4)
        Me.SQL_DEVELOPER.MaxLength = 255
        Me.SQL_DEVELOPER.Name = "SQL_DEVELOPER"
        Me.SQL_DEVELOPER.Size = New System.Drawing.Size(379, 25)
        Me.SQL_DEVELOPER.TabIndex = 10
        Me.SQL_DEVELOPER.WordWrap = False
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(13, 312)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(199, 25)
        Me.IBSLabel11.TabIndex = 667
        Me.IBSLabel11.Text = "SQL Developer"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_LL_DLL
        '
        Me.B_LL_DLL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_LL_DLL.Image = CType(resources.GetObject("B_LL_DLL.Image"), System.Drawing.Image)
        Me.B_LL_DLL.Location = New System.Drawing.Point(607, 237)
        Me.B_LL_DLL.Margin = New System.Windows.Forms.Padding(4)
        Me.B_LL_DLL.Name = "B_LL_DLL"
        Me.B_LL_DLL.Size = New System.Drawing.Size(36, 25)
        Me.B_LL_DLL.TabIndex = 341
        Me.B_LL_DLL.TabStop = False
        UltraToolTipInfo7.ToolTipText = "Suchen nach Verzeichnissen/Dateien"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_LL_DLL, UltraToolTipInfo7)
        Me.B_LL_DLL.UseVisualStyleBackColor = True
        '
        'LL_DLL
        '
        Me.LL_DLL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LL_DLL.AutoSize = False
        Me.LL_DLL.iBSAutoSelect = False
        Me.LL_DLL.iBSFNr = 0
        Me.LL_DLL.iBSMerkmal01 = Nothing
        Me.LL_DLL.iBSMerkmal02 = Nothing
        Me.LL_DLL.iBSPruefStatus = Nothing
        Me.LL_DLL.iBSSMOD_ok = False
        Me.LL_DLL.Location = New System.Drawing.Point(228, 237)
        Me.LL_DLL.Margin = New System.Windows.Forms.Padding(4)
        Me.LL_DLL.MaxLength = 255
        Me.LL_DLL.Name = "LL_DLL"
        Me.LL_DLL.Size = New System.Drawing.Size(380, 25)
        Me.LL_DLL.TabIndex = 7
        UltraToolTipInfo24.ToolTipText = "Das L&L DLL Verzeichnis z.B. I:\DOTNET\LL20."
        Me.UTOOLTIP.SetUltraToolTip(Me.LL_DLL, UltraToolTipInfo24)
        Me.LL_DLL.WordWrap = False
        '
        'LB_LL
        '
        Me.LB_LL.iBSMerkmal01 = Nothing
        Me.LB_LL.iBSMerkmal02 = Nothing
        Me.LB_LL.Location = New System.Drawing.Point(12, 237)
        Me.LB_LL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_LL.Name = "LB_LL"
        Me.LB_LL.Size = New System.Drawing.Size(199, 25)
        Me.LB_LL.TabIndex = 339
        Me.LB_LL.Text = "List+Label DLL Verzeichnis"
        Me.LB_LL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_FASTVIEWER
        '
        Me.LB_FASTVIEWER.iBSMerkmal01 = Nothing
        Me.LB_FASTVIEWER.iBSMerkmal02 = Nothing
        Me.LB_FASTVIEWER.Location = New System.Drawing.Point(12, 212)
        Me.LB_FASTVIEWER.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_FASTVIEWER.Name = "LB_FASTVIEWER"
        Me.LB_FASTVIEWER.Size = New System.Drawing.Size(199, 25)
        Me.LB_FASTVIEWER.TabIndex = 284
        Me.LB_FASTVIEWER.Text = "Internetfernwartung"
        Me.LB_FASTVIEWER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(12, 262)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(199, 25)
        Me.IBSLabel2.TabIndex = 338
        Me.IBSLabel2.Text = "TMP Verzeichnis"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_TMP
        '
        Me.B_TMP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_TMP.Image = CType(resources.GetObject("B_TMP.Image"), System.Drawing.Image)
        Me.B_TMP.Location = New System.Drawing.Point(607, 262)
        Me.B_TMP.Margin = New System.Windows.Forms.Padding(4)
        Me.B_TMP.Name = "B_TMP"
        Me.B_TMP.Size = New System.Drawing.Size(36, 25)
        Me.B_TMP.TabIndex = 337
        Me.B_TMP.TabStop = False
        UltraToolTipInfo25.ToolTipText = "Suchen nach Verzeichnissen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_TMP, UltraToolTipInfo25)
        Me.B_TMP.UseVisualStyleBackColor = True
        '
        'TMP
        '
        Me.TMP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TMP.AutoSize = False
        Me.TMP.iBSAutoSelect = False
        Me.TMP.iBSFNr = 0
        Me.TMP.iBSMerkmal01 = Nothing
        Me.TMP.iBSMerkmal02 = Nothing
        Me.TMP.iBSPruefStatus = Nothing
        Me.TMP.iBSSMOD_ok = False
        Me.TMP.Location = New System.Drawing.Point(228, 262)
        Me.TMP.Margin = New System.Windows.Forms.Padding(4)
        Me.TMP.MaxLength = 255
        Me.TMP.Name = "TMP"
        Me.TMP.Size = New System.Drawing.Size(379, 25)
        Me.TMP.TabIndex = 8
        UltraToolTipInfo26.ToolTipText = "Verzeichnis der REB Formelbilder"
        Me.UTOOLTIP.SetUltraToolTip(Me.TMP, UltraToolTipInfo26)
        Me.TMP.WordWrap = False
        '
        'B_EXL
        '
        Me.B_EXL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_EXL.Image = CType(resources.GetObject("B_EXL.Image"), System.Drawing.Image)
        Me.B_EXL.Location = New System.Drawing.Point(607, 287)
        Me.B_EXL.Margin = New System.Windows.Forms.Padding(4)
        Me.B_EXL.Name = "B_EXL"
        Me.B_EXL.Size = New System.Drawing.Size(36, 25)
        Me.B_EXL.TabIndex = 335
        Me.B_EXL.TabStop = False
        UltraToolTipInfo27.ToolTipText = "Suchen nach Verzeichnissen/Dateien"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EXL, UltraToolTipInfo27)
        Me.B_EXL.UseVisualStyleBackColor = True
        '
        'EXL
        '
        Me.EXL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EXL.AutoSize = False
        Me.EXL.iBSAutoSelect = False
        Me.EXL.iBSFNr = 0
        Me.EXL.iBSMerkmal01 = Nothing
        Me.EXL.iBSMerkmal02 = Nothing
        Me.EXL.iBSPruefStatus = Nothing
        Me.EXL.iBSSMOD_ok = False
        Me.EXL.Location = New System.Drawing.Point(228, 287)
        Me.EXL.Margin = New System.Windows.Forms.Padding(4)
        Me.EXL.MaxLength = 255
        Me.EXL.Name = "EXL"
        Me.EXL.Size = New System.Drawing.Size(379, 25)
        Me.EXL.TabIndex = 9
        UltraToolTipInfo28.ToolTipText = "Excelverzeichnis"
        Me.UTOOLTIP.SetUltraToolTip(Me.EXL, UltraToolTipInfo28)
        Me.EXL.WordWrap = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(13, 287)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(199, 25)
        Me.IBSLabel1.TabIndex = 333
        Me.IBSLabel1.Text = "Excel Verzeichnis"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(12, 370)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(629, 2)
        Me.GroupBox1.TabIndex = 332
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'CB_ALF_FIRMA
        '
        Me.CB_ALF_FIRMA.iBSMerkmal01 = Nothing
        Me.CB_ALF_FIRMA.iBSMerkmal02 = Nothing
        Me.CB_ALF_FIRMA.Location = New System.Drawing.Point(224, 380)
        Me.CB_ALF_FIRMA.Name = "CB_ALF_FIRMA"
        Me.CB_ALF_FIRMA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ALF_FIRMA.Size = New System.Drawing.Size(419, 30)
        Me.CB_ALF_FIRMA.TabIndex = 331
        Me.CB_ALF_FIRMA.TabStop = False
        Me.CB_ALF_FIRMA.Text = "Firmennummer Allgemeinfaktura = Projektfirmennummer"
        UltraToolTipInfo29.ToolTipText = "Aktiviert: Firma der Allgemeinfaktura = Firma der Projekte. Deaktiviert: Firma d" & _
            "er Allgemeinfaktura = Anmeldefirma."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ALF_FIRMA, UltraToolTipInfo29)
        Me.CB_ALF_FIRMA.UseVisualStyleBackColor = True
        '
        'CB_ALTGRAD
        '
        Me.CB_ALTGRAD.iBSMerkmal01 = Nothing
        Me.CB_ALTGRAD.iBSMerkmal02 = Nothing
        Me.CB_ALTGRAD.Location = New System.Drawing.Point(15, 380)
        Me.CB_ALTGRAD.Name = "CB_ALTGRAD"
        Me.CB_ALTGRAD.Size = New System.Drawing.Size(212, 30)
        Me.CB_ALTGRAD.TabIndex = 20
        Me.CB_ALTGRAD.Text = "Winkeleingaben in Altgrad"
        UltraToolTipInfo30.ToolTipText = "Aktiviert: Alle Winkeleingaben werden in Altgrad berechnet. Deaktiviert: Standar" & _
            "d in Neugrad"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ALTGRAD, UltraToolTipInfo30)
        Me.CB_ALTGRAD.UseVisualStyleBackColor = True
        '
        'B_REB
        '
        Me.B_REB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_REB.Image = CType(resources.GetObject("B_REB.Image"), System.Drawing.Image)
        Me.B_REB.Location = New System.Drawing.Point(607, 187)
        Me.B_REB.Margin = New System.Windows.Forms.Padding(4)
        Me.B_REB.Name = "B_REB"
        Me.B_REB.Size = New System.Drawing.Size(36, 25)
        Me.B_REB.TabIndex = 324
        Me.B_REB.TabStop = False
        UltraToolTipInfo31.ToolTipText = "Suchen nach Verzeichnissen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_REB, UltraToolTipInfo31)
        Me.B_REB.UseVisualStyleBackColor = True
        '
        'REB
        '
        Me.REB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.REB.AutoSize = False
        Me.REB.iBSAutoSelect = False
        Me.REB.iBSFNr = 0
        Me.REB.iBSMerkmal01 = Nothing
        Me.REB.iBSMerkmal02 = Nothing
        Me.REB.iBSPruefStatus = Nothing
        Me.REB.iBSSMOD_ok = False
        Me.REB.Location = New System.Drawing.Point(228, 187)
        Me.REB.Margin = New System.Windows.Forms.Padding(4)
        Me.REB.MaxLength = 255
        Me.REB.Name = "REB"
        Me.REB.Size = New System.Drawing.Size(379, 25)
        Me.REB.TabIndex = 5
        UltraToolTipInfo32.ToolTipText = "Verzeichnis der REB Formelbilder"
        Me.UTOOLTIP.SetUltraToolTip(Me.REB, UltraToolTipInfo32)
        Me.REB.WordWrap = False
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(12, 187)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(199, 25)
        Me.IBSLabel9.TabIndex = 323
        Me.IBSLabel9.Text = "REB Formelbildverzeichnis"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(165, 418)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(38, 30)
        Me.IBSLabel8.TabIndex = 321
        Me.IBSLabel8.Text = "CPI"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SP_RTF_CPI
        '
        Me.SP_RTF_CPI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SP_RTF_CPI.Location = New System.Drawing.Point(203, 423)
        Me.SP_RTF_CPI.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.SP_RTF_CPI.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.SP_RTF_CPI.Name = "SP_RTF_CPI"
        Me.SP_RTF_CPI.Size = New System.Drawing.Size(50, 20)
        Me.SP_RTF_CPI.TabIndex = 22
        UltraToolTipInfo35.ToolTipText = "Standardzeichengröße bei RTF"
        UltraToolTipInfo35.ToolTipTitle = "RTF"
        Me.UTOOLTIP.SetUltraToolTip(Me.SP_RTF_CPI, UltraToolTipInfo35)
        Me.SP_RTF_CPI.Value = New Decimal(New Integer() {11, 0, 0, 0})
        '
        'GB_MODULE
        '
        Me.GB_MODULE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_MODULE.Controls.Add(Me.B_BARSTART)
        Me.GB_MODULE.Controls.Add(Me.LIZAKT)
        Me.GB_MODULE.Controls.Add(Me.LB_LIZAKT)
        Me.GB_MODULE.Controls.Add(Me.AUANZ)
        Me.GB_MODULE.Controls.Add(Me.LB_LIZMAX)
        Me.GB_MODULE.Controls.Add(Me.LIZMAX)
        Me.GB_MODULE.Controls.Add(Me.CB_DB)
        Me.GB_MODULE.Controls.Add(Me.PASSWORT)
        Me.GB_MODULE.Controls.Add(Me.CB_ALF)
        Me.GB_MODULE.Controls.Add(Me.CB_MAS)
        Me.GB_MODULE.Controls.Add(Me.CB_AUS)
        Me.GB_MODULE.Controls.Add(Me.CB_KAL)
        Me.GB_MODULE.Controls.Add(Me.IBSButton1)
        Me.GB_MODULE.Location = New System.Drawing.Point(11, 459)
        Me.GB_MODULE.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_MODULE.Name = "GB_MODULE"
        Me.GB_MODULE.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_MODULE.Size = New System.Drawing.Size(632, 150)
        Me.GB_MODULE.TabIndex = 319
        Me.GB_MODULE.TabStop = False
        Me.GB_MODULE.Text = "Module der Firma"
        '
        'B_BARSTART
        '
        Me.B_BARSTART.Image = My.Resources.Resources.del_16
        Me.B_BARSTART.Location = New System.Drawing.Point(423, 121)
        Me.B_BARSTART.Margin = New System.Windows.Forms.Padding(4)
        Me.B_BARSTART.Name = "B_BARSTART"
        Me.B_BARSTART.Size = New System.Drawing.Size(36, 25)
        Me.B_BARSTART.TabIndex = 339
        Me.B_BARSTART.TabStop = False
        UltraToolTipInfo33.ToolTipText = "Entfernen der angemeldeten Benutzer"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BARSTART, UltraToolTipInfo33)
        Me.B_BARSTART.UseVisualStyleBackColor = True
        '
        'LIZAKT
        '
        Me.LIZAKT.AutoSize = False
        Me.LIZAKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LIZAKT.iBSAutoSelect = False
        Me.LIZAKT.iBSFNr = 0
        Me.LIZAKT.iBSMerkmal01 = Nothing
        Me.LIZAKT.iBSMerkmal02 = Nothing
        Me.LIZAKT.iBSPruefStatus = Nothing
        Me.LIZAKT.iBSSMOD_ok = False
        Me.LIZAKT.Location = New System.Drawing.Point(565, 47)
        Me.LIZAKT.MaxLength = 10
        Me.LIZAKT.Name = "LIZAKT"
        Me.LIZAKT.Size = New System.Drawing.Size(60, 25)
        Me.LIZAKT.TabIndex = 400
        Me.LIZAKT.TabStop = False
        Me.LIZAKT.Visible = False
        Me.LIZAKT.WordWrap = False
        '
        'LB_LIZAKT
        '
        Me.LB_LIZAKT.iBSMerkmal01 = Nothing
        Me.LB_LIZAKT.iBSMerkmal02 = Nothing
        Me.LB_LIZAKT.Location = New System.Drawing.Point(456, 46)
        Me.LB_LIZAKT.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_LIZAKT.Name = "LB_LIZAKT"
        Me.LB_LIZAKT.Size = New System.Drawing.Size(107, 25)
        Me.LB_LIZAKT.TabIndex = 381
        Me.LB_LIZAKT.Text = "Anzahl Aktuell"
        Me.LB_LIZAKT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LB_LIZAKT.Visible = False
        '
        'AUANZ
        '
        Me.AUANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.AUANZ.DisplayLayout.Appearance = Appearance4
        Me.AUANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.AUANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.AUANZ.DisplayLayout.GroupByBox.Appearance = Appearance1
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.AUANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2
        Me.AUANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.AUANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.AUANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.AUANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AUANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance9
        Appearance5.BackColor = System.Drawing.SystemColors.Highlight
        Appearance5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.AUANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance5
        Me.AUANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.AUANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Me.AUANZ.DisplayLayout.Override.CardAreaAppearance = Appearance6
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.AUANZ.DisplayLayout.Override.CellAppearance = Appearance7
        Me.AUANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.AUANZ.DisplayLayout.Override.CellPadding = 0
        Appearance15.BackColor = System.Drawing.SystemColors.Control
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.AUANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance15
        Appearance12.TextHAlignAsString = "Left"
        Me.AUANZ.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.AUANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.AUANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Me.AUANZ.DisplayLayout.Override.RowAppearance = Appearance10
        Me.AUANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLight
        Me.AUANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance11
        Me.AUANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.AUANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.AUANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.AUANZ.iBSHilfe_Einsprung = Nothing
        Me.AUANZ.iBSMerkmal01 = Nothing
        Me.AUANZ.iBSMerkmal02 = Nothing
        Me.AUANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.AUANZ.Location = New System.Drawing.Point(215, 16)
        Me.AUANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.AUANZ.Name = "AUANZ"
        Me.AUANZ.Size = New System.Drawing.Size(208, 130)
        Me.AUANZ.TabIndex = 380
        Me.AUANZ.TabStop = False
        '
        'LB_LIZMAX
        '
        Me.LB_LIZMAX.iBSMerkmal01 = Nothing
        Me.LB_LIZMAX.iBSMerkmal02 = Nothing
        Me.LB_LIZMAX.Location = New System.Drawing.Point(456, 21)
        Me.LB_LIZMAX.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_LIZMAX.Name = "LB_LIZMAX"
        Me.LB_LIZMAX.Size = New System.Drawing.Size(107, 25)
        Me.LB_LIZMAX.TabIndex = 287
        Me.LB_LIZMAX.Text = "Lizenzen BAR"
        Me.LB_LIZMAX.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LB_LIZMAX.Visible = False
        '
        'LIZMAX
        '
        Me.LIZMAX.AutoSize = False
        Me.LIZMAX.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LIZMAX.iBSAutoSelect = False
        Me.LIZMAX.iBSFNr = 0
        Me.LIZMAX.iBSMerkmal01 = Nothing
        Me.LIZMAX.iBSMerkmal02 = Nothing
        Me.LIZMAX.iBSPruefStatus = Nothing
        Me.LIZMAX.iBSSMOD_ok = False
        Me.LIZMAX.Location = New System.Drawing.Point(565, 22)
        Me.LIZMAX.MaxLength = 10
        Me.LIZMAX.Name = "LIZMAX"
        Me.LIZMAX.Size = New System.Drawing.Size(60, 25)
        Me.LIZMAX.TabIndex = 400
        Me.LIZMAX.TabStop = False
        Me.LIZMAX.Visible = False
        Me.LIZMAX.WordWrap = False
        '
        'CB_DB
        '
        Me.CB_DB.iBSMerkmal01 = Nothing
        Me.CB_DB.iBSMerkmal02 = Nothing
        Me.CB_DB.Location = New System.Drawing.Point(14, 121)
        Me.CB_DB.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_DB.Name = "CB_DB"
        Me.CB_DB.Size = New System.Drawing.Size(157, 25)
        Me.CB_DB.TabIndex = 34
        Me.CB_DB.TabStop = False
        Me.CB_DB.Text = "DB Modul"
        Me.CB_DB.UseVisualStyleBackColor = True
        '
        'PASSWORT
        '
        Me.PASSWORT.AutoSize = False
        Me.PASSWORT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PASSWORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PASSWORT.iBSAutoSelect = False
        Me.PASSWORT.iBSFNr = 0
        Me.PASSWORT.iBSMerkmal01 = Nothing
        Me.PASSWORT.iBSMerkmal02 = Nothing
        Me.PASSWORT.iBSPruefStatus = Nothing
        Me.PASSWORT.iBSSMOD_ok = False
        Me.PASSWORT.Location = New System.Drawing.Point(565, 108)
        Me.PASSWORT.MaxLength = 10
        Me.PASSWORT.Name = "PASSWORT"
        Me.PASSWORT.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PASSWORT.Size = New System.Drawing.Size(60, 25)
        Me.PASSWORT.TabIndex = 400
        Me.PASSWORT.TabStop = False
        Me.PASSWORT.WordWrap = False
        '
        'CB_ALF
        '
        Me.CB_ALF.iBSMerkmal01 = Nothing
        Me.CB_ALF.iBSMerkmal02 = Nothing
        Me.CB_ALF.Location = New System.Drawing.Point(15, 96)
        Me.CB_ALF.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ALF.Name = "CB_ALF"
        Me.CB_ALF.Size = New System.Drawing.Size(157, 25)
        Me.CB_ALF.TabIndex = 33
        Me.CB_ALF.TabStop = False
        Me.CB_ALF.Text = "Allgemeinfaktura"
        Me.CB_ALF.UseVisualStyleBackColor = True
        '
        'CB_MAS
        '
        Me.CB_MAS.iBSMerkmal01 = Nothing
        Me.CB_MAS.iBSMerkmal02 = Nothing
        Me.CB_MAS.Location = New System.Drawing.Point(14, 71)
        Me.CB_MAS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_MAS.Name = "CB_MAS"
        Me.CB_MAS.Size = New System.Drawing.Size(157, 25)
        Me.CB_MAS.TabIndex = 32
        Me.CB_MAS.TabStop = False
        Me.CB_MAS.Text = "Mengenermittlung"
        Me.CB_MAS.UseVisualStyleBackColor = True
        '
        'CB_AUS
        '
        Me.CB_AUS.iBSMerkmal01 = Nothing
        Me.CB_AUS.iBSMerkmal02 = Nothing
        Me.CB_AUS.Location = New System.Drawing.Point(14, 46)
        Me.CB_AUS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_AUS.Name = "CB_AUS"
        Me.CB_AUS.Size = New System.Drawing.Size(157, 25)
        Me.CB_AUS.TabIndex = 31
        Me.CB_AUS.TabStop = False
        Me.CB_AUS.Text = "Ausschreibung"
        Me.CB_AUS.UseVisualStyleBackColor = True
        '
        'CB_KAL
        '
        Me.CB_KAL.iBSMerkmal01 = Nothing
        Me.CB_KAL.iBSMerkmal02 = Nothing
        Me.CB_KAL.Location = New System.Drawing.Point(14, 21)
        Me.CB_KAL.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KAL.Name = "CB_KAL"
        Me.CB_KAL.Size = New System.Drawing.Size(157, 25)
        Me.CB_KAL.TabIndex = 30
        Me.CB_KAL.TabStop = False
        Me.CB_KAL.Text = "Kalkulation"
        Me.CB_KAL.UseVisualStyleBackColor = True
        '
        'IBSButton1
        '
        Me.IBSButton1.Location = New System.Drawing.Point(1063, 16)
        Me.IBSButton1.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSButton1.Name = "IBSButton1"
        Me.IBSButton1.Size = New System.Drawing.Size(183, 25)
        Me.IBSButton1.TabIndex = 50
        Me.IBSButton1.Text = "eMail Einstellung"
        UltraToolTipInfo8.ToolTipText = "Einstellungen für Benutzer eMail"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSButton1, UltraToolTipInfo8)
        Me.IBSButton1.UseVisualStyleBackColor = True
        '
        'B_DRUCKVORLAGEN
        '
        Me.B_DRUCKVORLAGEN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_DRUCKVORLAGEN.Image = CType(resources.GetObject("B_DRUCKVORLAGEN.Image"), System.Drawing.Image)
        Me.B_DRUCKVORLAGEN.Location = New System.Drawing.Point(607, 162)
        Me.B_DRUCKVORLAGEN.Margin = New System.Windows.Forms.Padding(4)
        Me.B_DRUCKVORLAGEN.Name = "B_DRUCKVORLAGEN"
        Me.B_DRUCKVORLAGEN.Size = New System.Drawing.Size(36, 25)
        Me.B_DRUCKVORLAGEN.TabIndex = 299
        Me.B_DRUCKVORLAGEN.TabStop = False
        UltraToolTipInfo21.ToolTipText = "Suchen nach Verzeichnissen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_DRUCKVORLAGEN, UltraToolTipInfo21)
        Me.B_DRUCKVORLAGEN.UseVisualStyleBackColor = True
        '
        'DRUCKVORLAGEN
        '
        Me.DRUCKVORLAGEN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DRUCKVORLAGEN.AutoSize = False
        Me.DRUCKVORLAGEN.iBSAutoSelect = False
        Me.DRUCKVORLAGEN.iBSFNr = 0
        Me.DRUCKVORLAGEN.iBSMerkmal01 = Nothing
        Me.DRUCKVORLAGEN.iBSMerkmal02 = Nothing
        Me.DRUCKVORLAGEN.iBSPruefStatus = Nothing
        Me.DRUCKVORLAGEN.iBSSMOD_ok = False
        Me.DRUCKVORLAGEN.Location = New System.Drawing.Point(228, 162)
        Me.DRUCKVORLAGEN.Margin = New System.Windows.Forms.Padding(4)
        Me.DRUCKVORLAGEN.MaxLength = 255
        Me.DRUCKVORLAGEN.Name = "DRUCKVORLAGEN"
        Me.DRUCKVORLAGEN.Size = New System.Drawing.Size(379, 25)
        Me.DRUCKVORLAGEN.TabIndex = 4
        UltraToolTipInfo22.ToolTipText = "Verzeichnis der Druckvorlagen z.B.: I:\IBS\KA\DOTNET\DRUCKVORLAGEN"
        Me.UTOOLTIP.SetUltraToolTip(Me.DRUCKVORLAGEN, UltraToolTipInfo22)
        Me.DRUCKVORLAGEN.WordWrap = False
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(12, 162)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(199, 25)
        Me.IBSLabel7.TabIndex = 298
        Me.IBSLabel7.Text = "Druckvorlagenverzeichnis"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_RTF
        '
        Me.CB_RTF.iBSMerkmal01 = Nothing
        Me.CB_RTF.iBSMerkmal02 = Nothing
        Me.CB_RTF.Location = New System.Drawing.Point(15, 418)
        Me.CB_RTF.Name = "CB_RTF"
        Me.CB_RTF.Size = New System.Drawing.Size(150, 30)
        Me.CB_RTF.TabIndex = 21
        Me.CB_RTF.Text = "RTF Aktivierung"
        UltraToolTipInfo23.ToolTipText = "Aktiviert: Textbearbeitsungsfunktionen für Positionen, Angebotstexte..."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_RTF, UltraToolTipInfo23)
        Me.CB_RTF.UseVisualStyleBackColor = True
        '
        'B_ARCHIV
        '
        Me.B_ARCHIV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_ARCHIV.Image = CType(resources.GetObject("B_ARCHIV.Image"), System.Drawing.Image)
        Me.B_ARCHIV.Location = New System.Drawing.Point(607, 87)
        Me.B_ARCHIV.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ARCHIV.Name = "B_ARCHIV"
        Me.B_ARCHIV.Size = New System.Drawing.Size(36, 25)
        Me.B_ARCHIV.TabIndex = 292
        Me.B_ARCHIV.TabStop = False
        UltraToolTipInfo13.ToolTipText = "Suchen nach Verzeichnissen/Dateien"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ARCHIV, UltraToolTipInfo13)
        Me.B_ARCHIV.UseVisualStyleBackColor = True
        '
        'ARCHIV
        '
        Me.ARCHIV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ARCHIV.AutoSize = False
        Me.ARCHIV.iBSAutoSelect = False
        Me.ARCHIV.iBSFNr = 0
        Me.ARCHIV.iBSMerkmal01 = Nothing
        Me.ARCHIV.iBSMerkmal02 = Nothing
        Me.ARCHIV.iBSPruefStatus = Nothing
        Me.ARCHIV.iBSSMOD_ok = False
        Me.ARCHIV.Location = New System.Drawing.Point(228, 87)
        Me.ARCHIV.Margin = New System.Windows.Forms.Padding(4)
        Me.ARCHIV.MaxLength = 255
        Me.ARCHIV.Name = "ARCHIV"
        Me.ARCHIV.Size = New System.Drawing.Size(379, 25)
        Me.ARCHIV.TabIndex = 1
        UltraToolTipInfo14.ToolTipText = "Hier liegt das Verzeichnis aller archivierten Projekte z.B.: I:\IBS\ARCHIV"
        Me.UTOOLTIP.SetUltraToolTip(Me.ARCHIV, UltraToolTipInfo14)
        Me.ARCHIV.WordWrap = False
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(13, 84)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(199, 28)
        Me.IBSLabel5.TabIndex = 291
        Me.IBSLabel5.Text = "Archivverzeichnis"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_ANZ_INFO
        '
        Me.B_ANZ_INFO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_ANZ_INFO.Image = CType(resources.GetObject("B_ANZ_INFO.Image"), System.Drawing.Image)
        Me.B_ANZ_INFO.Location = New System.Drawing.Point(607, 112)
        Me.B_ANZ_INFO.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ANZ_INFO.Name = "B_ANZ_INFO"
        Me.B_ANZ_INFO.Size = New System.Drawing.Size(36, 25)
        Me.B_ANZ_INFO.TabIndex = 289
        Me.B_ANZ_INFO.TabStop = False
        UltraToolTipInfo15.ToolTipText = "Suchen nach Verzeichnissen/Dateien"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ANZ_INFO, UltraToolTipInfo15)
        Me.B_ANZ_INFO.UseVisualStyleBackColor = True
        '
        'ANZ_INFO
        '
        Me.ANZ_INFO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANZ_INFO.AutoSize = False
        Me.ANZ_INFO.iBSAutoSelect = False
        Me.ANZ_INFO.iBSFNr = 0
        Me.ANZ_INFO.iBSMerkmal01 = Nothing
        Me.ANZ_INFO.iBSMerkmal02 = Nothing
        Me.ANZ_INFO.iBSPruefStatus = Nothing
        Me.ANZ_INFO.iBSSMOD_ok = False
        Me.ANZ_INFO.Location = New System.Drawing.Point(228, 112)
        Me.ANZ_INFO.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_INFO.MaxLength = 255
        Me.ANZ_INFO.Name = "ANZ_INFO"
        Me.ANZ_INFO.Size = New System.Drawing.Size(379, 25)
        Me.ANZ_INFO.TabIndex = 2
        UltraToolTipInfo18.ToolTipText = "Hier liegt das INFO Verzeichnis der Programme z.B.: I:\IBS\KA\DOTNET\INFO"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_INFO, UltraToolTipInfo18)
        Me.ANZ_INFO.WordWrap = False
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(13, 27)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(199, 25)
        Me.IBSLabel12.TabIndex = 275
        Me.IBSLabel12.Text = "Bauakte [Hauptverzeichnis]"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(443, 674)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(208, 25)
        Me.F8.TabIndex = 50
        Me.F8.Text = "F8: OK"
        Me.F8.UseVisualStyleBackColor = True
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.F3.iBSHilfe_Einsprung = Nothing
        Me.F3.iBSMerkmal01 = Nothing
        Me.F3.iBSMerkmal02 = Nothing
        Me.F3.Location = New System.Drawing.Point(16, 674)
        Me.F3.Margin = New System.Windows.Forms.Padding(4)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(208, 25)
        Me.F3.TabIndex = 52
        Me.F3.Text = "F3: Explorer"
        UltraToolTipInfo19.ToolTipText = "Aufrufen des Windows Explorers"
        Me.UTOOLTIP.SetUltraToolTip(Me.F3, UltraToolTipInfo19)
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(229, 674)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(208, 25)
        Me.F7.TabIndex = 51
        Me.F7.Text = "F7: Ende"
        '
        'ts_PGM
        '
        Me.ts_PGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.ToolStripSeparator1, Me.ToolStripSeparator26, Me.tsb_NORM, Me.ToolStripSeparator24, Me.tssb_SCHEMA, Me.tssb_LW, Me.tsb_CALC, Me.ToolStripSeparator131, Me.tsb_EDITOR, Me.ToolStripSeparator7, Me.tsb_HardCopy, Me.ToolStripSeparator6, Me.ToolStripSeparator13, Me.tsm_OPTIONEN})
        Me.ts_PGM.Location = New System.Drawing.Point(0, 0)
        Me.ts_PGM.Name = "ts_PGM"
        Me.ts_PGM.Size = New System.Drawing.Size(667, 25)
        Me.ts_PGM.TabIndex = 377
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator15, Me.tsm_ENDE, Me.ToolStripSeparator17})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 25)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(193, 22)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(190, 6)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 25)
        '
        'tssb_SCHEMA
        '
        Me.tssb_SCHEMA.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tssb_SCHEMA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.tssi_I_NEU, Me.ToolStripSeparator3, Me.tssi_I_ALT, Me.ToolStripSeparator4, Me.tssi_MB, Me.ToolStripSeparator5, Me.tsm_NEUDA, Me.ToolStripSeparator14})
        Me.tssb_SCHEMA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_SCHEMA.Name = "tssb_SCHEMA"
        Me.tssb_SCHEMA.Size = New System.Drawing.Size(95, 22)
        Me.tssb_SCHEMA.Text = "Datenstruktur"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(227, 6)
        '
        'tssi_I_NEU
        '
        Me.tssi_I_NEU.Name = "tssi_I_NEU"
        Me.tssi_I_NEU.Size = New System.Drawing.Size(230, 22)
        Me.tssi_I_NEU.Text = "I:\DOTNET\IBSBAR"
        Me.tssi_I_NEU.ToolTipText = "Server Installation"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(227, 6)
        '
        'tssi_I_ALT
        '
        Me.tssi_I_ALT.Name = "tssi_I_ALT"
        Me.tssi_I_ALT.Size = New System.Drawing.Size(230, 22)
        Me.tssi_I_ALT.Text = "I:\IBS\KA\DOTNET"
        Me.tssi_I_ALT.ToolTipText = "Alte Server Installation"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(227, 6)
        '
        'tssi_MB
        '
        Me.tssi_MB.Name = "tssi_MB"
        Me.tssi_MB.Size = New System.Drawing.Size(230, 22)
        Me.tssi_MB.Text = "C:\BAU\DOTNET"
        Me.tssi_MB.ToolTipText = "Intern"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(227, 6)
        '
        'tsm_NEUDA
        '
        Me.tsm_NEUDA.Name = "tsm_NEUDA"
        Me.tsm_NEUDA.Size = New System.Drawing.Size(230, 22)
        Me.tsm_NEUDA.Text = "Erzeugen 'Neue Dateistruktur'"
        Me.tsm_NEUDA.ToolTipText = "Erzeugen der Neue Dateistruktur mit Kopieren aus I:\IBS\KA\DOTNET"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(227, 6)
        '
        'tssb_LW
        '
        Me.tssb_LW.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tssb_LW.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tssb_LW_C, Me.tssb_LW_D, Me.tssb_LW_E, Me.tssb_LW_F, Me.tssb_LW_G, Me.tssb_LW_H, Me.tssb_LW_I, Me.tssb_LW_J, Me.tssb_LW_K, Me.tssb_LW_L, Me.tssb_LW_M, Me.tssb_LW_N, Me.tssb_LW_O, Me.tssb_LW_P, Me.tssb_LW_Q, Me.tssb_LW_R, Me.tssb_LW_S, Me.tssb_LW_T, Me.tssb_LW_U, Me.tssb_LW_V, Me.tssb_LW_W, Me.tssb_LW_X, Me.tssb_LW_Y, Me.tssb_LW_Z, Me.ToolStripSeparator9})
        Me.tssb_LW.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_LW.Name = "tssb_LW"
        Me.tssb_LW.Size = New System.Drawing.Size(71, 22)
        Me.tssb_LW.Text = "Laufwerk"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(85, 6)
        '
        'tssb_LW_C
        '
        Me.tssb_LW_C.AutoSize = False
        Me.tssb_LW_C.Name = "tssb_LW_C"
        Me.tssb_LW_C.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_C.Text = "C:"
        '
        'tssb_LW_D
        '
        Me.tssb_LW_D.AutoSize = False
        Me.tssb_LW_D.Name = "tssb_LW_D"
        Me.tssb_LW_D.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_D.Text = "D:"
        '
        'tssb_LW_E
        '
        Me.tssb_LW_E.AutoSize = False
        Me.tssb_LW_E.Name = "tssb_LW_E"
        Me.tssb_LW_E.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_E.Text = "E:"
        '
        'tssb_LW_F
        '
        Me.tssb_LW_F.AutoSize = False
        Me.tssb_LW_F.Name = "tssb_LW_F"
        Me.tssb_LW_F.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_F.Text = "F:"
        '
        'tssb_LW_G
        '
        Me.tssb_LW_G.AutoSize = False
        Me.tssb_LW_G.Name = "tssb_LW_G"
        Me.tssb_LW_G.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_G.Text = "G:"
        '
        'tssb_LW_H
        '
        Me.tssb_LW_H.AutoSize = False
        Me.tssb_LW_H.Name = "tssb_LW_H"
        Me.tssb_LW_H.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_H.Text = "H:"
        '
        'tssb_LW_I
        '
        Me.tssb_LW_I.AutoSize = False
        Me.tssb_LW_I.Name = "tssb_LW_I"
        Me.tssb_LW_I.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_I.Text = "I:"
        '
        'tssb_LW_J
        '
        Me.tssb_LW_J.AutoSize = False
        Me.tssb_LW_J.Name = "tssb_LW_J"
        Me.tssb_LW_J.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_J.Text = "J:"
        '
        'tssb_LW_K
        '
        Me.tssb_LW_K.AutoSize = False
        Me.tssb_LW_K.Name = "tssb_LW_K"
        Me.tssb_LW_K.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_K.Text = "K:"
        '
        'tssb_LW_L
        '
        Me.tssb_LW_L.AutoSize = False
        Me.tssb_LW_L.Name = "tssb_LW_L"
        Me.tssb_LW_L.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_L.Text = "L:"
        '
        'tssb_LW_M
        '
        Me.tssb_LW_M.AutoSize = False
        Me.tssb_LW_M.Name = "tssb_LW_M"
        Me.tssb_LW_M.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_M.Text = "M:"
        '
        'tssb_LW_N
        '
        Me.tssb_LW_N.AutoSize = False
        Me.tssb_LW_N.Name = "tssb_LW_N"
        Me.tssb_LW_N.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_N.Text = "N:"
        '
        'tssb_LW_O
        '
        Me.tssb_LW_O.AutoSize = False
        Me.tssb_LW_O.Name = "tssb_LW_O"
        Me.tssb_LW_O.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_O.Text = "O:"
        '
        'tssb_LW_P
        '
        Me.tssb_LW_P.AutoSize = False
        Me.tssb_LW_P.Name = "tssb_LW_P"
        Me.tssb_LW_P.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_P.Text = "P:"
        '
        'tssb_LW_Q
        '
        Me.tssb_LW_Q.AutoSize = False
        Me.tssb_LW_Q.Name = "tssb_LW_Q"
        Me.tssb_LW_Q.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_Q.Text = "Q:"
        '
        'tssb_LW_R
        '
        Me.tssb_LW_R.AutoSize = False
        Me.tssb_LW_R.Name = "tssb_LW_R"
        Me.tssb_LW_R.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_R.Text = "R:"
        '
        'tssb_LW_S
        '
        Me.tssb_LW_S.AutoSize = False
        Me.tssb_LW_S.Name = "tssb_LW_S"
        Me.tssb_LW_S.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_S.Text = "S:"
        '
        'tssb_LW_T
        '
        Me.tssb_LW_T.AutoSize = False
        Me.tssb_LW_T.Name = "tssb_LW_T"
        Me.tssb_LW_T.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_T.Text = "T:"
        '
        'tssb_LW_U
        '
        Me.tssb_LW_U.AutoSize = False
        Me.tssb_LW_U.Name = "tssb_LW_U"
        Me.tssb_LW_U.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_U.Text = "U:"
        '
        'tssb_LW_V
        '
        Me.tssb_LW_V.AutoSize = False
        Me.tssb_LW_V.Name = "tssb_LW_V"
        Me.tssb_LW_V.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_V.Text = "V:"
        '
        'tssb_LW_W
        '
        Me.tssb_LW_W.AutoSize = False
        Me.tssb_LW_W.Name = "tssb_LW_W"
        Me.tssb_LW_W.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_W.Text = "W:"
        '
        'tssb_LW_X
        '
        Me.tssb_LW_X.AutoSize = False
        Me.tssb_LW_X.Name = "tssb_LW_X"
        Me.tssb_LW_X.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_X.Text = "X:"
        '
        'tssb_LW_Y
        '
        Me.tssb_LW_Y.AutoSize = False
        Me.tssb_LW_Y.Name = "tssb_LW_Y"
        Me.tssb_LW_Y.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_Y.Text = "Y:"
        '
        'tssb_LW_Z
        '
        Me.tssb_LW_Z.AutoSize = False
        Me.tssb_LW_Z.Name = "tssb_LW_Z"
        Me.tssb_LW_Z.Size = New System.Drawing.Size(80, 24)
        Me.tssb_LW_Z.Text = "Z:"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(85, 6)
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
        'ToolStripSeparator131
        '
        Me.ToolStripSeparator131.Name = "ToolStripSeparator131"
        Me.ToolStripSeparator131.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_HardCopy
        '
        Me.tsb_HardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_HardCopy.Image = CType(resources.GetObject("tsb_HardCopy.Image"), System.Drawing.Image)
        Me.tsb_HardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_HardCopy.Name = "tsb_HardCopy"
        Me.tsb_HardCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsb_HardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator11, Me.tsm_NORM, Me.tsm_SCHRIST, Me.ToolStripSeparator12})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 25)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(200, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(203, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen [1920 x 1080]"
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(203, 22)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(200, 6)
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(13, 81)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(629, 2)
        Me.GroupBox2.TabIndex = 333
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        '
        'KADGL920
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(667, 761)
        Me.Controls.Add(Me.ts_PGM)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KADGL920"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KADGL920 - Globaldaten"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.ts_PGM, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAUAKTE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PROG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FASTVIEWER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GB_ALLE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALLE.ResumeLayout(False)
        CType(Me.BAUAKTE_PR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PDF_VIEWER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BARCODE_PW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BARCODE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SQL_DEVELOPER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LL_DLL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TMP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EXL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SP_RTF_CPI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_MODULE.ResumeLayout(False)
        CType(Me.LIZAKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AUANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LIZMAX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PASSWORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRUCKVORLAGEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ARCHIV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_INFO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ts_PGM.ResumeLayout(False)
        Me.ts_PGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
