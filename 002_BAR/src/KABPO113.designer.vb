Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist NICHT möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPO113))
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_KAL250 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator61 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_KAL113 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator89 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_Umschalten = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EXPAND = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_PRSUCH = New System.Windows.Forms.ToolStripButton()
        Me.tsb_POSUCH = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator76 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_DRUCKEN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_TX = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator64 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsdd_RF = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsdd_RF_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsdd_RF_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsdd_RF_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LOESCHEN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_RTF = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator75 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_OZ = New System.Windows.Forms.ToolStripButton()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator74 = New System.Windows.Forms.ToolStripSeparator()
        Me.PIBOX_NEU = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator90 = New System.Windows.Forms.ToolStripSeparator()
        Me.PIBOX_ANZ = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator91 = New System.Windows.Forms.ToolStripSeparator()
        Me.PIBOX_LOE = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator92 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GLME = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KASTX009 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator88 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL250 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator58 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABKO113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABKA215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABNL113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABDD113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator93 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABUP113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABSA113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABGL113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABVA220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator77 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SUCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_STUFENPRUEFUNG = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator60 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABZG220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABKA111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator55 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_STANDARD = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator62 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EX_POS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EX_POS_LV_MEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EX_POS_VA_MEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EX_POS_FA_MEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator95 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EX_POS_FA_MEN_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator96 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EX_POS_ME____ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EX_POS_POSART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EX_POS_KT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EX_POS_KT20ST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator97 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EX_POS_KT20ST_O = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator98 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EX_POS_KT40ST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator99 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EX_POS_KT40ST_O = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator100 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EX_POS_LT____ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EX_POS_EP_KAL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EX_POS_EP_KOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EX_POS_KALKOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EX_POS_EP_ZIL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EX_POS_EP_FAK = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EX_POS_STDVOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator102 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EX_POS_STDVOR_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator103 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EX_POS_NACHLA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator56 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PRNEU = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRSUCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_REF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABOZ111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RTF_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator52 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RTF_NORM_ARIAL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator68 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RTF_NORM_ARIAL_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RTF_NORM_ARIAL_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RTF_NORM_ARIAL_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RTF_NORM_ARIAL_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator71 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RTF_NORM_COURIER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator72 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RTF_NORM_COURIER_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RTF_NORM_COURIER_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RTF_NORM_COURIER_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RTF_NORM_COURIER_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator73 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RTF_UM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RTF_CR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator53 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NOTIZ_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator78 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NOTIZ_NORM_LI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator79 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstb_NOTIZ_NORM_LI = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator80 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NOTIZ_NORM_RE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator81 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstb_NOTIZ_NORM_RE = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator82 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator83 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator84 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator85 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_TXANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tst_BNR = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FARBE_PO113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_OZEX = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_REFOZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_REFPR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_REFSU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator59 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_LEPO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator63 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSuchen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_WVL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_LVM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FEST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ALLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmUMSATZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmEP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLVMenge = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator49 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POSUCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_TEXT = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EPF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EPZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXAUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NAKT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NUSTU = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_DYNDS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator101 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXPAND = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KEIHT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator65 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POLI_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator67 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_POLI = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator94 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator66 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABLT113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_REF_ALL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_REF_AUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_REF_KT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TXANZ_HINWEIS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_REFKOP_HINWEIS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OZANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator54 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OZANZ_LV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_OZANZ_EP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator57 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SF_MENGE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator47 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator87 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator69 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator70 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ME_GR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ME_KL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ME_WE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator86 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GEWERK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SCHRITT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TON = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RTF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator104 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RTF_ARIAL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator106 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RTF_ARIAL_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RTF_ARIAL_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RTF_ARIAL_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RTF_ARIAL_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator107 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RTF_COURIER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator108 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RTF_COURIER_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RTF_COURIER_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RTF_COURIER_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RTF_COURIER_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator109 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RTF_XX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator105 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_TRACE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ROANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.VA_MENGE_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GRUPPE_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.REANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.LL_RTFTexte = New combit.Reporting.ListLabel(Me.components)
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_OZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.H_ST5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_IND = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_POS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.SCHRITT = New System.Windows.Forms.NumericUpDown()
        Me.B_VB = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_FONT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.DD_GW = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.CB_BIE = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EFB = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.KZ_ZUSCHLAG = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NEUE_SEITE = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DRUCK_OZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_GR = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.MW_AUS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.H_LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_ERMO = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.F4 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.NOTIZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_TEXT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_MAS_AUS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.SF_MENGE = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.EP_FAK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.EP_ZIEL = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.LFNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_FETT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_SCHRITT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KZLT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.ANZ_HT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_ZWISU = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DD_PAneu = New System.Windows.Forms.ComboBox()
        Me.CB_ZFREI = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.PIBOX = New System.Windows.Forms.PictureBox()
        Me.B_GRAFIK = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GRAFIK = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GESAMT_B = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.SUPOS = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.GRAFIK_GRAD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PROZENT = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_HLI = New System.Windows.Forms.SplitContainer()
        Me.FIANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.POAUS_Panel = New System.Windows.Forms.Panel()
        Me.POAUS = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.DRANZ_PANEL = New System.Windows.Forms.Panel()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SPLITTER_HL2 = New System.Windows.Forms.SplitContainer()
        Me.GB_PO = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.SPLITTER_VRE = New System.Windows.Forms.SplitContainer()
        Me.LB_Grafik = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_PA = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_NN_INFO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_SF_MENGE = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.TXANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.VA_MENGE = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.EP_Fak_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.EP_ZIEL_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.EP_KAL = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.EP_KAL_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.NACH_NR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.H_ME = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.DD_PA = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.LV_MENGE = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.LB_LV_Menge = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.PANEL_RTF = New System.Windows.Forms.Panel()
        Me.RichTextBox = New System.Windows.Forms.RichTextBox()
        Me.RTF_TEXT = New combit.Reporting.ListLabelRTFControl(Me.components)
        Me.GB_OZ = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.LB_OZ = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_PROJEKT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.iBSForm_Fill_Panel = New System.Windows.Forms.Panel()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ROANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.REANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_IND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_POS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SCHRITT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_GW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRUCK_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_GR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NOTIZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_TEXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SF_MENGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EP_FAK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EP_ZIEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LFNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_HT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIBOX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRAFIK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUPOS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRAFIK_GRAD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PROZENT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.SPLITTER_HLI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HLI.Panel1.SuspendLayout()
        Me.SPLITTER_HLI.Panel2.SuspendLayout()
        Me.SPLITTER_HLI.SuspendLayout()
        CType(Me.FIANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.POAUS_Panel.SuspendLayout()
        CType(Me.POAUS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_HL2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HL2.Panel1.SuspendLayout()
        Me.SPLITTER_HL2.Panel2.SuspendLayout()
        Me.SPLITTER_HL2.SuspendLayout()
        CType(Me.GB_PO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PO.SuspendLayout()
        CType(Me.SPLITTER_VRE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VRE.Panel1.SuspendLayout()
        Me.SPLITTER_VRE.Panel2.SuspendLayout()
        Me.SPLITTER_VRE.SuspendLayout()
        CType(Me.B_NN_INFO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.VA_MENGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EP_KAL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NACH_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_PA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LV_MENGE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PANEL_RTF.SuspendLayout()
        CType(Me.GB_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_OZ.SuspendLayout()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PROJEKT.SuspendLayout()
        Me.iBSForm_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_KAL250, Me.ToolStripSeparator61, Me.tsb_KAL113, Me.ToolStripSeparator89, Me.tsb_Umschalten, Me.ToolStripSeparator22, Me.tsb_EXPAND, Me.ToolStripSeparator23, Me.tsb_PRSUCH, Me.tsb_POSUCH, Me.ToolStripSeparator76, Me.tsb_DRUCKEN, Me.ToolStripSeparator3, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.tsb_QUICKY, Me.ToolStripSeparator18, Me.tsb_TX, Me.ToolStripSeparator64, Me.tsdd_RF, Me.ToolStripSeparator19, Me.tsb_LOESCHEN, Me.ToolStripSeparator9, Me.tsb_RTF, Me.ToolStripSeparator75, Me.tsb_OZ, Me.tsb_NORM, Me.ToolStripSeparator74, Me.PIBOX_NEU, Me.ToolStripSeparator90, Me.PIBOX_ANZ, Me.ToolStripSeparator91, Me.PIBOX_LOE, Me.ToolStripSeparator92})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_KAL250
        '
        Me.tsb_KAL250.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL250.Image = CType(resources.GetObject("tsb_KAL250.Image"), System.Drawing.Image)
        Me.tsb_KAL250.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL250.Name = "tsb_KAL250"
        Me.tsb_KAL250.Size = New System.Drawing.Size(23, 22)
        Me.tsb_KAL250.Text = "Drucken"
        Me.tsb_KAL250.ToolTipText = "Drucken Angebot"
        '
        'ToolStripSeparator61
        '
        Me.ToolStripSeparator61.Name = "ToolStripSeparator61"
        Me.ToolStripSeparator61.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_KAL113
        '
        Me.tsb_KAL113.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL113.Image = CType(resources.GetObject("tsb_KAL113.Image"), System.Drawing.Image)
        Me.tsb_KAL113.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL113.Name = "tsb_KAL113"
        Me.tsb_KAL113.Size = New System.Drawing.Size(23, 22)
        Me.tsb_KAL113.Text = "Positionsliste"
        '
        'ToolStripSeparator89
        '
        Me.ToolStripSeparator89.Name = "ToolStripSeparator89"
        Me.ToolStripSeparator89.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_Umschalten
        '
        Me.tsb_Umschalten.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_Umschalten.Image = My.Resources.Resources.ref_32
        Me.tsb_Umschalten.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Umschalten.Name = "tsb_Umschalten"
        Me.tsb_Umschalten.Size = New System.Drawing.Size(23, 22)
        Me.tsb_Umschalten.ToolTipText = "Umschalten zwischen Explorer- und Listenanzeige der Positionen"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_EXPAND
        '
        Me.tsb_EXPAND.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EXPAND.Image = My.Resources.Resources.down_16
        Me.tsb_EXPAND.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EXPAND.Name = "tsb_EXPAND"
        Me.tsb_EXPAND.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EXPAND.ToolTipText = "Aufklappen/Zuklappen aller Stufen."
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_PRSUCH
        '
        Me.tsb_PRSUCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_PRSUCH.Image = CType(resources.GetObject("tsb_PRSUCH.Image"), System.Drawing.Image)
        Me.tsb_PRSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_PRSUCH.Name = "tsb_PRSUCH"
        Me.tsb_PRSUCH.Size = New System.Drawing.Size(23, 22)
        Me.tsb_PRSUCH.Text = "Suchen"
        Me.tsb_PRSUCH.ToolTipText = "Suchen nach Projekten/Hinterlegung der Referenzprojekte"
        '
        'tsb_POSUCH
        '
        Me.tsb_POSUCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_POSUCH.Image = CType(resources.GetObject("tsb_POSUCH.Image"), System.Drawing.Image)
        Me.tsb_POSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_POSUCH.Name = "tsb_POSUCH"
        Me.tsb_POSUCH.Size = New System.Drawing.Size(23, 22)
        Me.tsb_POSUCH.Text = "Suchen"
        Me.tsb_POSUCH.ToolTipText = "Suchen innerhalb des LV's nach verschiedenen Suchkriterien"
        '
        'ToolStripSeparator76
        '
        Me.ToolStripSeparator76.Name = "ToolStripSeparator76"
        Me.ToolStripSeparator76.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_DRUCKEN
        '
        Me.tsb_DRUCKEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_DRUCKEN.Image = My.Resources.Resources.print_32
        Me.tsb_DRUCKEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_DRUCKEN.Name = "tsb_DRUCKEN"
        Me.tsb_DRUCKEN.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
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
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = My.Resources.Resources.edit_16
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EDITOR.Text = "Editor"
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
        'tsb_TX
        '
        Me.tsb_TX.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_TX.Image = My.Resources.Resources.cart_16
        Me.tsb_TX.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_TX.Name = "tsb_TX"
        Me.tsb_TX.Size = New System.Drawing.Size(23, 22)
        Me.tsb_TX.ToolTipText = "Anzeigen der Textbausteine"
        '
        'ToolStripSeparator64
        '
        Me.ToolStripSeparator64.Name = "ToolStripSeparator64"
        Me.ToolStripSeparator64.Size = New System.Drawing.Size(6, 25)
        '
        'tsdd_RF
        '
        Me.tsdd_RF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsdd_RF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsdd_RF_0, Me.ToolStripSeparator20, Me.tsdd_RF_1, Me.tsdd_RF_2, Me.ToolStripSeparator21})
        Me.tsdd_RF.Image = My.Resources.Resources.play_16
        Me.tsdd_RF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdd_RF.Name = "tsdd_RF"
        Me.tsdd_RF.Size = New System.Drawing.Size(29, 22)
        Me.tsdd_RF.Text = "Aktivierungsreihenfolge der Tabulatortaste"
        Me.tsdd_RF.ToolTipText = "Aktivierungsreihenfolge der Felder der TAB-Taste."
        '
        'tsdd_RF_0
        '
        Me.tsdd_RF_0.CheckOnClick = True
        Me.tsdd_RF_0.Name = "tsdd_RF_0"
        Me.tsdd_RF_0.Size = New System.Drawing.Size(342, 22)
        Me.tsdd_RF_0.Text = "Standard"
        Me.tsdd_RF_0.ToolTipText = "Definieren der Reihenfolge der mit der TAB-Taste anzuspringenden Felder."
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(339, 6)
        '
        'tsdd_RF_1
        '
        Me.tsdd_RF_1.CheckOnClick = True
        Me.tsdd_RF_1.Name = "tsdd_RF_1"
        Me.tsdd_RF_1.Size = New System.Drawing.Size(342, 22)
        Me.tsdd_RF_1.Text = "Menge-->ME-->Positionsart-->Kurztext-->Ziel-EP"
        '
        'tsdd_RF_2
        '
        Me.tsdd_RF_2.CheckOnClick = True
        Me.tsdd_RF_2.Name = "tsdd_RF_2"
        Me.tsdd_RF_2.Size = New System.Drawing.Size(342, 22)
        Me.tsdd_RF_2.Text = "Menge-->ME-->Kurztext-->Ziel-EP-->Langtext"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(339, 6)
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LOESCHEN
        '
        Me.tsb_LOESCHEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOESCHEN.Image = My.Resources.Resources.trash_16
        Me.tsb_LOESCHEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOESCHEN.Name = "tsb_LOESCHEN"
        Me.tsb_LOESCHEN.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_RTF
        '
        Me.tsb_RTF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_RTF.Image = My.Resources.Resources.about_16
        Me.tsb_RTF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_RTF.Name = "tsb_RTF"
        Me.tsb_RTF.Size = New System.Drawing.Size(23, 22)
        Me.tsb_RTF.ToolTipText = "Anzeigen der RTF Formatierung."
        '
        'ToolStripSeparator75
        '
        Me.ToolStripSeparator75.Name = "ToolStripSeparator75"
        Me.ToolStripSeparator75.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_OZ
        '
        Me.tsb_OZ.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_OZ.Image = My.Resources.Resources.about_16
        Me.tsb_OZ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_OZ.Name = "tsb_OZ"
        Me.tsb_OZ.Size = New System.Drawing.Size(23, 22)
        Me.tsb_OZ.ToolTipText = "Datenbank OZ anzeigen"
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
        'ToolStripSeparator74
        '
        Me.ToolStripSeparator74.Name = "ToolStripSeparator74"
        Me.ToolStripSeparator74.Size = New System.Drawing.Size(6, 25)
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
        Me.PIBOX_NEU.Visible = False
        '
        'ToolStripSeparator90
        '
        Me.ToolStripSeparator90.Name = "ToolStripSeparator90"
        Me.ToolStripSeparator90.Size = New System.Drawing.Size(6, 27)
        Me.ToolStripSeparator90.Visible = False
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
        Me.PIBOX_ANZ.Visible = False
        '
        'ToolStripSeparator91
        '
        Me.ToolStripSeparator91.Name = "ToolStripSeparator91"
        Me.ToolStripSeparator91.Size = New System.Drawing.Size(6, 27)
        Me.ToolStripSeparator91.Visible = False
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
        Me.PIBOX_LOE.Visible = False
        '
        'ToolStripSeparator92
        '
        Me.ToolStripSeparator92.Name = "ToolStripSeparator92"
        Me.ToolStripSeparator92.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator92.Visible = False
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsm_FUNKTIONEN, Me.tsm_AUF, Me.tsmSuchen, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1272, 24)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_PROGRAMME
        '
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator42, Me.tsm_GLME, Me.tsm_KASTX009, Me.ToolStripSeparator88, Me.tsm_KAL250, Me.ToolStripSeparator43, Me.tsm_ENDE, Me.ToolStripSeparator39})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(82, 20)
        Me.tsm_PROGRAMME.Text = "&Programme"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_GLME
        '
        Me.tsm_GLME.Name = "tsm_GLME"
        Me.tsm_GLME.Size = New System.Drawing.Size(193, 22)
        Me.tsm_GLME.Text = "003 Mengeneinheiten"
        Me.tsm_GLME.ToolTipText = "Verwalten der Mengeneinheiten"
        '
        'tsm_KASTX009
        '
        Me.tsm_KASTX009.Name = "tsm_KASTX009"
        Me.tsm_KASTX009.Size = New System.Drawing.Size(193, 22)
        Me.tsm_KASTX009.Text = "009 Te&xtbausteine"
        Me.tsm_KASTX009.ToolTipText = "Verwaltung der Textbausteine."
        '
        'ToolStripSeparator88
        '
        Me.ToolStripSeparator88.Name = "ToolStripSeparator88"
        Me.ToolStripSeparator88.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_KAL250
        '
        Me.tsm_KAL250.Name = "tsm_KAL250"
        Me.tsm_KAL250.Size = New System.Drawing.Size(193, 22)
        Me.tsm_KAL250.Text = "250 Druck Angebot"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(190, 6)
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
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator58, Me.tsm_KABKO113, Me.tsm_KABKA215, Me.ToolStripSeparator25, Me.tsm_KABNL113, Me.tsm_KABDD113, Me.ToolStripSeparator93, Me.tsm_KABUP113, Me.tsm_KABSA113, Me.tsm_KABGL113, Me.tsm_KABVA220, Me.ToolStripSeparator77, Me.tsm_F, Me.tsm_SUCH, Me.tsm_STUFENPRUEFUNG, Me.ToolStripSeparator60, Me.tsm_KABZG220, Me.tsm_KABKA111, Me.ToolStripSeparator12, Me.tsm_EXCEL, Me.ToolStripSeparator10, Me.tsm_PRNEU, Me.tsm_PRSUCH, Me.tsm_REF, Me.ToolStripSeparator5, Me.tsm_KABOZ111, Me.ToolStripSeparator24, Me.tsm_RTF_NORM, Me.tsm_NOTIZ_NORM, Me.ToolStripSeparator85, Me.tsm_TXANZ, Me.tsm_MAS, Me.ToolStripSeparator50, Me.tsm_NORM, Me.ToolStripSeparator30, Me.tsm_FARBE_PO113, Me.ToolStripSeparator4, Me.tsm_QUICKY, Me.ToolStripSeparator17})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 20)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator58
        '
        Me.ToolStripSeparator58.Name = "ToolStripSeparator58"
        Me.ToolStripSeparator58.Size = New System.Drawing.Size(300, 6)
        '
        'tsm_KABKO113
        '
        Me.tsm_KABKO113.Image = My.Resources.Resources.group_24
        Me.tsm_KABKO113.Name = "tsm_KABKO113"
        Me.tsm_KABKO113.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.tsm_KABKO113.Size = New System.Drawing.Size(303, 22)
        Me.tsm_KABKO113.Text = "&Kopieren von Positionen"
        '
        'tsm_KABKA215
        '
        Me.tsm_KABKA215.Image = CType(resources.GetObject("tsm_KABKA215.Image"), System.Drawing.Image)
        Me.tsm_KABKA215.Name = "tsm_KABKA215"
        Me.tsm_KABKA215.Size = New System.Drawing.Size(303, 22)
        Me.tsm_KABKA215.Text = "Kosten&abgleich von Positionen"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(300, 6)
        '
        'tsm_KABNL113
        '
        Me.tsm_KABNL113.Image = My.Resources.Resources.open_16
        Me.tsm_KABNL113.Name = "tsm_KABNL113"
        Me.tsm_KABNL113.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsm_KABNL113.Size = New System.Drawing.Size(303, 22)
        Me.tsm_KABNL113.Text = "Neustrukturierung LV"
        Me.tsm_KABNL113.ToolTipText = "Neustrukturierung des kompletten Leistungsverzeichnisses."
        '
        'tsm_KABDD113
        '
        Me.tsm_KABDD113.Image = My.Resources.Resources.open_16
        Me.tsm_KABDD113.Name = "tsm_KABDD113"
        Me.tsm_KABDD113.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsm_KABDD113.Size = New System.Drawing.Size(303, 22)
        Me.tsm_KABDD113.Text = "&Neustrukturierung Positionen"
        Me.tsm_KABDD113.ToolTipText = "Umbenennen einer oder mehrere Ordnungszahlen"
        '
        'ToolStripSeparator93
        '
        Me.ToolStripSeparator93.Name = "ToolStripSeparator93"
        Me.ToolStripSeparator93.Size = New System.Drawing.Size(300, 6)
        '
        'tsm_KABUP113
        '
        Me.tsm_KABUP113.Image = My.Resources.Resources.ref_16
        Me.tsm_KABUP113.Name = "tsm_KABUP113"
        Me.tsm_KABUP113.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.tsm_KABUP113.Size = New System.Drawing.Size(303, 22)
        Me.tsm_KABUP113.Text = "&Umbenennen Positionen"
        Me.tsm_KABUP113.ToolTipText = "Umbenennen einer oder mehrere Ordnungszahlen"
        '
        'tsm_KABSA113
        '
        Me.tsm_KABSA113.Name = "tsm_KABSA113"
        Me.tsm_KABSA113.Size = New System.Drawing.Size(303, 22)
        Me.tsm_KABSA113.Text = "Sammeländerung Positionen"
        Me.tsm_KABSA113.ToolTipText = "Tabellarische Änderung verschiedener Positionsdaten"
        '
        'tsm_KABGL113
        '
        Me.tsm_KABGL113.Name = "tsm_KABGL113"
        Me.tsm_KABGL113.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.tsm_KABGL113.Size = New System.Drawing.Size(303, 22)
        Me.tsm_KABGL113.Text = "Globaländerungen Positionen"
        Me.tsm_KABGL113.ToolTipText = "Neunummerierung, Gruppe-->OZ, EP_Fak-->0..."
        '
        'tsm_KABVA220
        '
        Me.tsm_KABVA220.Name = "tsm_KABVA220"
        Me.tsm_KABVA220.Size = New System.Drawing.Size(303, 22)
        Me.tsm_KABVA220.Text = "VA Mengenbearbeitung"
        Me.tsm_KABVA220.ToolTipText = "Tabellarische Änderung der VA Mengen"
        '
        'ToolStripSeparator77
        '
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.ToolStripSeparator77.Size = New System.Drawing.Size(300, 6)
        '
        'tsm_F
        '
        Me.tsm_F.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_F.Name = "tsm_F"
        Me.tsm_F.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_F.Size = New System.Drawing.Size(303, 22)
        Me.tsm_F.Text = "Position &finden"
        Me.tsm_F.ToolTipText = "Einen Suchbegriff dynamisch eingeben, dann mit einem Klick übernehmen oder mit 'E" &
    "nter' in die Trefferliste verzweigen und mit den Pfeiltasten wählen. Mit 'ESC' o" &
    "der 'F7'  abbrechen."
        '
        'tsm_SUCH
        '
        Me.tsm_SUCH.Name = "tsm_SUCH"
        Me.tsm_SUCH.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsm_SUCH.Size = New System.Drawing.Size(303, 22)
        Me.tsm_SUCH.Text = "Suchen Positionen"
        '
        'tsm_STUFENPRUEFUNG
        '
        Me.tsm_STUFENPRUEFUNG.Name = "tsm_STUFENPRUEFUNG"
        Me.tsm_STUFENPRUEFUNG.Size = New System.Drawing.Size(303, 22)
        Me.tsm_STUFENPRUEFUNG.Text = "Stufenprüfung"
        Me.tsm_STUFENPRUEFUNG.ToolTipText = "Prüfung, ob für jede Position eine Stufe [Titel, Los...] existiert."
        '
        'ToolStripSeparator60
        '
        Me.ToolStripSeparator60.Name = "ToolStripSeparator60"
        Me.ToolStripSeparator60.Size = New System.Drawing.Size(300, 6)
        '
        'tsm_KABZG220
        '
        Me.tsm_KABZG220.Name = "tsm_KABZG220"
        Me.tsm_KABZG220.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsm_KABZG220.Size = New System.Drawing.Size(303, 22)
        Me.tsm_KABZG220.Text = "Projektsummen/&Zuschlagsfaktoren"
        Me.tsm_KABZG220.ToolTipText = "Projektzuschläge|Projektsummen|Nachrechnung|Drucken Projektgesamtsummen+zuschläg" &
    "e"
        '
        'tsm_KABKA111
        '
        Me.tsm_KABKA111.Name = "tsm_KABKA111"
        Me.tsm_KABKA111.Size = New System.Drawing.Size(303, 22)
        Me.tsm_KABKA111.Text = "Projektkostenarten"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(300, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator55, Me.tsm_STANDARD, Me.ToolStripSeparator62, Me.tsm_EX_POS, Me.ToolStripSeparator56})
        Me.tsm_EXCEL.Image = CType(resources.GetObject("tsm_EXCEL.Image"), System.Drawing.Image)
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.Size = New System.Drawing.Size(303, 22)
        Me.tsm_EXCEL.Text = "Export-->Excel | PDF"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
    End Sub
End Class
