Partial Class KASBK008
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KASBK008))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Dieser Belegkreis gilt für die Allgemeinfaktura.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Allgemeinfaktura!", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Allgemeinfaktura!", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Allgemeinfaktura!", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Allgemeinfaktura!", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Allgemeinfaktura!", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Basisnummer mit mehr als 10 Stellen!", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Allgemeinfaktura!", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Dieser Belegkreis gilt für die Mengenermittlung.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter oder Strg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuer Datensatz", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Exportieren nach Excel oder PDF (--> Option: Exportart).", Infragistics.Win.ToolTipImage.[Default], "Export", Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsb_380 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LOESCHEN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_PANRELI = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_N = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_X = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator58 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.FirmenwechselToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscb_FIRMA = New System.Windows.Forms.ToolStripComboBox()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.RNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_ALF = New CYLARIA.ENTW.iBS.iBSCheckBox()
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
        Me.Panel_LI = New System.Windows.Forms.Panel()
        Me.BKANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.Panel_RE = New System.Windows.Forms.Panel()
        Me.GB_KA_NR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.H_BKR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_JAHR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_ALG = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BKR_FIBU_G = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BKR_FIBU_A = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BKR_FIBU_S = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BKR_FIBU_T = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BKR_FIBU_R = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuGroupBox3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox4 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.DD_USER_05 = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.LB_USER_05 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_USER_04 = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.LB_USER_04 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_USER_03 = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.LB_USER_03 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_USER_02 = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.LB_USER_02 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.DD_USER_01 = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.RNR15 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_USER_01 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_ART = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.LB_Rechnungsart = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_MAS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RNR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        Me.Panel_LI.SuspendLayout()
        CType(Me.BKANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_RE.SuspendLayout()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_KA_NR.SuspendLayout()
        CType(Me.H_BKR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_JAHR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ALG.SuspendLayout()
        CType(Me.BKR_FIBU_G, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BKR_FIBU_A, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BKR_FIBU_S, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BKR_FIBU_T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BKR_FIBU_R, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox3.SuspendLayout()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_USER_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_USER_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_USER_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_USER_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_USER_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RNR15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_ART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_380, Me.ToolStripSeparator13, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.ToolStripSeparator8, Me.tsb_QUICKY, Me.ToolStripSeparator17, Me.tsb_LOESCHEN, Me.ToolStripSeparator7, Me.ToolStripSeparator21, Me.tsb_PANRELI, Me.ToolStripSeparator24, Me.tsb_NORM, Me.ToolStripSeparator26})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(992, 25)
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
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LOESCHEN
        '
        Me.tsb_LOESCHEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOESCHEN.Image = My.Resources.Resources.trash_16
        Me.tsb_LOESCHEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOESCHEN.Name = "tsb_LOESCHEN"
        Me.tsb_LOESCHEN.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 25)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE, Me.FirmenwechselToolStripMenuItem})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(992, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator18, Me.tsm_F, Me.tsm_N, Me.tsm_X, Me.ToolStripSeparator58, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_QUICKY, Me.ToolStripSeparator19, Me.tsm_NORM, Me.ToolStripSeparator12, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(266, 6)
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
        'ToolStripSeparator58
        '
        Me.ToolStripSeparator58.Name = "ToolStripSeparator58"
        Me.ToolStripSeparator58.Size = New System.Drawing.Size(266, 6)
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
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(269, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(266, 6)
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
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator16, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_SCHRIST, Me.tsm_TT, Me.tsm_TON, Me.ToolStripSeparator11})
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
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator15})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(228, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(220, 6)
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
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(220, 6)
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
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator20, Me.tsm_INFO, Me.ToolStripSeparator4, Me.tsm_FAVI, Me.ToolStripSeparator5})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(28, 24)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(157, 6)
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
        'FirmenwechselToolStripMenuItem
        '
        Me.FirmenwechselToolStripMenuItem.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.FirmenwechselToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscb_FIRMA})
        Me.FirmenwechselToolStripMenuItem.Image = My.Resources.Resources.ref_16
        Me.FirmenwechselToolStripMenuItem.Name = "FirmenwechselToolStripMenuItem"
        Me.FirmenwechselToolStripMenuItem.Size = New System.Drawing.Size(134, 24)
        Me.FirmenwechselToolStripMenuItem.Text = "Firmenwechsel"
        '
        'tscb_FIRMA
        '
        Me.tscb_FIRMA.Name = "tscb_FIRMA"
        Me.tscb_FIRMA.Size = New System.Drawing.Size(121, 28)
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
        Me.F8.Location = New System.Drawing.Point(587, 645)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 25)
        Me.F8.TabIndex = 50
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo1.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F8.UseVisualStyleBackColor = False
        '
        'RNR
        '
        Appearance1.ForeColor = System.Drawing.Color.Red
        Me.RNR.Appearance = Appearance1
        Me.RNR.AutoSize = False
        Me.RNR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.RNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RNR.iBSAutoSelect = True
        Me.RNR.iBSFNr = 0
        Me.RNR.iBSMerkmal01 = Nothing
        Me.RNR.iBSMerkmal02 = Nothing
        Me.RNR.iBSPruefStatus = Nothing
        Me.RNR.iBSSMOD_ok = False
        Me.RNR.Location = New System.Drawing.Point(141, 41)
        Me.RNR.Margin = New System.Windows.Forms.Padding(4)
        Me.RNR.MaxLength = 10
        Me.RNR.Name = "RNR"
        Me.RNR.Size = New System.Drawing.Size(100, 25)
        Me.RNR.TabIndex = 3
        UltraToolTipInfo2.ToolTipTextFormatted = "Aktuelle Rechnungsnummer für diesen Belegkreis."
        Me.UTOOLTIP.SetUltraToolTip(Me.RNR, UltraToolTipInfo2)
        Me.RNR.WordWrap = False
        '
        'CB_ALF
        '
        Me.CB_ALF.iBSMerkmal01 = Nothing
        Me.CB_ALF.iBSMerkmal02 = Nothing
        Me.CB_ALF.Location = New System.Drawing.Point(7, 218)
        Me.CB_ALF.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ALF.Name = "CB_ALF"
        Me.CB_ALF.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ALF.Size = New System.Drawing.Size(152, 25)
        Me.CB_ALF.TabIndex = 10
        Me.CB_ALF.Text = "ALF"
        Me.CB_ALF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo3.ToolTipText = "Aktiviert: Dieser Belegkreis gilt für die Allgemeinfaktura."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ALF, UltraToolTipInfo3)
        Me.CB_ALF.UseVisualStyleBackColor = True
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
        Me.START_GE.Location = New System.Drawing.Point(344, 945)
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
        Me.F7.Location = New System.Drawing.Point(454, 645)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(133, 25)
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
        Me.Panel1.Size = New System.Drawing.Size(992, 580)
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
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.Panel_LI)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.Panel_RE)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(988, 578)
        Me.SPLITTER_VER.SplitterDistance = 277
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'Panel_LI
        '
        Me.Panel_LI.Controls.Add(Me.BKANZ)
        Me.Panel_LI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_LI.Location = New System.Drawing.Point(0, 0)
        Me.Panel_LI.Name = "Panel_LI"
        Me.Panel_LI.Size = New System.Drawing.Size(273, 574)
        Me.Panel_LI.TabIndex = 334
        '
        'BKANZ
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BKANZ.DisplayLayout.Appearance = Appearance2
        Me.BKANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BKANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.BKANZ.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BKANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.BKANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BKANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.BKANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.BKANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BKANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BKANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.BKANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BKANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.BKANZ.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BKANZ.DisplayLayout.Override.CellAppearance = Appearance9
        Me.BKANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.BKANZ.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.BKANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.BKANZ.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.BKANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BKANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.BKANZ.DisplayLayout.Override.RowAppearance = Appearance12
        Me.BKANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BKANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.BKANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BKANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BKANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BKANZ.iBSHilfe_Einsprung = Nothing
        Me.BKANZ.iBSMerkmal01 = Nothing
        Me.BKANZ.iBSMerkmal02 = Nothing
        Me.BKANZ.Location = New System.Drawing.Point(0, 0)
        Me.BKANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BKANZ.Name = "BKANZ"
        Me.BKANZ.Size = New System.Drawing.Size(223, 357)
        Me.BKANZ.TabIndex = 60
        '
        'Panel_RE
        '
        Me.Panel_RE.Controls.Add(Me.GB_KA_NR)
        Me.Panel_RE.Controls.Add(Me.GB_ALG)
        Me.Panel_RE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_RE.Location = New System.Drawing.Point(0, 0)
        Me.Panel_RE.Name = "Panel_RE"
        Me.Panel_RE.Size = New System.Drawing.Size(702, 574)
        Me.Panel_RE.TabIndex = 292
        '
        'GB_KA_NR
        '
        Me.GB_KA_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_KA_NR.Controls.Add(Me.H_BKR)
        Me.GB_KA_NR.Controls.Add(Me.H_JAHR)
        Me.GB_KA_NR.Controls.Add(Me.IBSLabel1)
        Me.GB_KA_NR.iBSHilfe_Einsprung = Nothing
        Me.GB_KA_NR.iBSMerkmal01 = Nothing
        Me.GB_KA_NR.iBSMerkmal02 = Nothing
        Me.GB_KA_NR.Location = New System.Drawing.Point(15, 14)
        Me.GB_KA_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_KA_NR.Name = "GB_KA_NR"
        Me.GB_KA_NR.Size = New System.Drawing.Size(680, 58)
        Me.GB_KA_NR.TabIndex = 290
        '
        'H_BKR
        '
        Me.H_BKR.AutoSize = False
        Me.H_BKR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_BKR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_BKR.iBSAutoSelect = True
        Me.H_BKR.iBSFNr = 0
        Me.H_BKR.iBSMerkmal01 = Nothing
        Me.H_BKR.iBSMerkmal02 = Nothing
        Me.H_BKR.iBSPruefStatus = Nothing
        Me.H_BKR.iBSSMOD_ok = False
        Me.H_BKR.Location = New System.Drawing.Point(221, 15)
        Me.H_BKR.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BKR.MaxLength = 2
        Me.H_BKR.Name = "H_BKR"
        Me.H_BKR.Size = New System.Drawing.Size(30, 25)
        Me.H_BKR.TabIndex = 1
        UltraToolTipInfo4.ToolTipText = "Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_BKR, UltraToolTipInfo4)
        Me.H_BKR.WordWrap = False
        '
        'H_JAHR
        '
        Me.H_JAHR.AutoSize = False
        Me.H_JAHR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_JAHR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_JAHR.iBSAutoSelect = True
        Me.H_JAHR.iBSFNr = 0
        Me.H_JAHR.iBSMerkmal01 = Nothing
        Me.H_JAHR.iBSMerkmal02 = Nothing
        Me.H_JAHR.iBSPruefStatus = Nothing
        Me.H_JAHR.iBSSMOD_ok = False
        Me.H_JAHR.Location = New System.Drawing.Point(141, 15)
        Me.H_JAHR.Margin = New System.Windows.Forms.Padding(4)
        Me.H_JAHR.MaxLength = 4
        Me.H_JAHR.Name = "H_JAHR"
        Me.H_JAHR.Size = New System.Drawing.Size(60, 25)
        Me.H_JAHR.TabIndex = 0
        UltraToolTipInfo5.ToolTipText = "Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_JAHR, UltraToolTipInfo5)
        Me.H_JAHR.WordWrap = False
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
        Me.IBSLabel1.Text = "Jahr - Belegkreis"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_ALG
        '
        Me.GB_ALG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ALG.Controls.Add(Me.IBSLabel12)
        Me.GB_ALG.Controls.Add(Me.IBSLabel11)
        Me.GB_ALG.Controls.Add(Me.IBSLabel10)
        Me.GB_ALG.Controls.Add(Me.IBSLabel9)
        Me.GB_ALG.Controls.Add(Me.IBSLabel8)
        Me.GB_ALG.Controls.Add(Me.BKR_FIBU_G)
        Me.GB_ALG.Controls.Add(Me.BKR_FIBU_A)
        Me.GB_ALG.Controls.Add(Me.BKR_FIBU_S)
        Me.GB_ALG.Controls.Add(Me.BKR_FIBU_T)
        Me.GB_ALG.Controls.Add(Me.BKR_FIBU_R)
        Me.GB_ALG.Controls.Add(Me.IBSuGroupBox3)
        Me.GB_ALG.Controls.Add(Me.IBSLabel6)
        Me.GB_ALG.Controls.Add(Me.IBSuGroupBox2)
        Me.GB_ALG.Controls.Add(Me.DD_USER_05)
        Me.GB_ALG.Controls.Add(Me.LB_USER_05)
        Me.GB_ALG.Controls.Add(Me.DD_USER_04)
        Me.GB_ALG.Controls.Add(Me.LB_USER_04)
        Me.GB_ALG.Controls.Add(Me.DD_USER_03)
        Me.GB_ALG.Controls.Add(Me.LB_USER_03)
        Me.GB_ALG.Controls.Add(Me.DD_USER_02)
        Me.GB_ALG.Controls.Add(Me.LB_USER_02)
        Me.GB_ALG.Controls.Add(Me.IBSuGroupBox1)
        Me.GB_ALG.Controls.Add(Me.DD_USER_01)
        Me.GB_ALG.Controls.Add(Me.IBSLabel7)
        Me.GB_ALG.Controls.Add(Me.RNR15)
        Me.GB_ALG.Controls.Add(Me.LB_USER_01)
        Me.GB_ALG.Controls.Add(Me.DD_ART)
        Me.GB_ALG.Controls.Add(Me.LB_Rechnungsart)
        Me.GB_ALG.Controls.Add(Me.IBSLabel5)
        Me.GB_ALG.Controls.Add(Me.CB_MAS)
        Me.GB_ALG.Controls.Add(Me.IBSLabel4)
        Me.GB_ALG.Controls.Add(Me.IBSLabel19)
        Me.GB_ALG.Controls.Add(Me.KOM)
        Me.GB_ALG.Controls.Add(Me.CB_ALF)
        Me.GB_ALG.Controls.Add(Me.IBSLabel3)
        Me.GB_ALG.Controls.Add(Me.IBSLabel2)
        Me.GB_ALG.Controls.Add(Me.RNR)
        Me.GB_ALG.Controls.Add(Me.BEZ)
        Me.GB_ALG.iBSHilfe_Einsprung = Nothing
        Me.GB_ALG.iBSMerkmal01 = Nothing
        Me.GB_ALG.iBSMerkmal02 = Nothing
        Me.GB_ALG.Location = New System.Drawing.Point(15, 89)
        Me.GB_ALG.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ALG.Name = "GB_ALG"
        Me.GB_ALG.Size = New System.Drawing.Size(680, 475)
        Me.GB_ALG.TabIndex = 291
        '
        'IBSLabel12
        '
        Me.IBSLabel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(581, 162)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(90, 20)
        Me.IBSLabel12.TabIndex = 858
        Me.IBSLabel12.Text = "Teilschluss..."
        '
        'IBSLabel11
        '
        Me.IBSLabel11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(471, 162)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(90, 20)
        Me.IBSLabel11.TabIndex = 857
        Me.IBSLabel11.Text = "Schluss..."
        '
        'IBSLabel10
        '
        Me.IBSLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(361, 162)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(90, 20)
        Me.IBSLabel10.TabIndex = 856
        Me.IBSLabel10.Text = "Abschläge"
        '
        'IBSLabel9
        '
        Me.IBSLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(251, 162)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(90, 20)
        Me.IBSLabel9.TabIndex = 855
        Me.IBSLabel9.Text = "Gutschriften"
        '
        'IBSLabel8
        '
        Me.IBSLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(141, 162)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(90, 20)
        Me.IBSLabel8.TabIndex = 854
        Me.IBSLabel8.Text = "Rechnungen"
        '
        'BKR_FIBU_G
        '
        Me.BKR_FIBU_G.AutoSize = False
        Me.BKR_FIBU_G.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BKR_FIBU_G.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BKR_FIBU_G.iBSAutoSelect = True
        Me.BKR_FIBU_G.iBSFNr = 0
        Me.BKR_FIBU_G.iBSMerkmal01 = Nothing
        Me.BKR_FIBU_G.iBSMerkmal02 = Nothing
        Me.BKR_FIBU_G.iBSPruefStatus = Nothing
        Me.BKR_FIBU_G.iBSSMOD_ok = False
        Me.BKR_FIBU_G.Location = New System.Drawing.Point(251, 137)
        Me.BKR_FIBU_G.Margin = New System.Windows.Forms.Padding(4)
        Me.BKR_FIBU_G.MaxLength = 2
        Me.BKR_FIBU_G.Name = "BKR_FIBU_G"
        Me.BKR_FIBU_G.Size = New System.Drawing.Size(30, 25)
        Me.BKR_FIBU_G.TabIndex = 6
        UltraToolTipInfo6.ToolTipTextFormatted = "Belegkreis der Finanzbuchhaltung. Keine Eingabe, dann wird der Belegkreis beim Ver" & _
    "buchen übernommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.BKR_FIBU_G, UltraToolTipInfo6)
        Me.BKR_FIBU_G.WordWrap = False
        '
        'BKR_FIBU_A
        '
        Me.BKR_FIBU_A.AutoSize = False
        Me.BKR_FIBU_A.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BKR_FIBU_A.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BKR_FIBU_A.iBSAutoSelect = True
        Me.BKR_FIBU_A.iBSFNr = 0
        Me.BKR_FIBU_A.iBSMerkmal01 = Nothing
        Me.BKR_FIBU_A.iBSMerkmal02 = Nothing
        Me.BKR_FIBU_A.iBSPruefStatus = Nothing
        Me.BKR_FIBU_A.iBSSMOD_ok = False
        Me.BKR_FIBU_A.Location = New System.Drawing.Point(361, 137)
        Me.BKR_FIBU_A.Margin = New System.Windows.Forms.Padding(4)
        Me.BKR_FIBU_A.MaxLength = 2
        Me.BKR_FIBU_A.Name = "BKR_FIBU_A"
        Me.BKR_FIBU_A.Size = New System.Drawing.Size(30, 25)
        Me.BKR_FIBU_A.TabIndex = 7
        UltraToolTipInfo7.ToolTipTextFormatted = "Belegkreis der Finanzbuchhaltung. Keine Eingabe, dann wird der Belegkreis beim Ver" & _
    "buchen übernommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.BKR_FIBU_A, UltraToolTipInfo7)
        Me.BKR_FIBU_A.WordWrap = False
        '
        'BKR_FIBU_S
        '
        Me.BKR_FIBU_S.AutoSize = False
        Me.BKR_FIBU_S.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BKR_FIBU_S.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BKR_FIBU_S.iBSAutoSelect = True
        Me.BKR_FIBU_S.iBSFNr = 0
        Me.BKR_FIBU_S.iBSMerkmal01 = Nothing
        Me.BKR_FIBU_S.iBSMerkmal02 = Nothing
        Me.BKR_FIBU_S.iBSPruefStatus = Nothing
        Me.BKR_FIBU_S.iBSSMOD_ok = False
        Me.BKR_FIBU_S.Location = New System.Drawing.Point(471, 137)
        Me.BKR_FIBU_S.Margin = New System.Windows.Forms.Padding(4)
        Me.BKR_FIBU_S.MaxLength = 2
        Me.BKR_FIBU_S.Name = "BKR_FIBU_S"
        Me.BKR_FIBU_S.Size = New System.Drawing.Size(30, 25)
        Me.BKR_FIBU_S.TabIndex = 8
        UltraToolTipInfo8.ToolTipTextFormatted = "Belegkreis der Finanzbuchhaltung. Keine Eingabe, dann wird der Belegkreis beim Ver" & _
    "buchen übernommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.BKR_FIBU_S, UltraToolTipInfo8)
        Me.BKR_FIBU_S.WordWrap = False
        '
        'BKR_FIBU_T
        '
        Me.BKR_FIBU_T.AutoSize = False
        Me.BKR_FIBU_T.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BKR_FIBU_T.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BKR_FIBU_T.iBSAutoSelect = True
        Me.BKR_FIBU_T.iBSFNr = 0
        Me.BKR_FIBU_T.iBSMerkmal01 = Nothing
        Me.BKR_FIBU_T.iBSMerkmal02 = Nothing
        Me.BKR_FIBU_T.iBSPruefStatus = Nothing
        Me.BKR_FIBU_T.iBSSMOD_ok = False
        Me.BKR_FIBU_T.Location = New System.Drawing.Point(581, 137)
        Me.BKR_FIBU_T.Margin = New System.Windows.Forms.Padding(4)
        Me.BKR_FIBU_T.MaxLength = 2
        Me.BKR_FIBU_T.Name = "BKR_FIBU_T"
        Me.BKR_FIBU_T.Size = New System.Drawing.Size(30, 25)
        Me.BKR_FIBU_T.TabIndex = 9
        UltraToolTipInfo9.ToolTipTextFormatted = "Belegkreis der Finanzbuchhaltung. Keine Eingabe, dann wird der Belegkreis beim Ver" & _
    "buchen übernommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.BKR_FIBU_T, UltraToolTipInfo9)
        Me.BKR_FIBU_T.WordWrap = False
        '
        'BKR_FIBU_R
        '
        Me.BKR_FIBU_R.AutoSize = False
        Me.BKR_FIBU_R.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BKR_FIBU_R.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BKR_FIBU_R.iBSAutoSelect = True
        Me.BKR_FIBU_R.iBSFNr = 0
        Me.BKR_FIBU_R.iBSMerkmal01 = Nothing
        Me.BKR_FIBU_R.iBSMerkmal02 = Nothing
        Me.BKR_FIBU_R.iBSPruefStatus = Nothing
        Me.BKR_FIBU_R.iBSSMOD_ok = False
        Me.BKR_FIBU_R.Location = New System.Drawing.Point(141, 137)
        Me.BKR_FIBU_R.Margin = New System.Windows.Forms.Padding(4)
        Me.BKR_FIBU_R.MaxLength = 2
        Me.BKR_FIBU_R.Name = "BKR_FIBU_R"
        Me.BKR_FIBU_R.Size = New System.Drawing.Size(30, 25)
        Me.BKR_FIBU_R.TabIndex = 5
        UltraToolTipInfo10.ToolTipTextFormatted = "Belegkreis der Finanzbuchhaltung. Keine Eingabe, dann wird der Belegkreis beim Ver" & _
    "buchen übernommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.BKR_FIBU_R, UltraToolTipInfo10)
        Me.BKR_FIBU_R.WordWrap = False
        '
        'IBSuGroupBox3
        '
        Me.IBSuGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox3.Controls.Add(Me.IBSuGroupBox4)
        Me.IBSuGroupBox3.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox3.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox3.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox3.Location = New System.Drawing.Point(12, 124)
        Me.IBSuGroupBox3.Name = "IBSuGroupBox3"
        Me.IBSuGroupBox3.Size = New System.Drawing.Size(647, 2)
        Me.IBSuGroupBox3.TabIndex = 842
        '
        'IBSuGroupBox4
        '
        Me.IBSuGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox4.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox4.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox4.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox4.Location = New System.Drawing.Point(0, -122)
        Me.IBSuGroupBox4.Name = "IBSuGroupBox4"
        Me.IBSuGroupBox4.Size = New System.Drawing.Size(647, 2)
        Me.IBSuGroupBox4.TabIndex = 841
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(7, 137)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel6.TabIndex = 849
        Me.IBSLabel6.Text = "Belegkreise FiBu"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(12, 192)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(647, 2)
        Me.IBSuGroupBox2.TabIndex = 841
        '
        'DD_USER_05
        '
        Me.DD_USER_05.AutoSize = False
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_USER_05.DisplayLayout.Appearance = Appearance14
        Me.DD_USER_05.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_USER_05.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_USER_05.DisplayLayout.GroupByBox.Appearance = Appearance15
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_USER_05.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance16
        Me.DD_USER_05.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance17.BackColor2 = System.Drawing.SystemColors.Control
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_USER_05.DisplayLayout.GroupByBox.PromptAppearance = Appearance17
        Me.DD_USER_05.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_USER_05.DisplayLayout.MaxRowScrollRegions = 1
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_USER_05.DisplayLayout.Override.ActiveCellAppearance = Appearance18
        Appearance19.BackColor = System.Drawing.SystemColors.Highlight
        Appearance19.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_USER_05.DisplayLayout.Override.ActiveRowAppearance = Appearance19
        Me.DD_USER_05.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_USER_05.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Me.DD_USER_05.DisplayLayout.Override.CardAreaAppearance = Appearance20
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_USER_05.DisplayLayout.Override.CellAppearance = Appearance21
        Me.DD_USER_05.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_USER_05.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_USER_05.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance23.TextHAlignAsString = "Left"
        Me.DD_USER_05.DisplayLayout.Override.HeaderAppearance = Appearance23
        Me.DD_USER_05.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_USER_05.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Me.DD_USER_05.DisplayLayout.Override.RowAppearance = Appearance24
        Me.DD_USER_05.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_USER_05.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
        Me.DD_USER_05.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_USER_05.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_USER_05.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_USER_05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_USER_05.iBSMerkmal01 = Nothing
        Me.DD_USER_05.iBSMerkmal02 = Nothing
        Me.DD_USER_05.Location = New System.Drawing.Point(144, 383)
        Me.DD_USER_05.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_USER_05.Name = "DD_USER_05"
        Me.DD_USER_05.Size = New System.Drawing.Size(343, 25)
        Me.DD_USER_05.TabIndex = 24
        UltraToolTipInfo11.ToolTipTextFormatted = "Bei Hinterlegung eines Benutzers in diesem Belegkreis hat dieser in der Allgemein" & _
    "faktura nur Zugriff auf die so gekennzeichneten Belegkreise.<br/>"
        UltraToolTipInfo11.ToolTipTitle = "Allgemeinfaktura!"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_USER_05, UltraToolTipInfo11)
        '
        'LB_USER_05
        '
        Me.LB_USER_05.iBSMerkmal01 = Nothing
        Me.LB_USER_05.iBSMerkmal02 = Nothing
        Me.LB_USER_05.Location = New System.Drawing.Point(7, 383)
        Me.LB_USER_05.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_USER_05.Name = "LB_USER_05"
        Me.LB_USER_05.Size = New System.Drawing.Size(97, 25)
        Me.LB_USER_05.TabIndex = 848
        Me.LB_USER_05.Text = "Benutzer 5"
        Me.LB_USER_05.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_USER_04
        '
        Me.DD_USER_04.AutoSize = False
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_USER_04.DisplayLayout.Appearance = Appearance26
        Me.DD_USER_04.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_USER_04.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_USER_04.DisplayLayout.GroupByBox.Appearance = Appearance27
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_USER_04.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance28
        Me.DD_USER_04.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance29.BackColor2 = System.Drawing.SystemColors.Control
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_USER_04.DisplayLayout.GroupByBox.PromptAppearance = Appearance29
        Me.DD_USER_04.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_USER_04.DisplayLayout.MaxRowScrollRegions = 1
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_USER_04.DisplayLayout.Override.ActiveCellAppearance = Appearance30
        Appearance31.BackColor = System.Drawing.SystemColors.Highlight
        Appearance31.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_USER_04.DisplayLayout.Override.ActiveRowAppearance = Appearance31
        Me.DD_USER_04.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_USER_04.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Me.DD_USER_04.DisplayLayout.Override.CardAreaAppearance = Appearance32
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Appearance33.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_USER_04.DisplayLayout.Override.CellAppearance = Appearance33
        Me.DD_USER_04.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_USER_04.DisplayLayout.Override.CellPadding = 0
        Appearance34.BackColor = System.Drawing.SystemColors.Control
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_USER_04.DisplayLayout.Override.GroupByRowAppearance = Appearance34
        Appearance35.TextHAlignAsString = "Left"
        Me.DD_USER_04.DisplayLayout.Override.HeaderAppearance = Appearance35
        Me.DD_USER_04.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_USER_04.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Me.DD_USER_04.DisplayLayout.Override.RowAppearance = Appearance36
        Me.DD_USER_04.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_USER_04.DisplayLayout.Override.TemplateAddRowAppearance = Appearance37
        Me.DD_USER_04.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_USER_04.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_USER_04.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_USER_04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_USER_04.iBSMerkmal01 = Nothing
        Me.DD_USER_04.iBSMerkmal02 = Nothing
        Me.DD_USER_04.Location = New System.Drawing.Point(144, 358)
        Me.DD_USER_04.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_USER_04.Name = "DD_USER_04"
        Me.DD_USER_04.Size = New System.Drawing.Size(343, 25)
        Me.DD_USER_04.TabIndex = 23
        UltraToolTipInfo12.ToolTipTextFormatted = "Bei Hinterlegung eines Benutzers in diesem Belegkreis hat dieser in der Allgemein" & _
    "faktura nur Zugriff auf die so gekennzeichneten Belegkreise.<br/>"
        UltraToolTipInfo12.ToolTipTitle = "Allgemeinfaktura!"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_USER_04, UltraToolTipInfo12)
        '
        'LB_USER_04
        '
        Me.LB_USER_04.iBSMerkmal01 = Nothing
        Me.LB_USER_04.iBSMerkmal02 = Nothing
        Me.LB_USER_04.Location = New System.Drawing.Point(7, 358)
        Me.LB_USER_04.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_USER_04.Name = "LB_USER_04"
        Me.LB_USER_04.Size = New System.Drawing.Size(97, 25)
        Me.LB_USER_04.TabIndex = 846
        Me.LB_USER_04.Text = "Benutzer 4"
        Me.LB_USER_04.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_USER_03
        '
        Me.DD_USER_03.AutoSize = False
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_USER_03.DisplayLayout.Appearance = Appearance38
        Me.DD_USER_03.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_USER_03.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance39.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance39.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance39.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_USER_03.DisplayLayout.GroupByBox.Appearance = Appearance39
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_USER_03.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance40
        Me.DD_USER_03.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance41.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance41.BackColor2 = System.Drawing.SystemColors.Control
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_USER_03.DisplayLayout.GroupByBox.PromptAppearance = Appearance41
        Me.DD_USER_03.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_USER_03.DisplayLayout.MaxRowScrollRegions = 1
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Appearance42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_USER_03.DisplayLayout.Override.ActiveCellAppearance = Appearance42
        Appearance43.BackColor = System.Drawing.SystemColors.Highlight
        Appearance43.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_USER_03.DisplayLayout.Override.ActiveRowAppearance = Appearance43
        Me.DD_USER_03.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_USER_03.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Me.DD_USER_03.DisplayLayout.Override.CardAreaAppearance = Appearance44
        Appearance45.BorderColor = System.Drawing.Color.Silver
        Appearance45.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_USER_03.DisplayLayout.Override.CellAppearance = Appearance45
        Me.DD_USER_03.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_USER_03.DisplayLayout.Override.CellPadding = 0
        Appearance46.BackColor = System.Drawing.SystemColors.Control
        Appearance46.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance46.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance46.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_USER_03.DisplayLayout.Override.GroupByRowAppearance = Appearance46
        Appearance47.TextHAlignAsString = "Left"
        Me.DD_USER_03.DisplayLayout.Override.HeaderAppearance = Appearance47
        Me.DD_USER_03.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_USER_03.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance48.BackColor = System.Drawing.SystemColors.Window
        Appearance48.BorderColor = System.Drawing.Color.Silver
        Me.DD_USER_03.DisplayLayout.Override.RowAppearance = Appearance48
        Me.DD_USER_03.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance49.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_USER_03.DisplayLayout.Override.TemplateAddRowAppearance = Appearance49
        Me.DD_USER_03.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_USER_03.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_USER_03.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_USER_03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_USER_03.iBSMerkmal01 = Nothing
        Me.DD_USER_03.iBSMerkmal02 = Nothing
        Me.DD_USER_03.Location = New System.Drawing.Point(144, 333)
        Me.DD_USER_03.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_USER_03.Name = "DD_USER_03"
        Me.DD_USER_03.Size = New System.Drawing.Size(343, 25)
        Me.DD_USER_03.TabIndex = 22
        UltraToolTipInfo13.ToolTipTextFormatted = "Bei Hinterlegung eines Benutzers in diesem Belegkreis hat dieser in der Allgemein" & _
    "faktura nur Zugriff auf die so gekennzeichneten Belegkreise.<br/>"
        UltraToolTipInfo13.ToolTipTitle = "Allgemeinfaktura!"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_USER_03, UltraToolTipInfo13)
        '
        'LB_USER_03
        '
        Me.LB_USER_03.iBSMerkmal01 = Nothing
        Me.LB_USER_03.iBSMerkmal02 = Nothing
        Me.LB_USER_03.Location = New System.Drawing.Point(7, 333)
        Me.LB_USER_03.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_USER_03.Name = "LB_USER_03"
        Me.LB_USER_03.Size = New System.Drawing.Size(97, 25)
        Me.LB_USER_03.TabIndex = 844
        Me.LB_USER_03.Text = "Benutzer 3"
        Me.LB_USER_03.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_USER_02
        '
        Me.DD_USER_02.AutoSize = False
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_USER_02.DisplayLayout.Appearance = Appearance50
        Me.DD_USER_02.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_USER_02.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance51.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_USER_02.DisplayLayout.GroupByBox.Appearance = Appearance51
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_USER_02.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance52
        Me.DD_USER_02.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance53.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance53.BackColor2 = System.Drawing.SystemColors.Control
        Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance53.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_USER_02.DisplayLayout.GroupByBox.PromptAppearance = Appearance53
        Me.DD_USER_02.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_USER_02.DisplayLayout.MaxRowScrollRegions = 1
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Appearance54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_USER_02.DisplayLayout.Override.ActiveCellAppearance = Appearance54
        Appearance55.BackColor = System.Drawing.SystemColors.Highlight
        Appearance55.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_USER_02.DisplayLayout.Override.ActiveRowAppearance = Appearance55
        Me.DD_USER_02.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_USER_02.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Me.DD_USER_02.DisplayLayout.Override.CardAreaAppearance = Appearance56
        Appearance57.BorderColor = System.Drawing.Color.Silver
        Appearance57.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_USER_02.DisplayLayout.Override.CellAppearance = Appearance57
        Me.DD_USER_02.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_USER_02.DisplayLayout.Override.CellPadding = 0
        Appearance58.BackColor = System.Drawing.SystemColors.Control
        Appearance58.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance58.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance58.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_USER_02.DisplayLayout.Override.GroupByRowAppearance = Appearance58
        Appearance59.TextHAlignAsString = "Left"
        Me.DD_USER_02.DisplayLayout.Override.HeaderAppearance = Appearance59
        Me.DD_USER_02.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_USER_02.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance60.BackColor = System.Drawing.SystemColors.Window
        Appearance60.BorderColor = System.Drawing.Color.Silver
        Me.DD_USER_02.DisplayLayout.Override.RowAppearance = Appearance60
        Me.DD_USER_02.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance61.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_USER_02.DisplayLayout.Override.TemplateAddRowAppearance = Appearance61
        Me.DD_USER_02.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_USER_02.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_USER_02.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_USER_02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_USER_02.iBSMerkmal01 = Nothing
        Me.DD_USER_02.iBSMerkmal02 = Nothing
        Me.DD_USER_02.Location = New System.Drawing.Point(144, 308)
        Me.DD_USER_02.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_USER_02.Name = "DD_USER_02"
        Me.DD_USER_02.Size = New System.Drawing.Size(343, 25)
        Me.DD_USER_02.TabIndex = 21
        UltraToolTipInfo14.ToolTipTextFormatted = "Bei Hinterlegung eines Benutzers in diesem Belegkreis hat dieser in der Allgemein" & _
    "faktura nur Zugriff auf die so gekennzeichneten Belegkreise.<br/>"
        UltraToolTipInfo14.ToolTipTitle = "Allgemeinfaktura!"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_USER_02, UltraToolTipInfo14)
        '
        'LB_USER_02
        '
        Me.LB_USER_02.iBSMerkmal01 = Nothing
        Me.LB_USER_02.iBSMerkmal02 = Nothing
        Me.LB_USER_02.Location = New System.Drawing.Point(7, 308)
        Me.LB_USER_02.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_USER_02.Name = "LB_USER_02"
        Me.LB_USER_02.Size = New System.Drawing.Size(97, 25)
        Me.LB_USER_02.TabIndex = 842
        Me.LB_USER_02.Text = "Benutzer 2"
        Me.LB_USER_02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(7, 277)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(647, 2)
        Me.IBSuGroupBox1.TabIndex = 840
        '
        'DD_USER_01
        '
        Me.DD_USER_01.AutoSize = False
        Appearance62.BackColor = System.Drawing.SystemColors.Window
        Appearance62.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_USER_01.DisplayLayout.Appearance = Appearance62
        Me.DD_USER_01.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_USER_01.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance63.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance63.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance63.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance63.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_USER_01.DisplayLayout.GroupByBox.Appearance = Appearance63
        Appearance64.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_USER_01.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance64
        Me.DD_USER_01.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance65.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance65.BackColor2 = System.Drawing.SystemColors.Control
        Appearance65.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance65.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_USER_01.DisplayLayout.GroupByBox.PromptAppearance = Appearance65
        Me.DD_USER_01.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_USER_01.DisplayLayout.MaxRowScrollRegions = 1
        Appearance66.BackColor = System.Drawing.SystemColors.Window
        Appearance66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_USER_01.DisplayLayout.Override.ActiveCellAppearance = Appearance66
        Appearance67.BackColor = System.Drawing.SystemColors.Highlight
        Appearance67.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_USER_01.DisplayLayout.Override.ActiveRowAppearance = Appearance67
        Me.DD_USER_01.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_USER_01.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance68.BackColor = System.Drawing.SystemColors.Window
        Me.DD_USER_01.DisplayLayout.Override.CardAreaAppearance = Appearance68
        Appearance69.BorderColor = System.Drawing.Color.Silver
        Appearance69.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_USER_01.DisplayLayout.Override.CellAppearance = Appearance69
        Me.DD_USER_01.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_USER_01.DisplayLayout.Override.CellPadding = 0
        Appearance70.BackColor = System.Drawing.SystemColors.Control
        Appearance70.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance70.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance70.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_USER_01.DisplayLayout.Override.GroupByRowAppearance = Appearance70
        Appearance71.TextHAlignAsString = "Left"
        Me.DD_USER_01.DisplayLayout.Override.HeaderAppearance = Appearance71
        Me.DD_USER_01.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_USER_01.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance72.BackColor = System.Drawing.SystemColors.Window
        Appearance72.BorderColor = System.Drawing.Color.Silver
        Me.DD_USER_01.DisplayLayout.Override.RowAppearance = Appearance72
        Me.DD_USER_01.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance73.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_USER_01.DisplayLayout.Override.TemplateAddRowAppearance = Appearance73
        Me.DD_USER_01.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_USER_01.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_USER_01.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_USER_01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_USER_01.iBSMerkmal01 = Nothing
        Me.DD_USER_01.iBSMerkmal02 = Nothing
        Me.DD_USER_01.Location = New System.Drawing.Point(144, 283)
        Me.DD_USER_01.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_USER_01.Name = "DD_USER_01"
        Me.DD_USER_01.Size = New System.Drawing.Size(343, 25)
        Me.DD_USER_01.TabIndex = 20
        UltraToolTipInfo15.ToolTipTextFormatted = "Bei Hinterlegung eines Benutzers in diesem Belegkreis hat dieser in der Allgemein" & _
    "faktura nur Zugriff auf die so gekennzeichneten Belegkreise.<br/>"
        UltraToolTipInfo15.ToolTipTitle = "Allgemeinfaktura!"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_USER_01, UltraToolTipInfo15)
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(324, 41)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(180, 25)
        Me.IBSLabel7.TabIndex = 334
        Me.IBSLabel7.Text = "Basisnummer (>10 Stellen)"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo16.ToolTipText = "Basisnummer mit mehr als 10 Stellen!"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel7, UltraToolTipInfo16)
        '
        'RNR15
        '
        Appearance74.ForeColor = System.Drawing.Color.Red
        Me.RNR15.Appearance = Appearance74
        Me.RNR15.AutoSize = False
        Me.RNR15.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RNR15.iBSAutoSelect = True
        Me.RNR15.iBSFNr = 0
        Me.RNR15.iBSMerkmal01 = Nothing
        Me.RNR15.iBSMerkmal02 = Nothing
        Me.RNR15.iBSPruefStatus = Nothing
        Me.RNR15.iBSSMOD_ok = False
        Me.RNR15.Location = New System.Drawing.Point(507, 41)
        Me.RNR15.Margin = New System.Windows.Forms.Padding(4)
        Me.RNR15.MaxLength = 15
        Me.RNR15.Name = "RNR15"
        Me.RNR15.Size = New System.Drawing.Size(150, 25)
        Me.RNR15.TabIndex = 4
        UltraToolTipInfo17.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo17.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.RNR15, UltraToolTipInfo17)
        Me.RNR15.WordWrap = False
        '
        'LB_USER_01
        '
        Me.LB_USER_01.iBSMerkmal01 = Nothing
        Me.LB_USER_01.iBSMerkmal02 = Nothing
        Me.LB_USER_01.Location = New System.Drawing.Point(7, 283)
        Me.LB_USER_01.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_USER_01.Name = "LB_USER_01"
        Me.LB_USER_01.Size = New System.Drawing.Size(97, 25)
        Me.LB_USER_01.TabIndex = 331
        Me.LB_USER_01.Text = "Benutzer 1"
        Me.LB_USER_01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_ART
        '
        Me.DD_ART.AutoSize = False
        Appearance75.BackColor = System.Drawing.SystemColors.Window
        Appearance75.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_ART.DisplayLayout.Appearance = Appearance75
        Me.DD_ART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_ART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance76.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance76.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance76.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance76.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_ART.DisplayLayout.GroupByBox.Appearance = Appearance76
        Appearance77.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_ART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance77
        Me.DD_ART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance78.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance78.BackColor2 = System.Drawing.SystemColors.Control
        Appearance78.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance78.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_ART.DisplayLayout.GroupByBox.PromptAppearance = Appearance78
        Me.DD_ART.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_ART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Appearance79.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_ART.DisplayLayout.Override.ActiveCellAppearance = Appearance79
        Appearance80.BackColor = System.Drawing.SystemColors.Highlight
        Appearance80.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_ART.DisplayLayout.Override.ActiveRowAppearance = Appearance80
        Me.DD_ART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_ART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance81.BackColor = System.Drawing.SystemColors.Window
        Me.DD_ART.DisplayLayout.Override.CardAreaAppearance = Appearance81
        Appearance82.BorderColor = System.Drawing.Color.Silver
        Appearance82.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_ART.DisplayLayout.Override.CellAppearance = Appearance82
        Me.DD_ART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_ART.DisplayLayout.Override.CellPadding = 0
        Appearance83.BackColor = System.Drawing.SystemColors.Control
        Appearance83.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance83.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance83.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance83.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_ART.DisplayLayout.Override.GroupByRowAppearance = Appearance83
        Appearance84.TextHAlignAsString = "Left"
        Me.DD_ART.DisplayLayout.Override.HeaderAppearance = Appearance84
        Me.DD_ART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_ART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance85.BackColor = System.Drawing.SystemColors.Window
        Appearance85.BorderColor = System.Drawing.Color.Silver
        Me.DD_ART.DisplayLayout.Override.RowAppearance = Appearance85
        Me.DD_ART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance86.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_ART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance86
        Me.DD_ART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_ART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_ART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_ART.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_ART.iBSMerkmal01 = Nothing
        Me.DD_ART.iBSMerkmal02 = Nothing
        Me.DD_ART.Location = New System.Drawing.Point(197, 243)
        Me.DD_ART.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_ART.Name = "DD_ART"
        Me.DD_ART.Size = New System.Drawing.Size(290, 25)
        Me.DD_ART.TabIndex = 12
        UltraToolTipInfo18.ToolTipTextFormatted = "Beim Wechsel auf die gerade angezeigte Belegart wird bei einer Neuanlage einer Re" & _
    "chnung diese Rechnungsart voreingestellt."
        UltraToolTipInfo18.ToolTipTitle = "Allgemeinfaktura!"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_ART, UltraToolTipInfo18)
        '
        'LB_Rechnungsart
        '
        Me.LB_Rechnungsart.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Rechnungsart.iBSMerkmal01 = Nothing
        Me.LB_Rechnungsart.iBSMerkmal02 = Nothing
        Me.LB_Rechnungsart.Location = New System.Drawing.Point(197, 215)
        Me.LB_Rechnungsart.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Rechnungsart.Name = "LB_Rechnungsart"
        Me.LB_Rechnungsart.Size = New System.Drawing.Size(290, 25)
        Me.LB_Rechnungsart.TabIndex = 330
        Me.LB_Rechnungsart.Text = "Gekoppelt mit Rechnungsart:"
        Me.LB_Rechnungsart.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'IBSLabel5
        '
        Me.IBSLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(141, 72)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(515, 50)
        Me.IBSLabel5.TabIndex = 306
        Me.IBSLabel5.Text = "(*)Basisnummer: Das ist die aktuelle Rechnungsnummer für diesen Belegkreis." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Wird beim Anlegen (➕ " & _
    "  einer neuen Rechnung um 1 erhöht und als neu anzulegende Rechnungsnummer vorgesc" & _
    "hlagen.)"
        '
        'CB_MAS
        '
        Me.CB_MAS.iBSMerkmal01 = Nothing
        Me.CB_MAS.iBSMerkmal02 = Nothing
        Me.CB_MAS.Location = New System.Drawing.Point(7, 243)
        Me.CB_MAS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_MAS.Name = "CB_MAS"
        Me.CB_MAS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_MAS.Size = New System.Drawing.Size(152, 25)
        Me.CB_MAS.TabIndex = 11
        Me.CB_MAS.Text = "MAS"
        Me.CB_MAS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo19.ToolTipText = "Aktiviert: Dieser Belegkreis gilt für die Mengenermittlung."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_MAS, UltraToolTipInfo19)
        Me.CB_MAS.UseVisualStyleBackColor = True
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(7, 193)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(194, 25)
        Me.IBSLabel4.TabIndex = 304
        Me.IBSLabel4.Text = "Geltungsbereich:"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel19
        '
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(7, 437)
        Me.IBSLabel19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel19.TabIndex = 303
        Me.IBSLabel19.Text = "Kommentar"
        Me.IBSLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.KOM.Location = New System.Drawing.Point(141, 437)
        Me.KOM.Margin = New System.Windows.Forms.Padding(4)
        Me.KOM.MaxLength = 255
        Me.KOM.Multiline = True
        Me.KOM.Name = "KOM"
        Me.KOM.Size = New System.Drawing.Size(516, 25)
        Me.KOM.TabIndex = 30
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(7, 41)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel3.TabIndex = 295
        Me.IBSLabel3.Text = "Basisnummer(*)"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(7, 16)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(129, 25)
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
        Me.BEZ.Location = New System.Drawing.Point(141, 16)
        Me.BEZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BEZ.MaxLength = 80
        Me.BEZ.Name = "BEZ"
        Me.BEZ.Size = New System.Drawing.Size(516, 25)
        Me.BEZ.TabIndex = 2
        UltraToolTipInfo20.ToolTipTextFormatted = "Bezeichnung für diesen Belegkreis, z.B. Rechnungen 2021."
        Me.UTOOLTIP.SetUltraToolTip(Me.BEZ, UltraToolTipInfo20)
        Me.BEZ.WordWrap = False
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(188, 645)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(133, 25)
        Me.F5.TabIndex = 53
        Me.F5.Text = "F5 (˄): Belegart -"
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(321, 645)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(133, 25)
        Me.F6.TabIndex = 52
        Me.F6.Text = "F6 (˅): Belegart +"
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(853, 645)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(133, 25)
        Me.F12.TabIndex = 60
        Me.F12.Text = "F12:  Löschen"
        Me.F12.UseVisualStyleBackColor = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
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
        Me.SUEIN.Location = New System.Drawing.Point(284, 26)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(250, 25)
        Me.SUEIN.TabIndex = 820
        UltraToolTipInfo21.ToolTipText = "Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter oder S" & _
    "trg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Sc" & _
    "hema: Beginnt mit..."
        UltraToolTipInfo21.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo21)
        Me.SUEIN.WordWrap = False
        '
        'F1
        '
        Me.F1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F1.Location = New System.Drawing.Point(55, 645)
        Me.F1.Margin = New System.Windows.Forms.Padding(4)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(133, 25)
        Me.F1.TabIndex = 825
        Me.F1.Text = "F1: Neuer Satz"
        UltraToolTipInfo22.ToolTipText = "Neuer Datensatz"
        Me.UTOOLTIP.SetUltraToolTip(Me.F1, UltraToolTipInfo22)
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(720, 645)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(133, 25)
        Me.F11.TabIndex = 52
        Me.F11.Text = "F11: Export"
        UltraToolTipInfo23.ToolTipText = "Exportieren nach Excel oder PDF (--> Option: Exportart)."
        UltraToolTipInfo23.ToolTipTitle = "Export"
        Me.UTOOLTIP.SetUltraToolTip(Me.F11, UltraToolTipInfo23)
        '
        'KASBK008
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(992, 710)
        Me.Controls.Add(Me.F1)
        Me.Controls.Add(Me.SUEIN)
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
        Me.Name = "KASBK008"
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KASBK008 - Belegkreise"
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
        Me.Controls.SetChildIndex(Me.SUEIN, 0)
        Me.Controls.SetChildIndex(Me.F1, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RNR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        Me.Panel_LI.ResumeLayout(False)
        CType(Me.BKANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_RE.ResumeLayout(False)
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_KA_NR.ResumeLayout(False)
        CType(Me.H_BKR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_JAHR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALG.ResumeLayout(False)
        CType(Me.BKR_FIBU_G, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BKR_FIBU_A, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BKR_FIBU_S, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BKR_FIBU_T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BKR_FIBU_R, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox3.ResumeLayout(False)
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_USER_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_USER_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_USER_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_USER_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_USER_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RNR15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_ART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
