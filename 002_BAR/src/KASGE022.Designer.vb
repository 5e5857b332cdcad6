Partial Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KASGE022))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip
        Me.tsb_380 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_LOESCHEN = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_PANRELI = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuPGM = New System.Windows.Forms.MenuStrip
        Me.ProgrammeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KASKA010 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KASGW006 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KASSM025 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KASMA020 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KASLO024 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_F = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_N = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_X = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_K = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_U = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_NODAT = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TON = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KW = New System.Windows.Forms.ToolStripMenuItem
        Me.tscb_KAT = New System.Windows.Forms.ToolStripComboBox
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton
        Me.cnm218 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cnm218_Rechner = New System.Windows.Forms.ToolStripMenuItem
        Me.cnm218_Editor = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.cnm_CUT = New System.Windows.Forms.ToolStripMenuItem
        Me.cnm_COPY = New System.Windows.Forms.ToolStripMenuItem
        Me.cnm_PASTE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmFernwartung = New System.Windows.Forms.ToolStripMenuItem
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer
        Me.Panel_LI = New System.Windows.Forms.Panel
        Me.XXANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.GEANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.MAANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.LOANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.Panel_RE = New System.Windows.Forms.Panel
        Me.GB_KEY = New CYLARIA.ENTW.iBS.iBSuGroupBox
        Me.H_COPY_KAT = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.CB_LOE = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.H_COPY = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.SCHRITT = New System.Windows.Forms.NumericUpDown
        Me.B_NEU = New CYLARIA.ENTW.iBS.iBSButton
        Me.LB_KATALOG = New CYLARIA.ENTW.iBS.iBSLabel
        Me.DD_KAT = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.H_NUMMER = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.LB_Nummer = New CYLARIA.ENTW.iBS.iBSLabel
        Me.GB_ALG = New CYLARIA.ENTW.iBS.iBSuGroupBox
        Me.PANEL_VOR = New System.Windows.Forms.Panel
        Me.GB_VOR = New System.Windows.Forms.GroupBox
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.DD_DRU = New System.Windows.Forms.ComboBox
        Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.LB_Druckvorlagen = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.LB_BIS = New CYLARIA.ENTW.iBS.iBSLabel
        Me.GE_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel44 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.LB_VON = New CYLARIA.ENTW.iBS.iBSLabel
        Me.GE_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.OZ_Label = New CYLARIA.ENTW.iBS.iBSLabel
        Me.B_AB = New System.Windows.Forms.Button
        Me.B_OK = New System.Windows.Forms.Button
        Me.IBSLabel43 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel42 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel41 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.SCHMIFA = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.VERBRAUCH = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.LSTG = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.SAKO = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.STD_REIFEN = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.GEWICHT = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.BGL = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.STD_MON = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.AJAHR = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.ANSCHAFFUNG = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel40 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel39 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel38 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel37 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel36 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel35 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.A_SUMME = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.A_KOS_REIFEN = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.FAKTOR_REIFEN = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.DD_KA_REIFEN = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.REIFEN = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.A_KOS_REP = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.FAKTOR_REP = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.DD_KA_REP = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.REP = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.A_KOS_VERSI = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.FAKTOR_VERSI = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.DD_KA_VERSI = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.VERSI = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.A_KOS_STEUER = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.FAKTOR_STEUER = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.DD_KA_STEUER = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.STEUER = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.A_KOS_ZINS = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.FAKTOR_ZINS = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.DD_KA_ZINS = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel34 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.ZINS = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.A_KOS_AFA = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.FAKTOR_AFA = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel33 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.DD_KA_AFA = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.AFA = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel32 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel31 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel30 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel29 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel28 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel27 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.A_KOS_MA = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.B_MA = New CYLARIA.ENTW.iBS.iBSButton
        Me.MA_GRU = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.DD_KT_MA = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.DD_KA_MA = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel26 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.DD_GRUPPE = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel25 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel24 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel23 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel22 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.IBSLabel21 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.B_LO = New CYLARIA.ENTW.iBS.iBSButton
        Me.LO_GRU = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.A_KOS_LO = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.DD_KT_LO = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.DD_KA_LO = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.MA_EP = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.LO_STD = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.H_ME = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.B_FONT = New CYLARIA.ENTW.iBS.iBSButton
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.F1 = New CYLARIA.ENTW.iBS.iBSButton
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton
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
        Me.Panel_LI.SuspendLayout()
        CType(Me.XXANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GEANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_RE.SuspendLayout()
        CType(Me.GB_KEY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_KEY.SuspendLayout()
        CType(Me.H_COPY_KAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_COPY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SCHRITT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ALG.SuspendLayout()
        Me.PANEL_VOR.SuspendLayout()
        Me.GB_VOR.SuspendLayout()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GE_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GE_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SCHMIFA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VERBRAUCH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LSTG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SAKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STD_REIFEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GEWICHT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BGL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STD_MON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AJAHR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANSCHAFFUNG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_SUMME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_KOS_REIFEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FAKTOR_REIFEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_REIFEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.REIFEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_KOS_REP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FAKTOR_REP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_REP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.REP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_KOS_VERSI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FAKTOR_VERSI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_VERSI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VERSI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_KOS_STEUER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FAKTOR_STEUER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_STEUER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STEUER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_KOS_ZINS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FAKTOR_ZINS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_ZINS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZINS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_KOS_AFA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FAKTOR_AFA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_AFA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AFA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_KOS_MA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MA_GRU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KT_MA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_MA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_GRUPPE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LO_GRU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_KOS_LO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KT_LO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_LO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MA_EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LO_STD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_380, Me.ToolStripSeparator20, Me.tsb_CALC, Me.ToolStripSeparator22, Me.tsb_EDITOR, Me.ToolStripSeparator23, Me.tsbHardCopy, Me.ToolStripSeparator11, Me.tsb_LOESCHEN, Me.ToolStripSeparator18, Me.tsb_QUICKY, Me.ToolStripSeparator19, Me.ToolStripSeparator26, Me.tsb_PANRELI, Me.ToolStripSeparator27, Me.tsb_NORM, Me.ToolStripSeparator28})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 26)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1192, 25)
        Me.toolstripPGM.TabIndex = 126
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
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(6, 25)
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
        'tsb_LOESCHEN
        '
        Me.tsb_LOESCHEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOESCHEN.Image = My.Resources.Resources.trash_16
        Me.tsb_LOESCHEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOESCHEN.Name = "tsb_LOESCHEN"
        Me.tsb_LOESCHEN.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_PANRELI
        '
        Me.tsb_PANRELI.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_PANRELI.CheckOnClick = True
        Me.tsb_PANRELI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_PANRELI.Image = My.Resources.Resources.redo_16
        Me.tsb_PANRELI.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_PANRELI.Name = "tsb_PANRELI"
        Me.tsb_PANRELI.Size = New System.Drawing.Size(23, 22)
        Me.tsb_PANRELI.ToolTipText = "Vertauschen: Liste <> Anzeige"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(6, 25)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgrammeToolStripMenuItem, Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE, Me.tsm_KW})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1192, 26)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'ProgrammeToolStripMenuItem
        '
        Me.ProgrammeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator29, Me.tsm_KASKA010, Me.tsm_KASGW006, Me.tsm_KASSM025, Me.ToolStripSeparator8, Me.tsm_KASMA020, Me.tsm_KASLO024, Me.ToolStripSeparator7, Me.tsm_ENDE, Me.ToolStripSeparator21})
        Me.ProgrammeToolStripMenuItem.Name = "ProgrammeToolStripMenuItem"
        Me.ProgrammeToolStripMenuItem.Size = New System.Drawing.Size(82, 22)
        Me.ProgrammeToolStripMenuItem.Text = "&Programme"
        Me.ProgrammeToolStripMenuItem.ToolTipText = "Positionsverwaltung, Kalkulation, Faktura, Datenaustausch, Einstellungen..."
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(216, 6)
        '
        'tsm_KASKA010
        '
        Me.tsm_KASKA010.Name = "tsm_KASKA010"
        Me.tsm_KASKA010.Size = New System.Drawing.Size(219, 22)
        Me.tsm_KASKA010.Text = "&Kostenarten"
        Me.tsm_KASKA010.ToolTipText = "Verwaltung der Stammkostenarten"
        '
        'tsm_KASGW006
        '
        Me.tsm_KASGW006.Name = "tsm_KASGW006"
        Me.tsm_KASGW006.Size = New System.Drawing.Size(219, 22)
        Me.tsm_KASGW006.Text = "&Gruppen [Gerätegruppen...]"
        Me.tsm_KASGW006.ToolTipText = "Verwaltung der Stammgruppen: Gewerke, Warengruppen, Gerätegruppen, Lohngruppen.." & _
            "."
        '
        'tsm_KASSM025
        '
        Me.tsm_KASSM025.Name = "tsm_KASSM025"
        Me.tsm_KASSM025.Size = New System.Drawing.Size(219, 22)
        Me.tsm_KASSM025.Text = "Stammdaten&masken"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(216, 6)
        '
        'tsm_KASMA020
        '
        Me.tsm_KASMA020.Name = "tsm_KASMA020"
        Me.tsm_KASMA020.Size = New System.Drawing.Size(219, 22)
        Me.tsm_KASMA020.Text = "&Material"
        Me.tsm_KASMA020.ToolTipText = "Verwaltung Material, Artikel nach Katalogen"
        '
        'tsm_KASLO024
        '
        Me.tsm_KASLO024.Name = "tsm_KASLO024"
        Me.tsm_KASLO024.Size = New System.Drawing.Size(219, 22)
        Me.tsm_KASLO024.Text = "&Lohnansätze"
        Me.tsm_KASLO024.ToolTipText = "Verwaltung von Lohnansätzen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(216, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(219, 22)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(216, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator30, Me.tsm_F, Me.tsm_N, Me.tsm_X, Me.ToolStripSeparator24, Me.tsm_K, Me.tsm_U, Me.ToolStripSeparator15, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_QUICKY, Me.ToolStripSeparator17, Me.tsm_NORM, Me.tsm_NODAT, Me.ToolStripSeparator13})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 22)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(222, 6)
        '
        'tsm_F
        '
        Me.tsm_F.Name = "tsm_F"
        Me.tsm_F.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_F.Size = New System.Drawing.Size(225, 22)
        Me.tsm_F.Text = "&Finden"
        Me.tsm_F.ToolTipText = "Einen Suchbegriff dynamisch eingeben, dann mit 'Enter' oder Strg+N navigieren."
        '
        'tsm_N
        '
        Me.tsm_N.Name = "tsm_N"
        Me.tsm_N.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsm_N.Size = New System.Drawing.Size(225, 22)
        Me.tsm_N.Text = "&Navigieren"
        Me.tsm_N.ToolTipText = "Im Datengrid navigieren"
        '
        'tsm_X
        '
        Me.tsm_X.Name = "tsm_X"
        Me.tsm_X.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_X.Size = New System.Drawing.Size(225, 22)
        Me.tsm_X.Text = "&Nummer X..."
        Me.tsm_X.ToolTipText = "Eine Nummer eingeben"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(222, 6)
        '
        'tsm_K
        '
        Me.tsm_K.Name = "tsm_K"
        Me.tsm_K.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.tsm_K.Size = New System.Drawing.Size(225, 22)
        Me.tsm_K.Text = "&Kopieren"
        Me.tsm_K.ToolTipText = "Zu kopierende Nummer eingeben, dann mit Enter auslösen."
        '
        'tsm_U
        '
        Me.tsm_U.Name = "tsm_U"
        Me.tsm_U.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.tsm_U.Size = New System.Drawing.Size(225, 22)
        Me.tsm_U.Text = "&Umbenennen"
        Me.tsm_U.ToolTipText = "Die neue Nummer eingeben, dann mit Enter auslösen. Die TL wird mit der neuen Numm" & _
            "er angelegt, die alte Nummer wird gelöscht."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(222, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(225, 22)
        Me.tsm_EXCEL.Text = "Export --> Excel|PDF"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(222, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(225, 22)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(222, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(225, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'tsm_NODAT
        '
        Me.tsm_NODAT.Name = "tsm_NODAT"
        Me.tsm_NODAT.Size = New System.Drawing.Size(225, 22)
        Me.tsm_NODAT.Text = "Datum normieren"
        Me.tsm_NODAT.ToolTipText = "Alle Datumfelder zurücksetzen."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(222, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator25, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_SCHRIST, Me.tsm_TT, Me.tsm_TON, Me.ToolStripSeparator12})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 22)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator10, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator16})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(194, 22)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(188, 6)
        '
        'tsm_EXART_EXCEL
        '
        Me.tsm_EXART_EXCEL.CheckOnClick = True
        Me.tsm_EXART_EXCEL.Name = "tsm_EXART_EXCEL"
        Me.tsm_EXART_EXCEL.Size = New System.Drawing.Size(191, 22)
        Me.tsm_EXART_EXCEL.Text = "Excel"
        '
        'tsm_EXART_PDF
        '
        Me.tsm_EXART_PDF.CheckOnClick = True
        Me.tsm_EXART_PDF.Name = "tsm_EXART_PDF"
        Me.tsm_EXART_PDF.Size = New System.Drawing.Size(191, 22)
        Me.tsm_EXART_PDF.Text = "PDF"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(188, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(191, 22)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(188, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(194, 22)
        Me.tsm_GRAD.Text = "Schriftgrad [Export]"
        '
        'tsm_08
        '
        Me.tsm_08.CheckOnClick = True
        Me.tsm_08.Name = "tsm_08"
        Me.tsm_08.Size = New System.Drawing.Size(126, 22)
        Me.tsm_08.Text = "8 Punkte"
        '
        'tsm_09
        '
        Me.tsm_09.CheckOnClick = True
        Me.tsm_09.Name = "tsm_09"
        Me.tsm_09.Size = New System.Drawing.Size(126, 22)
        Me.tsm_09.Text = "9 Punkte"
        '
        'tsm_10
        '
        Me.tsm_10.CheckOnClick = True
        Me.tsm_10.Name = "tsm_10"
        Me.tsm_10.Size = New System.Drawing.Size(126, 22)
        Me.tsm_10.Text = "10 Punkte"
        '
        'tsm_11
        '
        Me.tsm_11.CheckOnClick = True
        Me.tsm_11.Name = "tsm_11"
        Me.tsm_11.Size = New System.Drawing.Size(126, 22)
        Me.tsm_11.Text = "11 Punkte"
        '
        'tsm_12
        '
        Me.tsm_12.CheckOnClick = True
        Me.tsm_12.Name = "tsm_12"
        Me.tsm_12.Size = New System.Drawing.Size(126, 22)
        Me.tsm_12.Text = "12 Punkte"
        '
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(194, 22)
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(194, 22)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(194, 22)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'tsm_TON
        '
        Me.tsm_TON.CheckOnClick = True
        Me.tsm_TON.Name = "tsm_TON"
        Me.tsm_TON.Size = New System.Drawing.Size(194, 22)
        Me.tsm_TON.Text = "Programmendeton"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator31, Me.tsm_INFO, Me.ToolStripSeparator4, Me.tsm_FAVI, Me.ToolStripSeparator5})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(24, 22)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(138, 6)
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(141, 22)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(138, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(141, 22)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(138, 6)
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
        Me.tscb_KAT.Size = New System.Drawing.Size(200, 23)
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
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(826, 696)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(120, 25)
        Me.F8.TabIndex = 80
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo1.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F8.UseVisualStyleBackColor = False
        '
        'cnm218
        '
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(149, 148)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = My.Resources.Resources.calc_32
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
        Me.cnm_CUT.Image = My.Resources.Resources.cut_32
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
        Me.cnm_PASTE.Image = My.Resources.Resources.docs_32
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
        Me.START_GE.Location = New System.Drawing.Point(344, 995)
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
        Me.F7.Location = New System.Drawing.Point(706, 696)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(120, 25)
        Me.F7.TabIndex = 81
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
        Me.Panel1.Size = New System.Drawing.Size(1192, 630)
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
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.Panel_LI)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.Panel_RE)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1188, 628)
        Me.SPLITTER_VER.SplitterDistance = 380
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'Panel_LI
        '
        Me.Panel_LI.Controls.Add(Me.XXANZ)
        Me.Panel_LI.Controls.Add(Me.GEANZ)
        Me.Panel_LI.Controls.Add(Me.MAANZ)
        Me.Panel_LI.Controls.Add(Me.DRANZ)
        Me.Panel_LI.Controls.Add(Me.LOANZ)
        Me.Panel_LI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_LI.Location = New System.Drawing.Point(0, 0)
        Me.Panel_LI.Name = "Panel_LI"
        Me.Panel_LI.Size = New System.Drawing.Size(378, 626)
        Me.Panel_LI.TabIndex = 825
        '
        'XXANZ
        '
        Me.XXANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.XXANZ.DisplayLayout.Appearance = Appearance25
        Me.XXANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.XXANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.XXANZ.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.XXANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.XXANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.XXANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.XXANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.XXANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XXANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.XXANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.XXANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.XXANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Me.XXANZ.DisplayLayout.Override.CardAreaAppearance = Appearance31
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.XXANZ.DisplayLayout.Override.CellAppearance = Appearance32
        Me.XXANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.XXANZ.DisplayLayout.Override.CellPadding = 0
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.XXANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Appearance34.TextHAlignAsString = "Left"
        Me.XXANZ.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.XXANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.XXANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.XXANZ.DisplayLayout.Override.RowAppearance = Appearance35
        Me.XXANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.XXANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.XXANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.XXANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.XXANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.XXANZ.iBSHilfe_Einsprung = Nothing
        Me.XXANZ.iBSMerkmal01 = Nothing
        Me.XXANZ.iBSMerkmal02 = Nothing
        Me.XXANZ.Location = New System.Drawing.Point(134, 263)
        Me.XXANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.XXANZ.Name = "XXANZ"
        Me.XXANZ.Size = New System.Drawing.Size(111, 100)
        Me.XXANZ.TabIndex = 824
        Me.XXANZ.TabStop = False
        Me.XXANZ.Visible = False
        '
        'GEANZ
        '
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.GEANZ.DisplayLayout.Appearance = Appearance37
        Me.GEANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.GEANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.GEANZ.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.GEANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.GEANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
    End Sub

End Class
