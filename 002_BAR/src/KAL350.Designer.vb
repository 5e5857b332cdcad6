Partial Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  '
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Nummer:", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL350))
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.H_UZEI = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_KOM1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_KOM2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_KTR = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.DD_BKR = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.BABZUG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BAUHERR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_BNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_MKZ = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CB_QUER = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_UBL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.ZTANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.CB_RNR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.MWKORR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_EM = New CYLARIA.ENTW.iBS.iBSButton()
        Me.DD_BANK = New System.Windows.Forms.ComboBox()
        Me.CB_XRECHNUNG = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.EXAUS = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.CB_ZUG = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_BLASU = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_TB_VER = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ALLE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_KTR = New CYLARIA.ENTW.iBS.iBSButton()
        Me.TBNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BAUHERR1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_VONBIS = New CYLARIA.ENTW.iBS.iBSButton()
        Me.POS_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST1_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.RTB = New System.Windows.Forms.RichTextBox()
        Me.ST2_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST3_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST4_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST5_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_BIS = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.POS_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST1_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST2_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST3_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST4_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST5_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_VON = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_VT_AKTIV = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BUMO = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.CB_GRAFIK = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.LB_Drucker = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_DRU = New System.Windows.Forms.ComboBox()
        Me.CB_MRA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_VT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.LB_Bruttoabzug = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_TB_LOE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_TB = New System.Windows.Forms.RichTextBox()
        Me.B_TB = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSuGroupBox4 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox5 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.AUF_MA = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.AUF_LO = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.CB_AUF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_ANL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_NEU = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_SS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_WARTEN = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_AOZ = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.SB_VT = New System.Windows.Forms.NumericUpDown()
        Me.B_KABAZ111 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.PLANER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_AEZ = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_TAUSCHEN = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_LT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel21 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_PLANER = New CYLARIA.ENTW.iBS.iBSButton()
        Me.LB_Kommentar = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_BAUHERR = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSLabel32 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Ausführung = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_BLBIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_BLVON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_LDATUM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.LB_Überschrift = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BLANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.REANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.SB_ARNR = New System.Windows.Forms.NumericUpDown()
        Me.GB_AUS = New System.Windows.Forms.GroupBox()
        Me.CB_PFAD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRW = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.BA_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EXL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_BA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.LB_UnserZeichen = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_DATUM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSuGroupBox3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.SB_NRBIS = New System.Windows.Forms.NumericUpDown()
        Me.SB_NRVON = New System.Windows.Forms.NumericUpDown()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_TEXT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_ART = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Belegnummer = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Druckvorlagen = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DRUVOR_KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F3 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABAD111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABXR111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABSB111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABKT111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator56 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KASBK008 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KASTX009 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator55 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SOLLIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_IST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MAKRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator52 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator54 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PDF_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator53 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_BVON = New System.Windows.Forms.ToolStripTextBox()
        Me.tsb_BBIS = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABAZ111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_VONBIS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TBNR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_VT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_REANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_CENTER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmASKText = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_P13 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_P14 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_BLATT = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_PROJEKT = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MTEXTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_Belegnummer = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_Ausführung = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_UnserZeichen = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_Überschrift = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_Kommentar = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BD = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BUCHEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BUCHEN_SEQ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BD_BA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_NR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_NR_PK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_NR_PK_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_BD_BA_NR_SK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_NR_SK_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_BD_BA_AR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_AR_PK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_AR_PK_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_BD_BA_AR_SK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_AR_SK_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_BD_BA_SR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_SR_PK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_SR_PK_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_BD_BA_SR_SK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_SR_SK_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_BD_BA_TR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_TR_PK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_TR_PK_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_BD_BA_TR_SK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_TR_SK_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BD_BA_GT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_GT_PK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_GT_PK_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_BD_BA_GT_SK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BA_GT_SK_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BD_BK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BK_NR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BK_NR_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_BD_BK_AR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BK_AR_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_BD_BK_SR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BK_SR_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_BD_BK_TR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BK_TR_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BD_BK_GT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BD_BK_GT_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BD_FA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator59 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BD_FA_EIN = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator58 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BUFirma = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator60 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_P13_AUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BRUAB = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_DRUNA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MRA_KOM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EP0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ME0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ARNR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BLATT_SORT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_P13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_P14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator47 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KURZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MC = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BAUHERR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_OHNE_D = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_WIF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_WIF_BNR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_WIF_ART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_WIF_MKZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_WIF_RDA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_WIF_LDA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_WIF_BLV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_WIF_BLB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_WIF_KO1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_WIF_UNZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_WIF_UEB = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_WIF_KO2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_WIF_KTR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_WIF_BKR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_WIF_BUM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_WIF_MBA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_DB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NEUE_SEITE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HSTU = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_JSTU = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KSTU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ZUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_LEI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator49 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BR_ZUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_OZANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TON = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_BANK = New System.Windows.Forms.ToolStripComboBox()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_PAUSCHAL = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator57 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_VONBIS = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GB_FIBUCH = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.SPLITTER_FIBUCH = New System.Windows.Forms.SplitContainer()
        Me.FBANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.FFANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        CType(Me.H_UZEI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_KOM1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_KOM2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KTR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_BKR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BABZUG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BAUHERR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_BNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_MKZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.ZTANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MWKORR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EXAUS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TBNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BAUHERR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.POS_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST1_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST2_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST3_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST4_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST5_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.POS_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST1_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST2_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST3_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST4_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST5_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BUMO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox4.SuspendLayout()
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AUF_MA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AUF_LO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SB_VT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PLANER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_BLBIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_BLVON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_LDATUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.REANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SB_ARNR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_AUS.SuspendLayout()
        CType(Me.BA_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox3.SuspendLayout()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SB_NRBIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SB_NRVON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_TEXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_ART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.GB_FIBUCH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_FIBUCH.SuspendLayout()
        CType(Me.SPLITTER_FIBUCH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_FIBUCH.Panel1.SuspendLayout()
        Me.SPLITTER_FIBUCH.Panel2.SuspendLayout()
        Me.SPLITTER_FIBUCH.SuspendLayout()
        CType(Me.FBANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FFANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'H_UZEI
        '
        Me.H_UZEI.AutoSize = False
        Me.H_UZEI.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_UZEI.iBSAutoSelect = False
        Me.H_UZEI.iBSFNr = 0
        Me.H_UZEI.iBSMerkmal01 = Nothing
        Me.H_UZEI.iBSMerkmal02 = Nothing
        Me.H_UZEI.iBSPruefStatus = Nothing
        Me.H_UZEI.iBSSMOD_ok = False
        Me.H_UZEI.Location = New System.Drawing.Point(116, 183)
        Me.H_UZEI.Margin = New System.Windows.Forms.Padding(4)
        Me.H_UZEI.MaxLength = 40
        Me.H_UZEI.Name = "H_UZEI"
        Me.H_UZEI.Size = New System.Drawing.Size(442, 25)
        Me.H_UZEI.TabIndex = 10
        UltraToolTipInfo1.ToolTipTextFormatted = "'Unser Zeichen' für den Ausdruck auf der Rechnung, z.B. <span style=""text-decorat" & _
    "ion:underline;"">Fr/Ma</span>."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_UZEI, UltraToolTipInfo1)
        '
        'H_KOM1
        '
        Me.H_KOM1.AutoSize = False
        Me.H_KOM1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_KOM1.iBSAutoSelect = False
        Me.H_KOM1.iBSFNr = 0
        Me.H_KOM1.iBSMerkmal01 = Nothing
        Me.H_KOM1.iBSMerkmal02 = Nothing
        Me.H_KOM1.iBSPruefStatus = Nothing
        Me.H_KOM1.iBSSMOD_ok = False
        Me.H_KOM1.Location = New System.Drawing.Point(116, 158)
        Me.H_KOM1.Margin = New System.Windows.Forms.Padding(4)
        Me.H_KOM1.MaxLength = 80
        Me.H_KOM1.Name = "H_KOM1"
        Me.H_KOM1.Size = New System.Drawing.Size(442, 25)
        Me.H_KOM1.TabIndex = 9
        UltraToolTipInfo2.ToolTipTextFormatted = "Ausführungszeitraum"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_KOM1, UltraToolTipInfo2)
        '
        'H_KOM2
        '
        Me.H_KOM2.AutoSize = False
        Me.H_KOM2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_KOM2.iBSAutoSelect = False
        Me.H_KOM2.iBSFNr = 0
        Me.H_KOM2.iBSMerkmal01 = Nothing
        Me.H_KOM2.iBSMerkmal02 = Nothing
        Me.H_KOM2.iBSPruefStatus = Nothing
        Me.H_KOM2.iBSSMOD_ok = False
        Me.H_KOM2.Location = New System.Drawing.Point(116, 233)
        Me.H_KOM2.Margin = New System.Windows.Forms.Padding(4)
        Me.H_KOM2.MaxLength = 40
        Me.H_KOM2.Name = "H_KOM2"
        Me.H_KOM2.Size = New System.Drawing.Size(442, 25)
        Me.H_KOM2.TabIndex = 12
        UltraToolTipInfo3.ToolTipTextFormatted = "Beliebiger Kommentar zum Druck auf der Rechnung."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_KOM2, UltraToolTipInfo3)
        Me.H_KOM2.WordWrap = False
        '
        'DD_KTR
        '
        Me.DD_KTR.AutoSize = False
        Me.DD_KTR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KTR.DisplayLayout.Appearance = Appearance1
        Me.DD_KTR.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KTR.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KTR.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KTR.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.DD_KTR.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KTR.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.DD_KTR.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KTR.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KTR.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KTR.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.DD_KTR.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KTR.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KTR.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KTR.DisplayLayout.Override.CellAppearance = Appearance8
        Me.DD_KTR.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KTR.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KTR.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.DD_KTR.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.DD_KTR.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KTR.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.DD_KTR.DisplayLayout.Override.RowAppearance = Appearance11
        Me.DD_KTR.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KTR.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.DD_KTR.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KTR.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KTR.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KTR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_KTR.iBSMerkmal01 = Nothing
        Me.DD_KTR.iBSMerkmal02 = Nothing
        Me.DD_KTR.Location = New System.Drawing.Point(116, 286)
        Me.DD_KTR.MaxLength = 10
        Me.DD_KTR.Name = "DD_KTR"
        Me.DD_KTR.Size = New System.Drawing.Size(370, 25)
        Me.DD_KTR.TabIndex = 13
        UltraToolTipInfo4.ToolTipTextFormatted = "Kostenträger."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_KTR, UltraToolTipInfo4)
        '
        'DD_BKR
        '
        Me.DD_BKR.AutoSize = False
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_BKR.DisplayLayout.Appearance = Appearance13
        Me.DD_BKR.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_BKR.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_BKR.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_BKR.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.DD_BKR.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_BKR.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.DD_BKR.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_BKR.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_BKR.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_BKR.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.DD_BKR.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_BKR.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.DD_BKR.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_BKR.DisplayLayout.Override.CellAppearance = Appearance20
        Me.DD_BKR.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_BKR.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_BKR.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.DD_BKR.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.DD_BKR.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_BKR.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.DD_BKR.DisplayLayout.Override.RowAppearance = Appearance23
        Me.DD_BKR.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_BKR.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.DD_BKR.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_BKR.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_BKR.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_BKR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_BKR.iBSMerkmal01 = Nothing
        Me.DD_BKR.iBSMerkmal02 = Nothing
        Me.DD_BKR.Location = New System.Drawing.Point(575, 286)
        Me.DD_BKR.MaxLength = 10
        Me.DD_BKR.Name = "DD_BKR"
        Me.DD_BKR.Size = New System.Drawing.Size(220, 25)
        Me.DD_BKR.TabIndex = 13
        Me.DD_BKR.TabStop = False
        UltraToolTipInfo5.ToolTipTextFormatted = "Aus diesem Belegkreis wird die <span style=""text-decoration:underline;"">neue</span" & _
    "> Rechnungsnummer ermittelt."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_BKR, UltraToolTipInfo5)
        '
        'BABZUG
        '
        Me.BABZUG.AutoSize = False
        Me.BABZUG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BABZUG.iBSAutoSelect = False
        Me.BABZUG.iBSFNr = 0
        Me.BABZUG.iBSMerkmal01 = Nothing
        Me.BABZUG.iBSMerkmal02 = Nothing
        Me.BABZUG.iBSPruefStatus = Nothing
        Me.BABZUG.iBSSMOD_ok = False
        Me.BABZUG.Location = New System.Drawing.Point(434, 461)
        Me.BABZUG.Margin = New System.Windows.Forms.Padding(4)
        Me.BABZUG.MaxLength = 40
        Me.BABZUG.Name = "BABZUG"
        Me.BABZUG.Size = New System.Drawing.Size(126, 25)
        Me.BABZUG.TabIndex = 33
        UltraToolTipInfo6.ToolTipTextFormatted = "Der hier eingegebene Bruttoabzug wird (bei Abschlags- und Schlußrechnungen) abgez" & _
    "ogen bzw. bei Pauschalrechnungen (oder Gutschriften) der pauschale Rechnungsbetr" & _
    "ag."
        Me.UTOOLTIP.SetUltraToolTip(Me.BABZUG, UltraToolTipInfo6)
        Me.BABZUG.WordWrap = False
        '
        'BAUHERR
        '
        Me.BAUHERR.AcceptsReturn = True
        Me.BAUHERR.AutoSize = False
        Me.BAUHERR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAUHERR.iBSAutoSelect = False
        Me.BAUHERR.iBSFNr = 0
        Me.BAUHERR.iBSMerkmal01 = Nothing
        Me.BAUHERR.iBSMerkmal02 = Nothing
        Me.BAUHERR.iBSPruefStatus = Nothing
        Me.BAUHERR.iBSSMOD_ok = False
        Me.BAUHERR.Location = New System.Drawing.Point(12, 516)
        Me.BAUHERR.Margin = New System.Windows.Forms.Padding(4)
        Me.BAUHERR.Multiline = True
        Me.BAUHERR.Name = "BAUHERR"
        Me.BAUHERR.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.BAUHERR.Size = New System.Drawing.Size(273, 80)
        Me.BAUHERR.TabIndex = 40
        UltraToolTipInfo7.ToolTipTextFormatted = "Die hier eingegebene Anschrift wird <span style=""text-decoration:underline;"">proj" & _
    "ektbezogen</span> gespeichert bzw. gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.BAUHERR, UltraToolTipInfo7)
        '
        'H_BNR
        '
        Me.H_BNR.AutoSize = False
        Me.H_BNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_BNR.iBSAutoSelect = False
        Me.H_BNR.iBSFNr = 0
        Me.H_BNR.iBSMerkmal01 = Nothing
        Me.H_BNR.iBSMerkmal02 = Nothing
        Me.H_BNR.iBSPruefStatus = Nothing
        Me.H_BNR.iBSSMOD_ok = False
        Me.H_BNR.Location = New System.Drawing.Point(116, 58)
        Me.H_BNR.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BNR.MaxLength = 20
        Me.H_BNR.Name = "H_BNR"
        Me.H_BNR.Size = New System.Drawing.Size(120, 25)
        Me.H_BNR.TabIndex = 0
        UltraToolTipInfo8.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo56.ToolTipTextFormatted")
        UltraToolTipInfo8.ToolTipTitle = "Nummer:"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_BNR, UltraToolTipInfo8)
        '
        'DD_MKZ
        '
        Me.DD_MKZ.AutoSize = False
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_MKZ.DisplayLayout.Appearance = Appearance25
        Me.DD_MKZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_MKZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_MKZ.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_MKZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.DD_MKZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_MKZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.DD_MKZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_MKZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_MKZ.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_MKZ.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.DD_MKZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_MKZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
    End Sub

End Class
