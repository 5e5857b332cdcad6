Partial Class KABKT111
    Inherits CYLARIA.ENTW.iBS.iBSForm
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABKT111))
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sachkonto der FiBu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Schlüssel Zahlungsbedingungstexte bei Schlußrechnungen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Schlüssel Zahlungsbedingungstexte", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei der Rechnungsschreibung wird von der ermittelten Gesamtmenge der Position die Teilm" &
        "enge dieses Prozentsatzes ausgewiesen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aufrufen der Adressverwaltung", Infragistics.Win.ToolTipImage.[Default], "Anschrift", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kundennummer der FiBu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_DRUCK = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LOESCHEN = New System.Windows.Forms.ToolStripButton()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.SPLITTER_HOR = New System.Windows.Forms.SplitContainer()
        Me.KTANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.BAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.ZBANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_XR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.BANR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.eMail_AG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Telefon_AG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Ansprechpartner_AG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.eMail = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Telefon = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Ansprechpartner = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Vertragsnummer = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Bestellnummer = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel26 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel25 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel24 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel23 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel22 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel21 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.Leitweg_ID = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_ALG = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.SAKO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ZB_SR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ZB = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.PROZENT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_BAUHERR1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_BEZ2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_BEZ3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KDNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AG_ORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.AG_PLZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AG_LKZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AG_STR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AG_NAME4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AG_NAME3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AG_NAME2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AG_NAME1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AG_ANREDE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_BEZ1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_KA_NR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.H_NUMMER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.UltraGridDocumentExporter1 = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.UltraGridDocumentExporter2 = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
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
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HOR.Panel1.SuspendLayout()
        Me.SPLITTER_HOR.Panel2.SuspendLayout()
        Me.SPLITTER_HOR.SuspendLayout()
        CType(Me.KTANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZBANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_XR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_XR.SuspendLayout()
        CType(Me.BANR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eMail_AG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Telefon_AG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ansprechpartner_AG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Telefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ansprechpartner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vertragsnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bestellnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox1.SuspendLayout()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Leitweg_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ALG.SuspendLayout()
        CType(Me.SAKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZB_SR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PROZENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_BEZ2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_BEZ3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KDNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_ORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_PLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_LKZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_STR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_NAME4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_NAME3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_NAME2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_NAME1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_ANREDE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_BEZ1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_KA_NR.SuspendLayout()
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator15, Me.tsb_DRUCK, Me.ToolStripSeparator16, Me.tsb_CALC, Me.ToolStripSeparator17, Me.tsbHardCopy, Me.ToolStripSeparator8, Me.tsb_LOESCHEN, Me.tsb_NORM, Me.ToolStripSeparator18})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1182, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_DRUCK
        '
        Me.tsb_DRUCK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_DRUCK.Image = CType(resources.GetObject("tsb_DRUCK.Image"), System.Drawing.Image)
        Me.tsb_DRUCK.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_DRUCK.Name = "tsb_DRUCK"
        Me.tsb_DRUCK.Size = New System.Drawing.Size(23, 22)
        Me.tsb_DRUCK.Text = "Drucken"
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
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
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
        'tsb_LOESCHEN
        '
        Me.tsb_LOESCHEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOESCHEN.Image = My.Resources.Resources.trash_16
        Me.tsb_LOESCHEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOESCHEN.Name = "tsb_LOESCHEN"
        Me.tsb_LOESCHEN.Size = New System.Drawing.Size(23, 22)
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
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1182, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator12, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_NORM, Me.ToolStripSeparator13, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(266, 6)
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
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(266, 6)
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
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator19, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator20})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(228, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(220, 6)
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
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12, Me.ToolStripSeparator22})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(228, 24)
        Me.tsm_GRAD.Text = "Schriftgrad [Export]"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(139, 6)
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
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(139, 6)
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
        Me.F8.Location = New System.Drawing.Point(775, 688)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 25)
        Me.F8.TabIndex = 26
        Me.F8.Text = "F8:  OK"
        UltraToolTipInfo6.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo6)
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
        Me.START_GE.Location = New System.Drawing.Point(344, 988)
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
        Me.F7.Location = New System.Drawing.Point(642, 688)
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
        Me.Panel1.Size = New System.Drawing.Size(1182, 623)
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
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SPLITTER_HOR)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_XR)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_ALG)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_KA_NR)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1178, 621)
        Me.SPLITTER_VER.SplitterDistance = 330
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'SPLITTER_HOR
        '
        Me.SPLITTER_HOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HOR.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HOR.Name = "SPLITTER_HOR"
        Me.SPLITTER_HOR.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HOR.Panel1
        '
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.KTANZ)
        '
        'SPLITTER_HOR.Panel2
        '
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.BAANZ)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.ZBANZ)
        Me.SPLITTER_HOR.Size = New System.Drawing.Size(326, 617)
        Me.SPLITTER_HOR.SplitterDistance = 429
        Me.SPLITTER_HOR.TabIndex = 61
        '
        'KTANZ
        '
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KTANZ.DisplayLayout.Appearance = Appearance18
        Me.KTANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KTANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance22.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.KTANZ.DisplayLayout.GroupByBox.Appearance = Appearance22
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KTANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.KTANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance31.BackColor2 = System.Drawing.SystemColors.Control
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KTANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance31
        Me.KTANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.KTANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KTANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance40
        Appearance41.BackColor = System.Drawing.SystemColors.Highlight
        Appearance41.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KTANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance41
        Me.KTANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KTANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Me.KTANZ.DisplayLayout.Override.CardAreaAppearance = Appearance36
        Appearance39.BorderColor = System.Drawing.Color.Silver
        Appearance39.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KTANZ.DisplayLayout.Override.CellAppearance = Appearance39
        Me.KTANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KTANZ.DisplayLayout.Override.CellPadding = 0
        Appearance45.BackColor = System.Drawing.SystemColors.Control
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.KTANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance45
        Appearance46.TextHAlignAsString = "Left"
        Me.KTANZ.DisplayLayout.Override.HeaderAppearance = Appearance46
        Me.KTANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KTANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Me.KTANZ.DisplayLayout.Override.RowAppearance = Appearance37
        Me.KTANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance44.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KTANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance44
        Me.KTANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KTANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KTANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KTANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KTANZ.iBSHilfe_Einsprung = Nothing
        Me.KTANZ.iBSMerkmal01 = Nothing
        Me.KTANZ.iBSMerkmal02 = Nothing
        Me.KTANZ.Location = New System.Drawing.Point(0, 0)
        Me.KTANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KTANZ.Name = "KTANZ"
        Me.KTANZ.Size = New System.Drawing.Size(326, 429)
        Me.KTANZ.TabIndex = 60
        '
        'BAANZ
        '
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Appearance42.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BAANZ.DisplayLayout.Appearance = Appearance42
        Me.BAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.BAANZ.DisplayLayout.GroupByBox.Appearance = Appearance1
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2
        Me.BAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance6.BackColor2 = System.Drawing.SystemColors.Control
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance6
        Me.BAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.BAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance4
        Appearance11.BackColor = System.Drawing.SystemColors.Highlight
        Appearance11.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance11
        Me.BAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.BAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BAANZ.DisplayLayout.Override.CellAppearance = Appearance10
        Me.BAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.BAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.BAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance3.TextHAlignAsString = "Left"
        Me.BAANZ.DisplayLayout.Override.HeaderAppearance = Appearance3
        Me.BAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BorderColor = System.Drawing.Color.Silver
        Me.BAANZ.DisplayLayout.Override.RowAppearance = Appearance5
        Me.BAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance8
        Me.BAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BAANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BAANZ.iBSHilfe_Einsprung = Nothing
        Me.BAANZ.iBSMerkmal01 = Nothing
        Me.BAANZ.iBSMerkmal02 = Nothing
        Me.BAANZ.Location = New System.Drawing.Point(0, 0)
        Me.BAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BAANZ.Name = "BAANZ"
        Me.BAANZ.Size = New System.Drawing.Size(326, 184)
        Me.BAANZ.TabIndex = 61
        Me.BAANZ.Visible = False
        '
        'ZBANZ
        '
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ZBANZ.DisplayLayout.Appearance = Appearance26
        Me.ZBANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ZBANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance23.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.ZBANZ.DisplayLayout.GroupByBox.Appearance = Appearance23
        Appearance24.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZBANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance24
        Me.ZBANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance25.BackColor2 = System.Drawing.SystemColors.Control
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance25.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZBANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance25
        Me.ZBANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.ZBANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZBANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance38
        Appearance29.BackColor = System.Drawing.SystemColors.Highlight
        Appearance29.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ZBANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance29
        Me.ZBANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ZBANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Me.ZBANZ.DisplayLayout.Override.CardAreaAppearance = Appearance34
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Appearance35.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ZBANZ.DisplayLayout.Override.CellAppearance = Appearance35
        Me.ZBANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ZBANZ.DisplayLayout.Override.CellPadding = 0
        Appearance32.BackColor = System.Drawing.SystemColors.Control
        Appearance32.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance32.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance32.BorderColor = System.Drawing.SystemColors.Window
        Me.ZBANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance32
        Appearance19.TextHAlignAsString = "Left"
        Me.ZBANZ.DisplayLayout.Override.HeaderAppearance = Appearance19
        Me.ZBANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ZBANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.BorderColor = System.Drawing.Color.Silver
        Me.ZBANZ.DisplayLayout.Override.RowAppearance = Appearance17
        Me.ZBANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ZBANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance15
        Me.ZBANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ZBANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ZBANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ZBANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZBANZ.iBSHilfe_Einsprung = Nothing
        Me.ZBANZ.iBSMerkmal01 = Nothing
        Me.ZBANZ.iBSMerkmal02 = Nothing
        Me.ZBANZ.Location = New System.Drawing.Point(0, 0)
        Me.ZBANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ZBANZ.Name = "ZBANZ"
        Me.ZBANZ.Size = New System.Drawing.Size(326, 184)
        Me.ZBANZ.TabIndex = 8
        '
        'GB_XR
        '
        Me.GB_XR.Controls.Add(Me.BANR)
        Me.GB_XR.Controls.Add(Me.eMail_AG)
        Me.GB_XR.Controls.Add(Me.Telefon_AG)
        Me.GB_XR.Controls.Add(Me.Ansprechpartner_AG)
        Me.GB_XR.Controls.Add(Me.eMail)
        Me.GB_XR.Controls.Add(Me.Telefon)
        Me.GB_XR.Controls.Add(Me.Ansprechpartner)
        Me.GB_XR.Controls.Add(Me.Vertragsnummer)
        Me.GB_XR.Controls.Add(Me.Bestellnummer)
        Me.GB_XR.Controls.Add(Me.IBSLabel26)
        Me.GB_XR.Controls.Add(Me.IBSLabel25)
        Me.GB_XR.Controls.Add(Me.IBSLabel24)
        Me.GB_XR.Controls.Add(Me.IBSLabel23)
        Me.GB_XR.Controls.Add(Me.IBSuGroupBox1)
        Me.GB_XR.Controls.Add(Me.IBSLabel22)
        Me.GB_XR.Controls.Add(Me.IBSLabel21)
        Me.GB_XR.Controls.Add(Me.IBSLabel20)
        Me.GB_XR.Controls.Add(Me.IBSLabel19)
        Me.GB_XR.Controls.Add(Me.IBSLabel18)
        Me.GB_XR.Controls.Add(Me.Leitweg_ID)
        Me.GB_XR.Controls.Add(Me.IBSLabel17)
        Me.GB_XR.iBSHilfe_Einsprung = Nothing
        Me.GB_XR.iBSMerkmal01 = Nothing
        Me.GB_XR.iBSMerkmal02 = Nothing
        Me.GB_XR.Location = New System.Drawing.Point(420, 69)
        Me.GB_XR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_XR.Name = "GB_XR"
        Me.GB_XR.Size = New System.Drawing.Size(400, 306)
        Me.GB_XR.TabIndex = 296
        Me.GB_XR.Text = "XRechnung"
        '
        'BANR
        '
        Appearance16.TextHAlignAsString = "Left"
        Me.BANR.Appearance = Appearance16
        Me.BANR.AutoSize = False
        Me.BANR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BANR.iBSAutoSelect = True
        Me.BANR.iBSFNr = CType(0, Long)
        Me.BANR.iBSMerkmal01 = Nothing
        Me.BANR.iBSMerkmal02 = Nothing
        Me.BANR.iBSPruefStatus = Nothing
        Me.BANR.iBSSMOD_ok = False
        Me.BANR.Location = New System.Drawing.Point(140, 265)
        Me.BANR.Margin = New System.Windows.Forms.Padding(4)
        Me.BANR.MaxValue = 999
        Me.BANR.MinValue = 0
        Me.BANR.Name = "BANR"
        Me.BANR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BANR.Size = New System.Drawing.Size(100, 25)
        Me.BANR.TabIndex = 44
        UltraToolTipInfo7.ToolTipTextFormatted = "Bankverbindung für die XRechnung."
        Me.UTOOLTIP.SetUltraToolTip(Me.BANR, UltraToolTipInfo7)
        '
        'eMail_AG
        '
        Me.eMail_AG.AutoSize = False
        Me.eMail_AG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.eMail_AG.iBSAutoSelect = True
        Me.eMail_AG.iBSFNr = CType(0, Long)
        Me.eMail_AG.iBSMerkmal01 = Nothing
        Me.eMail_AG.iBSMerkmal02 = Nothing
        Me.eMail_AG.iBSPruefStatus = Nothing
        Me.eMail_AG.iBSSMOD_ok = False
        Me.eMail_AG.Location = New System.Drawing.Point(140, 240)
        Me.eMail_AG.Margin = New System.Windows.Forms.Padding(4)
        Me.eMail_AG.MaxLength = 255
        Me.eMail_AG.Name = "eMail_AG"
        Me.eMail_AG.Size = New System.Drawing.Size(250, 25)
        Me.eMail_AG.TabIndex = 43
        UltraToolTipInfo8.ToolTipTextFormatted = "eMail des Ansprechpartner des Auftraggebers (AG) für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.eMail_AG, UltraToolTipInfo8)
        Me.eMail_AG.WordWrap = False
        '
        'Telefon_AG
        '
        Me.Telefon_AG.AutoSize = False
        Me.Telefon_AG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Telefon_AG.iBSAutoSelect = True
        Me.Telefon_AG.iBSFNr = CType(0, Long)
        Me.Telefon_AG.iBSMerkmal01 = Nothing
        Me.Telefon_AG.iBSMerkmal02 = Nothing
        Me.Telefon_AG.iBSPruefStatus = Nothing
        Me.Telefon_AG.iBSSMOD_ok = False
        Me.Telefon_AG.Location = New System.Drawing.Point(140, 215)
        Me.Telefon_AG.Margin = New System.Windows.Forms.Padding(4)
        Me.Telefon_AG.MaxLength = 255
        Me.Telefon_AG.Name = "Telefon_AG"
        Me.Telefon_AG.Size = New System.Drawing.Size(250, 25)
        Me.Telefon_AG.TabIndex = 41
        UltraToolTipInfo1.ToolTipTextFormatted = "Telefonnummer des Ansprechpartner des Auftraggebers (AG) für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Telefon_AG, UltraToolTipInfo1)
        Me.Telefon_AG.WordWrap = False
        '
        'Ansprechpartner_AG
        '
        Me.Ansprechpartner_AG.AutoSize = False
        Me.Ansprechpartner_AG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ansprechpartner_AG.iBSAutoSelect = True
        Me.Ansprechpartner_AG.iBSFNr = CType(0, Long)
        Me.Ansprechpartner_AG.iBSMerkmal01 = Nothing
        Me.Ansprechpartner_AG.iBSMerkmal02 = Nothing
        Me.Ansprechpartner_AG.iBSPruefStatus = Nothing
        Me.Ansprechpartner_AG.iBSSMOD_ok = False
        Me.Ansprechpartner_AG.Location = New System.Drawing.Point(140, 190)
        Me.Ansprechpartner_AG.Margin = New System.Windows.Forms.Padding(4)
        Me.Ansprechpartner_AG.MaxLength = 255
        Me.Ansprechpartner_AG.Name = "Ansprechpartner_AG"
        Me.Ansprechpartner_AG.Size = New System.Drawing.Size(250, 25)
        Me.Ansprechpartner_AG.TabIndex = 40
        UltraToolTipInfo2.ToolTipTextFormatted = "Ansprechpartner des Auftraggebers (AG) für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Ansprechpartner_AG, UltraToolTipInfo2)
        Me.Ansprechpartner_AG.WordWrap = False
        '
        'eMail
        '
        Me.eMail.AutoSize = False
        Me.eMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.eMail.iBSAutoSelect = True
        Me.eMail.iBSFNr = CType(0, Long)
        Me.eMail.iBSMerkmal01 = Nothing
        Me.eMail.iBSMerkmal02 = Nothing
        Me.eMail.iBSPruefStatus = Nothing
        Me.eMail.iBSSMOD_ok = False
        Me.eMail.Location = New System.Drawing.Point(141, 152)
        Me.eMail.Margin = New System.Windows.Forms.Padding(4)
        Me.eMail.MaxLength = 255
        Me.eMail.Name = "eMail"
        Me.eMail.Size = New System.Drawing.Size(250, 25)
        Me.eMail.TabIndex = 35
        UltraToolTipInfo3.ToolTipTextFormatted = "eMail des Ansprechpartner des Bieters (AN) für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.eMail, UltraToolTipInfo3)
        Me.eMail.WordWrap = False
        '
        'Telefon
        '
        Me.Telefon.AutoSize = False
        Me.Telefon.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Telefon.iBSAutoSelect = True
        Me.Telefon.iBSFNr = CType(0, Long)
        Me.Telefon.iBSMerkmal01 = Nothing
        Me.Telefon.iBSMerkmal02 = Nothing
        Me.Telefon.iBSPruefStatus = Nothing
        Me.Telefon.iBSSMOD_ok = False
        Me.Telefon.Location = New System.Drawing.Point(141, 127)
        Me.Telefon.Margin = New System.Windows.Forms.Padding(4)
        Me.Telefon.MaxLength = 255
        Me.Telefon.Name = "Telefon"
        Me.Telefon.Size = New System.Drawing.Size(250, 25)
        Me.Telefon.TabIndex = 34
        UltraToolTipInfo4.ToolTipTextFormatted = "Telefonnummer des Ansprechpartner des Bieters (AN) für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Telefon, UltraToolTipInfo4)
        Me.Telefon.WordWrap = False
        '
        'Ansprechpartner
        '
        Me.Ansprechpartner.AutoSize = False
        Me.Ansprechpartner.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ansprechpartner.iBSAutoSelect = True
        Me.Ansprechpartner.iBSFNr = CType(0, Long)
        Me.Ansprechpartner.iBSMerkmal01 = Nothing
        Me.Ansprechpartner.iBSMerkmal02 = Nothing
        Me.Ansprechpartner.iBSPruefStatus = Nothing
        Me.Ansprechpartner.iBSSMOD_ok = False
        Me.Ansprechpartner.Location = New System.Drawing.Point(141, 102)
        Me.Ansprechpartner.Margin = New System.Windows.Forms.Padding(4)
        Me.Ansprechpartner.MaxLength = 255
        Me.Ansprechpartner.Name = "Ansprechpartner"
        Me.Ansprechpartner.Size = New System.Drawing.Size(250, 25)
        Me.Ansprechpartner.TabIndex = 33
        UltraToolTipInfo5.ToolTipTextFormatted = "Ansprechpartner des Bieters (AN) für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Ansprechpartner, UltraToolTipInfo5)
        Me.Ansprechpartner.WordWrap = False
        '
        'Vertragsnummer
        '
        Me.Vertragsnummer.AutoSize = False
        Me.Vertragsnummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Vertragsnummer.iBSAutoSelect = True
        Me.Vertragsnummer.iBSFNr = CType(0, Long)
        Me.Vertragsnummer.iBSMerkmal01 = Nothing
        Me.Vertragsnummer.iBSMerkmal02 = Nothing
        Me.Vertragsnummer.iBSPruefStatus = Nothing
        Me.Vertragsnummer.iBSSMOD_ok = False
        Me.Vertragsnummer.Location = New System.Drawing.Point(141, 76)
        Me.Vertragsnummer.Margin = New System.Windows.Forms.Padding(4)
        Me.Vertragsnummer.MaxLength = 255
        Me.Vertragsnummer.Name = "Vertragsnummer"
        Me.Vertragsnummer.Size = New System.Drawing.Size(130, 25)
        Me.Vertragsnummer.TabIndex = 32
        UltraToolTipInfo9.ToolTipTextFormatted = "Vertragsnummer des AG für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Vertragsnummer, UltraToolTipInfo9)
        Me.Vertragsnummer.WordWrap = False
        '
        'Bestellnummer
        '
        Me.Bestellnummer.AutoSize = False
        Me.Bestellnummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bestellnummer.iBSAutoSelect = True
        Me.Bestellnummer.iBSFNr = CType(0, Long)
        Me.Bestellnummer.iBSMerkmal01 = Nothing
        Me.Bestellnummer.iBSMerkmal02 = Nothing
        Me.Bestellnummer.iBSPruefStatus = Nothing
        Me.Bestellnummer.iBSSMOD_ok = False
        Me.Bestellnummer.Location = New System.Drawing.Point(141, 51)
        Me.Bestellnummer.Margin = New System.Windows.Forms.Padding(4)
        Me.Bestellnummer.MaxLength = 255
        Me.Bestellnummer.Name = "Bestellnummer"
        Me.Bestellnummer.Size = New System.Drawing.Size(250, 25)
        Me.Bestellnummer.TabIndex = 31
        UltraToolTipInfo10.ToolTipTextFormatted = "Bestellnummer des AG für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Bestellnummer, UltraToolTipInfo10)
        Me.Bestellnummer.WordWrap = False
        '
        'IBSLabel26
        '
        Me.IBSLabel26.iBSMerkmal01 = Nothing
        Me.IBSLabel26.iBSMerkmal02 = Nothing
        Me.IBSLabel26.Location = New System.Drawing.Point(9, 189)
        Me.IBSLabel26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel26.Name = "IBSLabel26"
        Me.IBSLabel26.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel26.TabIndex = 865
        Me.IBSLabel26.Text = "Kontakt (AG)"
        Me.IBSLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel25
        '
        Me.IBSLabel25.iBSMerkmal01 = Nothing
        Me.IBSLabel25.iBSMerkmal02 = Nothing
        Me.IBSLabel25.Location = New System.Drawing.Point(9, 214)
        Me.IBSLabel25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel25.Name = "IBSLabel25"
        Me.IBSLabel25.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel25.TabIndex = 864
        Me.IBSLabel25.Text = "Telefon (AG)"
        Me.IBSLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel24
        '
        Me.IBSLabel24.iBSMerkmal01 = Nothing
        Me.IBSLabel24.iBSMerkmal02 = Nothing
        Me.IBSLabel24.Location = New System.Drawing.Point(9, 239)
        Me.IBSLabel24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel24.Name = "IBSLabel24"
        Me.IBSLabel24.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel24.TabIndex = 863
        Me.IBSLabel24.Text = "eMail (AG)"
        Me.IBSLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel23
        '
        Me.IBSLabel23.iBSMerkmal01 = Nothing
        Me.IBSLabel23.iBSMerkmal02 = Nothing
        Me.IBSLabel23.Location = New System.Drawing.Point(9, 264)
        Me.IBSLabel23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel23.Name = "IBSLabel23"
        Me.IBSLabel23.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel23.TabIndex = 862
        Me.IBSLabel23.Text = "Bankverbindung"
        Me.IBSLabel23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSuGroupBox2)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(9, 184)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(380, 2)
        Me.IBSuGroupBox1.TabIndex = 861
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(0, 164)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(380, 2)
        Me.IBSuGroupBox2.TabIndex = 372
        '
        'IBSLabel22
        '
        Me.IBSLabel22.iBSMerkmal01 = Nothing
        Me.IBSLabel22.iBSMerkmal02 = Nothing
        Me.IBSLabel22.Location = New System.Drawing.Point(9, 51)
        Me.IBSLabel22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel22.Name = "IBSLabel22"
        Me.IBSLabel22.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel22.TabIndex = 300
        Me.IBSLabel22.Text = "Bestellnummer"
        Me.IBSLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel21
        '
        Me.IBSLabel21.iBSMerkmal01 = Nothing
        Me.IBSLabel21.iBSMerkmal02 = Nothing
        Me.IBSLabel21.Location = New System.Drawing.Point(9, 76)
        Me.IBSLabel21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel21.Name = "IBSLabel21"
        Me.IBSLabel21.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel21.TabIndex = 299
        Me.IBSLabel21.Text = "Vertragsnummer"
        Me.IBSLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel20
        '
        Me.IBSLabel20.iBSMerkmal01 = Nothing
        Me.IBSLabel20.iBSMerkmal02 = Nothing
        Me.IBSLabel20.Location = New System.Drawing.Point(9, 102)
        Me.IBSLabel20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel20.Name = "IBSLabel20"
        Me.IBSLabel20.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel20.TabIndex = 298
        Me.IBSLabel20.Text = "Kontakt (AN)"
        Me.IBSLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel19
        '
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(9, 126)
        Me.IBSLabel19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel19.TabIndex = 297
        Me.IBSLabel19.Text = "Telefon (AN)"
        Me.IBSLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel18
        '
        Me.IBSLabel18.iBSMerkmal01 = Nothing
        Me.IBSLabel18.iBSMerkmal02 = Nothing
        Me.IBSLabel18.Location = New System.Drawing.Point(9, 151)
        Me.IBSLabel18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel18.Name = "IBSLabel18"
        Me.IBSLabel18.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel18.TabIndex = 296
        Me.IBSLabel18.Text = "eMail (AN)"
        Me.IBSLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Leitweg_ID
        '
        Me.Leitweg_ID.AutoSize = False
        Me.Leitweg_ID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.Leitweg_ID.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Leitweg_ID.iBSAutoSelect = True
        Me.Leitweg_ID.iBSFNr = CType(0, Long)
        Me.Leitweg_ID.iBSMerkmal01 = Nothing
        Me.Leitweg_ID.iBSMerkmal02 = Nothing
        Me.Leitweg_ID.iBSPruefStatus = Nothing
        Me.Leitweg_ID.iBSSMOD_ok = False
        Me.Leitweg_ID.Location = New System.Drawing.Point(141, 26)
        Me.Leitweg_ID.Margin = New System.Windows.Forms.Padding(4)
        Me.Leitweg_ID.MaxLength = 255
        Me.Leitweg_ID.Name = "Leitweg_ID"
        Me.Leitweg_ID.Size = New System.Drawing.Size(250, 25)
        Me.Leitweg_ID.TabIndex = 30
        Me.Leitweg_ID.WordWrap = False
        '
        'IBSLabel17
        '
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(9, 26)
        Me.IBSLabel17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel17.TabIndex = 293
        Me.IBSLabel17.Text = "Leitweg ID"
        Me.IBSLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_ALG
        '
        Me.GB_ALG.Controls.Add(Me.SAKO)
        Me.GB_ALG.Controls.Add(Me.IBSLabel15)
        Me.GB_ALG.Controls.Add(Me.ZB_SR)
        Me.GB_ALG.Controls.Add(Me.IBSLabel16)
        Me.GB_ALG.Controls.Add(Me.ZB)
        Me.GB_ALG.Controls.Add(Me.IBSLabel14)
        Me.GB_ALG.Controls.Add(Me.PROZENT)
        Me.GB_ALG.Controls.Add(Me.IBSLabel13)
        Me.GB_ALG.Controls.Add(Me.B_BAUHERR1)
        Me.GB_ALG.Controls.Add(Me.IBSLabel12)
        Me.GB_ALG.Controls.Add(Me.H_BEZ2)
        Me.GB_ALG.Controls.Add(Me.IBSLabel11)
        Me.GB_ALG.Controls.Add(Me.H_BEZ3)
        Me.GB_ALG.Controls.Add(Me.KDNR)
        Me.GB_ALG.Controls.Add(Me.IBSLabel10)
        Me.GB_ALG.Controls.Add(Me.AG_ORT)
        Me.GB_ALG.Controls.Add(Me.AG_PLZ)
        Me.GB_ALG.Controls.Add(Me.IBSLabel9)
        Me.GB_ALG.Controls.Add(Me.AG_LKZ)
        Me.GB_ALG.Controls.Add(Me.IBSLabel8)
        Me.GB_ALG.Controls.Add(Me.AG_STR)
        Me.GB_ALG.Controls.Add(Me.IBSLabel7)
        Me.GB_ALG.Controls.Add(Me.AG_NAME4)
        Me.GB_ALG.Controls.Add(Me.IBSLabel6)
        Me.GB_ALG.Controls.Add(Me.AG_NAME3)
        Me.GB_ALG.Controls.Add(Me.IBSLabel5)
        Me.GB_ALG.Controls.Add(Me.AG_NAME2)
        Me.GB_ALG.Controls.Add(Me.IBSLabel4)
        Me.GB_ALG.Controls.Add(Me.AG_NAME1)
        Me.GB_ALG.Controls.Add(Me.IBSLabel3)
        Me.GB_ALG.Controls.Add(Me.AG_ANREDE)
        Me.GB_ALG.Controls.Add(Me.IBSLabel2)
        Me.GB_ALG.Controls.Add(Me.H_BEZ1)
        Me.GB_ALG.iBSHilfe_Einsprung = Nothing
        Me.GB_ALG.iBSMerkmal01 = Nothing
        Me.GB_ALG.iBSMerkmal02 = Nothing
        Me.GB_ALG.Location = New System.Drawing.Point(4, 69)
        Me.GB_ALG.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ALG.Name = "GB_ALG"
        Me.GB_ALG.Size = New System.Drawing.Size(400, 530)
        Me.GB_ALG.TabIndex = 291
        Me.GB_ALG.Text = "Allgemein"
        '
        'SAKO
        '
        Me.SAKO.AutoSize = False
        Me.SAKO.iBSAutoSelect = True
        Me.SAKO.iBSFNr = CType(0, Long)
        Me.SAKO.iBSMerkmal01 = Nothing
        Me.SAKO.iBSMerkmal02 = Nothing
        Me.SAKO.iBSPruefStatus = Nothing
        Me.SAKO.iBSSMOD_ok = False
        Me.SAKO.Location = New System.Drawing.Point(141, 363)
        Me.SAKO.Margin = New System.Windows.Forms.Padding(4)
        Me.SAKO.MaxLength = 10
        Me.SAKO.Name = "SAKO"
        Me.SAKO.Size = New System.Drawing.Size(100, 25)
        Me.SAKO.TabIndex = 336
        UltraToolTipInfo11.ToolTipText = "Sachkonto der FiBu"
        Me.UTOOLTIP.SetUltraToolTip(Me.SAKO, UltraToolTipInfo11)
        Me.SAKO.WordWrap = False
        '
        'IBSLabel15
        '
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(9, 363)
        Me.IBSLabel15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(130, 25)
        Me.IBSLabel15.TabIndex = 335
        Me.IBSLabel15.Text = "Sachkonto"
        Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ZB_SR
        '
        Appearance12.TextHAlignAsString = "Left"
        Me.ZB_SR.Appearance = Appearance12
        Me.ZB_SR.iBSAutoSelect = True
        Me.ZB_SR.iBSFNr = CType(0, Long)
        Me.ZB_SR.iBSMerkmal01 = Nothing
        Me.ZB_SR.iBSMerkmal02 = Nothing
        Me.ZB_SR.iBSPruefStatus = Nothing
        Me.ZB_SR.iBSSMOD_ok = False
        Me.ZB_SR.Location = New System.Drawing.Point(141, 412)
        Me.ZB_SR.Margin = New System.Windows.Forms.Padding(4)
        Me.ZB_SR.MaxValue = 999
        Me.ZB_SR.MinValue = 0
        Me.ZB_SR.Name = "ZB_SR"
        Me.ZB_SR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZB_SR.Size = New System.Drawing.Size(100, 24)
        Me.ZB_SR.TabIndex = 23
        UltraToolTipInfo12.ToolTipText = "Schlüssel Zahlungsbedingungstexte bei Schlußrechnungen"
        Me.UTOOLTIP.SetUltraToolTip(Me.ZB_SR, UltraToolTipInfo12)
        '
        'IBSLabel16
        '
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(9, 413)
        Me.IBSLabel16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(135, 25)
        Me.IBSLabel16.TabIndex = 333
        Me.IBSLabel16.Text = "Zahlungsziel [SR]"
        Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ZB
        '
        Appearance13.TextHAlignAsString = "Left"
        Me.ZB.Appearance = Appearance13
        Me.ZB.iBSAutoSelect = True
        Me.ZB.iBSFNr = CType(0, Long)
        Me.ZB.iBSMerkmal01 = Nothing
        Me.ZB.iBSMerkmal02 = Nothing
        Me.ZB.iBSPruefStatus = Nothing
        Me.ZB.iBSSMOD_ok = False
        Me.ZB.Location = New System.Drawing.Point(141, 388)
        Me.ZB.Margin = New System.Windows.Forms.Padding(4)
        Me.ZB.MaxValue = 999
        Me.ZB.MinValue = 0
        Me.ZB.Name = "ZB"
        Me.ZB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZB.Size = New System.Drawing.Size(100, 24)
        Me.ZB.TabIndex = 22
        UltraToolTipInfo13.ToolTipText = "Schlüssel Zahlungsbedingungstexte"
        Me.UTOOLTIP.SetUltraToolTip(Me.ZB, UltraToolTipInfo13)
        '
        'IBSLabel14
        '
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(9, 388)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(135, 25)
        Me.IBSLabel14.TabIndex = 332
        Me.IBSLabel14.Text = "Zahlungsziel"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PROZENT
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.PROZENT.Appearance = Appearance14
        Me.PROZENT.AutoSize = False
        Me.PROZENT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PROZENT.iBSAutoSelect = True
        Me.PROZENT.iBSFNr = CType(0, Long)
        Me.PROZENT.iBSMerkmal01 = Nothing
        Me.PROZENT.iBSMerkmal02 = Nothing
        Me.PROZENT.iBSPruefStatus = Nothing
        Me.PROZENT.iBSSMOD_ok = False
        Me.PROZENT.Location = New System.Drawing.Point(141, 436)
        Me.PROZENT.Margin = New System.Windows.Forms.Padding(4)
        Me.PROZENT.MaxLength = 10
        Me.PROZENT.Name = "PROZENT"
        Me.PROZENT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PROZENT.Size = New System.Drawing.Size(100, 25)
        Me.PROZENT.TabIndex = 21
        UltraToolTipInfo14.ToolTipText = "Bei der Rechnungsschreibung wird von der ermittelten Gesamtmenge der Position die" &
    " Teilmenge dieses Prozentsatzes ausgewiesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.PROZENT, UltraToolTipInfo14)
        Me.PROZENT.WordWrap = False
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(9, 438)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(130, 25)
        Me.IBSLabel13.TabIndex = 315
        Me.IBSLabel13.Text = "Prozentsatz "
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_BAUHERR1
        '
        Me.B_BAUHERR1.Image = CType(resources.GetObject("B_BAUHERR1.Image"), System.Drawing.Image)
        Me.B_BAUHERR1.Location = New System.Drawing.Point(291, 131)
        Me.B_BAUHERR1.Name = "B_BAUHERR1"
        Me.B_BAUHERR1.Size = New System.Drawing.Size(27, 25)
        Me.B_BAUHERR1.TabIndex = 313
        Me.B_BAUHERR1.TabStop = False
        UltraToolTipInfo15.ToolTipText = "Aufrufen der Adressverwaltung"
        UltraToolTipInfo15.ToolTipTitle = "Anschrift"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BAUHERR1, UltraToolTipInfo15)
        Me.B_BAUHERR1.UseVisualStyleBackColor = True
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(9, 51)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel12.TabIndex = 312
        Me.IBSLabel12.Text = "Bezeichnung 2"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_BEZ2
        '
        Me.H_BEZ2.AutoSize = False
        Me.H_BEZ2.iBSAutoSelect = True
        Me.H_BEZ2.iBSFNr = CType(0, Long)
        Me.H_BEZ2.iBSMerkmal01 = Nothing
        Me.H_BEZ2.iBSMerkmal02 = Nothing
        Me.H_BEZ2.iBSPruefStatus = Nothing
        Me.H_BEZ2.iBSSMOD_ok = False
        Me.H_BEZ2.Location = New System.Drawing.Point(141, 51)
        Me.H_BEZ2.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BEZ2.MaxLength = 80
        Me.H_BEZ2.Name = "H_BEZ2"
        Me.H_BEZ2.Size = New System.Drawing.Size(250, 25)
        Me.H_BEZ2.TabIndex = 1
        Me.H_BEZ2.WordWrap = False
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(9, 76)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel11.TabIndex = 310
        Me.IBSLabel11.Text = "Bezeichnung 3"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_BEZ3
        '
        Me.H_BEZ3.AutoSize = False
        Me.H_BEZ3.iBSAutoSelect = True
        Me.H_BEZ3.iBSFNr = CType(0, Long)
        Me.H_BEZ3.iBSMerkmal01 = Nothing
        Me.H_BEZ3.iBSMerkmal02 = Nothing
        Me.H_BEZ3.iBSPruefStatus = Nothing
        Me.H_BEZ3.iBSSMOD_ok = False
        Me.H_BEZ3.Location = New System.Drawing.Point(141, 76)
        Me.H_BEZ3.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BEZ3.MaxLength = 80
        Me.H_BEZ3.Name = "H_BEZ3"
        Me.H_BEZ3.Size = New System.Drawing.Size(250, 25)
        Me.H_BEZ3.TabIndex = 2
        Me.H_BEZ3.WordWrap = False
        '
        'KDNR
        '
        Me.KDNR.AutoSize = False
        Me.KDNR.iBSAutoSelect = True
        Me.KDNR.iBSFNr = CType(0, Long)
        Me.KDNR.iBSMerkmal01 = Nothing
        Me.KDNR.iBSMerkmal02 = Nothing
        Me.KDNR.iBSPruefStatus = Nothing
        Me.KDNR.iBSSMOD_ok = False
        Me.KDNR.Location = New System.Drawing.Point(141, 338)
        Me.KDNR.Margin = New System.Windows.Forms.Padding(4)
        Me.KDNR.MaxLength = 10
        Me.KDNR.Name = "KDNR"
        Me.KDNR.Size = New System.Drawing.Size(100, 25)
        Me.KDNR.TabIndex = 20
        UltraToolTipInfo16.ToolTipText = "Kundennummer der FiBu"
        Me.UTOOLTIP.SetUltraToolTip(Me.KDNR, UltraToolTipInfo16)
        Me.KDNR.WordWrap = False
        '
        'IBSLabel10
        '
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(9, 338)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(130, 25)
        Me.IBSLabel10.TabIndex = 308
        Me.IBSLabel10.Text = "Kundennummer"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AG_ORT
        '
        Me.AG_ORT.AutoSize = False
        Me.AG_ORT.iBSAutoSelect = True
        Me.AG_ORT.iBSFNr = CType(0, Long)
        Me.AG_ORT.iBSMerkmal01 = Nothing
        Me.AG_ORT.iBSMerkmal02 = Nothing
        Me.AG_ORT.iBSPruefStatus = Nothing
        Me.AG_ORT.iBSSMOD_ok = False
        Me.AG_ORT.Location = New System.Drawing.Point(241, 281)
        Me.AG_ORT.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_ORT.MaxLength = 40
        Me.AG_ORT.Name = "AG_ORT"
        Me.AG_ORT.Size = New System.Drawing.Size(150, 25)
        Me.AG_ORT.TabIndex = 18
        Me.AG_ORT.WordWrap = False
        '
        'AG_PLZ
        '
        Me.AG_PLZ.AutoSize = False
        Me.AG_PLZ.iBSAutoSelect = True
        Me.AG_PLZ.iBSFNr = CType(0, Long)
        Me.AG_PLZ.iBSMerkmal01 = Nothing
        Me.AG_PLZ.iBSMerkmal02 = Nothing
        Me.AG_PLZ.iBSPruefStatus = Nothing
        Me.AG_PLZ.iBSSMOD_ok = False
        Me.AG_PLZ.Location = New System.Drawing.Point(191, 281)
        Me.AG_PLZ.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_PLZ.MaxLength = 9
        Me.AG_PLZ.Name = "AG_PLZ"
        Me.AG_PLZ.Size = New System.Drawing.Size(50, 25)
        Me.AG_PLZ.TabIndex = 17
        Me.AG_PLZ.WordWrap = False
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(9, 281)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel9.TabIndex = 8
        Me.IBSLabel9.Text = "Lkz/Plz/Ort"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AG_LKZ
        '
        Me.AG_LKZ.AutoSize = False
        Me.AG_LKZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AG_LKZ.iBSAutoSelect = True
        Me.AG_LKZ.iBSFNr = CType(0, Long)
        Me.AG_LKZ.iBSMerkmal01 = Nothing
        Me.AG_LKZ.iBSMerkmal02 = Nothing
        Me.AG_LKZ.iBSPruefStatus = Nothing
        Me.AG_LKZ.iBSSMOD_ok = False
        Me.AG_LKZ.Location = New System.Drawing.Point(141, 281)
        Me.AG_LKZ.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_LKZ.MaxLength = 3
        Me.AG_LKZ.Name = "AG_LKZ"
        Me.AG_LKZ.Size = New System.Drawing.Size(50, 25)
        Me.AG_LKZ.TabIndex = 16
        Me.AG_LKZ.WordWrap = False
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(9, 256)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel8.TabIndex = 306
        Me.IBSLabel8.Text = "Straße"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AG_STR
        '
        Me.AG_STR.AutoSize = False
        Me.AG_STR.iBSAutoSelect = True
        Me.AG_STR.iBSFNr = CType(0, Long)
        Me.AG_STR.iBSMerkmal01 = Nothing
        Me.AG_STR.iBSMerkmal02 = Nothing
        Me.AG_STR.iBSPruefStatus = Nothing
        Me.AG_STR.iBSSMOD_ok = False
        Me.AG_STR.Location = New System.Drawing.Point(141, 256)
        Me.AG_STR.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_STR.MaxLength = 40
        Me.AG_STR.Name = "AG_STR"
        Me.AG_STR.Size = New System.Drawing.Size(250, 25)
        Me.AG_STR.TabIndex = 15
        Me.AG_STR.WordWrap = False
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(9, 231)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel7.TabIndex = 304
        Me.IBSLabel7.Text = "Name 4"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AG_NAME4
        '
        Me.AG_NAME4.AutoSize = False
        Me.AG_NAME4.iBSAutoSelect = True
        Me.AG_NAME4.iBSFNr = CType(0, Long)
        Me.AG_NAME4.iBSMerkmal01 = Nothing
        Me.AG_NAME4.iBSMerkmal02 = Nothing
        Me.AG_NAME4.iBSPruefStatus = Nothing
        Me.AG_NAME4.iBSSMOD_ok = False
        Me.AG_NAME4.Location = New System.Drawing.Point(141, 231)
        Me.AG_NAME4.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_NAME4.MaxLength = 40
        Me.AG_NAME4.Name = "AG_NAME4"
        Me.AG_NAME4.Size = New System.Drawing.Size(250, 25)
        Me.AG_NAME4.TabIndex = 14
        Me.AG_NAME4.WordWrap = False
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(9, 206)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel6.TabIndex = 302
        Me.IBSLabel6.Text = "Name 3"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AG_NAME3
        '
        Me.AG_NAME3.AutoSize = False
        Me.AG_NAME3.iBSAutoSelect = True
        Me.AG_NAME3.iBSFNr = CType(0, Long)
        Me.AG_NAME3.iBSMerkmal01 = Nothing
        Me.AG_NAME3.iBSMerkmal02 = Nothing
        Me.AG_NAME3.iBSPruefStatus = Nothing
        Me.AG_NAME3.iBSSMOD_ok = False
        Me.AG_NAME3.Location = New System.Drawing.Point(141, 206)
        Me.AG_NAME3.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_NAME3.MaxLength = 40
        Me.AG_NAME3.Name = "AG_NAME3"
        Me.AG_NAME3.Size = New System.Drawing.Size(250, 25)
        Me.AG_NAME3.TabIndex = 13
        Me.AG_NAME3.WordWrap = False
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(9, 181)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel5.TabIndex = 300
        Me.IBSLabel5.Text = "Name 2"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AG_NAME2
        '
        Me.AG_NAME2.AutoSize = False
        Me.AG_NAME2.iBSAutoSelect = True
        Me.AG_NAME2.iBSFNr = CType(0, Long)
        Me.AG_NAME2.iBSMerkmal01 = Nothing
        Me.AG_NAME2.iBSMerkmal02 = Nothing
        Me.AG_NAME2.iBSPruefStatus = Nothing
        Me.AG_NAME2.iBSSMOD_ok = False
        Me.AG_NAME2.Location = New System.Drawing.Point(141, 181)
        Me.AG_NAME2.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_NAME2.MaxLength = 40
        Me.AG_NAME2.Name = "AG_NAME2"
        Me.AG_NAME2.Size = New System.Drawing.Size(250, 25)
        Me.AG_NAME2.TabIndex = 12
        Me.AG_NAME2.WordWrap = False
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(9, 156)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel4.TabIndex = 298
        Me.IBSLabel4.Text = "Name 1"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AG_NAME1
        '
        Me.AG_NAME1.AutoSize = False
        Me.AG_NAME1.iBSAutoSelect = True
        Me.AG_NAME1.iBSFNr = CType(0, Long)
        Me.AG_NAME1.iBSMerkmal01 = Nothing
        Me.AG_NAME1.iBSMerkmal02 = Nothing
        Me.AG_NAME1.iBSPruefStatus = Nothing
        Me.AG_NAME1.iBSSMOD_ok = False
        Me.AG_NAME1.Location = New System.Drawing.Point(141, 156)
        Me.AG_NAME1.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_NAME1.MaxLength = 40
        Me.AG_NAME1.Name = "AG_NAME1"
        Me.AG_NAME1.Size = New System.Drawing.Size(250, 25)
        Me.AG_NAME1.TabIndex = 11
        Me.AG_NAME1.WordWrap = False
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(9, 131)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel3.TabIndex = 296
        Me.IBSLabel3.Text = "Anrede"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AG_ANREDE
        '
        Me.AG_ANREDE.AutoSize = False
        Me.AG_ANREDE.iBSAutoSelect = True
        Me.AG_ANREDE.iBSFNr = CType(0, Long)
        Me.AG_ANREDE.iBSMerkmal01 = Nothing
        Me.AG_ANREDE.iBSMerkmal02 = Nothing
        Me.AG_ANREDE.iBSPruefStatus = Nothing
        Me.AG_ANREDE.iBSSMOD_ok = False
        Me.AG_ANREDE.Location = New System.Drawing.Point(141, 131)
        Me.AG_ANREDE.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_ANREDE.MaxLength = 10
        Me.AG_ANREDE.Name = "AG_ANREDE"
        Me.AG_ANREDE.Size = New System.Drawing.Size(150, 25)
        Me.AG_ANREDE.TabIndex = 10
        Me.AG_ANREDE.WordWrap = False
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 26)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel2.TabIndex = 294
        Me.IBSLabel2.Text = "Bezeichnung 1"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_BEZ1
        '
        Me.H_BEZ1.AutoSize = False
        Me.H_BEZ1.iBSAutoSelect = True
        Me.H_BEZ1.iBSFNr = CType(0, Long)
        Me.H_BEZ1.iBSMerkmal01 = Nothing
        Me.H_BEZ1.iBSMerkmal02 = Nothing
        Me.H_BEZ1.iBSPruefStatus = Nothing
        Me.H_BEZ1.iBSSMOD_ok = False
        Me.H_BEZ1.Location = New System.Drawing.Point(141, 26)
        Me.H_BEZ1.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BEZ1.MaxLength = 80
        Me.H_BEZ1.Name = "H_BEZ1"
        Me.H_BEZ1.Size = New System.Drawing.Size(250, 25)
        Me.H_BEZ1.TabIndex = 0
        Me.H_BEZ1.WordWrap = False
        '
        'GB_KA_NR
        '
        Me.GB_KA_NR.Controls.Add(Me.H_NUMMER)
        Me.GB_KA_NR.Controls.Add(Me.IBSLabel1)
        Me.GB_KA_NR.iBSHilfe_Einsprung = Nothing
        Me.GB_KA_NR.iBSMerkmal01 = Nothing
        Me.GB_KA_NR.iBSMerkmal02 = Nothing
        Me.GB_KA_NR.Location = New System.Drawing.Point(4, 4)
        Me.GB_KA_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_KA_NR.Name = "GB_KA_NR"
        Me.GB_KA_NR.Size = New System.Drawing.Size(810, 58)
        Me.GB_KA_NR.TabIndex = 290
        '
        'H_NUMMER
        '
        Me.H_NUMMER.AutoSize = False
        Me.H_NUMMER.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_NUMMER.iBSAutoSelect = True
        Me.H_NUMMER.iBSFNr = CType(0, Long)
        Me.H_NUMMER.iBSMerkmal01 = Nothing
        Me.H_NUMMER.iBSMerkmal02 = Nothing
        Me.H_NUMMER.iBSPruefStatus = Nothing
        Me.H_NUMMER.iBSSMOD_ok = False
        Me.H_NUMMER.Location = New System.Drawing.Point(141, 15)
        Me.H_NUMMER.Margin = New System.Windows.Forms.Padding(4)
        Me.H_NUMMER.MaxLength = 10
        Me.H_NUMMER.Name = "H_NUMMER"
        Me.H_NUMMER.Size = New System.Drawing.Size(150, 25)
        Me.H_NUMMER.TabIndex = 295
        Me.H_NUMMER.WordWrap = False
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
        Me.IBSLabel1.Text = "Nummer"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(908, 688)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(133, 25)
        Me.F11.TabIndex = 52
        Me.F11.Text = "F11: Drucken"
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(376, 688)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(133, 25)
        Me.F5.TabIndex = 54
        Me.F5.Text = "F5: Kostenträger -"
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(509, 688)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(133, 25)
        Me.F6.TabIndex = 56
        Me.F6.Text = "F6: Kostenträger +"
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(1041, 688)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(133, 25)
        Me.F12.TabIndex = 53
        Me.F12.Text = "F12:  Löschen"
        Me.F12.UseVisualStyleBackColor = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'KABKT111
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1182, 753)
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
        Me.Name = "KABKT111"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABKT111 - Kostenträger"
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
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.ResumeLayout(False)
        CType(Me.KTANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZBANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_XR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_XR.ResumeLayout(False)
        CType(Me.BANR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eMail_AG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Telefon_AG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ansprechpartner_AG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Telefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ansprechpartner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vertragsnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bestellnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox1.ResumeLayout(False)
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Leitweg_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALG.ResumeLayout(False)
        Me.GB_ALG.PerformLayout()
        CType(Me.SAKO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZB_SR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PROZENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BEZ2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BEZ3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KDNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_ORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_PLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_LKZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_STR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_NAME4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_NAME3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_NAME2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_NAME1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_ANREDE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BEZ1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_KA_NR.ResumeLayout(False)
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
