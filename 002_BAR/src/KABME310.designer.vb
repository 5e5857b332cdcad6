Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABME310))
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_KAL350 = New System.Windows.Forms.ToolStripButton()
        Me.tsb_KAL370 = New System.Windows.Forms.ToolStripButton()
        Me.tsb_KAL370_1OZ = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator75 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_Umschalten = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EXPAND = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_POSUCH = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.PIBOX_NEU = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.PIBOX_ANZ = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.PIBOX_LOE = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSDD_KOM = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSDD_KTR = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tss_KTR = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_KTR = New System.Windows.Forms.ToolStripButton()
        Me.tsb_BSU = New System.Windows.Forms.ToolStripButton()
        Me.B_BSU_PDF = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LVVA = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_RB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator58 = New System.Windows.Forms.ToolStripSeparator()
        Me.tss_GSHIFT = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_GSHIFT = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator66 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_ADR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator82 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_FONT = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator83 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator59 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GLME = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KASFO080 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABKT111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPO113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator87 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POSUCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POSUCH_PA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator65 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPO113P = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL350 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator55 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL370 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL3701 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator69 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL373 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL374 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABNK510 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator54 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABA8730 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_IMPORT_DA11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABNR310 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SUMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SOLLIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ZMA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator81 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ZMA_TEXT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator80 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GB_FAK = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PRSUCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SCHME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BSU = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RB = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FOWI = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ADRUM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABAD310 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABTA315 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXPORT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator74 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXPORT_AUTO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator71 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXPORT_AUTO_15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXPORT_AUTO_30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator72 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator73 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_IMPORT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_IMPORT_DEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MEANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FARBE_ME310 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUFMIT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator60 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OZANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BPANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BLATT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOM_9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOM_ALL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FAKTOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FORMELNUMMER = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TERM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TERM_ADR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OZ_TERM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TERM_OZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TERM_ST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ADRDIR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BLADIR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator68 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MEKOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MEPLUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MEMINUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator53 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BTEXTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_T1 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_T2 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_T3 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_T4 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_T5 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_T6 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_T7 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_T8 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_T9 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_T0 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MTEXTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator61 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_Blatt = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_Adresse = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_Term = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_Umsatz = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_KOM_9 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator56 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_1BLATT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator57 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BLATT_SORT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_F8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KTR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RF_REB = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_F00 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_F91 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator78 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F91_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_F91_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_F91_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_F91_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_F91_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator79 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NOR_FETT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator70 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NOR_Standard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NOR_LightBlue = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NOR_LightGray = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NOR_LightGreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NOR_LightYellow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NOR_LavenderBlush = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NOR_MintCream = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NOR_Honeydew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NOR_WhiteSmoke = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NOR_Wheat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NOR_Pink = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NOR_Violet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SUM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SUM_FETT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SUM_Standard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator76 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SUM_LightBlue = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SUM_LightGray = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SUM_LightGreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SUM_LightYellow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SUM_LavenderBlush = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SUM_MintCream = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SUM_Honeydew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SUM_WhiteSmoke = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SUM_Wheat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SUM_Pink = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SUM_Violet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator77 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HIL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HIL_FETT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HIL_Standard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HIL_Honeydew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HIL_WhiteSmoke = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HIL_MintCream = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HIL_Wheat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HIL_LightGray = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HIL_LigthGreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HIL_Pink = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HIL_Yellow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HIL_Gray = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HIL_CornflowerBlue = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HIL_Violet = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HIL_Red = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KOM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOM_FETT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator52 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KOM_Standard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KOM_Honeydew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOM_WhiteSmoke = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOM_MintCream = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOM_Wheat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOM_LightGray = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOM_LigthGreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOM_Pink = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOM_Yellow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOM_Gray = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOM_CornflowerBlue = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOM_Violet = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOM_Red = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ERG = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ERG_FETT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_GRID = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator63 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRID_VAR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_GRID_FIX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator64 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRAFIK = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator47 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI_25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POLI_50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI_VAR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator49 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI_SPA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_POLI = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator94 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ANZ_LT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_DD_KOM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POPRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KEIN_BLA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TON = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_LBNR = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_IX = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator62 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_MEVOR = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator67 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.B_ADRESSE = New System.Windows.Forms.Button()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.LL_RTFTexte = New combit.Reporting.ListLabel(Me.components)
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.ANZ_OZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.KOM_9 = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.KZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.TP = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.GP = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.EP_FAK = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.F4 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.TERM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.B_KZ = New Infragistics.Win.Misc.UltraButton()
        Me.B_FAKTOR = New Infragistics.Win.Misc.UltraButton()
        Me.B_KOM_9 = New Infragistics.Win.Misc.UltraButton()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.R01 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.R02 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.R03 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.R04 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.R05 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.FNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_BLATT = New Infragistics.Win.Misc.UltraButton()
        Me.CB_FH = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.F1 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.CB_FOWI = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.PIBOX = New System.Windows.Forms.PictureBox()
        Me.B_ME = New Infragistics.Win.Misc.UltraButton()
        Me.B_BL_MENGE = New Infragistics.Win.Misc.UltraButton()
        Me.B_V01 = New Infragistics.Win.Misc.UltraButton()
        Me.B_V02 = New Infragistics.Win.Misc.UltraButton()
        Me.B_V03 = New Infragistics.Win.Misc.UltraButton()
        Me.B_V04 = New Infragistics.Win.Misc.UltraButton()
        Me.B_V05 = New Infragistics.Win.Misc.UltraButton()
        Me.DA11_B_EIN = New CYLARIA.ENTW.iBS.iBSButton()
        Me.DA11_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_KTR = New System.Windows.Forms.ComboBox()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_FAK_FAK = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_ADR_UEB = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DA11_ADR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DA11_KTR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_OFF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_113 = New Infragistics.Win.Misc.UltraButton()
        Me.KURZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_TERM = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.BLATT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BL_MENGE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.B_TERM = New Infragistics.Win.Misc.UltraButton()
        Me.MEANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_HL2 = New System.Windows.Forms.SplitContainer()
        Me.FIANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_FAK = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.GB_FAK_BTX = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_FAK_BNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_FAK_POS_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_FAK_ST1_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_FAK_ST2_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_FAK_ST3_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_FAK_ST4_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_FAK_ST5_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_FAK_POS_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_FAK_ST1_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_FAK_ST2_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_FAK_ST3_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_FAK_ST4_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_FAK_ST5_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_FAK_AB = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.GB_FAK_OK = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_DA11 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DA11_BNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.REBU_LB_VON = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DA11_AB = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.DA11_OK = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SPLITTER_HL3 = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_HL4 = New System.Windows.Forms.SplitContainer()
        Me.NOTIZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.RTF_LANG = New System.Windows.Forms.RichTextBox()
        Me.LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.SPLITTER_VRE = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_HMI = New System.Windows.Forms.SplitContainer()
        Me.RBANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.KURZ1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_FNR = New Infragistics.Win.Misc.UltraButton()
        Me.LB_Formel = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BLATT_T01 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_GS_MENGE = New Infragistics.Win.Misc.UltraButton()
        Me.B_LV_MENGE = New Infragistics.Win.Misc.UltraButton()
        Me.FOR_AUF = New Infragistics.Win.Misc.UltraButton()
        Me.E05 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.E04 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.E03 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.E02 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.E01 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.B_OZ = New Infragistics.Win.Misc.UltraButton()
        Me.LB_Umsatz = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GS_MENGE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LV_MENGE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.FAKTOR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ADRESSE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.H_POS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_IND = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.SPLITTER_HRE = New System.Windows.Forms.SplitContainer()
        Me.BLANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.BSANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.ADANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.BPANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_PROJEKT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.BGW = New System.ComponentModel.BackgroundWorker()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KOM_9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EP_FAK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TERM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.R01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.R02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.R03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.R04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.R05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIBOX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DA11_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK_FAK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DA11_ADR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DA11_KTR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_TERM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BLATT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BL_MENGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MEANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.SPLITTER_HL2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HL2.Panel1.SuspendLayout()
        Me.SPLITTER_HL2.Panel2.SuspendLayout()
        Me.SPLITTER_HL2.SuspendLayout()
        CType(Me.FIANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_FAK.SuspendLayout()
        CType(Me.GB_FAK_BTX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK_BNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK_POS_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK_ST1_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK_ST2_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK_ST3_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK_ST4_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK_ST5_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK_POS_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK_ST1_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK_ST2_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK_ST3_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK_ST4_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK_ST5_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_DA11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_DA11.SuspendLayout()
        CType(Me.DA11_BNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_HL3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HL3.Panel1.SuspendLayout()
        Me.SPLITTER_HL3.Panel2.SuspendLayout()
        Me.SPLITTER_HL3.SuspendLayout()
        CType(Me.SPLITTER_HL4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HL4.Panel1.SuspendLayout()
        Me.SPLITTER_HL4.Panel2.SuspendLayout()
        Me.SPLITTER_HL4.SuspendLayout()
        CType(Me.NOTIZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_VRE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VRE.Panel1.SuspendLayout()
        Me.SPLITTER_VRE.Panel2.SuspendLayout()
        Me.SPLITTER_VRE.SuspendLayout()
        CType(Me.SPLITTER_HMI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HMI.Panel1.SuspendLayout()
        Me.SPLITTER_HMI.Panel2.SuspendLayout()
        Me.SPLITTER_HMI.SuspendLayout()
        CType(Me.RBANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KURZ1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BLATT_T01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.E05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.E04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.E03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.E02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.E01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GS_MENGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LV_MENGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FAKTOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ADRESSE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.H_POS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_IND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_HRE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HRE.Panel1.SuspendLayout()
        Me.SPLITTER_HRE.Panel2.SuspendLayout()
        Me.SPLITTER_HRE.SuspendLayout()
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ADANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BPANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PROJEKT.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_KAL350, Me.tsb_KAL370, Me.tsb_KAL370_1OZ, Me.ToolStripSeparator75, Me.tsb_Umschalten, Me.tsb_EXPAND, Me.ToolStripSeparator7, Me.tsb_POSUCH, Me.ToolStripSeparator3, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.ToolStripSeparator8, Me.tsb_QUICKY, Me.ToolStripSeparator19, Me.PIBOX_NEU, Me.ToolStripSeparator15, Me.PIBOX_ANZ, Me.ToolStripSeparator27, Me.PIBOX_LOE, Me.ToolStripSeparator29, Me.TSDD_KOM, Me.ToolStripSeparator36, Me.TSDD_KTR, Me.tss_KTR, Me.tsb_KTR, Me.tsb_BSU, Me.B_BSU_PDF, Me.ToolStripSeparator11, Me.tsb_LVVA, Me.ToolStripSeparator37, Me.tsb_RB, Me.ToolStripSeparator58, Me.tss_GSHIFT, Me.tsb_GSHIFT, Me.ToolStripSeparator66, Me.tsb_ADR, Me.ToolStripSeparator82, Me.tsb_FONT, Me.ToolStripSeparator83})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 31)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1262, 27)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_KAL350
        '
        Me.tsb_KAL350.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL350.Image = CType(resources.GetObject("tsb_KAL350.Image"), System.Drawing.Image)
        Me.tsb_KAL350.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL350.Name = "tsb_KAL350"
        Me.tsb_KAL350.Size = New System.Drawing.Size(24, 24)
        Me.tsb_KAL350.ToolTipText = "Drucken der Rechnung"
        '
        'tsb_KAL370
        '
        Me.tsb_KAL370.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL370.Image = CType(resources.GetObject("tsb_KAL370.Image"), System.Drawing.Image)
        Me.tsb_KAL370.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL370.Name = "tsb_KAL370"
        Me.tsb_KAL370.Size = New System.Drawing.Size(24, 24)
        Me.tsb_KAL370.ToolTipText = "Drucken der Mengenermittlung"
        '
        'tsb_KAL370_1OZ
        '
        Me.tsb_KAL370_1OZ.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL370_1OZ.Image = CType(resources.GetObject("tsb_KAL370_1OZ.Image"), System.Drawing.Image)
        Me.tsb_KAL370_1OZ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL370_1OZ.Name = "tsb_KAL370_1OZ"
        Me.tsb_KAL370_1OZ.Size = New System.Drawing.Size(24, 24)
        Me.tsb_KAL370_1OZ.Text = "Drucken"
        Me.tsb_KAL370_1OZ.ToolTipText = "Drucken der Mengenermittlung (nur für die aktuelle Position!)"
        '
        'ToolStripSeparator75
        '
        Me.ToolStripSeparator75.Name = "ToolStripSeparator75"
        Me.ToolStripSeparator75.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_Umschalten
        '
        Me.tsb_Umschalten.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_Umschalten.Image = CType(resources.GetObject("tsb_Umschalten.Image"), System.Drawing.Image)
        Me.tsb_Umschalten.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Umschalten.Name = "tsb_Umschalten"
        Me.tsb_Umschalten.Size = New System.Drawing.Size(24, 24)
        Me.tsb_Umschalten.ToolTipText = "Umschalten zwischen Explorer- und Listenanzeige der Positionen bzw. Neueinlesen a" &
    "ller Positionen."
        '
        'tsb_EXPAND
        '
        Me.tsb_EXPAND.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EXPAND.Image = CType(resources.GetObject("tsb_EXPAND.Image"), System.Drawing.Image)
        Me.tsb_EXPAND.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EXPAND.Name = "tsb_EXPAND"
        Me.tsb_EXPAND.Size = New System.Drawing.Size(24, 24)
        Me.tsb_EXPAND.ToolTipText = "Aufklappen/Zuklappen aller Stufen."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_POSUCH
        '
        Me.tsb_POSUCH.CheckOnClick = True
        Me.tsb_POSUCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_POSUCH.Image = CType(resources.GetObject("tsb_POSUCH.Image"), System.Drawing.Image)
        Me.tsb_POSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_POSUCH.Name = "tsb_POSUCH"
        Me.tsb_POSUCH.Size = New System.Drawing.Size(24, 24)
        Me.tsb_POSUCH.Text = "Suchen"
        Me.tsb_POSUCH.ToolTipText = "Suchen innerhalb des LV's nach verschiedenen Suchkriterien"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = CType(resources.GetObject("tsb_CALC.Image"), System.Drawing.Image)
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(24, 24)
        Me.tsb_CALC.Text = "Rechner"
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = CType(resources.GetObject("tsb_EDITOR.Image"), System.Drawing.Image)
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(24, 24)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(24, 24)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = CType(resources.GetObject("tsb_QUICKY.Image"), System.Drawing.Image)
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(24, 24)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 27)
        '
        'PIBOX_NEU
        '
        Me.PIBOX_NEU.AutoSize = False
        Me.PIBOX_NEU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PIBOX_NEU.CheckOnClick = True
        Me.PIBOX_NEU.Image = CType(resources.GetObject("PIBOX_NEU.Image"), System.Drawing.Image)
        Me.PIBOX_NEU.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PIBOX_NEU.Name = "PIBOX_NEU"
        Me.PIBOX_NEU.Size = New System.Drawing.Size(120, 24)
        Me.PIBOX_NEU.Text = "Bild einfügen"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 27)
        '
        'PIBOX_ANZ
        '
        Me.PIBOX_ANZ.AutoSize = False
        Me.PIBOX_ANZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PIBOX_ANZ.CheckOnClick = True
        Me.PIBOX_ANZ.Image = My.Resources.Resources.docs_16
        Me.PIBOX_ANZ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PIBOX_ANZ.Name = "PIBOX_ANZ"
        Me.PIBOX_ANZ.Size = New System.Drawing.Size(120, 24)
        Me.PIBOX_ANZ.Text = "Bild anzeigen"
        Me.PIBOX_ANZ.ToolTipText = "Bild anzeigen oder ausblenden"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(6, 27)
        '
        'PIBOX_LOE
        '
        Me.PIBOX_LOE.AutoSize = False
        Me.PIBOX_LOE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PIBOX_LOE.Image = My.Resources.Resources.del_16
        Me.PIBOX_LOE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PIBOX_LOE.Name = "PIBOX_LOE"
        Me.PIBOX_LOE.Size = New System.Drawing.Size(120, 24)
        Me.PIBOX_LOE.Text = "Bild entfernen"
        Me.PIBOX_LOE.ToolTipText = "Den Bildeintrag entfernen"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(6, 27)
        '
        'TSDD_KOM
        '
        Me.TSDD_KOM.AutoSize = False
        Me.TSDD_KOM.Image = My.Resources.Resources.cart_16
        Me.TSDD_KOM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSDD_KOM.Name = "TSDD_KOM"
        Me.TSDD_KOM.Size = New System.Drawing.Size(130, 24)
        Me.TSDD_KOM.Text = "Kommentare"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(6, 27)
        '
        'TSDD_KTR
        '
        Me.TSDD_KTR.AutoSize = False
        Me.TSDD_KTR.Image = My.Resources.Resources.apps_16
        Me.TSDD_KTR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSDD_KTR.Name = "TSDD_KTR"
        Me.TSDD_KTR.Size = New System.Drawing.Size(130, 24)
        Me.TSDD_KTR.Text = "Kostenträger"
        Me.TSDD_KTR.ToolTipText = "Die im Projekt hinterlegten Kostenträger."
        '
        'tss_KTR
        '
        Me.tss_KTR.Name = "tss_KTR"
        Me.tss_KTR.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_KTR
        '
        Me.tsb_KTR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_KTR.CheckOnClick = True
        Me.tsb_KTR.Image = My.Resources.Resources.calc_16
        Me.tsb_KTR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KTR.Name = "tsb_KTR"
        Me.tsb_KTR.Size = New System.Drawing.Size(100, 24)
        Me.tsb_KTR.Text = "Ktr. Summen"
        Me.tsb_KTR.ToolTipText = "Anzeige der Kostenträgersummen"
        '
        'tsb_BSU
        '
        Me.tsb_BSU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_BSU.CheckOnClick = True
        Me.tsb_BSU.Image = My.Resources.Resources.calc_16
        Me.tsb_BSU.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_BSU.Name = "tsb_BSU"
        Me.tsb_BSU.Size = New System.Drawing.Size(102, 24)
        Me.tsb_BSU.Text = "Blattsummen"
        Me.tsb_BSU.ToolTipText = "Anzeige des aktuellen Blattes mit Gesamtsummen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'B_BSU_PDF
        '
        Me.B_BSU_PDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.B_BSU_PDF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.B_BSU_PDF.Font = New System.Drawing.Font("Segoe UI", 7.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_BSU_PDF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.B_BSU_PDF.Name = "B_BSU_PDF"
        Me.B_BSU_PDF.Size = New System.Drawing.Size(27, 24)
        Me.B_BSU_PDF.Text = "PDF"
        Me.B_BSU_PDF.ToolTipText = "Anzeige des aktuellen Blattes mit Gesamtsummen und Übergabe nach PDF." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_LVVA
        '
        Me.tsb_LVVA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_LVVA.CheckOnClick = True
        Me.tsb_LVVA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LVVA.Name = "tsb_LVVA"
        Me.tsb_LVVA.Size = New System.Drawing.Size(23, 24)
        Me.tsb_LVVA.Text = "Σ"
        Me.tsb_LVVA.ToolTipText = "Anzeigen der LV/VA Mengen"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_RB
        '
        Me.tsb_RB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_RB.CheckOnClick = True
        Me.tsb_RB.Image = My.Resources.Resources.image_32
        Me.tsb_RB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_RB.Name = "tsb_RB"
        Me.tsb_RB.Size = New System.Drawing.Size(24, 24)
        Me.tsb_RB.ToolTipText = "Anzeigen der Formelgrafiken" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator58
        '
        Me.ToolStripSeparator58.Name = "ToolStripSeparator58"
        Me.ToolStripSeparator58.Size = New System.Drawing.Size(6, 27)
        '
        'tss_GSHIFT
        '
        Me.tss_GSHIFT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tss_GSHIFT.Name = "tss_GSHIFT"
        Me.tss_GSHIFT.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_GSHIFT
        '
        Me.tsb_GSHIFT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_GSHIFT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_GSHIFT.Image = My.Resources.Resources.play_16
        Me.tsb_GSHIFT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_GSHIFT.Name = "tsb_GSHIFT"
        Me.tsb_GSHIFT.Size = New System.Drawing.Size(24, 24)
        Me.tsb_GSHIFT.ToolTipText = "Personalisierung 3. Grades"
        '
        'ToolStripSeparator66
        '
        Me.ToolStripSeparator66.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator66.Name = "ToolStripSeparator66"
        Me.ToolStripSeparator66.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_ADR
        '
        Me.tsb_ADR.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_ADR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_ADR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_ADR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_ADR.Name = "tsb_ADR"
        Me.tsb_ADR.Size = New System.Drawing.Size(59, 19)
        Me.tsb_ADR.Text = "Adressen"
        Me.tsb_ADR.ToolTipText = "Anzeige der Adressen oder der im aktuellen Blatt enthaltenen Positionen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator82
        '
        Me.ToolStripSeparator82.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator82.Name = "ToolStripSeparator82"
        Me.ToolStripSeparator82.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_FONT
        '
        Me.tsb_FONT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_FONT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_FONT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_FONT.Image = CType(resources.GetObject("tsb_FONT.Image"), System.Drawing.Image)
        Me.tsb_FONT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_FONT.Name = "tsb_FONT"
        Me.tsb_FONT.Size = New System.Drawing.Size(44, 19)
        Me.tsb_FONT.Text = "Font 8"
        Me.tsb_FONT.ToolTipText = "Zeichengröße des LV's (Baumstruktur) 8|10|12."
        '
        'ToolStripSeparator83
        '
        Me.ToolStripSeparator83.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator83.Name = "ToolStripSeparator83"
        Me.ToolStripSeparator83.Size = New System.Drawing.Size(6, 27)
        '
        'mnuPGM
        '
        Me.mnuPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsm_FUNKTIONEN, Me.tsm_AUFMIT, Me.tsm_BTEXTE, Me.tsm_MTEXTE, Me.tsm_OPTIONEN, Me.tsm_HILFE, Me.tsb_NORM})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1262, 31)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_PROGRAMME
        '
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator59, Me.tsm_GLME, Me.tsm_KASFO080, Me.tsm_KABKT111, Me.ToolStripSeparator12, Me.tsm_KABPO113, Me.tsm_KABPO113P, Me.ToolStripSeparator10, Me.tsm_KAL350, Me.ToolStripSeparator55, Me.tsm_KAL370, Me.tsm_KAL3701, Me.ToolStripSeparator69, Me.tsm_KAL373, Me.tsm_KAL374, Me.tsm_KABNK510, Me.ToolStripSeparator54, Me.tsm_KABA8730, Me.tsm_IMPORT_DA11, Me.ToolStripSeparator31, Me.tsm_ENDE, Me.ToolStripSeparator5})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(82, 27)
        Me.tsm_PROGRAMME.Text = "&Programme"
        '
        'ToolStripSeparator59
        '
        Me.ToolStripSeparator59.Name = "ToolStripSeparator59"
        Me.ToolStripSeparator59.Size = New System.Drawing.Size(293, 6)
        '
        'tsm_GLME
        '
        Me.tsm_GLME.Name = "tsm_GLME"
        Me.tsm_GLME.Size = New System.Drawing.Size(296, 22)
        Me.tsm_GLME.Text = "003 M&engeneinheiten"
        Me.tsm_GLME.ToolTipText = "Verwaltung der Mengeneinheiten"
        '
        'tsm_KASFO080
        '
        Me.tsm_KASFO080.Name = "tsm_KASFO080"
        Me.tsm_KASFO080.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KASFO080.Text = "080 &Formeln"
        Me.tsm_KASFO080.ToolTipText = "Verwaltung der Formeln"
        '
        'tsm_KABKT111
        '
        Me.tsm_KABKT111.Image = My.Resources.Resources.apps_16
        Me.tsm_KABKT111.Name = "tsm_KABKT111"
        Me.tsm_KABKT111.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KABKT111.Text = "Kostenträger"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(293, 6)
        '
        'tsm_KABPO113
        '
        Me.tsm_KABPO113.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator87, Me.tsm_POSUCH, Me.tsm_KAL113, Me.ToolStripSeparator65})
        Me.tsm_KABPO113.Name = "tsm_KABPO113"
        Me.tsm_KABPO113.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KABPO113.Text = "113 &Positionsverwaltung"
        Me.tsm_KABPO113.ToolTipText = "Aufrufen der Positionsverwaltung im Dialog." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator87
        '
        Me.ToolStripSeparator87.Name = "ToolStripSeparator87"
        Me.ToolStripSeparator87.Size = New System.Drawing.Size(211, 6)
        '
        'tsm_POSUCH
        '
        Me.tsm_POSUCH.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_POSUCH_PA})
        Me.tsm_POSUCH.Image = My.Resources.Resources.srch_16
        Me.tsm_POSUCH.Name = "tsm_POSUCH"
        Me.tsm_POSUCH.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsm_POSUCH.Size = New System.Drawing.Size(214, 22)
        Me.tsm_POSUCH.Text = "&Suchen Positionen"
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
        Me.InitializeComponentPart7()
    End Sub


End Class
