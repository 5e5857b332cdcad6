Partial Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Eingabe der Positionsnummer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach eingestellter Stammdatenart [keine Berücksichtigung von Groß- bzw. Kleinschreibung]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeige der Projektvariablen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kopieren aus Stammteilleistungen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kopieren aus dem Lohnstamm", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme der angezeigten Position in ein Referenzprojekt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("In der Positionsübersicht mit Pfeil [runter/rauf] die Position wählen und anzeigen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kopieren aus Materialstamm", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kopieren aus Gerätestamm", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Langtext der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gesamtsumme des Projektes", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gesamtstunden des Projektes", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzahl aller Positionen ohne EP's [weder Kalkuliert noch Ziel-EP] des Projektes", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzahl aller Positionen mit Festpreisen [=Ziel-EP's] des Projektes", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzahl aller kalkulierten Positionen des Projektes", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.OZ_DROZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.B_PV = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_TL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_LO = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F3 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.CB_MA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_GE = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GESAMT_B = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GESAMT_H = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_PO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_PZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_PM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_OZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NOTIZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.UMPR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.GES_H = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GES_B = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EIN_B = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EIN_H = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip()
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABKA111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KASMA020 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KASGE022 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KASLO024 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KASTL030 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPO113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABKO113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABKA215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABUP113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator90 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABGL113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABSA113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator87 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POSUCH1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POSUCH_PA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABGO115 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator142 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL280 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL285 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator129 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPS115 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator130 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator96 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABZG220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsf_KABKA111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsf_KABZG111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABML220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABUB220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABUR255 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPU220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABUM218 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPA218 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABLE220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABZW215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABNO220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABPF220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABPV215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PRSUCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRNEU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator73 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_LOE_TL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KASSM025 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Umschalten = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FARBE_TK215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_DRUCKEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator75 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL250 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL255 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL255_1OZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL265 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL266 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL268 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SUCHEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_1O = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsnOhne = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmNegativ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFestpreis = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmWiedervorlage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_LV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator49 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAlle = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POSUCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Textsuche = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator76 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OZANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_GE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_LO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EX215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUFMIT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator81 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUF_MIT_ART = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUF_MIT_SNR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUF_MIT_BEZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUF_MIT_KA1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUF_MIT_KA2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUF_MIT_KA3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUF_MIT_KA4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUF_MIT_KA5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUF_MIT_KA6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUF_MIT_KA7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUF_MIT_KA8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUF_MIT_KA9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator80 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator79 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BTEXTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator52 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator78 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BATCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_STUSU = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TLSUM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_TLSUM_N = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TLSUM_B = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_TL020 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TL040 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TL060 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TL080 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TL100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator54 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PFTA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator53 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MAZU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator61 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EIN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EIN_FETT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator70 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EIN_Standard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator59 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EIN_LightBlue = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EIN_LightGray = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EIN_LightGreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EIN_LightYellow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EIN_LavenderBlush = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EIN_MintCream = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EIN_Honeydew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EIN_WhiteSmoke = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EIN_Wheat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EIN_Pink = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EIN_Violet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator60 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RWE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RWE_FETT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator71 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RWE_Standard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator62 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RWE_LightBlue = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RWE_LightGray = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RWE_LightGreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RWE_LightYellow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RWE_LavenderBlush = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RWE_MintCream = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RWE_Honeydew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RWE_WhiteSmoke = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RWE_Wheat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RWE_Pink = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RWE_Violet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator63 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ERG = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ERG_FETT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator72 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ERG_Standard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator64 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ERG_LightBlue = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ERG_LightGray = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ERG_LightGreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ERG_LightYellow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ERG_LavenderBlush = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ERG_MintCream = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ERG_Honeydew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ERG_WhiteSmoke = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ERG_Wheat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ERG_Pink = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ERG_Violet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator65 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator66 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI_25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POLI_50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator67 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI_VAR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator68 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI_SPA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator93 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_POLI = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator94 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ANZ_LT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KEIHT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_UMPR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_WIEVOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TON = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator56 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EKT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator82 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EKT_Q = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EKT_TEXT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator83 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator55 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EKT_AUTO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EKTTL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TLEKT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_KAL250 = New System.Windows.Forms.ToolStripButton()
        Me.tsb_KAL255 = New System.Windows.Forms.ToolStripButton()
        Me.tsb_KAL255_1OZ = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator51 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_Umschalten = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EXPAND = New System.Windows.Forms.ToolStripButton()
        Me.tsb_POSUCH = New System.Windows.Forms.ToolStripButton()
        Me.tsb_POSR = New System.Windows.Forms.ToolStripButton()
        Me.tsb_POSV = New System.Windows.Forms.ToolStripButton()
        Me.tsb_F8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator92 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_UM = New System.Windows.Forms.ToolStripButton()
        Me.tsb_MIMA = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator57 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator58 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EKT = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator46 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_POSU = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LOE_TL = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator86 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.ToolStripSeparator91 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LL = New System.Windows.Forms.ToolStripButton()
        Me.tss_LL = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LG = New System.Windows.Forms.ToolStripButton()
        Me.tss_LG = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LM = New System.Windows.Forms.ToolStripButton()
        Me.tss_LM = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LT = New System.Windows.Forms.ToolStripButton()
        Me.tss_LT = New System.Windows.Forms.ToolStripSeparator()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SUPOS = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.F1 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.GB_OZ = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_GRUEN = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ROT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.OZ_LVM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OZ_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.GB_PROJEKT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.F4 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_HLI = New System.Windows.Forms.SplitContainer()
        Me.FIANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.KAANZ = New System.Windows.Forms.Panel()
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
        Me.Panel_EKT = New System.Windows.Forms.Panel()
        Me.SPLITTER_EKT = New System.Windows.Forms.SplitContainer()
        Me.TLEKT = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.EKTTL = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.DRANZ_PANEL = New System.Windows.Forms.Panel()
        Me.TLEIN = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SPLITTER_VLI = New System.Windows.Forms.SplitContainer()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SPLITTER_VL2 = New System.Windows.Forms.SplitContainer()
        Me.PVANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.RTF_LANG = New System.Windows.Forms.RichTextBox()
        Me.B_FONT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_01 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.WieVorPosition = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.EP_ZIEL = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.PART = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.EPZI_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.SPLITTER_HRE = New System.Windows.Forms.SplitContainer()
        Me.REANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.TLANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.RLANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.LOANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.MAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GEANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.POANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SUANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_STAMM = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_UM = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.UltraGridWordWriter = New Infragistics.Win.UltraWinGrid.WordWriter.UltraGridWordWriter(Me.components)
        Me.cms_MAANZ = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.BGW = New System.ComponentModel.BackgroundWorker()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZ_DROZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_H, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_PO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_PZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_PM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NOTIZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UMPR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GES_H, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GES_B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EIN_B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EIN_H, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip2.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SUPOS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_OZ.SuspendLayout()
        CType(Me.OZ_LVM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZ_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PROJEKT.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.SPLITTER_HLI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HLI.Panel1.SuspendLayout()
        Me.SPLITTER_HLI.Panel2.SuspendLayout()
        Me.SPLITTER_HLI.SuspendLayout()
        CType(Me.FIANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KAANZ.SuspendLayout()
        Me.Panel_EKT.SuspendLayout()
        CType(Me.SPLITTER_EKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_EKT.Panel1.SuspendLayout()
        Me.SPLITTER_EKT.Panel2.SuspendLayout()
        Me.SPLITTER_EKT.SuspendLayout()
        CType(Me.TLEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EKTTL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TLEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_VLI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VLI.Panel1.SuspendLayout()
        Me.SPLITTER_VLI.Panel2.SuspendLayout()
        Me.SPLITTER_VLI.SuspendLayout()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_VL2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VL2.Panel1.SuspendLayout()
        Me.SPLITTER_VL2.Panel2.SuspendLayout()
        Me.SPLITTER_VL2.SuspendLayout()
        CType(Me.PVANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_01, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_01.SuspendLayout()
        CType(Me.WieVorPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EP_ZIEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_HRE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HRE.Panel1.SuspendLayout()
        Me.SPLITTER_HRE.Panel2.SuspendLayout()
        Me.SPLITTER_HRE.SuspendLayout()
        CType(Me.REANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TLANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RLANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LOANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GEANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.POANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_3.SuspendLayout()
        CType(Me.GB_STAMM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_STAMM.SuspendLayout()
        Me.cms_MAANZ.SuspendLayout()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'OZ_DROZ
        '
        Me.OZ_DROZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OZ_DROZ.AutoSize = False
        Me.OZ_DROZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OZ_DROZ.iBSAutoSelect = False
        Me.OZ_DROZ.iBSFNr = 0
        Me.OZ_DROZ.iBSMerkmal01 = Nothing
        Me.OZ_DROZ.iBSMerkmal02 = Nothing
        Me.OZ_DROZ.iBSPruefStatus = Nothing
        Me.OZ_DROZ.iBSSMOD_ok = False
        Me.OZ_DROZ.Location = New System.Drawing.Point(5, 7)
        Me.OZ_DROZ.MaxLength = 40
        Me.OZ_DROZ.Name = "OZ_DROZ"
        Me.OZ_DROZ.Size = New System.Drawing.Size(142, 25)
        Me.OZ_DROZ.TabIndex = 252
        UltraToolTipInfo1.ToolTipText = "Eingabe der Positionsnummer"
        Me.UTOOLTIP.SetUltraToolTip(Me.OZ_DROZ, UltraToolTipInfo1)
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.Location = New System.Drawing.Point(3, 8)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(306, 25)
        Me.SUEIN.TabIndex = 11
        UltraToolTipInfo2.ToolTipText = "Suchen nach eingestellter Stammdatenart [keine Berücksichtigung von Groß- bzw. Kl" &
    "einschreibung]"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo2)
        Me.SUEIN.Visible = False
        '
        'B_PV
        '
        Me.B_PV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_PV.Location = New System.Drawing.Point(303, 10)
        Me.B_PV.Name = "B_PV"
        Me.B_PV.Size = New System.Drawing.Size(31, 23)
        Me.B_PV.TabIndex = 273
        Me.B_PV.Text = "PV"
        UltraToolTipInfo12.ToolTipText = "Anzeige der Projektvariablen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_PV, UltraToolTipInfo12)
        Me.B_PV.UseVisualStyleBackColor = True
        '
        'CB_TL
        '
        Me.CB_TL.iBSMerkmal01 = Nothing
        Me.CB_TL.iBSMerkmal02 = Nothing
        Me.CB_TL.Location = New System.Drawing.Point(12, 13)
        Me.CB_TL.Name = "CB_TL"
        Me.CB_TL.Size = New System.Drawing.Size(50, 20)
        Me.CB_TL.TabIndex = 4
        Me.CB_TL.Text = "TL"
        UltraToolTipInfo15.ToolTipText = "Kopieren aus Stammteilleistungen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_TL, UltraToolTipInfo15)
        Me.CB_TL.UseVisualStyleBackColor = True
        '
        'CB_LO
        '
        Me.CB_LO.iBSMerkmal01 = Nothing
        Me.CB_LO.iBSMerkmal02 = Nothing
        Me.CB_LO.Location = New System.Drawing.Point(162, 13)
        Me.CB_LO.Name = "CB_LO"
        Me.CB_LO.Size = New System.Drawing.Size(50, 20)
        Me.CB_LO.TabIndex = 3
        Me.CB_LO.Text = "LO"
        UltraToolTipInfo10.ToolTipText = "Kopieren aus dem Lohnstamm"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_LO, UltraToolTipInfo10)
        Me.CB_LO.UseVisualStyleBackColor = True
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(1140, 872)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(125, 25)
        Me.F11.TabIndex = 303
        Me.F11.Text = "F11: -->Referenz"
        UltraToolTipInfo13.ToolTipText = "Übernahme der angezeigten Position in ein Referenzprojekt"
        Me.UTOOLTIP.SetUltraToolTip(Me.F11, UltraToolTipInfo13)
        Me.F11.UseVisualStyleBackColor = True
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.iBSHilfe_Einsprung = Nothing
        Me.F3.iBSMerkmal01 = Nothing
        Me.F3.iBSMerkmal02 = Nothing
        Me.F3.Location = New System.Drawing.Point(378, 872)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(128, 25)
        Me.F3.TabIndex = 298
        Me.F3.Text = "F3: LV Navigation"
        UltraToolTipInfo21.ToolTipText = "In der Positionsübersicht mit Pfeil [runter/rauf] die Position wählen und anzeige" &
    "n"
        Me.UTOOLTIP.SetUltraToolTip(Me.F3, UltraToolTipInfo21)
        '
        'CB_MA
        '
        Me.CB_MA.iBSMerkmal01 = Nothing
        Me.CB_MA.iBSMerkmal02 = Nothing
        Me.CB_MA.Location = New System.Drawing.Point(112, 13)
        Me.CB_MA.Name = "CB_MA"
        Me.CB_MA.Size = New System.Drawing.Size(50, 20)
        Me.CB_MA.TabIndex = 6
        Me.CB_MA.Text = "MA"
        UltraToolTipInfo4.ToolTipText = "Kopieren aus Materialstamm"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_MA, UltraToolTipInfo4)
        Me.CB_MA.UseVisualStyleBackColor = True
        '
        'CB_GE
        '
        Me.CB_GE.iBSMerkmal01 = Nothing
        Me.CB_GE.iBSMerkmal02 = Nothing
        Me.CB_GE.Location = New System.Drawing.Point(62, 13)
        Me.CB_GE.Name = "CB_GE"
        Me.CB_GE.Size = New System.Drawing.Size(50, 20)
        Me.CB_GE.TabIndex = 5
        Me.CB_GE.Text = "GE"
        UltraToolTipInfo45.ToolTipText = "Kopieren aus Gerätestamm"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_GE, UltraToolTipInfo45)
        Me.CB_GE.UseVisualStyleBackColor = True
        '
        'LANG
        '
        Me.LANG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.Gainsboro
        Me.LANG.Appearance = Appearance1
        Me.LANG.AutoSize = False
        Me.LANG.BackColor = System.Drawing.Color.Gainsboro
        Me.LANG.iBSAutoSelect = True
        Me.LANG.iBSFNr = 0
        Me.LANG.iBSMerkmal01 = Nothing
        Me.LANG.iBSMerkmal02 = Nothing
        Me.LANG.iBSPruefStatus = Nothing
        Me.LANG.iBSSMOD_ok = False
        Me.LANG.Location = New System.Drawing.Point(0, 0)
        Me.LANG.Multiline = True
        Me.LANG.Name = "LANG"
        Me.LANG.ReadOnly = True
        Me.LANG.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.LANG.Size = New System.Drawing.Size(206, 347)
        Me.LANG.TabIndex = 285
        UltraToolTipInfo56.ToolTipText = "Langtext der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.LANG, UltraToolTipInfo56)
        '
        'GESAMT_B
        '
        Me.GESAMT_B.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance2.TextHAlignAsString = "Right"
        Me.GESAMT_B.Appearance = Appearance2
        Me.GESAMT_B.AutoSize = False
        Me.GESAMT_B.BackColor = System.Drawing.Color.White
        Me.GESAMT_B.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GESAMT_B.iBSAutoSelect = False
        Me.GESAMT_B.iBSFNr = 0
        Me.GESAMT_B.iBSMerkmal01 = Nothing
        Me.GESAMT_B.iBSMerkmal02 = Nothing
        Me.GESAMT_B.iBSPruefStatus = Nothing
        Me.GESAMT_B.iBSSMOD_ok = False
        Me.GESAMT_B.Location = New System.Drawing.Point(1142, 7)
        Me.GESAMT_B.Name = "GESAMT_B"
        Me.GESAMT_B.ReadOnly = True
        Me.GESAMT_B.Size = New System.Drawing.Size(118, 25)
        Me.GESAMT_B.TabIndex = 285
        UltraToolTipInfo7.ToolTipText = "Gesamtsumme des Projektes"
        Me.UTOOLTIP.SetUltraToolTip(Me.GESAMT_B, UltraToolTipInfo7)
        '
        'GESAMT_H
        '
        Me.GESAMT_H.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.BackColor = System.Drawing.Color.White
        Appearance3.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance3.TextHAlignAsString = "Right"
        Me.GESAMT_H.Appearance = Appearance3
        Me.GESAMT_H.AutoSize = False
        Me.GESAMT_H.BackColor = System.Drawing.Color.White
        Me.GESAMT_H.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GESAMT_H.iBSAutoSelect = False
        Me.GESAMT_H.iBSFNr = 0
        Me.GESAMT_H.iBSMerkmal01 = Nothing
        Me.GESAMT_H.iBSMerkmal02 = Nothing
        Me.GESAMT_H.iBSPruefStatus = Nothing
        Me.GESAMT_H.iBSSMOD_ok = False
        Me.GESAMT_H.Location = New System.Drawing.Point(1024, 7)
        Me.GESAMT_H.Name = "GESAMT_H"
        Me.GESAMT_H.ReadOnly = True
        Me.GESAMT_H.Size = New System.Drawing.Size(118, 25)
        Me.GESAMT_H.TabIndex = 284
        UltraToolTipInfo8.ToolTipText = "Gesamtstunden des Projektes"
        Me.UTOOLTIP.SetUltraToolTip(Me.GESAMT_H, UltraToolTipInfo8)
        '
        'ANZ_PO
        '
        Me.ANZ_PO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANZ_PO.AutoSize = False
        Me.ANZ_PO.iBSAutoSelect = False
        Me.ANZ_PO.iBSFNr = 0
        Me.ANZ_PO.iBSMerkmal01 = Nothing
        Me.ANZ_PO.iBSMerkmal02 = Nothing
        Me.ANZ_PO.iBSPruefStatus = Nothing
        Me.ANZ_PO.iBSSMOD_ok = False
        Me.ANZ_PO.Location = New System.Drawing.Point(974, 7)
        Me.ANZ_PO.Name = "ANZ_PO"
        Me.ANZ_PO.ReadOnly = True
        Me.ANZ_PO.Size = New System.Drawing.Size(50, 25)
        Me.ANZ_PO.TabIndex = 283
        UltraToolTipInfo9.ToolTipText = "Anzahl aller Positionen ohne EP's [weder Kalkuliert noch Ziel-EP] des Projektes"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_PO, UltraToolTipInfo9)
        '
        'ANZ_PZ
        '
        Me.ANZ_PZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANZ_PZ.AutoSize = False
        Me.ANZ_PZ.iBSAutoSelect = False
        Me.ANZ_PZ.iBSFNr = 0
        Me.ANZ_PZ.iBSMerkmal01 = Nothing
        Me.ANZ_PZ.iBSMerkmal02 = Nothing
        Me.ANZ_PZ.iBSPruefStatus = Nothing
        Me.ANZ_PZ.iBSSMOD_ok = False
        Me.ANZ_PZ.Location = New System.Drawing.Point(924, 7)
        Me.ANZ_PZ.Name = "ANZ_PZ"
        Me.ANZ_PZ.ReadOnly = True
        Me.ANZ_PZ.Size = New System.Drawing.Size(50, 25)
        Me.ANZ_PZ.TabIndex = 282
        UltraToolTipInfo14.ToolTipText = "Anzahl aller Positionen mit Festpreisen [=Ziel-EP's] des Projektes"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_PZ, UltraToolTipInfo14)
        '
        'ANZ_PM
        '
        Me.ANZ_PM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANZ_PM.AutoSize = False
        Me.ANZ_PM.iBSAutoSelect = False
        Me.ANZ_PM.iBSFNr = 0
        Me.ANZ_PM.iBSMerkmal01 = Nothing
        Me.ANZ_PM.iBSMerkmal02 = Nothing
        Me.ANZ_PM.iBSPruefStatus = Nothing
        Me.ANZ_PM.iBSSMOD_ok = False
        Me.ANZ_PM.Location = New System.Drawing.Point(874, 7)
        Me.ANZ_PM.Name = "ANZ_PM"
        Me.ANZ_PM.ReadOnly = True
        Me.ANZ_PM.Size = New System.Drawing.Size(50, 25)
        Me.ANZ_PM.TabIndex = 281
        UltraToolTipInfo20.ToolTipText = "Anzahl aller kalkulierten Positionen des Projektes"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_PM, UltraToolTipInfo20)
        '
        'ANZ_OZ
        '
        Me.ANZ_OZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANZ_OZ.AutoSize = False
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()
        Me.InitializeComponentPart7()
    End Sub

End Class
