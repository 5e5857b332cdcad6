Partial Class KABKA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABKA111))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zuschlagsgruppe des Projektes [A,B,...,Z]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übergabe und Anzeige in Excel", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchbegriff", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Starten der Suche. Keine Eingabe: Es wird alles angezeigt.", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance127 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_Neu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_380 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LOESCHEN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.tsb_KABZG111 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_SUKA = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.IBSLabel54 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel21 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_BGK_PRO = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_AGK_PRO = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_WUG_PRO = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_MIT_LEI = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_MIT_FAK = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_BGK = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.ZUGRU = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.CB_P03 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.KFAK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ZFAK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.AGK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.WUG = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ML = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.MLB = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BFAK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.KA_SUM = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.KAART = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.FELD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.FELD_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KBEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BEBU_SACH = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BEBU_ZUF = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BEBU_BGK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BEBU_AGK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BEBU_WUG = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BGK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.B_Excel = New CYLARIA.ENTW.iBS.iBSButton()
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
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
        Me.KAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_FAK = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.LN_PRO = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.SK_PRO = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.LB_PRO = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Formel = New System.Windows.Forms.Label()
        Me.KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel24 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel23 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel22 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.MLB_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.MLN_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_ALG = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.LB_HKA = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_STD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EUR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.H_ME = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_KA_NR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.NUMMER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZUGRU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KFAK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZFAK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AGK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WUG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BFAK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KAART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FELD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FELD_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KBEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEBU_SACH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEBU_ZUF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEBU_BGK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEBU_AGK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEBU_WUG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BGK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_FAK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_FAK.SuspendLayout()
        CType(Me.LN_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SK_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ALG.SuspendLayout()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_KA_NR.SuspendLayout()
        CType(Me.NUMMER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsb_Neu, Me.ToolStripSeparator7, Me.tsb_380, Me.ToolStripSeparator19, Me.tsb_CALC, Me.ToolStripSeparator20, Me.tsbHardCopy, Me.ToolStripSeparator11, Me.tsb_LOESCHEN, Me.ToolStripSeparator8, Me.tsb_NORM, Me.tsb_KABZG111, Me.ToolStripSeparator18, Me.tsb_SUKA, Me.ToolStripSeparator22})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 27)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_Neu
        '
        Me.tsb_Neu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tsb_Neu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_Neu.Image = CType(resources.GetObject("tsb_Neu.Image"), System.Drawing.Image)
        Me.tsb_Neu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Neu.Name = "tsb_Neu"
        Me.tsb_Neu.Size = New System.Drawing.Size(23, 24)
        Me.tsb_Neu.ToolTipText = "Neue Zuschlagsgruppe anlegen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_380
        '
        Me.tsb_380.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_380.Image = CType(resources.GetObject("tsb_380.Image"), System.Drawing.Image)
        Me.tsb_380.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_380.Name = "tsb_380"
        Me.tsb_380.Size = New System.Drawing.Size(23, 24)
        Me.tsb_380.Text = "Drucken"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 24)
        Me.tsb_CALC.Text = "Rechner"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 27)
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
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_LOESCHEN
        '
        Me.tsb_LOESCHEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOESCHEN.Image = My.Resources.Resources.trash_16
        Me.tsb_LOESCHEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOESCHEN.Name = "tsb_LOESCHEN"
        Me.tsb_LOESCHEN.Size = New System.Drawing.Size(23, 24)
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'tsb_KABZG111
        '
        Me.tsb_KABZG111.AutoSize = False
        Me.tsb_KABZG111.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_KABZG111.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KABZG111.Name = "tsb_KABZG111"
        Me.tsb_KABZG111.Size = New System.Drawing.Size(120, 24)
        Me.tsb_KABZG111.Text = "Projektzuschläge"
        Me.tsb_KABZG111.ToolTipText = "Direktes Lesen des Originalexcelsheets."
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_SUKA
        '
        Me.tsb_SUKA.AutoSize = False
        Me.tsb_SUKA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_SUKA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_SUKA.Name = "tsb_SUKA"
        Me.tsb_SUKA.Size = New System.Drawing.Size(120, 24)
        Me.tsb_SUKA.Text = "KA Summen"
        Me.tsb_SUKA.ToolTipText = "Anzeige der aktuellen Kostenartensummen."
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 27)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1272, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_NORM, Me.ToolStripSeparator15, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(266, 6)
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
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(269, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(269, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator16, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator12})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator17, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator21})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(228, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(220, 6)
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
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(220, 6)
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
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(225, 6)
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
        'IBSLabel54
        '
        Me.IBSLabel54.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel54.iBSMerkmal01 = Nothing
        Me.IBSLabel54.iBSMerkmal02 = Nothing
        Me.IBSLabel54.Location = New System.Drawing.Point(660, 15)
        Me.IBSLabel54.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel54.Name = "IBSLabel54"
        Me.IBSLabel54.Size = New System.Drawing.Size(128, 25)
        Me.IBSLabel54.TabIndex = 294
        Me.IBSLabel54.Text = "Zuschlagsgruppe"
        Me.IBSLabel54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel54, "Zuschlagsgruppen A,B,...,Z für dieses Projekt")
        Me.IBSLabel54.Visible = False
        '
        'IBSLabel20
        '
        Me.IBSLabel20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel20.iBSMerkmal01 = Nothing
        Me.IBSLabel20.iBSMerkmal02 = Nothing
        Me.IBSLabel20.Location = New System.Drawing.Point(598, 12)
        Me.IBSLabel20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel20.Name = "IBSLabel20"
        Me.IBSLabel20.Size = New System.Drawing.Size(138, 24)
        Me.IBSLabel20.TabIndex = 303
        Me.IBSLabel20.Text = "Sachkonto Kosten"
        Me.IBSLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel20, "Sachkonto")
        '
        'IBSLabel21
        '
        Me.IBSLabel21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel21.iBSMerkmal01 = Nothing
        Me.IBSLabel21.iBSMerkmal02 = Nothing
        Me.IBSLabel21.Location = New System.Drawing.Point(598, 36)
        Me.IBSLabel21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel21.Name = "IBSLabel21"
        Me.IBSLabel21.Size = New System.Drawing.Size(143, 24)
        Me.IBSLabel21.TabIndex = 304
        Me.IBSLabel21.Text = "Sachkonto Zuschlag"
        Me.IBSLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel21, "Zuschlagsgruppen A,B,...,Z für dieses Projekt")
        '
        'IBSLabel10
        '
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(9, 136)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(129, 24)
        Me.IBSLabel10.TabIndex = 316
        Me.IBSLabel10.Text = "Spaltentext/Nr."
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel10, "Bezeichnung für die Spalte der Tabellarischen Kalkulation")
        '
        'LB_BGK_PRO
        '
        Me.LB_BGK_PRO.iBSMerkmal01 = Nothing
        Me.LB_BGK_PRO.iBSMerkmal02 = Nothing
        Me.LB_BGK_PRO.Location = New System.Drawing.Point(250, 60)
        Me.LB_BGK_PRO.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_BGK_PRO.Name = "LB_BGK_PRO"
        Me.LB_BGK_PRO.Size = New System.Drawing.Size(109, 24)
        Me.LB_BGK_PRO.TabIndex = 317
        Me.LB_BGK_PRO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tipFTaste.SetToolTip(Me.LB_BGK_PRO, "Sachkonto")
        '
        'LB_AGK_PRO
        '
        Me.LB_AGK_PRO.iBSMerkmal01 = Nothing
        Me.LB_AGK_PRO.iBSMerkmal02 = Nothing
        Me.LB_AGK_PRO.Location = New System.Drawing.Point(250, 84)
        Me.LB_AGK_PRO.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_AGK_PRO.Name = "LB_AGK_PRO"
        Me.LB_AGK_PRO.Size = New System.Drawing.Size(109, 24)
        Me.LB_AGK_PRO.TabIndex = 318
        Me.LB_AGK_PRO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tipFTaste.SetToolTip(Me.LB_AGK_PRO, "Sachkonto")
        '
        'LB_WUG_PRO
        '
        Me.LB_WUG_PRO.iBSMerkmal01 = Nothing
        Me.LB_WUG_PRO.iBSMerkmal02 = Nothing
        Me.LB_WUG_PRO.Location = New System.Drawing.Point(250, 108)
        Me.LB_WUG_PRO.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_WUG_PRO.Name = "LB_WUG_PRO"
        Me.LB_WUG_PRO.Size = New System.Drawing.Size(109, 24)
        Me.LB_WUG_PRO.TabIndex = 319
        Me.LB_WUG_PRO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tipFTaste.SetToolTip(Me.LB_WUG_PRO, "Sachkonto")
        '
        'CB_MIT_LEI
        '
        Me.CB_MIT_LEI.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_MIT_LEI.iBSMerkmal01 = Nothing
        Me.CB_MIT_LEI.iBSMerkmal02 = Nothing
        Me.CB_MIT_LEI.Location = New System.Drawing.Point(639, 89)
        Me.CB_MIT_LEI.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_MIT_LEI.Name = "CB_MIT_LEI"
        Me.CB_MIT_LEI.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_MIT_LEI.Size = New System.Drawing.Size(221, 24)
        Me.CB_MIT_LEI.TabIndex = 11
        Me.CB_MIT_LEI.Text = "Berücksichtigung der Leistung"
        Me.CB_MIT_LEI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo1.ToolTipTextFormatted = "Der Rechenansatz der eingegebenen Leistung (Kostenermittlung) wird in dieser Kost" &
    "enart berücksichtigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_MIT_LEI, UltraToolTipInfo1)
        Me.CB_MIT_LEI.UseVisualStyleBackColor = True
        '
        'CB_MIT_FAK
        '
        Me.CB_MIT_FAK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_MIT_FAK.iBSMerkmal01 = Nothing
        Me.CB_MIT_FAK.iBSMerkmal02 = Nothing
        Me.CB_MIT_FAK.Location = New System.Drawing.Point(639, 65)
        Me.CB_MIT_FAK.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_MIT_FAK.Name = "CB_MIT_FAK"
        Me.CB_MIT_FAK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_MIT_FAK.Size = New System.Drawing.Size(221, 24)
        Me.CB_MIT_FAK.TabIndex = 10
        Me.CB_MIT_FAK.Text = "Berücksichtigung des Faktors"
        Me.CB_MIT_FAK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo6.ToolTipTextFormatted = "Der Rechenansatz des eingegebenen Faktors (Kostenermittlung) wird in dieser Kost" &
    "enart berücksichtigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_MIT_FAK, UltraToolTipInfo6)
        Me.CB_MIT_FAK.UseVisualStyleBackColor = True
        '
        'CB_BGK
        '
        Me.CB_BGK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_BGK.iBSMerkmal01 = Nothing
        Me.CB_BGK.iBSMerkmal02 = Nothing
        Me.CB_BGK.Location = New System.Drawing.Point(730, 137)
        Me.CB_BGK.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_BGK.Name = "CB_BGK"
        Me.CB_BGK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BGK.Size = New System.Drawing.Size(131, 24)
        Me.CB_BGK.TabIndex = 13
        Me.CB_BGK.Text = "BGK Ausschluß"
        Me.CB_BGK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Bei der <sp" &
    "an style=""text-decoration:underline;"">BGK Umlage</span> wird diese Kostenart aus" &
    "geschlossen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BGK, UltraToolTipInfo2)
        Me.CB_BGK.UseVisualStyleBackColor = True
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(861, 597)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 25)
        Me.F8.TabIndex = 50
        Me.F8.Text = "F8:  OK"
        UltraToolTipInfo3.ToolTipTextFormatted = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo3)
        Me.F8.UseVisualStyleBackColor = False
        '
        'ZUGRU
        '
        Me.ZUGRU.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ZUGRU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Appearance76.BackColor = System.Drawing.SystemColors.Window
        Appearance76.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ZUGRU.DisplayLayout.Appearance = Appearance76
        Me.ZUGRU.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ZUGRU.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance102.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance102.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance102.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance102.BorderColor = System.Drawing.SystemColors.Window
        Me.ZUGRU.DisplayLayout.GroupByBox.Appearance = Appearance102
        Appearance77.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZUGRU.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance77
        Me.ZUGRU.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance78.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance78.BackColor2 = System.Drawing.SystemColors.Control
        Appearance78.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance78.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZUGRU.DisplayLayout.GroupByBox.PromptAppearance = Appearance78
        Me.ZUGRU.DisplayLayout.MaxColScrollRegions = 1
        Me.ZUGRU.DisplayLayout.MaxRowScrollRegions = 1
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Appearance79.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZUGRU.DisplayLayout.Override.ActiveCellAppearance = Appearance79
        Appearance80.BackColor = System.Drawing.SystemColors.Highlight
        Appearance80.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ZUGRU.DisplayLayout.Override.ActiveRowAppearance = Appearance80
        Me.ZUGRU.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ZUGRU.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance81.BackColor = System.Drawing.SystemColors.Window
        Me.ZUGRU.DisplayLayout.Override.CardAreaAppearance = Appearance81
        Appearance82.BorderColor = System.Drawing.Color.Silver
        Appearance82.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ZUGRU.DisplayLayout.Override.CellAppearance = Appearance82
        Me.ZUGRU.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ZUGRU.DisplayLayout.Override.CellPadding = 0
        Appearance83.BackColor = System.Drawing.SystemColors.Control
        Appearance83.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance83.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance83.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance83.BorderColor = System.Drawing.SystemColors.Window
        Me.ZUGRU.DisplayLayout.Override.GroupByRowAppearance = Appearance83
        Appearance84.TextHAlignAsString = "Left"
        Me.ZUGRU.DisplayLayout.Override.HeaderAppearance = Appearance84
        Me.ZUGRU.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ZUGRU.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance85.BackColor = System.Drawing.SystemColors.Window
        Appearance85.BorderColor = System.Drawing.Color.Silver
        Me.ZUGRU.DisplayLayout.Override.RowAppearance = Appearance85
        Me.ZUGRU.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance86.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ZUGRU.DisplayLayout.Override.TemplateAddRowAppearance = Appearance86
        Me.ZUGRU.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ZUGRU.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ZUGRU.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ZUGRU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZUGRU.iBSMerkmal01 = Nothing
        Me.ZUGRU.iBSMerkmal02 = Nothing
        Me.ZUGRU.Location = New System.Drawing.Point(793, 15)
        Me.ZUGRU.Margin = New System.Windows.Forms.Padding(4)
        Me.ZUGRU.Name = "ZUGRU"
        Me.ZUGRU.Size = New System.Drawing.Size(63, 25)
        Me.ZUGRU.TabIndex = 100
        UltraToolTipInfo4.ToolTipText = "Zuschlagsgruppe des Projektes [A,B,...,Z]"
        Me.UTOOLTIP.SetUltraToolTip(Me.ZUGRU, UltraToolTipInfo4)
        Me.ZUGRU.Visible = False
        '
        'CB_P03
        '
        Me.CB_P03.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_P03.iBSMerkmal01 = Nothing
        Me.CB_P03.iBSMerkmal02 = Nothing
        Me.CB_P03.Location = New System.Drawing.Point(748, 113)
        Me.CB_P03.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_P03.Name = "CB_P03"
        Me.CB_P03.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_P03.Size = New System.Drawing.Size(112, 24)
        Me.CB_P03.TabIndex = 12
        Me.CB_P03.Text = "EFB 1a Blatt"
        Me.CB_P03.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo5.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Der Zuschlag für diese Kos" &
    "tenart wird im EFB 1a Blatt ausgegeben"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_P03, UltraToolTipInfo5)
        Me.CB_P03.UseVisualStyleBackColor = True
        '
        'KFAK
        '
        Me.KFAK.iBSAutoSelect = True
        Me.KFAK.iBSFNr = 0
        Me.KFAK.iBSMerkmal01 = Nothing
        Me.KFAK.iBSMerkmal02 = Nothing
        Me.KFAK.iBSPruefStatus = Nothing
        Me.KFAK.iBSSMOD_ok = False
        Me.KFAK.Location = New System.Drawing.Point(143, 12)
        Me.KFAK.Margin = New System.Windows.Forms.Padding(4)
        Me.KFAK.MaskInput = "nnn.nnnnnn"
        Me.KFAK.MaxValue = 999
        Me.KFAK.MinValue = 0
        Me.KFAK.Name = "KFAK"
        Me.KFAK.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.KFAK.Size = New System.Drawing.Size(107, 24)
        Me.KFAK.TabIndex = 20
        Me.KFAK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo7.ToolTipTextFormatted = "Die eingegebenen <span style=""text-decoration:underline;"">Nettowerte</span> werd" &
    "en mit diesem Korrekturfaktor multipliziert."
        Me.UTOOLTIP.SetUltraToolTip(Me.KFAK, UltraToolTipInfo7)
        '
        'ZFAK
        '
        Me.ZFAK.iBSAutoSelect = True
        Me.ZFAK.iBSFNr = 0
        Me.ZFAK.iBSMerkmal01 = Nothing
        Me.ZFAK.iBSMerkmal02 = Nothing
        Me.ZFAK.iBSPruefStatus = Nothing
        Me.ZFAK.iBSSMOD_ok = False
        Me.ZFAK.Location = New System.Drawing.Point(143, 36)
        Me.ZFAK.Margin = New System.Windows.Forms.Padding(4)
        Me.ZFAK.MaskInput = "nnn.nnnnnn"
        Me.ZFAK.MaxValue = 999
        Me.ZFAK.MinValue = 0
        Me.ZFAK.Name = "ZFAK"
        Me.ZFAK.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ZFAK.Size = New System.Drawing.Size(107, 24)
        Me.ZFAK.TabIndex = 22
        Me.ZFAK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo8.ToolTipTextFormatted = "Allgemeiner Zuschlagsfaktor."
        Me.UTOOLTIP.SetUltraToolTip(Me.ZFAK, UltraToolTipInfo8)
        '
        'AGK
        '
        Me.AGK.iBSAutoSelect = True
        Me.AGK.iBSFNr = 0
        Me.AGK.iBSMerkmal01 = Nothing
        Me.AGK.iBSMerkmal02 = Nothing
        Me.AGK.iBSPruefStatus = Nothing
        Me.AGK.iBSSMOD_ok = False
        Me.AGK.Location = New System.Drawing.Point(143, 84)
        Me.AGK.Margin = New System.Windows.Forms.Padding(4)
        Me.AGK.MaskInput = "nnn.nnnnnn"
        Me.AGK.MaxValue = 999
        Me.AGK.MinValue = 0
        Me.AGK.Name = "AGK"
        Me.AGK.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.AGK.Size = New System.Drawing.Size(107, 24)
        Me.AGK.TabIndex = 24
        Me.AGK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo11.ToolTipTextFormatted = "Faktor für AGK"
        Me.UTOOLTIP.SetUltraToolTip(Me.AGK, UltraToolTipInfo11)
        '
        'WUG
        '
        Me.WUG.iBSAutoSelect = True
        Me.WUG.iBSFNr = 0
        Me.WUG.iBSMerkmal01 = Nothing
        Me.WUG.iBSMerkmal02 = Nothing
        Me.WUG.iBSPruefStatus = Nothing
        Me.WUG.iBSSMOD_ok = False
        Me.WUG.Location = New System.Drawing.Point(143, 108)
        Me.WUG.Margin = New System.Windows.Forms.Padding(4)
        Me.WUG.MaskInput = "nnn.nnnnnn"
        Me.WUG.MaxValue = 999
        Me.WUG.MinValue = 0
        Me.WUG.Name = "WUG"
        Me.WUG.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.WUG.Size = New System.Drawing.Size(107, 24)
        Me.WUG.TabIndex = 25
        Me.WUG.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo9.ToolTipTextFormatted = "Faktor für W+G"
        Me.UTOOLTIP.SetUltraToolTip(Me.WUG, UltraToolTipInfo9)
        '
        'ML
        '
        Me.ML.iBSAutoSelect = True
        Me.ML.iBSFNr = 0
        Me.ML.iBSMerkmal01 = Nothing
        Me.ML.iBSMerkmal02 = Nothing
        Me.ML.iBSPruefStatus = Nothing
        Me.ML.iBSSMOD_ok = False
        Me.ML.Location = New System.Drawing.Point(359, 12)
        Me.ML.Margin = New System.Windows.Forms.Padding(4)
        Me.ML.MaskInput = "nnn.nn"
        Me.ML.MaxValue = 999
        Me.ML.MinValue = 0
        Me.ML.Name = "ML"
        Me.ML.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ML.Size = New System.Drawing.Size(80, 24)
        Me.ML.TabIndex = 21
        Me.ML.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo10.ToolTipTextFormatted = "Mittellohn Netto"
        Me.UTOOLTIP.SetUltraToolTip(Me.ML, UltraToolTipInfo10)
        '
        'MLB
        '
        Me.MLB.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MLB.iBSAutoSelect = True
        Me.MLB.iBSFNr = 0
        Me.MLB.iBSMerkmal01 = Nothing
        Me.MLB.iBSMerkmal02 = Nothing
        Me.MLB.iBSPruefStatus = Nothing
        Me.MLB.iBSSMOD_ok = False
        Me.MLB.Location = New System.Drawing.Point(359, 142)
        Me.MLB.Margin = New System.Windows.Forms.Padding(4)
        Me.MLB.MaskInput = "nnn.nn"
        Me.MLB.MaxValue = 999999.0R
        Me.MLB.MinValue = 0
        Me.MLB.Name = "MLB"
        Me.MLB.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MLB.ReadOnly = True
        Me.MLB.Size = New System.Drawing.Size(80, 24)
        Me.MLB.TabIndex = 314
        Me.MLB.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.MLB.TabStop = False
        UltraToolTipInfo12.ToolTipTextFormatted = "=Mittellohn [ML] netto x Bruttofaktor"
        Me.UTOOLTIP.SetUltraToolTip(Me.MLB, UltraToolTipInfo12)
        '
        'BFAK
        '
        Me.BFAK.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BFAK.iBSAutoSelect = True
        Me.BFAK.iBSFNr = 0
        Me.BFAK.iBSMerkmal01 = Nothing
        Me.BFAK.iBSMerkmal02 = Nothing
        Me.BFAK.iBSPruefStatus = Nothing
        Me.BFAK.iBSSMOD_ok = False
        Me.BFAK.Location = New System.Drawing.Point(143, 142)
        Me.BFAK.Margin = New System.Windows.Forms.Padding(4)
        Me.BFAK.MaskInput = "nnn.nnnnnn"
        Me.BFAK.MaxValue = 999
        Me.BFAK.MinValue = 0
        Me.BFAK.Name = "BFAK"
        Me.BFAK.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.BFAK.ReadOnly = True
        Me.BFAK.Size = New System.Drawing.Size(107, 24)
        Me.BFAK.TabIndex = 315
        Me.BFAK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo13.ToolTipTextFormatted = "Bruttofaktor=Korrekturfaktor x Zuschlagsfaktor x BGK x AGK x W+G"
        Me.UTOOLTIP.SetUltraToolTip(Me.BFAK, UltraToolTipInfo13)
        '
        'KA_SUM
        '
        Me.KA_SUM.AutoSize = False
        Me.KA_SUM.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Appearance87.BackColor = System.Drawing.SystemColors.Window
        Appearance87.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KA_SUM.DisplayLayout.Appearance = Appearance87
        Me.KA_SUM.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KA_SUM.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance88.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance88.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance88.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance88.BorderColor = System.Drawing.SystemColors.Window
        Me.KA_SUM.DisplayLayout.GroupByBox.Appearance = Appearance88
        Appearance89.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KA_SUM.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance89
        Me.KA_SUM.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance90.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance90.BackColor2 = System.Drawing.SystemColors.Control
        Appearance90.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance90.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KA_SUM.DisplayLayout.GroupByBox.PromptAppearance = Appearance90
        Me.KA_SUM.DisplayLayout.MaxColScrollRegions = 1
        Me.KA_SUM.DisplayLayout.MaxRowScrollRegions = 1
        Appearance91.BackColor = System.Drawing.SystemColors.Window
        Appearance91.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KA_SUM.DisplayLayout.Override.ActiveCellAppearance = Appearance91
        Appearance92.BackColor = System.Drawing.SystemColors.Highlight
        Appearance92.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KA_SUM.DisplayLayout.Override.ActiveRowAppearance = Appearance92
        Me.KA_SUM.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KA_SUM.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance93.BackColor = System.Drawing.SystemColors.Window
        Me.KA_SUM.DisplayLayout.Override.CardAreaAppearance = Appearance93
        Appearance94.BorderColor = System.Drawing.Color.Silver
        Appearance94.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KA_SUM.DisplayLayout.Override.CellAppearance = Appearance94
        Me.KA_SUM.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KA_SUM.DisplayLayout.Override.CellPadding = 0
        Appearance95.BackColor = System.Drawing.SystemColors.Control
        Appearance95.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance95.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance95.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance95.BorderColor = System.Drawing.SystemColors.Window
        Me.KA_SUM.DisplayLayout.Override.GroupByRowAppearance = Appearance95
        Appearance96.TextHAlignAsString = "Left"
        Me.KA_SUM.DisplayLayout.Override.HeaderAppearance = Appearance96
        Me.KA_SUM.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KA_SUM.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance97.BackColor = System.Drawing.SystemColors.Window
        Appearance97.BorderColor = System.Drawing.Color.Silver
        Me.KA_SUM.DisplayLayout.Override.RowAppearance = Appearance97
        Me.KA_SUM.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance98.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KA_SUM.DisplayLayout.Override.TemplateAddRowAppearance = Appearance98
        Me.KA_SUM.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KA_SUM.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KA_SUM.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KA_SUM.iBSMerkmal01 = Nothing
        Me.KA_SUM.iBSMerkmal02 = Nothing
        Me.KA_SUM.Location = New System.Drawing.Point(143, 112)
        Me.KA_SUM.Margin = New System.Windows.Forms.Padding(4)
        Me.KA_SUM.MaxLength = 4
        Me.KA_SUM.Name = "KA_SUM"
        Me.KA_SUM.Size = New System.Drawing.Size(183, 24)
        Me.KA_SUM.TabIndex = 5
        UltraToolTipInfo14.ToolTipTextFormatted = "Kostenart gehört zur Hauptkostenart..."
        Me.UTOOLTIP.SetUltraToolTip(Me.KA_SUM, UltraToolTipInfo14)
        '
        'KAART
        '
        Me.KAART.AutoSize = False
        Appearance99.BackColor = System.Drawing.SystemColors.Window
        Appearance99.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KAART.DisplayLayout.Appearance = Appearance99
        Me.KAART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KAART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance100.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance100.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance100.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance100.BorderColor = System.Drawing.SystemColors.Window
        Me.KAART.DisplayLayout.GroupByBox.Appearance = Appearance100
        Appearance101.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance101
        Me.KAART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance103.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance103.BackColor2 = System.Drawing.SystemColors.Control
        Appearance103.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance103.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAART.DisplayLayout.GroupByBox.PromptAppearance = Appearance103
        Me.KAART.DisplayLayout.MaxColScrollRegions = 1
        Me.KAART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance104.BackColor = System.Drawing.SystemColors.Window
        Appearance104.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KAART.DisplayLayout.Override.ActiveCellAppearance = Appearance104
        Appearance105.BackColor = System.Drawing.SystemColors.Highlight
        Appearance105.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KAART.DisplayLayout.Override.ActiveRowAppearance = Appearance105
        Me.KAART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KAART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance106.BackColor = System.Drawing.SystemColors.Window
        Me.KAART.DisplayLayout.Override.CardAreaAppearance = Appearance106
        Appearance107.BorderColor = System.Drawing.Color.Silver
        Appearance107.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KAART.DisplayLayout.Override.CellAppearance = Appearance107
        Me.KAART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KAART.DisplayLayout.Override.CellPadding = 0
        Appearance108.BackColor = System.Drawing.SystemColors.Control
        Appearance108.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance108.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance108.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance108.BorderColor = System.Drawing.SystemColors.Window
        Me.KAART.DisplayLayout.Override.GroupByRowAppearance = Appearance108
        Appearance109.TextHAlignAsString = "Left"
        Me.KAART.DisplayLayout.Override.HeaderAppearance = Appearance109
        Me.KAART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KAART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance110.BackColor = System.Drawing.SystemColors.Window
        Appearance110.BorderColor = System.Drawing.Color.Silver
        Me.KAART.DisplayLayout.Override.RowAppearance = Appearance110
        Me.KAART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance111.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KAART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance111
        Me.KAART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KAART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KAART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KAART.iBSMerkmal01 = Nothing
        Me.KAART.iBSMerkmal02 = Nothing
        Me.KAART.Location = New System.Drawing.Point(143, 88)
        Me.KAART.Margin = New System.Windows.Forms.Padding(4)
        Me.KAART.MaxLength = 4
        Me.KAART.Name = "KAART"
        Me.KAART.Size = New System.Drawing.Size(183, 24)
        Me.KAART.TabIndex = 4
        UltraToolTipInfo15.ToolTipTextFormatted = "Zuordnung dieser Kostenart zu einer Gruppe (=Spalte des Formblattes 221!)."
        Me.UTOOLTIP.SetUltraToolTip(Me.KAART, UltraToolTipInfo15)
        '
        'FELD
        '
        Me.FELD.AutoSize = False
        Me.FELD.iBSAutoSelect = True
        Me.FELD.iBSFNr = 0
        Me.FELD.iBSMerkmal01 = Nothing
        Me.FELD.iBSMerkmal02 = Nothing
        Me.FELD.iBSPruefStatus = Nothing
        Me.FELD.iBSSMOD_ok = False
        Me.FELD.Location = New System.Drawing.Point(286, 136)
        Me.FELD.Margin = New System.Windows.Forms.Padding(4)
        Me.FELD.MaxLength = 1
        Me.FELD.Name = "FELD"
        Me.FELD.Size = New System.Drawing.Size(40, 24)
        Me.FELD.TabIndex = 7
        UltraToolTipInfo16.ToolTipTextFormatted = "Spaltennummer für tabellarische Kostenermittlung"
        Me.UTOOLTIP.SetUltraToolTip(Me.FELD, UltraToolTipInfo16)
        Me.FELD.WordWrap = False
        '
        'FELD_BEZ
        '
        Me.FELD_BEZ.AutoSize = False
        Me.FELD_BEZ.iBSAutoSelect = True
        Me.FELD_BEZ.iBSFNr = 0
        Me.FELD_BEZ.iBSMerkmal01 = Nothing
        Me.FELD_BEZ.iBSMerkmal02 = Nothing
        Me.FELD_BEZ.iBSPruefStatus = Nothing
        Me.FELD_BEZ.iBSSMOD_ok = False
        Me.FELD_BEZ.Location = New System.Drawing.Point(143, 136)
        Me.FELD_BEZ.Margin = New System.Windows.Forms.Padding(4)
        Me.FELD_BEZ.MaxLength = 5
        Me.FELD_BEZ.Name = "FELD_BEZ"
        Me.FELD_BEZ.Size = New System.Drawing.Size(68, 24)
        Me.FELD_BEZ.TabIndex = 6
        UltraToolTipInfo17.ToolTipTextFormatted = "Spaltentext für tabellarische Kostenermittlung"
        Me.UTOOLTIP.SetUltraToolTip(Me.FELD_BEZ, UltraToolTipInfo17)
        Me.FELD_BEZ.WordWrap = False
        '
        'KBEZ
        '
        Me.KBEZ.AutoSize = False
        Me.KBEZ.iBSAutoSelect = True
        Me.KBEZ.iBSFNr = 0
        Me.KBEZ.iBSMerkmal01 = Nothing
        Me.KBEZ.iBSMerkmal02 = Nothing
        Me.KBEZ.iBSPruefStatus = Nothing
        Me.KBEZ.iBSSMOD_ok = False
        Me.KBEZ.Location = New System.Drawing.Point(143, 40)
        Me.KBEZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KBEZ.MaxLength = 15
        Me.KBEZ.Name = "KBEZ"
        Me.KBEZ.Size = New System.Drawing.Size(108, 24)
        Me.KBEZ.TabIndex = 2
        UltraToolTipInfo18.ToolTipTextFormatted = "Max.15-stellige Bezeichnung für Anzeige bzw. Ausdruck"
        Me.UTOOLTIP.SetUltraToolTip(Me.KBEZ, UltraToolTipInfo18)
        Me.KBEZ.WordWrap = False
        '
        'BEBU_SACH
        '
        Me.BEBU_SACH.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BEBU_SACH.iBSAutoSelect = True
        Me.BEBU_SACH.iBSFNr = 0
        Me.BEBU_SACH.iBSMerkmal01 = Nothing
        Me.BEBU_SACH.iBSMerkmal02 = Nothing
        Me.BEBU_SACH.iBSPruefStatus = Nothing
        Me.BEBU_SACH.iBSSMOD_ok = False
        Me.BEBU_SACH.Location = New System.Drawing.Point(743, 12)
        Me.BEBU_SACH.Margin = New System.Windows.Forms.Padding(4)
        Me.BEBU_SACH.MaskInput = "nnnnnnnnnn"
        Me.BEBU_SACH.MaxValue = CType(9999999999, Long)
        Me.BEBU_SACH.MinValue = 0
        Me.BEBU_SACH.Name = "BEBU_SACH"
        Me.BEBU_SACH.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.BEBU_SACH.Size = New System.Drawing.Size(120, 24)
        Me.BEBU_SACH.TabIndex = 30
        Me.BEBU_SACH.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo19.ToolTipTextFormatted = "Sachkonto für Programmmodul: Controlling"
        Me.UTOOLTIP.SetUltraToolTip(Me.BEBU_SACH, UltraToolTipInfo19)
        '
        'BEBU_ZUF
        '
        Me.BEBU_ZUF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BEBU_ZUF.iBSAutoSelect = True
        Me.BEBU_ZUF.iBSFNr = 0
        Me.BEBU_ZUF.iBSMerkmal01 = Nothing
        Me.BEBU_ZUF.iBSMerkmal02 = Nothing
        Me.BEBU_ZUF.iBSPruefStatus = Nothing
        Me.BEBU_ZUF.iBSSMOD_ok = False
        Me.BEBU_ZUF.Location = New System.Drawing.Point(743, 36)
        Me.BEBU_ZUF.Margin = New System.Windows.Forms.Padding(4)
        Me.BEBU_ZUF.MaskInput = "nnnnnnnnnn"
        Me.BEBU_ZUF.MaxValue = CType(9999999999, Long)
        Me.BEBU_ZUF.MinValue = 0
        Me.BEBU_ZUF.Name = "BEBU_ZUF"
        Me.BEBU_ZUF.Size = New System.Drawing.Size(120, 24)
        Me.BEBU_ZUF.TabIndex = 31
        Me.BEBU_ZUF.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo20.ToolTipTextFormatted = "Sachkonto für Programmmodul: Controlling"
        Me.UTOOLTIP.SetUltraToolTip(Me.BEBU_ZUF, UltraToolTipInfo20)
        '
        'BEBU_BGK
        '
        Me.BEBU_BGK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BEBU_BGK.iBSAutoSelect = True
        Me.BEBU_BGK.iBSFNr = 0
        Me.BEBU_BGK.iBSMerkmal01 = Nothing
        Me.BEBU_BGK.iBSMerkmal02 = Nothing
        Me.BEBU_BGK.iBSPruefStatus = Nothing
        Me.BEBU_BGK.iBSSMOD_ok = False
        Me.BEBU_BGK.Location = New System.Drawing.Point(743, 60)
        Me.BEBU_BGK.Margin = New System.Windows.Forms.Padding(4)
        Me.BEBU_BGK.MaskInput = "nnnnnnnnnn"
        Me.BEBU_BGK.MaxValue = CType(9999999999, Long)
        Me.BEBU_BGK.MinValue = 0
        Me.BEBU_BGK.Name = "BEBU_BGK"
        Me.BEBU_BGK.Size = New System.Drawing.Size(120, 24)
        Me.BEBU_BGK.TabIndex = 32
        Me.BEBU_BGK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo32.ToolTipTextFormatted = "Sachkonto für Programmmodul: Controlling"
        Me.UTOOLTIP.SetUltraToolTip(Me.BEBU_BGK, UltraToolTipInfo32)
        '
        'BEBU_AGK
        '
        Me.BEBU_AGK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BEBU_AGK.iBSAutoSelect = True
        Me.BEBU_AGK.iBSFNr = 0
        Me.BEBU_AGK.iBSMerkmal01 = Nothing
        Me.BEBU_AGK.iBSMerkmal02 = Nothing
        Me.BEBU_AGK.iBSPruefStatus = Nothing
        Me.BEBU_AGK.iBSSMOD_ok = False
        Me.BEBU_AGK.Location = New System.Drawing.Point(743, 84)
        Me.BEBU_AGK.Margin = New System.Windows.Forms.Padding(4)
        Me.BEBU_AGK.MaskInput = "nnnnnnnnnn"
        Me.BEBU_AGK.MaxValue = CType(9999999999, Long)
        Me.BEBU_AGK.MinValue = 0
        Me.BEBU_AGK.Name = "BEBU_AGK"
        Me.BEBU_AGK.Size = New System.Drawing.Size(120, 24)
        Me.BEBU_AGK.TabIndex = 33
        Me.BEBU_AGK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo22.ToolTipTextFormatted = "Sachkonto für Programmmodul: Controlling"
        Me.UTOOLTIP.SetUltraToolTip(Me.BEBU_AGK, UltraToolTipInfo22)
        '
        'BEBU_WUG
        '
        Me.BEBU_WUG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BEBU_WUG.iBSAutoSelect = True
        Me.BEBU_WUG.iBSFNr = 0
        Me.BEBU_WUG.iBSMerkmal01 = Nothing
        Me.BEBU_WUG.iBSMerkmal02 = Nothing
        Me.BEBU_WUG.iBSPruefStatus = Nothing
        Me.BEBU_WUG.iBSSMOD_ok = False
        Me.BEBU_WUG.Location = New System.Drawing.Point(743, 108)
        Me.BEBU_WUG.Margin = New System.Windows.Forms.Padding(4)
        Me.BEBU_WUG.MaskInput = "nnnnnnnnnn"
        Me.BEBU_WUG.MaxValue = CType(9999999999, Long)
        Me.BEBU_WUG.MinValue = 0
        Me.BEBU_WUG.Name = "BEBU_WUG"
        Me.BEBU_WUG.Size = New System.Drawing.Size(120, 24)
        Me.BEBU_WUG.TabIndex = 35
        Me.BEBU_WUG.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo33.ToolTipTextFormatted = "Sachkonto für Programmmodul: Controlling"
        Me.UTOOLTIP.SetUltraToolTip(Me.BEBU_WUG, UltraToolTipInfo33)
        '
        'BGK
        '
        Me.BGK.iBSAutoSelect = True
        Me.BGK.iBSFNr = 0
        Me.BGK.iBSMerkmal01 = Nothing
        Me.BGK.iBSMerkmal02 = Nothing
        Me.BGK.iBSPruefStatus = Nothing
        Me.BGK.iBSSMOD_ok = False
        Me.BGK.Location = New System.Drawing.Point(143, 60)
        Me.BGK.Margin = New System.Windows.Forms.Padding(4)
        Me.BGK.MaskInput = "nnn.nnnnnn"
        Me.BGK.MaxValue = 999
        Me.BGK.MinValue = 0
        Me.BGK.Name = "BGK"
        Me.BGK.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.BGK.Size = New System.Drawing.Size(107, 24)
        Me.BGK.TabIndex = 23
        Me.BGK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo34.ToolTipTextFormatted = "Faktor für BGK"
        Me.UTOOLTIP.SetUltraToolTip(Me.BGK, UltraToolTipInfo34)
        '
        'B_Excel
        '
        Me.B_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Excel.Image = CType(resources.GetObject("B_Excel.Image"), System.Drawing.Image)
        Me.B_Excel.Location = New System.Drawing.Point(323, 500)
        Me.B_Excel.Margin = New System.Windows.Forms.Padding(4)
        Me.B_Excel.Name = "B_Excel"
        Me.B_Excel.Size = New System.Drawing.Size(29, 25)
        Me.B_Excel.TabIndex = 817
        UltraToolTipInfo21.ToolTipText = "Übergabe und Anzeige in Excel"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_Excel, UltraToolTipInfo21)
        Me.B_Excel.UseVisualStyleBackColor = True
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
        Me.START_GE.Location = New System.Drawing.Point(344, 895)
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
        Me.F7.Location = New System.Drawing.Point(727, 597)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(133, 25)
        Me.F7.TabIndex = 51
        Me.F7.Text = "F7: Ende"
        UltraToolTipInfo25.ToolTipTextFormatted = "Programmende oder <span style=""text-decoration:underline;"">Nicht Speichern</span> " &
    "von geänderten Daten."
        Me.UTOOLTIP.SetUltraToolTip(Me.F7, UltraToolTipInfo25)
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
        Me.Panel1.Size = New System.Drawing.Size(1268, 533)
        Me.Panel1.TabIndex = 295
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_VER.Location = New System.Drawing.Point(1, 1)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SUEIN)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.B_SUCH)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.B_Excel)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.KAANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_FAK)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_ALG)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_KA_NR)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1266, 530)
        Me.SPLITTER_VER.SplitterDistance = 357
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.Location = New System.Drawing.Point(0, 500)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(289, 25)
        Me.SUEIN.TabIndex = 820
        UltraToolTipInfo24.ToolTipText = "Suchbegriff"
        UltraToolTipInfo24.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo24)
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = My.Resources.Resources.forwd_16
        Me.B_SUCH.Location = New System.Drawing.Point(294, 500)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(27, 25)
        Me.B_SUCH.TabIndex = 821
        UltraToolTipInfo23.ToolTipText = "Starten der Suche. Keine Eingabe: Es wird alles angezeigt."
        UltraToolTipInfo23.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo23)
        Me.B_SUCH.UseVisualStyleBackColor = True
        '
        'KAANZ
        '
        Me.KAANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance112.BackColor = System.Drawing.SystemColors.Window
        Appearance112.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KAANZ.DisplayLayout.Appearance = Appearance112
        Me.KAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance113.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance113.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance113.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance113.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.GroupByBox.Appearance = Appearance113
        Appearance114.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance114
        Me.KAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance115.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance115.BackColor2 = System.Drawing.SystemColors.Control
        Appearance115.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance115.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance115
        Me.KAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.KAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance116.BackColor = System.Drawing.SystemColors.Window
        Appearance116.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance116
        Appearance117.BackColor = System.Drawing.SystemColors.Highlight
        Appearance117.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance117
        Me.KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance118.BackColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance118
        Appearance119.BorderColor = System.Drawing.Color.Silver
        Appearance119.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KAANZ.DisplayLayout.Override.CellAppearance = Appearance119
        Me.KAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance120.BackColor = System.Drawing.SystemColors.Control
        Appearance120.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance120.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance120.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance120.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance120
        Appearance121.TextHAlignAsString = "Left"
        Me.KAANZ.DisplayLayout.Override.HeaderAppearance = Appearance121
        Me.KAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance122.BackColor = System.Drawing.SystemColors.Window
        Appearance122.BorderColor = System.Drawing.Color.Silver
        Me.KAANZ.DisplayLayout.Override.RowAppearance = Appearance122
        Me.KAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance123.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance123
        Me.KAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KAANZ.iBSHilfe_Einsprung = Nothing
        Me.KAANZ.iBSMerkmal01 = Nothing
        Me.KAANZ.iBSMerkmal02 = Nothing
        Me.KAANZ.Location = New System.Drawing.Point(0, 0)
        Me.KAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KAANZ.Name = "KAANZ"
        Me.KAANZ.Size = New System.Drawing.Size(353, 498)
        Me.KAANZ.TabIndex = 60
        '
        'GB_FAK
        '
        Me.GB_FAK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_FAK.Controls.Add(Me.LN_PRO)
        Me.GB_FAK.Controls.Add(Me.SK_PRO)
        Me.GB_FAK.Controls.Add(Me.LB_PRO)
        Me.GB_FAK.Controls.Add(Me.LB_Formel)
        Me.GB_FAK.Controls.Add(Me.LB_WUG_PRO)
        Me.GB_FAK.Controls.Add(Me.LB_AGK_PRO)
        Me.GB_FAK.Controls.Add(Me.BGK)
        Me.GB_FAK.Controls.Add(Me.LB_BGK_PRO)
        Me.GB_FAK.Controls.Add(Me.KOM)
        Me.GB_FAK.Controls.Add(Me.BEBU_WUG)
        Me.GB_FAK.Controls.Add(Me.BEBU_AGK)
        Me.GB_FAK.Controls.Add(Me.BEBU_BGK)
        Me.GB_FAK.Controls.Add(Me.BEBU_ZUF)
        Me.GB_FAK.Controls.Add(Me.BEBU_SACH)
        Me.GB_FAK.Controls.Add(Me.BFAK)
        Me.GB_FAK.Controls.Add(Me.MLB)
        Me.GB_FAK.Controls.Add(Me.ML)
        Me.GB_FAK.Controls.Add(Me.WUG)
        Me.GB_FAK.Controls.Add(Me.AGK)
        Me.GB_FAK.Controls.Add(Me.ZFAK)
        Me.GB_FAK.Controls.Add(Me.KFAK)
        Me.GB_FAK.Controls.Add(Me.IBSLabel24)
        Me.GB_FAK.Controls.Add(Me.IBSLabel23)
        Me.GB_FAK.Controls.Add(Me.IBSLabel22)
        Me.GB_FAK.Controls.Add(Me.IBSLabel21)
        Me.GB_FAK.Controls.Add(Me.IBSLabel20)
        Me.GB_FAK.Controls.Add(Me.IBSLabel19)
        Me.GB_FAK.Controls.Add(Me.MLB_Label)
        Me.GB_FAK.Controls.Add(Me.IBSLabel17)
        Me.GB_FAK.Controls.Add(Me.IBSLabel16)
        Me.GB_FAK.Controls.Add(Me.IBSLabel15)
        Me.GB_FAK.Controls.Add(Me.IBSLabel14)
        Me.GB_FAK.Controls.Add(Me.IBSLabel13)
        Me.GB_FAK.Controls.Add(Me.MLN_Label)
        Me.GB_FAK.Controls.Add(Me.IBSLabel11)
        Me.GB_FAK.iBSHilfe_Einsprung = Nothing
        Me.GB_FAK.iBSMerkmal01 = Nothing
        Me.GB_FAK.iBSMerkmal02 = Nothing
        Me.GB_FAK.Location = New System.Drawing.Point(3, 247)
        Me.GB_FAK.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FAK.Name = "GB_FAK"
        Me.GB_FAK.Size = New System.Drawing.Size(876, 425)
        Me.GB_FAK.TabIndex = 292
        '
        'LN_PRO
        '
        Me.LN_PRO.iBSAutoSelect = True
        Me.LN_PRO.iBSFNr = 0
        Me.LN_PRO.iBSMerkmal01 = Nothing
        Me.LN_PRO.iBSMerkmal02 = Nothing
        Me.LN_PRO.iBSPruefStatus = Nothing
        Me.LN_PRO.iBSSMOD_ok = False
        Me.LN_PRO.Location = New System.Drawing.Point(439, 36)
        Me.LN_PRO.Margin = New System.Windows.Forms.Padding(4)
        Me.LN_PRO.MaskInput = "nnn.nn"
        Me.LN_PRO.MaxValue = 999
        Me.LN_PRO.MinValue = 0
        Me.LN_PRO.Name = "LN_PRO"
        Me.LN_PRO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.LN_PRO.Size = New System.Drawing.Size(80, 24)
        Me.LN_PRO.TabIndex = 827
        Me.LN_PRO.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo26.ToolTipTextFormatted = "Lohnnebenkostenanteil in % (--&gt;Formblatt 221)."
        Me.UTOOLTIP.SetUltraToolTip(Me.LN_PRO, UltraToolTipInfo26)
        '
        'SK_PRO
        '
        Me.SK_PRO.iBSAutoSelect = True
        Me.SK_PRO.iBSFNr = 0
        Me.SK_PRO.iBSMerkmal01 = Nothing
        Me.SK_PRO.iBSMerkmal02 = Nothing
        Me.SK_PRO.iBSPruefStatus = Nothing
        Me.SK_PRO.iBSSMOD_ok = False
        Me.SK_PRO.Location = New System.Drawing.Point(359, 36)
        Me.SK_PRO.Margin = New System.Windows.Forms.Padding(4)
        Me.SK_PRO.MaskInput = "nnn.nn"
        Me.SK_PRO.MaxValue = 999
        Me.SK_PRO.MinValue = 0
        Me.SK_PRO.Name = "SK_PRO"
        Me.SK_PRO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.SK_PRO.Size = New System.Drawing.Size(80, 24)
        Me.SK_PRO.TabIndex = 826
        Me.SK_PRO.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo27.ToolTipTextFormatted = "Sozialanteil (Lohn) in % (--&gt;Formblatt 221)"
        Me.UTOOLTIP.SetUltraToolTip(Me.SK_PRO, UltraToolTipInfo27)
        '
        'LB_PRO
        '
        Me.LB_PRO.iBSMerkmal01 = Nothing
        Me.LB_PRO.iBSMerkmal02 = Nothing
        Me.LB_PRO.Location = New System.Drawing.Point(269, 32)
        Me.LB_PRO.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_PRO.Name = "LB_PRO"
        Me.LB_PRO.Size = New System.Drawing.Size(83, 28)
        Me.LB_PRO.TabIndex = 828
        Me.LB_PRO.Text = "oder %"
        Me.LB_PRO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_Formel
        '
        Me.LB_Formel.Font = New System.Drawing.Font("Courier New", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Formel.ForeColor = System.Drawing.Color.Blue
        Me.LB_Formel.Location = New System.Drawing.Point(143, 174)
        Me.LB_Formel.Name = "LB_Formel"
        Me.LB_Formel.Size = New System.Drawing.Size(731, 75)
        Me.LB_Formel.TabIndex = 320
        Me.LB_Formel.Text = resources.GetString("LB_Formel.Text")
        '
        'KOM
        '
        Me.KOM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KOM.AutoSize = False
        Me.KOM.iBSAutoSelect = True
        Me.KOM.iBSFNr = 0
        Me.KOM.iBSMerkmal01 = Nothing
        Me.KOM.iBSMerkmal02 = Nothing
        Me.KOM.iBSPruefStatus = Nothing
        Me.KOM.iBSSMOD_ok = False
        Me.KOM.Location = New System.Drawing.Point(143, 252)
        Me.KOM.Margin = New System.Windows.Forms.Padding(4)
        Me.KOM.MaxLength = 100
        Me.KOM.Name = "KOM"
        Me.KOM.Size = New System.Drawing.Size(718, 25)
        Me.KOM.TabIndex = 40
        '
        'IBSLabel24
        '
        Me.IBSLabel24.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel24.iBSMerkmal01 = Nothing
        Me.IBSLabel24.iBSMerkmal02 = Nothing
        Me.IBSLabel24.Location = New System.Drawing.Point(598, 108)
        Me.IBSLabel24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel24.Name = "IBSLabel24"
        Me.IBSLabel24.Size = New System.Drawing.Size(129, 24)
        Me.IBSLabel24.TabIndex = 307
        Me.IBSLabel24.Text = "Sachkonto W+G"
        Me.IBSLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel23
        '
        Me.IBSLabel23.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel23.iBSMerkmal01 = Nothing
        Me.IBSLabel23.iBSMerkmal02 = Nothing
        Me.IBSLabel23.Location = New System.Drawing.Point(598, 84)
        Me.IBSLabel23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel23.Name = "IBSLabel23"
        Me.IBSLabel23.Size = New System.Drawing.Size(129, 24)
        Me.IBSLabel23.TabIndex = 306
        Me.IBSLabel23.Text = "Sachkonto AGK"
        Me.IBSLabel23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel22
        '
        Me.IBSLabel22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel22.iBSMerkmal01 = Nothing
        Me.IBSLabel22.iBSMerkmal02 = Nothing
        Me.IBSLabel22.Location = New System.Drawing.Point(598, 60)
        Me.IBSLabel22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel22.Name = "IBSLabel22"
        Me.IBSLabel22.Size = New System.Drawing.Size(129, 24)
        Me.IBSLabel22.TabIndex = 305
        Me.IBSLabel22.Text = "Sachkonto BGK"
        Me.IBSLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel19
        '
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(9, 252)
        Me.IBSLabel19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(112, 28)
        Me.IBSLabel19.TabIndex = 302
        Me.IBSLabel19.Text = "Kommentar"
        Me.IBSLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MLB_Label
        '
        Me.MLB_Label.iBSMerkmal01 = Nothing
        Me.MLB_Label.iBSMerkmal02 = Nothing
        Me.MLB_Label.Location = New System.Drawing.Point(269, 142)
        Me.MLB_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.MLB_Label.Name = "MLB_Label"
        Me.MLB_Label.Size = New System.Drawing.Size(84, 24)
        Me.MLB_Label.TabIndex = 301
        Me.MLB_Label.Text = "ML Brutto"
        Me.MLB_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel17
        '
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(9, 142)
        Me.IBSLabel17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(110, 24)
        Me.IBSLabel17.TabIndex = 300
        Me.IBSLabel17.Text = "Bruttofaktor"
        Me.IBSLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel16
        '
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(9, 108)
        Me.IBSLabel16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(112, 24)
        Me.IBSLabel16.TabIndex = 299
        Me.IBSLabel16.Text = "Faktor W+G"
        Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel15
        '
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(9, 84)
        Me.IBSLabel15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(111, 24)
        Me.IBSLabel15.TabIndex = 298
        Me.IBSLabel15.Text = "Faktor AGK"
        Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel14
        '
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(9, 60)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(111, 24)
        Me.IBSLabel14.TabIndex = 297
        Me.IBSLabel14.Text = "Faktor BGK"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(9, 36)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(113, 24)
        Me.IBSLabel13.TabIndex = 296
        Me.IBSLabel13.Text = "Zuschlagsfaktor"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MLN_Label
        '
        Me.MLN_Label.iBSMerkmal01 = Nothing
        Me.MLN_Label.iBSMerkmal02 = Nothing
        Me.MLN_Label.Location = New System.Drawing.Point(269, 8)
        Me.MLN_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.MLN_Label.Name = "MLN_Label"
        Me.MLN_Label.Size = New System.Drawing.Size(83, 28)
        Me.MLN_Label.TabIndex = 295
        Me.MLN_Label.Text = "ML Netto"
        Me.MLN_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(9, 12)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(113, 24)
        Me.IBSLabel11.TabIndex = 293
        Me.IBSLabel11.Text = "Korrekturfaktor"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_ALG
        '
        Me.GB_ALG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ALG.Controls.Add(Me.CB_BGK)
        Me.GB_ALG.Controls.Add(Me.LB_HKA)
        Me.GB_ALG.Controls.Add(Me.IBSLabel10)
        Me.GB_ALG.Controls.Add(Me.KA_SUM)
        Me.GB_ALG.Controls.Add(Me.CB_P03)
        Me.GB_ALG.Controls.Add(Me.KAART)
        Me.GB_ALG.Controls.Add(Me.IBSLabel9)
        Me.GB_ALG.Controls.Add(Me.CB_STD)
        Me.GB_ALG.Controls.Add(Me.CB_EUR)
        Me.GB_ALG.Controls.Add(Me.CB_MIT_FAK)
        Me.GB_ALG.Controls.Add(Me.CB_MIT_LEI)
        Me.GB_ALG.Controls.Add(Me.H_ME)
        Me.GB_ALG.Controls.Add(Me.IBSLabel6)
        Me.GB_ALG.Controls.Add(Me.FELD)
        Me.GB_ALG.Controls.Add(Me.FELD_BEZ)
        Me.GB_ALG.Controls.Add(Me.IBSLabel3)
        Me.GB_ALG.Controls.Add(Me.IBSLabel2)
        Me.GB_ALG.Controls.Add(Me.KBEZ)
        Me.GB_ALG.Controls.Add(Me.BEZ)
        Me.GB_ALG.iBSHilfe_Einsprung = Nothing
        Me.GB_ALG.iBSMerkmal01 = Nothing
        Me.GB_ALG.iBSMerkmal02 = Nothing
        Me.GB_ALG.Location = New System.Drawing.Point(4, 69)
        Me.GB_ALG.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ALG.Name = "GB_ALG"
        Me.GB_ALG.Size = New System.Drawing.Size(876, 170)
        Me.GB_ALG.TabIndex = 291
        '
        'LB_HKA
        '
        Me.LB_HKA.iBSMerkmal01 = Nothing
        Me.LB_HKA.iBSMerkmal02 = Nothing
        Me.LB_HKA.Location = New System.Drawing.Point(9, 110)
        Me.LB_HKA.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_HKA.Name = "LB_HKA"
        Me.LB_HKA.Size = New System.Drawing.Size(128, 24)
        Me.LB_HKA.TabIndex = 317
        Me.LB_HKA.Text = "Hauptkostenart"
        Me.LB_HKA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(9, 86)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(128, 24)
        Me.IBSLabel9.TabIndex = 311
        Me.IBSLabel9.Text = "Zuordnung"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo28.ToolTipTextFormatted = "=Spalte des EFB 1a Blattes"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel9, UltraToolTipInfo28)
        '
        'CB_STD
        '
        Me.CB_STD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_STD.iBSMerkmal01 = Nothing
        Me.CB_STD.iBSMerkmal02 = Nothing
        Me.CB_STD.Location = New System.Drawing.Point(722, 41)
        Me.CB_STD.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_STD.Name = "CB_STD"
        Me.CB_STD.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_STD.Size = New System.Drawing.Size(138, 24)
        Me.CB_STD.TabIndex = 9
        Me.CB_STD.Text = "Stundeneingabe"
        Me.CB_STD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo29.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>In dieser Kostenart werden " &
    "Stunden | Minuten verarbeitet."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_STD, UltraToolTipInfo29)
        Me.CB_STD.UseVisualStyleBackColor = True
        '
        'CB_EUR
        '
        Me.CB_EUR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EUR.iBSMerkmal01 = Nothing
        Me.CB_EUR.iBSMerkmal02 = Nothing
        Me.CB_EUR.Location = New System.Drawing.Point(726, 17)
        Me.CB_EUR.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EUR.Name = "CB_EUR"
        Me.CB_EUR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EUR.Size = New System.Drawing.Size(134, 24)
        Me.CB_EUR.TabIndex = 8
        Me.CB_EUR.Text = "Betragseingabe"
        Me.CB_EUR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo30.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>In dieser Kostenart werden" &
    " Beträge verarbeitet."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EUR, UltraToolTipInfo30)
        Me.CB_EUR.UseVisualStyleBackColor = True
        '
        'H_ME
        '
        Me.H_ME.AutoSize = False
        Me.H_ME.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Appearance124.BackColor = System.Drawing.SystemColors.Window
        Appearance124.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.H_ME.DisplayLayout.Appearance = Appearance124
        Me.H_ME.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.H_ME.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance125.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance125.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance125.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance125.BorderColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.GroupByBox.Appearance = Appearance125
        Appearance126.ForeColor = System.Drawing.SystemColors.GrayText
        Me.H_ME.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance126
        Me.H_ME.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance127.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance127.BackColor2 = System.Drawing.SystemColors.Control
        Appearance127.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance127.ForeColor = System.Drawing.SystemColors.GrayText
        Me.H_ME.DisplayLayout.GroupByBox.PromptAppearance = Appearance127
        Me.H_ME.DisplayLayout.MaxColScrollRegions = 1
        Me.H_ME.DisplayLayout.MaxRowScrollRegions = 1
        Appearance128.BackColor = System.Drawing.SystemColors.Window
        Appearance128.ForeColor = System.Drawing.SystemColors.ControlText
        Me.H_ME.DisplayLayout.Override.ActiveCellAppearance = Appearance128
        Appearance129.BackColor = System.Drawing.SystemColors.Highlight
        Appearance129.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.H_ME.DisplayLayout.Override.ActiveRowAppearance = Appearance129
        Me.H_ME.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.H_ME.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance130.BackColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.Override.CardAreaAppearance = Appearance130
        Appearance131.BorderColor = System.Drawing.Color.Silver
        Appearance131.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.H_ME.DisplayLayout.Override.CellAppearance = Appearance131
        Me.H_ME.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.H_ME.DisplayLayout.Override.CellPadding = 0
        Appearance132.BackColor = System.Drawing.SystemColors.Control
        Appearance132.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance132.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance132.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance132.BorderColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.Override.GroupByRowAppearance = Appearance132
        Appearance133.TextHAlignAsString = "Left"
        Me.H_ME.DisplayLayout.Override.HeaderAppearance = Appearance133
        Me.H_ME.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.H_ME.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance134.BackColor = System.Drawing.SystemColors.Window
        Appearance134.BorderColor = System.Drawing.Color.Silver
        Me.H_ME.DisplayLayout.Override.RowAppearance = Appearance134
        Me.H_ME.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance135.BackColor = System.Drawing.SystemColors.ControlLight
        Me.H_ME.DisplayLayout.Override.TemplateAddRowAppearance = Appearance135
        Me.H_ME.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.H_ME.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.H_ME.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.H_ME.iBSMerkmal01 = Nothing
        Me.H_ME.iBSMerkmal02 = Nothing
        Me.H_ME.Location = New System.Drawing.Point(143, 64)
        Me.H_ME.Margin = New System.Windows.Forms.Padding(4)
        Me.H_ME.MaxLength = 4
        Me.H_ME.Name = "H_ME"
        Me.H_ME.Size = New System.Drawing.Size(93, 24)
        Me.H_ME.TabIndex = 3
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(9, 62)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(128, 24)
        Me.IBSLabel6.TabIndex = 300
        Me.IBSLabel6.Text = "Mengeneinheit"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(9, 38)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(128, 24)
        Me.IBSLabel3.TabIndex = 295
        Me.IBSLabel3.Text = "Kurzbez."
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 14)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(129, 24)
        Me.IBSLabel2.TabIndex = 294
        Me.IBSLabel2.Text = "Bezeichnung"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BEZ
        '
        Me.BEZ.AutoSize = False
        Me.BEZ.iBSAutoSelect = True
        Me.BEZ.iBSFNr = 0
        Me.BEZ.iBSMerkmal01 = Nothing
        Me.BEZ.iBSMerkmal02 = Nothing
        Me.BEZ.iBSPruefStatus = Nothing
        Me.BEZ.iBSSMOD_ok = False
        Me.BEZ.Location = New System.Drawing.Point(143, 16)
        Me.BEZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BEZ.MaxLength = 100
        Me.BEZ.Name = "BEZ"
        Me.BEZ.Size = New System.Drawing.Size(350, 24)
        Me.BEZ.TabIndex = 1
        Me.BEZ.WordWrap = False
        '
        'GB_KA_NR
        '
        Me.GB_KA_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_KA_NR.Controls.Add(Me.ZUGRU)
        Me.GB_KA_NR.Controls.Add(Me.IBSLabel54)
        Me.GB_KA_NR.Controls.Add(Me.NUMMER)
        Me.GB_KA_NR.Controls.Add(Me.IBSLabel1)
        Me.GB_KA_NR.iBSHilfe_Einsprung = Nothing
        Me.GB_KA_NR.iBSMerkmal01 = Nothing
        Me.GB_KA_NR.iBSMerkmal02 = Nothing
        Me.GB_KA_NR.Location = New System.Drawing.Point(4, 4)
        Me.GB_KA_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_KA_NR.Name = "GB_KA_NR"
        Me.GB_KA_NR.Size = New System.Drawing.Size(876, 58)
        Me.GB_KA_NR.TabIndex = 290
        '
        'NUMMER
        '
        Me.NUMMER.AutoSize = False
        Me.NUMMER.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NUMMER.iBSAutoSelect = True
        Me.NUMMER.iBSFNr = 0
        Me.NUMMER.iBSMerkmal01 = Nothing
        Me.NUMMER.iBSMerkmal02 = Nothing
        Me.NUMMER.iBSPruefStatus = Nothing
        Me.NUMMER.iBSSMOD_ok = False
        Me.NUMMER.Location = New System.Drawing.Point(143, 15)
        Me.NUMMER.Margin = New System.Windows.Forms.Padding(4)
        Me.NUMMER.MaxLength = 10
        Me.NUMMER.Name = "NUMMER"
        Me.NUMMER.Size = New System.Drawing.Size(108, 25)
        Me.NUMMER.TabIndex = 0
        UltraToolTipInfo31.ToolTipTextFormatted = "Neuanlage oder Ändern einer Kostenart: Nummer eingeben, dann mit 'Enter' auslösen" &
    "!"
        Me.UTOOLTIP.SetUltraToolTip(Me.NUMMER, UltraToolTipInfo31)
        Me.NUMMER.WordWrap = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(9, 15)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel1.TabIndex = 293
        Me.IBSLabel1.Text = "Kostenartnummer"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(461, 597)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(133, 25)
        Me.F5.TabIndex = 53
        Me.F5.Text = "F5: Kostenart -"
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(594, 597)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(133, 25)
        Me.F6.TabIndex = 52
        Me.F6.Text = "F6: Kostenart +"
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(1128, 597)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(133, 25)
        Me.F12.TabIndex = 296
        Me.F12.Text = "F12:  Löschen"
        Me.F12.UseVisualStyleBackColor = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(994, 597)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(133, 25)
        Me.F11.TabIndex = 819
        Me.F11.Text = "F11: Drucken"
        '
        'KABKA111
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 660)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.F12)
        Me.Controls.Add(Me.F6)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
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
        Me.MinimizeBox = False
        Me.Name = "KABKA111"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABKA111 - Kostenarten"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.F6, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZUGRU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KFAK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZFAK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AGK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WUG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BFAK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KAART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FELD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FELD_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KBEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEBU_SACH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEBU_ZUF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEBU_BGK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEBU_AGK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEBU_WUG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BGK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_FAK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_FAK.ResumeLayout(False)
        Me.GB_FAK.PerformLayout()
        CType(Me.LN_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SK_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALG.ResumeLayout(False)
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_KA_NR.ResumeLayout(False)
        Me.GB_KA_NR.PerformLayout()
        CType(Me.NUMMER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
