Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABEN220))
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABKK213 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABTK215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABKA111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KASMA020 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KASGE022 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KASLO024 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KASTL030 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPO113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABKO113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABKA215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABUP113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator90 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABGL113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABSA113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator87 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POSUCH1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator86 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POSUCH_PA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator85 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPO113P = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator100 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABGO115 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator142 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL280 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL285 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator129 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPS115 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator130 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator96 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator82 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABZG220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator101 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsf_KABKA111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsf_KABZG111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABML220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABUB220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABUR255 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPU220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABUM218 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABVA220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABOP220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPA218 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MAT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator97 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABLE220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EKSAM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABZW215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABNO220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NEUNUM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABPF220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABPV215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_STAMM_TL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_LANG = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRSUCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRNEU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KASSM025 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Umschalten = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EK215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PROTO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FARBE_EN220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FARBE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TLV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TLH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EKV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EKH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_STA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_DRUCKEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL250 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL255 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL255_1OZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL265 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL266 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL268 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SUCHEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_1O = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsnOhne = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNegativ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFestpreis = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmWiedervorlage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator47 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_LV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAlle = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POSUCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Textsuche = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator76 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OZANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TLANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_TLNR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EKNR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_GE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_LO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator84 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_STAMM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_STAMM_NAE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_STAMM_VOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EX215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator75 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUFMIT_TL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator69 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUFMIT_TNR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUFMIT_SNR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUFMIT_SNR_FAK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUFMIT_BEZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUFMIT_RAF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUFMIT_RAL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator70 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator73 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUFMIT_EKT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator78 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUFMIT_EKT_ART = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUFMIT_EKT_BEZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUFMIT_EKT_KA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator79 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_STAMM = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator95 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUFMIT_MA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator71 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUFMIT_MA_BEZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUFMIT_MA_KOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUFMIT_MA_FAK = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator72 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.DD_KAT_MA = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.DD_KAT_GE = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.DD_KAT_ST = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator83 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator60 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MT_TL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator67 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_MT_TL_NR_ = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_TL_SNR = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_TL_BEZ = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_TL_ME_ = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_TL_RAF = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_TL_RAL = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_TL_STD = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_TL_KOS = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_TL_ZUL = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_TL_EP_ = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator68 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator65 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_MT_EK_NR_ = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_EK_ART = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_EK_SNR = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_EK_BEZ = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_EK_ME_ = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_EK_KA_ = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_EK_EIS = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_EK_EIB = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_EK_KOF = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_EK_RAF = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_EK_RAL = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_EK_STD = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_EK_KOS = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_EK_ZUL = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_MT_EK_EP_ = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator66 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator62 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator57 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BATCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_STUSU = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POLI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator93 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_POLI = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator94 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OZ2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator108 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OZ2_MGW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator109 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_VAM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ZulageInEuro = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EPVONA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ANZ_LT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KEIHT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_UEBHT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator61 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KFAKTOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator59 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EP_FAK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ME = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BEZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BEZ_KOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator49 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FXX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator74 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_FXX_01 = New System.Windows.Forms.ToolStripComboBox()
        Me.tscb_FXX_02 = New System.Windows.Forms.ToolStripComboBox()
        Me.tscb_FXX_03 = New System.Windows.Forms.ToolStripComboBox()
        Me.tscb_FXX_04 = New System.Windows.Forms.ToolStripComboBox()
        Me.tscb_FXX_05 = New System.Windows.Forms.ToolStripComboBox()
        Me.tscb_FXX_06 = New System.Windows.Forms.ToolStripComboBox()
        Me.tscb_FXX_07 = New System.Windows.Forms.ToolStripComboBox()
        Me.tscb_FXX_08 = New System.Windows.Forms.ToolStripComboBox()
        Me.tscb_FXX_09 = New System.Windows.Forms.ToolStripComboBox()
        Me.tscb_FXX_10 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator77 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRID = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator63 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRID_VAR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_GRID_FIX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator64 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_STATL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator52 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_VERDI = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_VERDI_KA1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator99 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MALO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MAZU = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EKT_NUM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXPAND_TL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_UEEKT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator58 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SYN_RAF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SYN_RAL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator98 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPOV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_VNP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PNP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator56 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstb_ZEILE = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator89 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator80 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator102 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator103 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Valnolio = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator104 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Miberen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_I_Fenrivia = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_I_Galdavel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator105 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Beck = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator106 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator81 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.EKEIN = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.TLEIN = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.EK215 = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.LL_RTFTexte = New combit.Reporting.ListLabel(Me.components)
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.GESAMT_B = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GESAMT_H = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_PO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_PZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_PM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_OZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F10 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_PV = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_MA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_GE = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_TL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_LO = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_UM = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_EXPAND = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ROT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRUEN = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F1 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.EH_KALK = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.GH_KALK = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.GP_KALK = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.EP_KALK = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LV_MENGE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.VA_MENGE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.H_KURZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EP_ZIEL2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_EFB = New CYLARIA.ENTW.iBS.iBSButton()
        Me.KURZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EKSAM = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.DD_GW = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.B_ANZ_ED = New CYLARIA.ENTW.iBS.iBSButton()
        Me.SUPOS = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_PROJEKT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.H_PA = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LB_EP_ZIEL2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GP_ZIEL2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LB_VA = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_NEP = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_ME = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.H_ME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_LV = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_ST5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_IND = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_POS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.SPLITTER_VLI = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_HL2 = New System.Windows.Forms.SplitContainer()
        Me.FIANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SPLITTER_HL3 = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_HL4 = New System.Windows.Forms.SplitContainer()
        Me.NOTIZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GP_ZIEL = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.LB_EP_ZIEL = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.EP_ZIEL = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.RTF_TEXT = New System.Windows.Forms.RichTextBox()
        Me.LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.SPLITTER_VRE = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_HMI = New System.Windows.Forms.SplitContainer()
        Me.KAANZ_Panel = New System.Windows.Forms.Panel()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_AOZ = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_OEP = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.EKSAM_Panel = New System.Windows.Forms.Panel()
        Me.KAANZ_MEP = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_EKS = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_EK9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_EK8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_EK7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_EK6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_EK5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_EK4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_EK3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_EK2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_ES1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_EK1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_SUM = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_SU2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_SU3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_SU4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_SU5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_SU9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_SU8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_SU7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_SU6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_ST1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_SU1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_KA9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_KA3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_KA4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_KA5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_KA6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_KA7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_KA8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_KA2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KAANZ_KA1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.TLEKT = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.PANEL_TLEIN = New System.Windows.Forms.Panel()
        Me.SPLITTER_TLEIN = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_HR2 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.KAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SUANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GEANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.LOANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.MAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.TLANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.PVANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_ART = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator54 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_KAL250 = New System.Windows.Forms.ToolStripButton()
        Me.tsb_KAL255 = New System.Windows.Forms.ToolStripButton()
        Me.tsb_KAL255_1OZ = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_Umschalten = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EXPAND = New System.Windows.Forms.ToolStripButton()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.tsb_POSR = New System.Windows.Forms.ToolStripButton()
        Me.tsb_POSV = New System.Windows.Forms.ToolStripButton()
        Me.tsb_F8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator55 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EXPAND_TL = New System.Windows.Forms.ToolStripButton()
        Me.tsb_MIMA = New System.Windows.Forms.ToolStripButton()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NEUNUM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator107 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_POSU = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator53 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_F01 = New System.Windows.Forms.ToolStripButton()
        Me.tss_F01 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_F02 = New System.Windows.Forms.ToolStripButton()
        Me.tss_F02 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_F03 = New System.Windows.Forms.ToolStripButton()
        Me.tss_F03 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_F04 = New System.Windows.Forms.ToolStripButton()
        Me.tss_F04 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_F05 = New System.Windows.Forms.ToolStripButton()
        Me.tss_F05 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_F06 = New System.Windows.Forms.ToolStripButton()
        Me.tss_F06 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_F07 = New System.Windows.Forms.ToolStripButton()
        Me.tss_F07 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_F08 = New System.Windows.Forms.ToolStripButton()
        Me.tss_F08 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_F09 = New System.Windows.Forms.ToolStripButton()
        Me.tss_F09 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_F10 = New System.Windows.Forms.ToolStripButton()
        Me.tss_F10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_TLNR = New System.Windows.Forms.ToolStripTextBox()
        Me.tsb_TSNR = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator88 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator92 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_UM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator91 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LK = New System.Windows.Forms.ToolStripButton()
        Me.tss_LK = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LL = New System.Windows.Forms.ToolStripButton()
        Me.tss_LL = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LG = New System.Windows.Forms.ToolStripButton()
        Me.tss_LG = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LM = New System.Windows.Forms.ToolStripButton()
        Me.tss_LM = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LT = New System.Windows.Forms.ToolStripButton()
        Me.tss_LT = New System.Windows.Forms.ToolStripSeparator()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.BGW = New System.ComponentModel.BackgroundWorker()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EKEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TLEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EK215, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_H, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_PO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_PZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_PM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EH_KALK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GH_KALK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GP_KALK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EP_KALK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LV_MENGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VA_MENGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_KURZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EP_ZIEL2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EKSAM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_GW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUPOS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PROJEKT.SuspendLayout()
        CType(Me.H_PA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GP_ZIEL2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_NEP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_IND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_POS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_VLI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VLI.Panel1.SuspendLayout()
        Me.SPLITTER_VLI.Panel2.SuspendLayout()
        Me.SPLITTER_VLI.SuspendLayout()
        CType(Me.SPLITTER_HL2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HL2.Panel1.SuspendLayout()
        Me.SPLITTER_HL2.Panel2.SuspendLayout()
        Me.SPLITTER_HL2.SuspendLayout()
        CType(Me.FIANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.GP_ZIEL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.EP_ZIEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_VRE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VRE.Panel1.SuspendLayout()
        Me.SPLITTER_VRE.Panel2.SuspendLayout()
        Me.SPLITTER_VRE.SuspendLayout()
        CType(Me.SPLITTER_HMI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HMI.Panel1.SuspendLayout()
        Me.SPLITTER_HMI.Panel2.SuspendLayout()
        Me.SPLITTER_HMI.SuspendLayout()
        Me.KAANZ_Panel.SuspendLayout()
        Me.EKSAM_Panel.SuspendLayout()
        CType(Me.TLEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PANEL_TLEIN.SuspendLayout()
        CType(Me.SPLITTER_TLEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_TLEIN.Panel1.SuspendLayout()
        Me.SPLITTER_TLEIN.Panel2.SuspendLayout()
        Me.SPLITTER_TLEIN.SuspendLayout()
        CType(Me.SPLITTER_HR2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HR2.Panel1.SuspendLayout()
        Me.SPLITTER_HR2.Panel2.SuspendLayout()
        Me.SPLITTER_HR2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GEANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TLANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PVANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ART, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        'mnuPGM
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsm_FUNKTIONEN, Me.tsm_DRUCKEN, Me.tsm_SUCHEN, Me.tsm_AUF, Me.tsm_MT, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1272, 24)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        'tsm_PROGRAMME
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator42, Me.tsm_KABKK213, Me.tsm_KABTK215, Me.ToolStripSeparator36, Me.tsm_KABKA111, Me.ToolStripSeparator29, Me.tsm_KASMA020, Me.tsm_KASGE022, Me.tsm_KASLO024, Me.ToolStripSeparator3, Me.tsm_KASTL030, Me.ToolStripSeparator27, Me.tsm_KABPO113, Me.tsm_KABPO113P, Me.ToolStripSeparator100, Me.tsm_KABGO115, Me.ToolStripSeparator11, Me.tsm_ENDE, Me.ToolStripSeparator96})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(82, 20)
        Me.tsm_PROGRAMME.Text = "&Programme"
        'ToolStripSeparator42
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(293, 6)
        'tsm_KABKK213
        Me.tsm_KABKK213.Name = "tsm_KABKK213"
        Me.tsm_KABKK213.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KABKK213.Text = "213 &Kurzkalkulation"
        'tsm_KABTK215
        Me.tsm_KABTK215.Name = "tsm_KABTK215"
        Me.tsm_KABTK215.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KABTK215.Text = "215 &TL Kalkulation"
        Me.tsm_KABTK215.ToolTipText = "Kostenermittlung über TeilLeistungen [auch EKT]"
        'ToolStripSeparator36
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(293, 6)
        'tsm_KABKA111
        Me.tsm_KABKA111.Name = "tsm_KABKA111"
        Me.tsm_KABKA111.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KABKA111.Text = "Projektkostenarten"
        'ToolStripSeparator29
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(293, 6)
        'tsm_KASMA020
        Me.tsm_KASMA020.Name = "tsm_KASMA020"
        Me.tsm_KASMA020.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KASMA020.Text = "020 &Material"
        Me.tsm_KASMA020.ToolTipText = "Verwaltung Material, Artikel nach Katalogen"
        'tsm_KASGE022
        Me.tsm_KASGE022.Name = "tsm_KASGE022"
        Me.tsm_KASGE022.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KASGE022.Text = "022 &Geräte"
        Me.tsm_KASGE022.ToolTipText = "Verwaltung von Geräten"
        'tsm_KASLO024
        Me.tsm_KASLO024.Name = "tsm_KASLO024"
        Me.tsm_KASLO024.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KASLO024.Text = "024 &Lohnansätze"
        Me.tsm_KASLO024.ToolTipText = "Verwaltung von Lohnansätzen"
        'ToolStripSeparator3
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(293, 6)
        'tsm_KASTL030
        Me.tsm_KASTL030.Name = "tsm_KASTL030"
        Me.tsm_KASTL030.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KASTL030.Text = "030 Stamm&teilleistungen"
        'ToolStripSeparator27
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(293, 6)
        'tsm_KABPO113
        Me.tsm_KABPO113.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_KABKO113, Me.tsm_KABKA215, Me.tsm_KABUP113, Me.ToolStripSeparator90, Me.tsm_KABGL113, Me.tsm_KABSA113, Me.ToolStripSeparator87, Me.tsm_POSUCH1, Me.tsm_KAL113, Me.ToolStripSeparator50})
        Me.tsm_KABPO113.Name = "tsm_KABPO113"
        Me.tsm_KABPO113.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KABPO113.Text = "113 &Positionsverwaltung"
        'tsm_KABKO113
        Me.tsm_KABKO113.Image = CType(resources.GetObject("tsm_KABKO113.Image"), System.Drawing.Image)
        Me.tsm_KABKO113.Name = "tsm_KABKO113"
        Me.tsm_KABKO113.Size = New System.Drawing.Size(237, 22)
        Me.tsm_KABKO113.Text = "Kopieren von Positionen"
        'tsm_KABKA215
        Me.tsm_KABKA215.Image = CType(resources.GetObject("tsm_KABKA215.Image"), System.Drawing.Image)
        Me.tsm_KABKA215.Name = "tsm_KABKA215"
        Me.tsm_KABKA215.Size = New System.Drawing.Size(237, 22)
        Me.tsm_KABKA215.Text = "Kostenabgleich von Positionen"
        'tsm_KABUP113
        Me.tsm_KABUP113.Name = "tsm_KABUP113"
        Me.tsm_KABUP113.Size = New System.Drawing.Size(237, 22)
        Me.tsm_KABUP113.Text = "Umbenennen Positionen"
        Me.tsm_KABUP113.ToolTipText = "Umbenennen einer oder mehrere Ordnungszahlen"
        'ToolStripSeparator90
        Me.ToolStripSeparator90.Name = "ToolStripSeparator90"
        Me.ToolStripSeparator90.Size = New System.Drawing.Size(234, 6)
        'tsm_KABGL113
        Me.tsm_KABGL113.Name = "tsm_KABGL113"
        Me.tsm_KABGL113.Size = New System.Drawing.Size(237, 22)
        Me.tsm_KABGL113.Text = "Globaländerungen Positionen"
        Me.tsm_KABGL113.ToolTipText = "Neunummerierung, Gruppe-->OZ, EP_Fak-->0..."
        'tsm_KABSA113
        Me.tsm_KABSA113.Name = "tsm_KABSA113"
        Me.tsm_KABSA113.Size = New System.Drawing.Size(237, 22)
        Me.tsm_KABSA113.Text = "Sammeländerung Positionen"
        Me.tsm_KABSA113.ToolTipText = "Tabellarische Änderung verschiedener Positionsdaten"
        'ToolStripSeparator87
        Me.ToolStripSeparator87.Name = "ToolStripSeparator87"
        Me.ToolStripSeparator87.Size = New System.Drawing.Size(234, 6)
        'tsm_POSUCH1
        Me.tsm_POSUCH1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator86, Me.tsm_POSUCH_PA, Me.ToolStripSeparator85})
        Me.tsm_POSUCH1.Image = CType(resources.GetObject("tsm_POSUCH1.Image"), System.Drawing.Image)
        Me.tsm_POSUCH1.Name = "tsm_POSUCH1"
        Me.tsm_POSUCH1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsm_POSUCH1.Size = New System.Drawing.Size(237, 22)
        Me.tsm_POSUCH1.Text = "Suchen Positionen"
        Me.tsm_POSUCH1.ToolTipText = "Tabellarische Änderung verschiedener Positionsdaten"
        'ToolStripSeparator86
        Me.ToolStripSeparator86.Name = "ToolStripSeparator86"
        Me.ToolStripSeparator86.Size = New System.Drawing.Size(141, 6)
        'tsm_POSUCH_PA
        Me.tsm_POSUCH_PA.CheckOnClick = True
        Me.tsm_POSUCH_PA.Name = "tsm_POSUCH_PA"
        Me.tsm_POSUCH_PA.Size = New System.Drawing.Size(144, 22)
        Me.tsm_POSUCH_PA.Text = "Parallelaufruf"
        Me.tsm_POSUCH_PA.ToolTipText = "Aktiviert: Das 'Suchen von Positionen' wird parallel aufgerufen, d.h. Sie könne" &
    "n in der Kalkulation weiter arbeiten."
        'ToolStripSeparator85
        Me.ToolStripSeparator85.Name = "ToolStripSeparator85"
        Me.ToolStripSeparator85.Size = New System.Drawing.Size(141, 6)
        'tsm_KAL113
        Me.tsm_KAL113.Image = CType(resources.GetObject("tsm_KAL113.Image"), System.Drawing.Image)
        Me.tsm_KAL113.Name = "tsm_KAL113"
        Me.tsm_KAL113.Size = New System.Drawing.Size(237, 22)
        Me.tsm_KAL113.Text = "Drucken Positionen"
        'ToolStripSeparator50
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(234, 6)
        'tsm_KABPO113P
        Me.tsm_KABPO113P.Name = "tsm_KABPO113P"
        Me.tsm_KABPO113P.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsm_KABPO113P.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KABPO113P.Text = "113 P&ositionsverwaltung (Parallel)"
        Me.tsm_KABPO113P.ToolTipText = "Die Positionsverwaltung kann parallel aufgerufen und auch minimiert werden."
        'ToolStripSeparator100
        Me.ToolStripSeparator100.Name = "ToolStripSeparator100"
        Me.ToolStripSeparator100.Size = New System.Drawing.Size(293, 6)
        'tsm_KABGO115
        Me.tsm_KABGO115.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator142, Me.tsm_KAL280, Me.tsm_KAL285, Me.ToolStripSeparator129, Me.tsm_KABPS115, Me.ToolStripSeparator130})
        Me.tsm_KABGO115.Name = "tsm_KABGO115"
        Me.tsm_KABGO115.Size = New System.Drawing.Size(296, 22)
        Me.tsm_KABGO115.Text = "115 &Ausschreibung"
        'ToolStripSeparator142
        Me.ToolStripSeparator142.Name = "ToolStripSeparator142"
        Me.ToolStripSeparator142.Size = New System.Drawing.Size(205, 6)
        'tsm_KAL280
        Me.tsm_KAL280.Image = CType(resources.GetObject("tsm_KAL280.Image"), System.Drawing.Image)
        Me.tsm_KAL280.Name = "tsm_KAL280"
        Me.tsm_KAL280.Size = New System.Drawing.Size(208, 22)
        Me.tsm_KAL280.Text = "280 Druck &Ausschreibung"
        'tsm_KAL285
        Me.tsm_KAL285.Image = CType(resources.GetObject("tsm_KAL285.Image"), System.Drawing.Image)
        Me.tsm_KAL285.Name = "tsm_KAL285"
        Me.tsm_KAL285.Size = New System.Drawing.Size(208, 22)
        Me.tsm_KAL285.Text = "285 Druck &Preisspiegel"
        'ToolStripSeparator129
        Me.ToolStripSeparator129.Name = "ToolStripSeparator129"
        Me.ToolStripSeparator129.Size = New System.Drawing.Size(205, 6)
        'tsm_KABPS115
        Me.tsm_KABPS115.Name = "tsm_KABPS115"
        Me.tsm_KABPS115.Size = New System.Drawing.Size(208, 22)
        Me.tsm_KABPS115.Text = "Preisspiegel ► E&xcel"
        'ToolStripSeparator130
        Me.ToolStripSeparator130.Name = "ToolStripSeparator130"
        Me.ToolStripSeparator130.Size = New System.Drawing.Size(205, 6)
        'ToolStripSeparator11
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(293, 6)
        'tsm_ENDE
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(296, 22)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        'ToolStripSeparator96
        Me.ToolStripSeparator96.Name = "ToolStripSeparator96"
        Me.ToolStripSeparator96.Size = New System.Drawing.Size(293, 6)
        'tsm_FUNKTIONEN
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator82, Me.tsm_KABZG220, Me.ToolStripSeparator101, Me.tsf_KABKA111, Me.tsf_KABZG111, Me.ToolStripSeparator5, Me.tsm_KABML220, Me.tsm_KABUB220, Me.ToolStripSeparator38, Me.tsm_KABUR255, Me.tsm_EXCEL, Me.ToolStripSeparator19, Me.tsm_KABPU220, Me.tsm_KABUM218, Me.tsm_KABVA220, Me.tsm_KABOP220, Me.ToolStripSeparator8, Me.tsm_KABPA218, Me.tsm_MAT, Me.ToolStripSeparator97, Me.tsm_KABLE220, Me.tsm_EKSAM, Me.ToolStripSeparator18, Me.tsm_KABZW215, Me.tsm_KABNO220, Me.tsm_NEUNUM, Me.tsm_KABPF220, Me.tsm_KABPV215, Me.tsm_STAMM_TL, Me.tsm_LANG, Me.ToolStripSeparator21, Me.tsm_F, Me.tsm_PRSUCH, Me.tsm_PRNEU, Me.ToolStripSeparator44, Me.tsm_KASSM025, Me.ToolStripSeparator10, Me.tsm_Umschalten, Me.tsm_EK215, Me.ToolStripSeparator4, Me.tsm_QUICKY, Me.ToolStripSeparator23, Me.tsm_NORM, Me.tsm_PROTO, Me.tsm_KOF, Me.ToolStripSeparator24, Me.tsm_FARBE_EN220, Me.ToolStripSeparator2, Me.tsm_FARBE, Me.ToolStripSeparator31})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 20)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        'ToolStripSeparator82
        Me.ToolStripSeparator82.Name = "ToolStripSeparator82"
        Me.ToolStripSeparator82.Size = New System.Drawing.Size(318, 6)
        'tsm_KABZG220
        Me.tsm_KABZG220.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_KABZG220.Image = My.Resources.Resources.forwd_16
        Me.tsm_KABZG220.Name = "tsm_KABZG220"
        Me.tsm_KABZG220.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsm_KABZG220.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KABZG220.Text = "Projektsummen | &Zuschlagsfaktoren"
        Me.tsm_KABZG220.ToolTipText = "Projektzuschläge|Projektsummen|Nachrechnung|Drucken Projektgesamtsummen+zuschläg" &
    "e"
        'ToolStripSeparator101
        Me.ToolStripSeparator101.Name = "ToolStripSeparator101"
        Me.ToolStripSeparator101.Size = New System.Drawing.Size(318, 6)
        'tsf_KABKA111
        Me.tsf_KABKA111.Name = "tsf_KABKA111"
        Me.tsf_KABKA111.Size = New System.Drawing.Size(321, 22)
        Me.tsf_KABKA111.Text = "Projektkostenarten"
        Me.tsf_KABKA111.ToolTipText = "Verwaltung einzelner Projektkostenarten."
        'tsf_KABZG111
        Me.tsf_KABZG111.Name = "tsf_KABZG111"
        Me.tsf_KABZG111.Size = New System.Drawing.Size(321, 22)
        Me.tsf_KABZG111.Text = "Projektzuschläge"
        Me.tsf_KABZG111.ToolTipText = "Verwaltung der Projektzuschläge inkl. der %-Sätze für das Formblatt 221 (EFB 1)." &
    vbCrLf
        'ToolStripSeparator5
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(318, 6)
        'tsm_KABML220
        Me.tsm_KABML220.Name = "tsm_KABML220"
        Me.tsm_KABML220.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KABML220.Text = "Mittellohnberechnung"
        Me.tsm_KABML220.ToolTipText = "Ermittlung des Kalkulatorischen Mittellohnes auf Basis der Tariftabelle"
        'tsm_KABUB220
        Me.tsm_KABUB220.Name = "tsm_KABUB220"
        Me.tsm_KABUB220.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KABUB220.Text = "Baustellengemeinkosten"
        Me.tsm_KABUB220.ToolTipText = "Ermittlung der Baustellengemeinkosten/BGK Faktor"
        'ToolStripSeparator38
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(318, 6)
        'tsm_KABUR255
        Me.tsm_KABUR255.Name = "tsm_KABUR255"
        Me.tsm_KABUR255.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KABUR255.Text = "U&rkalkulation"
        Me.tsm_KABUR255.ToolTipText = "Anzeigen oder Export der Kalkulation nach Excel"
        'tsm_EXCEL
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.Size = New System.Drawing.Size(321, 22)
        Me.tsm_EXCEL.Text = "Kalkulation-->E&xcel"
        Me.tsm_EXCEL.ToolTipText = "Die Kalkulation wird nach Excel und/oder in die Bauakte übernommen "
        'ToolStripSeparator19
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(318, 6)
        'tsm_KABPU220
        Me.tsm_KABPU220.Name = "tsm_KABPU220"
        Me.tsm_KABPU220.Size = New System.Drawing.Size(321, 22)
        Me.tsm_KABPU220.Text = "Positionsumsatzabgaben"
        Me.tsm_KABPU220.ToolTipText = "Eingabe von abzugebenden Beträgen bei gewählten Positionen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Die Su" &
    "mme dieser Beträge wird anschließend auf alle/gewählte Positionen umgelegt."
        'tsm_KABUM218
        Me.tsm_KABUM218.Name = "tsm_KABUM218"
        Me.tsm_KABUM218.Size = New System.Drawing.Size(321, 22)
        Call InitializeComponentPart2()
        Call InitializeComponentPart3()
        Call InitializeComponentPart4()
        Call InitializeComponentPart5()
        Call InitializeComponentPart6()
        Call InitializeComponentPart7()
        Call InitializeComponentPart8()

    End Sub

End Class
