Imports Infragistics.Win.UltraWinGrid

Partial Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("EMAIL")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton4 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("INTERNET")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("EMAIL")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("EMAIL")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim EditorButton5 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("CHECKUSTID")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLADRESSEN))
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim EditorButton6 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("CHECK")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.uteE_MAIL2 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel35 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.udteDAT_AEND = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor
        Me.IBSLabel31 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteUSER_AEND = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.cmnFUS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiFUSaendern = New System.Windows.Forms.ToolStripMenuItem
        Me.IBSLabel32 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.udteDAT_ANL = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor
        Me.IBSLabel30 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteUSER_ANL = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel29 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteINTERNET = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteINTERN_EMAIL = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteE_MAIL1 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteHANDY2 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteHANDY1 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteTEL_PRIV = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteTEL2 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteFAX = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteTEL = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.btnSUBVERW = New CYLARIA.ENTW.iBS.iBSButton
        Me.uteNAME_KURZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel28 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteMC = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel27 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteBRIEFANREDE = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel24 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.ucboSPR = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel25 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.ucboFW_CODE = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel22 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uosKZ_LAND = New CYLARIA.ENTW.iBS.iBSuOptionSet
        Me.IBSLabel21 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteUST_ID = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.cmnuCheckUStId = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiCheckUStId = New System.Windows.Forms.ToolStripMenuItem
        Me.udteGEB_DAT = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.btnPOSTInit = New CYLARIA.ENTW.iBS.iBSButton
        Me.utePostAnschrift = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.ugGruppen = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.ugTaetig = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.ugBranche = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.uteBEMERKUNG = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.ugBANKVERB = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.uteXIBemerkung = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ugXIWerte = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton
        Me.tsbErweiterteSuche = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbDrucken = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbKarte = New System.Windows.Forms.ToolStripButton
        Me.btnNeu = New CYLARIA.ENTW.iBS.iBSButton
        Me.mnuPGM = New System.Windows.Forms.MenuStrip
        Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeSuchen = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeNeuerSatz = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeSpeichern = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiMaskeMaskeNeueSuche = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiAnzeige = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiAnzeigeInaktiv = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiAnzeigeADAPnichtAutomatisch = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiAnzeigeNur1ADAP = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiEinstellungen = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiProgramme = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiGLAdressenEinstell = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiGLAdressenBriefe = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiGLAdressenMail = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiGLAdressenNetPhone = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiGLAdressenPruefen = New System.Windows.Forms.ToolStripMenuItem
        Me.tssSDS1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiSDSAdressenInitialisieren = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiGLLKZEinlesen = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiGLBLZEinlesen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiAdressenLoeschenMulti = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiInternational = New System.Windows.Forms.ToolStripMenuItem
        Me.tssFibuKontenDrucken = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiFibuKontenDrucken = New System.Windows.Forms.ToolStripMenuItem
        Me.tssFuS = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiFuSHoehneSL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFuSSL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem
        Me.btnSpeichern = New CYLARIA.ENTW.iBS.iBSButton
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.ugrpHaupt = New Infragistics.Win.Misc.UltraGroupBox
        Me.IBSLabel33 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteNAME4 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel34 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteNAME3 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteFREMDKennung = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.lblFREMDKennung = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uchkSDS_ADRESSE = New CYLARIA.ENTW.iBS.iBSuCheckEditor
        Me.ucboSTATUS = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel26 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.ucboANREDE = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel23 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.utePF = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.utePLZ_PF = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteORT_PF = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.utePLZ_STR = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteORT = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ucboLKZ = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteSTR = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteNAME2 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteVNAME = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteNAME1 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uneIDENT = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.cmnLiteral = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiVerwaltung = New System.Windows.Forms.ToolStripMenuItem
        Me.ugAnzeige = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.cmnSonderFunktionen = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiSFKT_FibuKonten = New System.Windows.Forms.ToolStripMenuItem
        Me.tssStrich1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiAusgabeExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiAusgabeExcelOhneAP = New System.Windows.Forms.ToolStripMenuItem
        Me.tssEmail2Clipboard = New System.Windows.Forms.ToolStripSeparator
        Me.tsmiEmail12Clipboard = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiEmail22Clipboard = New System.Windows.Forms.ToolStripMenuItem
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.utipHinweis = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.btnAdresseZuruek = New CYLARIA.ENTW.iBS.iBSButton
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.splitPGM = New System.Windows.Forms.SplitContainer
        Me.uteIBAN = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.uteE_MAIL2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.udteDAT_AEND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteUSER_AEND, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnFUS.SuspendLayout()
        CType(Me.udteDAT_ANL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteUSER_ANL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteINTERNET, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteINTERN_EMAIL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteE_MAIL1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteHANDY2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteHANDY1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteTEL_PRIV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteTEL2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteFAX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteTEL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.uteNAME_KURZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteMC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBRIEFANREDE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboSPR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboFW_CODE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosKZ_LAND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteUST_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuCheckUStId.SuspendLayout()
        CType(Me.udteGEB_DAT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.utePostAnschrift, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.ugGruppen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl10.SuspendLayout()
        CType(Me.ugTaetig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugBranche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        CType(Me.uteBEMERKUNG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl9.SuspendLayout()
        CType(Me.ugBANKVERB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl11.SuspendLayout()
        CType(Me.uteXIBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugXIWerte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        CType(Me.ugrpHaupt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugrpHaupt.SuspendLayout()
        CType(Me.uteNAME4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNAME3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteFREMDKennung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkSDS_ADRESSE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboSTATUS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboANREDE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePLZ_PF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteORT_PF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePLZ_STR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboLKZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSTR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNAME2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteVNAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNAME1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneIDENT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnLiteral.SuspendLayout()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnSonderFunktionen.SuspendLayout()
        CType(Me.splitPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitPGM.Panel1.SuspendLayout()
        Me.splitPGM.Panel2.SuspendLayout()
        Me.splitPGM.SuspendLayout()
        CType(Me.uteIBAN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.uteE_MAIL2)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel35)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.uteINTERNET)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel18)
        Me.UltraTabPageControl1.Controls.Add(Me.uteINTERN_EMAIL)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel17)
        Me.UltraTabPageControl1.Controls.Add(Me.uteE_MAIL1)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel16)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel15)
        Me.UltraTabPageControl1.Controls.Add(Me.uteHANDY2)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel14)
        Me.UltraTabPageControl1.Controls.Add(Me.uteHANDY1)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel13)
        Me.UltraTabPageControl1.Controls.Add(Me.uteTEL_PRIV)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel12)
        Me.UltraTabPageControl1.Controls.Add(Me.uteTEL2)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel11)
        Me.UltraTabPageControl1.Controls.Add(Me.uteFAX)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel10)
        Me.UltraTabPageControl1.Controls.Add(Me.uteTEL)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(613, 402)
        '
        'uteE_MAIL2
        '
        Appearance2.Image = My.Resources.Resources.mail_16
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        EditorButton2.Appearance = Appearance2
        EditorButton2.Key = "EMAIL"
        Me.uteE_MAIL2.ButtonsRight.Add(EditorButton2)
        Me.uteE_MAIL2.iBSAutoSelect = True
        Me.uteE_MAIL2.iBSFNr = 0
        Me.uteE_MAIL2.iBSMerkmal01 = Nothing
        Me.uteE_MAIL2.iBSMerkmal02 = Nothing
        Me.uteE_MAIL2.iBSPruefStatus = Nothing
        Me.uteE_MAIL2.iBSSMOD_ok = False
        Me.uteE_MAIL2.iBSSuchFeld = True
        Me.uteE_MAIL2.Location = New System.Drawing.Point(93, 148)
        Me.uteE_MAIL2.MaxLength = 60
        Me.uteE_MAIL2.Name = "uteE_MAIL2"
        Me.uteE_MAIL2.ShowOverflowIndicator = True
        Me.uteE_MAIL2.Size = New System.Drawing.Size(399, 21)
        Me.uteE_MAIL2.TabIndex = 7
        '
        'IBSLabel35
        '
        Me.IBSLabel35.AutoSize = True
        Me.IBSLabel35.iBSMerkmal01 = Nothing
        Me.IBSLabel35.iBSMerkmal02 = Nothing
        Me.IBSLabel35.Location = New System.Drawing.Point(14, 152)
        Me.IBSLabel35.Name = "IBSLabel35"
        Me.IBSLabel35.Size = New System.Drawing.Size(41, 13)
        Me.IBSLabel35.TabIndex = 40
        Me.IBSLabel35.Text = "Email 2"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.udteDAT_AEND)
        Me.GroupBox1.Controls.Add(Me.IBSLabel31)
        Me.GroupBox1.Controls.Add(Me.uteUSER_AEND)
        Me.GroupBox1.Controls.Add(Me.IBSLabel32)
        Me.GroupBox1.Controls.Add(Me.udteDAT_ANL)
        Me.GroupBox1.Controls.Add(Me.IBSLabel30)
        Me.GroupBox1.Controls.Add(Me.uteUSER_ANL)
        Me.GroupBox1.Controls.Add(Me.IBSLabel29)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 350)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(607, 47)
        Me.GroupBox1.TabIndex = 38
        Me.GroupBox1.TabStop = False
        '
        'udteDAT_AEND
        '
        Me.udteDAT_AEND.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
        Me.udteDAT_AEND.FormatString = "dd.MM.yyyy"
        Me.udteDAT_AEND.iBSAutoSelect = False
        Me.udteDAT_AEND.iBSFNr = 0
        Me.udteDAT_AEND.iBSMerkmal01 = Nothing
        Me.udteDAT_AEND.iBSMerkmal02 = Nothing
        Me.udteDAT_AEND.iBSPruefStatus = Nothing
        Me.udteDAT_AEND.iBSSMOD_ok = False
        Me.udteDAT_AEND.Location = New System.Drawing.Point(447, 20)
        Me.udteDAT_AEND.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteDAT_AEND.Name = "udteDAT_AEND"
        Me.udteDAT_AEND.ReadOnly = True
        Me.udteDAT_AEND.Size = New System.Drawing.Size(71, 21)
        Me.udteDAT_AEND.TabIndex = 45
        Me.udteDAT_AEND.TabStop = False
        '
        'IBSLabel31
        '
        Me.IBSLabel31.AutoSize = True
        Me.IBSLabel31.iBSMerkmal01 = Nothing
        Me.IBSLabel31.iBSMerkmal02 = Nothing
        Me.IBSLabel31.Location = New System.Drawing.Point(420, 24)
        Me.IBSLabel31.Name = "IBSLabel31"
        Me.IBSLabel31.Size = New System.Drawing.Size(21, 13)
        Me.IBSLabel31.TabIndex = 44
        Me.IBSLabel31.Text = "am"
        '
        'uteUSER_AEND
        '
        Me.uteUSER_AEND.ContextMenuStrip = Me.cmnFUS
        Me.uteUSER_AEND.iBSAutoSelect = True
        Me.uteUSER_AEND.iBSFNr = 0
        Me.uteUSER_AEND.iBSMerkmal01 = Nothing
        Me.uteUSER_AEND.iBSMerkmal02 = Nothing
        Me.uteUSER_AEND.iBSPruefStatus = Nothing
        Me.uteUSER_AEND.iBSSMOD_ok = False
        Me.uteUSER_AEND.Location = New System.Drawing.Point(339, 20)
        Me.uteUSER_AEND.Name = "uteUSER_AEND"
        Me.uteUSER_AEND.ReadOnly = True
        Me.uteUSER_AEND.ShowOverflowIndicator = True
        Me.uteUSER_AEND.Size = New System.Drawing.Size(75, 21)
        Me.uteUSER_AEND.TabIndex = 43
        Me.uteUSER_AEND.TabStop = False
        '
        'cmnFUS
        '
        Me.cmnFUS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFUSaendern})
        Me.cmnFUS.Name = "cmnSuchfeld"
        Me.cmnFUS.Size = New System.Drawing.Size(163, 26)
        '
        'tsmiFUSaendern
        '
        Me.tsmiFUSaendern.Name = "tsmiFUSaendern"
        Me.tsmiFUSaendern.Size = New System.Drawing.Size(162, 22)
        Me.tsmiFUSaendern.Text = "Anschrift ändern"
        '
        'IBSLabel32
        '
        Me.IBSLabel32.AutoSize = True
        Me.IBSLabel32.iBSMerkmal01 = Nothing
        Me.IBSLabel32.iBSMerkmal02 = Nothing
        Me.IBSLabel32.Location = New System.Drawing.Point(277, 24)
        Me.IBSLabel32.Name = "IBSLabel32"
        Me.IBSLabel32.Size = New System.Drawing.Size(49, 13)
        Me.IBSLabel32.TabIndex = 42
        Me.IBSLabel32.Text = "geändert"
        '
        'udteDAT_ANL
        '
        Me.udteDAT_ANL.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
        Me.udteDAT_ANL.FormatString = "dd.MM.yyyy"
        Me.udteDAT_ANL.iBSAutoSelect = False
        Me.udteDAT_ANL.iBSFNr = 0
        Me.udteDAT_ANL.iBSMerkmal01 = Nothing
        Me.udteDAT_ANL.iBSMerkmal02 = Nothing
        Me.udteDAT_ANL.iBSPruefStatus = Nothing
        Me.udteDAT_ANL.iBSSMOD_ok = False
        Me.udteDAT_ANL.Location = New System.Drawing.Point(198, 20)
        Me.udteDAT_ANL.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteDAT_ANL.Name = "udteDAT_ANL"
        Me.udteDAT_ANL.ReadOnly = True
        Me.udteDAT_ANL.Size = New System.Drawing.Size(71, 21)
        Me.udteDAT_ANL.TabIndex = 41
        Me.udteDAT_ANL.TabStop = False
        '
        'IBSLabel30
        '
        Me.IBSLabel30.AutoSize = True
        Me.IBSLabel30.iBSMerkmal01 = Nothing
        Me.IBSLabel30.iBSMerkmal02 = Nothing
        Me.IBSLabel30.Location = New System.Drawing.Point(171, 24)
        Me.IBSLabel30.Name = "IBSLabel30"
        Me.IBSLabel30.Size = New System.Drawing.Size(21, 13)
        Me.IBSLabel30.TabIndex = 40
        Me.IBSLabel30.Text = "am"
        '
        'uteUSER_ANL
        '
        Me.uteUSER_ANL.ContextMenuStrip = Me.cmnFUS
        Me.uteUSER_ANL.iBSAutoSelect = True
        Me.uteUSER_ANL.iBSFNr = 0
        Me.uteUSER_ANL.iBSMerkmal01 = Nothing
        Me.uteUSER_ANL.iBSMerkmal02 = Nothing
        Me.uteUSER_ANL.iBSPruefStatus = Nothing
        Me.uteUSER_ANL.iBSSMOD_ok = False
        Me.uteUSER_ANL.Location = New System.Drawing.Point(90, 20)
        Me.uteUSER_ANL.Name = "uteUSER_ANL"
        Me.uteUSER_ANL.ReadOnly = True
        Me.uteUSER_ANL.ShowOverflowIndicator = True
        Me.uteUSER_ANL.Size = New System.Drawing.Size(75, 21)
        Me.uteUSER_ANL.TabIndex = 39
        Me.uteUSER_ANL.TabStop = False
        '
        'IBSLabel29
        '
        Me.IBSLabel29.AutoSize = True
        Me.IBSLabel29.iBSMerkmal01 = Nothing
        Me.IBSLabel29.iBSMerkmal02 = Nothing
        Me.IBSLabel29.Location = New System.Drawing.Point(11, 24)
        Me.IBSLabel29.Name = "IBSLabel29"
        Me.IBSLabel29.Size = New System.Drawing.Size(38, 13)
        Me.IBSLabel29.TabIndex = 38
        Me.IBSLabel29.Text = "erfasst"
        '
        'uteINTERNET
        '
        Appearance3.Image = My.Resources.Resources.web_16
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        EditorButton4.Appearance = Appearance3
        EditorButton4.Key = "INTERNET"
        Me.uteINTERNET.ButtonsRight.Add(EditorButton4)
        Me.uteINTERNET.iBSAutoSelect = True
        Me.uteINTERNET.iBSFNr = 0
        Me.uteINTERNET.iBSMerkmal01 = Nothing
        Me.uteINTERNET.iBSMerkmal02 = Nothing
        Me.uteINTERNET.iBSPruefStatus = Nothing
        Me.uteINTERNET.iBSSMOD_ok = False
        Me.uteINTERNET.iBSSuchFeld = True
        Me.uteINTERNET.Location = New System.Drawing.Point(93, 202)
        Me.uteINTERNET.MaxLength = 60
        Me.uteINTERNET.Name = "uteINTERNET"
        Me.uteINTERNET.ShowOverflowIndicator = True
        Me.uteINTERNET.Size = New System.Drawing.Size(399, 21)
        Me.uteINTERNET.TabIndex = 9
        '
        'IBSLabel18
        '
        Me.IBSLabel18.AutoSize = True
        Me.IBSLabel18.iBSMerkmal01 = Nothing
        Me.IBSLabel18.iBSMerkmal02 = Nothing
        Me.IBSLabel18.Location = New System.Drawing.Point(14, 206)
        Me.IBSLabel18.Name = "IBSLabel18"
        Me.IBSLabel18.Size = New System.Drawing.Size(43, 13)
        Me.IBSLabel18.TabIndex = 37
        Me.IBSLabel18.Text = "Internet"
        '
        'uteINTERN_EMAIL
        '
        Appearance6.Image = My.Resources.Resources.mail_16
        Appearance6.ImageHAlign = Infragistics.Win.HAlign.Center
        EditorButton1.Appearance = Appearance6
        EditorButton1.Key = "EMAIL"
        Me.uteINTERN_EMAIL.ButtonsRight.Add(EditorButton1)
        Me.uteINTERN_EMAIL.iBSAutoSelect = True
        Me.uteINTERN_EMAIL.iBSFNr = 0
        Me.uteINTERN_EMAIL.iBSMerkmal01 = Nothing
        Me.uteINTERN_EMAIL.iBSMerkmal02 = Nothing
        Me.uteINTERN_EMAIL.iBSPruefStatus = Nothing
        Me.uteINTERN_EMAIL.iBSSMOD_ok = False
        Me.uteINTERN_EMAIL.Location = New System.Drawing.Point(93, 175)
        Me.uteINTERN_EMAIL.MaxLength = 60
        Me.uteINTERN_EMAIL.Name = "uteINTERN_EMAIL"
        Me.uteINTERN_EMAIL.ShowOverflowIndicator = True
        Me.uteINTERN_EMAIL.Size = New System.Drawing.Size(399, 21)
        Me.uteINTERN_EMAIL.TabIndex = 8
        '
        'IBSLabel17
        '
        Me.IBSLabel17.AutoSize = True
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(14, 179)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(50, 13)
        Me.IBSLabel17.TabIndex = 35
        Me.IBSLabel17.Text = "Int. Email"
        '
        'uteE_MAIL1
        '
        Appearance4.Image = My.Resources.Resources.mail_16
        Appearance4.ImageHAlign = Infragistics.Win.HAlign.Center
        EditorButton3.Appearance = Appearance4
        EditorButton3.Key = "EMAIL"
        Me.uteE_MAIL1.ButtonsRight.Add(EditorButton3)
        Me.uteE_MAIL1.iBSAutoSelect = True
        Me.uteE_MAIL1.iBSFNr = 0
        Me.uteE_MAIL1.iBSMerkmal01 = Nothing
        Me.uteE_MAIL1.iBSMerkmal02 = Nothing
        Me.uteE_MAIL1.iBSPruefStatus = Nothing
        Me.uteE_MAIL1.iBSSMOD_ok = False
        Me.uteE_MAIL1.iBSSuchFeld = True
        Me.uteE_MAIL1.Location = New System.Drawing.Point(93, 121)
        Me.uteE_MAIL1.MaxLength = 60
        Me.uteE_MAIL1.Name = "uteE_MAIL1"
        Me.uteE_MAIL1.ShowOverflowIndicator = True
        Me.uteE_MAIL1.Size = New System.Drawing.Size(399, 21)
        Me.uteE_MAIL1.TabIndex = 6
        '
        'IBSLabel16
        '
        Me.IBSLabel16.AutoSize = True
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(14, 125)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(32, 13)
        Me.IBSLabel16.TabIndex = 33
        Me.IBSLabel16.Text = "Email"
        '
        'IBSLabel15
        '
        Me.IBSLabel15.AutoSize = True
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(280, 70)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(47, 13)
        Me.IBSLabel15.TabIndex = 32
        Me.IBSLabel15.Text = "Handy 2"
        '
        'uteHANDY2
        '
        Me.uteHANDY2.iBSAutoSelect = True
        Me.uteHANDY2.iBSFNr = 0
        Me.uteHANDY2.iBSMerkmal01 = Nothing
        Me.uteHANDY2.iBSMerkmal02 = Nothing
        Me.uteHANDY2.iBSPruefStatus = Nothing
        Me.uteHANDY2.iBSSMOD_ok = False
        Me.uteHANDY2.Location = New System.Drawing.Point(342, 66)
        Me.uteHANDY2.MaxLength = 35
        Me.uteHANDY2.Name = "uteHANDY2"
        Me.uteHANDY2.ShowOverflowIndicator = True
        Me.uteHANDY2.Size = New System.Drawing.Size(150, 21)
        Me.uteHANDY2.TabIndex = 5
        '
        'IBSLabel14
        '
        Me.IBSLabel14.AutoSize = True
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(14, 70)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(47, 13)
        Me.IBSLabel14.TabIndex = 30
        Me.IBSLabel14.Text = "Handy 1"
        '
        'uteHANDY1
        '
        Me.uteHANDY1.iBSAutoSelect = True
        Me.uteHANDY1.iBSFNr = 0
        Me.uteHANDY1.iBSMerkmal01 = Nothing
        Me.uteHANDY1.iBSMerkmal02 = Nothing
        Me.uteHANDY1.iBSPruefStatus = Nothing
        Me.uteHANDY1.iBSSMOD_ok = False
        Me.uteHANDY1.Location = New System.Drawing.Point(93, 66)
        Me.uteHANDY1.MaxLength = 35
        Me.uteHANDY1.Name = "uteHANDY1"
        Me.uteHANDY1.ShowOverflowIndicator = True
        Me.uteHANDY1.Size = New System.Drawing.Size(150, 21)
        Me.uteHANDY1.TabIndex = 4
        '
        'IBSLabel13
        '
        Me.IBSLabel13.AutoSize = True
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(14, 43)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(72, 13)
        Me.IBSLabel13.TabIndex = 28
        Me.IBSLabel13.Text = "Telefon privat"
        '
        'uteTEL_PRIV
        '
        Me.uteTEL_PRIV.iBSAutoSelect = True
        Me.uteTEL_PRIV.iBSFNr = 0
        Me.uteTEL_PRIV.iBSMerkmal01 = Nothing
        Me.uteTEL_PRIV.iBSMerkmal02 = Nothing
        Me.uteTEL_PRIV.iBSPruefStatus = Nothing
        Me.uteTEL_PRIV.iBSSMOD_ok = False
        Me.uteTEL_PRIV.Location = New System.Drawing.Point(93, 39)
        Me.uteTEL_PRIV.MaxLength = 35
        Me.uteTEL_PRIV.Name = "uteTEL_PRIV"
        Me.uteTEL_PRIV.ShowOverflowIndicator = True
        Me.uteTEL_PRIV.Size = New System.Drawing.Size(150, 21)
        Me.uteTEL_PRIV.TabIndex = 2
        '
        'IBSLabel12
        '
        Me.IBSLabel12.AutoSize = True
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(280, 43)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(52, 13)
        Me.IBSLabel12.TabIndex = 26
        Me.IBSLabel12.Text = "Telefon 2"
        '
        'uteTEL2
        '
        Me.uteTEL2.iBSAutoSelect = True
        Me.uteTEL2.iBSFNr = 0
        Me.uteTEL2.iBSMerkmal01 = Nothing
        Me.uteTEL2.iBSMerkmal02 = Nothing
        Me.uteTEL2.iBSPruefStatus = Nothing
        Me.uteTEL2.iBSSMOD_ok = False
        Me.uteTEL2.Location = New System.Drawing.Point(342, 39)
        Me.uteTEL2.MaxLength = 35
        Me.uteTEL2.Name = "uteTEL2"
        Me.uteTEL2.ShowOverflowIndicator = True
        Me.uteTEL2.Size = New System.Drawing.Size(150, 21)
        Me.uteTEL2.TabIndex = 3
        '
        'IBSLabel11
        '
        Me.IBSLabel11.AutoSize = True
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(280, 16)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(24, 13)
        Me.IBSLabel11.TabIndex = 24
        Me.IBSLabel11.Text = "Fax"
        '
        'uteFAX
        '
        Me.uteFAX.iBSAutoSelect = True
        Me.uteFAX.iBSFNr = 0
        Me.uteFAX.iBSMerkmal01 = Nothing
        Me.uteFAX.iBSMerkmal02 = Nothing
        Me.uteFAX.iBSPruefStatus = Nothing
        Me.uteFAX.iBSSMOD_ok = False
        Me.uteFAX.iBSSuchFeld = True
        Me.uteFAX.Location = New System.Drawing.Point(342, 12)
        Me.uteFAX.MaxLength = 20
        Me.uteFAX.Name = "uteFAX"
        Me.uteFAX.ShowOverflowIndicator = True
        Me.uteFAX.Size = New System.Drawing.Size(150, 21)
        Me.uteFAX.TabIndex = 1
        '
        'IBSLabel10
        '
        Me.IBSLabel10.AutoSize = True
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(14, 16)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(43, 13)
        Me.IBSLabel10.TabIndex = 22
        Me.IBSLabel10.Text = "Telefon"
        '
        'uteTEL
        '
        Me.uteTEL.iBSAutoSelect = True
        Me.uteTEL.iBSFNr = 0
        Me.uteTEL.iBSMerkmal01 = Nothing
        Me.uteTEL.iBSMerkmal02 = Nothing
        Me.uteTEL.iBSPruefStatus = Nothing
        Me.uteTEL.iBSSMOD_ok = False
        Me.uteTEL.iBSSuchFeld = True
        Me.uteTEL.Location = New System.Drawing.Point(93, 12)
        Me.uteTEL.MaxLength = 20
        Me.uteTEL.Name = "uteTEL"
        Me.uteTEL.ShowOverflowIndicator = True
        Me.uteTEL.Size = New System.Drawing.Size(150, 21)
        Me.uteTEL.TabIndex = 0
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.btnSUBVERW)
        Me.UltraTabPageControl3.Controls.Add(Me.uteNAME_KURZ)
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel28)
        Me.UltraTabPageControl3.Controls.Add(Me.uteMC)
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel27)
        Me.UltraTabPageControl3.Controls.Add(Me.uteBRIEFANREDE)
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel24)
        Me.UltraTabPageControl3.Controls.Add(Me.ucboSPR)
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel25)
        Me.UltraTabPageControl3.Controls.Add(Me.ucboFW_CODE)
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel22)
        Me.UltraTabPageControl3.Controls.Add(Me.uosKZ_LAND)
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel21)
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel20)
        Me.UltraTabPageControl3.Controls.Add(Me.uteUST_ID)
        Me.UltraTabPageControl3.Controls.Add(Me.udteGEB_DAT)
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel19)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(613, 402)
        '
        'btnSUBVERW
        '
        Me.btnSUBVERW.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSUBVERW.Location = New System.Drawing.Point(425, 12)
        Me.btnSUBVERW.Name = "btnSUBVERW"
        Me.btnSUBVERW.Size = New System.Drawing.Size(179, 24)
        Me.btnSUBVERW.TabIndex = 37
        Me.btnSUBVERW.Text = "--> Subunternehmer-Verwaltung"
        '
        'uteNAME_KURZ
        '
        Me.uteNAME_KURZ.iBSAutoSelect = True
        Me.uteNAME_KURZ.iBSFNr = 0
        Me.uteNAME_KURZ.iBSMerkmal01 = Nothing
        Me.uteNAME_KURZ.iBSMerkmal02 = Nothing
        Me.uteNAME_KURZ.iBSPruefStatus = Nothing
        Me.uteNAME_KURZ.iBSSMOD_ok = False
        Me.uteNAME_KURZ.iBSSuchFeld = True
        Me.uteNAME_KURZ.Location = New System.Drawing.Point(129, 222)
        Me.uteNAME_KURZ.MaxLength = 35
        Me.uteNAME_KURZ.Name = "uteNAME_KURZ"
        Me.uteNAME_KURZ.ShowOverflowIndicator = True
        Me.uteNAME_KURZ.Size = New System.Drawing.Size(250, 21)
        Me.uteNAME_KURZ.TabIndex = 35
        '
        'IBSLabel28
        '
        Me.IBSLabel28.AutoSize = True
        Me.IBSLabel28.iBSMerkmal01 = Nothing
        Me.IBSLabel28.iBSMerkmal02 = Nothing
        Me.IBSLabel28.Location = New System.Drawing.Point(11, 226)
        Me.IBSLabel28.Name = "IBSLabel28"
        Me.IBSLabel28.Size = New System.Drawing.Size(89, 13)
        Me.IBSLabel28.TabIndex = 36
        Me.IBSLabel28.Text = "Kurzbezeichnung"
        '
        'uteMC
        '
        Me.uteMC.iBSAutoSelect = True
        Me.uteMC.iBSFNr = 0
        Me.uteMC.iBSMerkmal01 = Nothing
        Me.uteMC.iBSMerkmal02 = Nothing
        Me.uteMC.iBSPruefStatus = Nothing
        Me.uteMC.iBSSMOD_ok = False
        Me.uteMC.iBSSuchFeld = True
        Me.uteMC.Location = New System.Drawing.Point(129, 195)
        Me.uteMC.MaxLength = 35
        Me.uteMC.Name = "uteMC"
        Me.uteMC.ShowOverflowIndicator = True
        Me.uteMC.Size = New System.Drawing.Size(250, 21)
        Me.uteMC.TabIndex = 33
        '
        'IBSLabel27
        '
        Me.IBSLabel27.AutoSize = True
        Me.IBSLabel27.iBSMerkmal01 = Nothing
        Me.IBSLabel27.iBSMerkmal02 = Nothing
        Me.IBSLabel27.Location = New System.Drawing.Point(11, 199)
        Me.IBSLabel27.Name = "IBSLabel27"
        Me.IBSLabel27.Size = New System.Drawing.Size(61, 13)
        Me.IBSLabel27.TabIndex = 34
        Me.IBSLabel27.Text = "Matchcode"
        '
        'uteBRIEFANREDE
        '
        Me.uteBRIEFANREDE.iBSAutoSelect = True
        Me.uteBRIEFANREDE.iBSFNr = 0
        Me.uteBRIEFANREDE.iBSMerkmal01 = Nothing
        Me.uteBRIEFANREDE.iBSMerkmal02 = Nothing
        Me.uteBRIEFANREDE.iBSPruefStatus = Nothing
        Me.uteBRIEFANREDE.iBSSMOD_ok = False
        Me.uteBRIEFANREDE.Location = New System.Drawing.Point(129, 148)
        Me.uteBRIEFANREDE.MaxLength = 35
        Me.uteBRIEFANREDE.Name = "uteBRIEFANREDE"
        Me.uteBRIEFANREDE.ShowOverflowIndicator = True
        Me.uteBRIEFANREDE.Size = New System.Drawing.Size(250, 21)
        Me.uteBRIEFANREDE.TabIndex = 4
        '
        'IBSLabel24
        '
        Me.IBSLabel24.AutoSize = True
        Me.IBSLabel24.iBSMerkmal01 = Nothing
        Me.IBSLabel24.iBSMerkmal02 = Nothing
        Me.IBSLabel24.Location = New System.Drawing.Point(11, 152)
        Me.IBSLabel24.Name = "IBSLabel24"
        Me.IBSLabel24.Size = New System.Drawing.Size(61, 13)
        Me.IBSLabel24.TabIndex = 23
        Me.IBSLabel24.Text = "Briefanrede"
        '
        'ucboSPR
        '
        Me.ucboSPR.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboSPR.iBSMerkmal01 = Nothing
        Me.ucboSPR.iBSMerkmal02 = Nothing
        Me.ucboSPR.Location = New System.Drawing.Point(129, 92)
        Me.ucboSPR.Name = "ucboSPR"
        Me.ucboSPR.Size = New System.Drawing.Size(250, 22)
        Me.ucboSPR.TabIndex = 3
        '
        'IBSLabel25
        '
        Me.IBSLabel25.AutoSize = True
        Me.IBSLabel25.iBSMerkmal01 = Nothing
        Me.IBSLabel25.iBSMerkmal02 = Nothing
        Me.IBSLabel25.Location = New System.Drawing.Point(11, 97)
        Me.IBSLabel25.Name = "IBSLabel25"
        Me.IBSLabel25.Size = New System.Drawing.Size(47, 13)
        Me.IBSLabel25.TabIndex = 32
        Me.IBSLabel25.Text = "Sprache"
        '
        'ucboFW_CODE
        '
        Me.ucboFW_CODE.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboFW_CODE.iBSMerkmal01 = Nothing
        Me.ucboFW_CODE.iBSMerkmal02 = Nothing
        Me.ucboFW_CODE.Location = New System.Drawing.Point(129, 65)
        Me.ucboFW_CODE.Name = "ucboFW_CODE"
        Me.ucboFW_CODE.Size = New System.Drawing.Size(250, 22)
        Me.ucboFW_CODE.TabIndex = 2
        '
        'IBSLabel22
        '
        Me.IBSLabel22.AutoSize = True
        Me.IBSLabel22.iBSMerkmal01 = Nothing
        Me.IBSLabel22.iBSMerkmal02 = Nothing
        Me.IBSLabel22.Location = New System.Drawing.Point(11, 70)
        Me.IBSLabel22.Name = "IBSLabel22"
        Me.IBSLabel22.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel22.TabIndex = 30
        Me.IBSLabel22.Text = "Währung"
        '
        'uosKZ_LAND
        '
        Me.uosKZ_LAND.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosKZ_LAND.iBSHilfe_Einsprung = Nothing
        Me.uosKZ_LAND.iBSMerkmal01 = Nothing
        Me.uosKZ_LAND.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = "1"
        ValueListItem1.DisplayText = "Inland"
        ValueListItem2.DataValue = "2"
        ValueListItem2.DisplayText = "EU-Land"
        ValueListItem3.DataValue = "3"
        ValueListItem3.DisplayText = "Ausland"
        Me.uosKZ_LAND.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.uosKZ_LAND.ItemSpacingHorizontal = 10
        Me.uosKZ_LAND.ItemSpacingVertical = 3
        Me.uosKZ_LAND.Location = New System.Drawing.Point(129, 42)
        Me.uosKZ_LAND.Name = "uosKZ_LAND"
        Me.uosKZ_LAND.Size = New System.Drawing.Size(214, 21)
        Me.uosKZ_LAND.TabIndex = 1
        '
        'IBSLabel21
        '
        Me.IBSLabel21.AutoSize = True
        Me.IBSLabel21.iBSMerkmal01 = Nothing
        Me.IBSLabel21.iBSMerkmal02 = Nothing
        Me.IBSLabel21.Location = New System.Drawing.Point(11, 43)
        Me.IBSLabel21.Name = "IBSLabel21"
        Me.IBSLabel21.Size = New System.Drawing.Size(112, 13)
        Me.IBSLabel21.TabIndex = 27
        Me.IBSLabel21.Text = "Inland / EU / Drittland"
        '
        'IBSLabel20
        '
        Me.IBSLabel20.AutoSize = True
        Me.IBSLabel20.iBSMerkmal01 = Nothing
        Me.IBSLabel20.iBSMerkmal02 = Nothing
        Me.IBSLabel20.Location = New System.Drawing.Point(11, 16)
        Me.IBSLabel20.Name = "IBSLabel20"
        Me.IBSLabel20.Size = New System.Drawing.Size(111, 13)
        Me.IBSLabel20.TabIndex = 26
        Me.IBSLabel20.Text = "Umsatzsteuerident-Nr."
        '
        'uteUST_ID
        '
        Appearance8.Image = My.Resources.Resources.wiz_16
        EditorButton5.Appearance = Appearance8
        EditorButton5.Key = "CHECKUSTID"
        EditorButton5.Width = 25
        Me.uteUST_ID.ButtonsRight.Add(EditorButton5)
        Me.uteUST_ID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.uteUST_ID.ContextMenuStrip = Me.cmnuCheckUStId
        Me.uteUST_ID.iBSAutoSelect = True
        Me.uteUST_ID.iBSFNr = 0
        Me.uteUST_ID.iBSMerkmal01 = Nothing
        Me.uteUST_ID.iBSMerkmal02 = Nothing
        Me.uteUST_ID.iBSPruefStatus = Nothing
        Me.uteUST_ID.iBSSMOD_ok = False
        Me.uteUST_ID.iBSSuchFeld = True
        Me.uteUST_ID.Location = New System.Drawing.Point(129, 12)
        Me.uteUST_ID.MaxLength = 35
        Me.uteUST_ID.Name = "uteUST_ID"
        Me.uteUST_ID.ShowOverflowIndicator = True
        Me.uteUST_ID.Size = New System.Drawing.Size(168, 21)
        Me.uteUST_ID.TabIndex = 0
        '
        'cmnuCheckUStId
        '
        Me.cmnuCheckUStId.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCheckUStId})
        Me.cmnuCheckUStId.Name = "cmnuCheckUStId"
        Me.cmnuCheckUStId.Size = New System.Drawing.Size(294, 26)
        '
        'tsmiCheckUStId
        '
        Me.tsmiCheckUStId.Name = "tsmiCheckUStId"
        Me.tsmiCheckUStId.Size = New System.Drawing.Size(293, 22)
        Me.tsmiCheckUStId.Text = "Umsatzsteuerident-Nr. prüfen (Testphase)"
        '
        'udteGEB_DAT
        '
        Me.udteGEB_DAT.iBSAutoSelect = True
        Me.udteGEB_DAT.iBSFNr = 0
        Me.udteGEB_DAT.iBSMerkmal01 = Nothing
        Me.udteGEB_DAT.iBSMerkmal02 = Nothing
        Me.udteGEB_DAT.iBSPruefStatus = Nothing
        Me.udteGEB_DAT.iBSSMOD_ok = False
        Me.udteGEB_DAT.Location = New System.Drawing.Point(129, 277)
        Me.udteGEB_DAT.Name = "udteGEB_DAT"
        Me.udteGEB_DAT.Size = New System.Drawing.Size(87, 21)
        Me.udteGEB_DAT.TabIndex = 5
        '
        'IBSLabel19
        '
        Me.IBSLabel19.AutoSize = True
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(11, 281)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(73, 13)
        Me.IBSLabel19.TabIndex = 23
        Me.IBSLabel19.Text = "Geburtsdatum"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.btnPOSTInit)
        Me.UltraTabPageControl5.Controls.Add(Me.utePostAnschrift)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(613, 402)
        '
        'btnPOSTInit
        '
        Me.btnPOSTInit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPOSTInit.Location = New System.Drawing.Point(3, 7)
        Me.btnPOSTInit.Name = "btnPOSTInit"
        Me.btnPOSTInit.Size = New System.Drawing.Size(607, 23)
        Me.btnPOSTInit.TabIndex = 1
        Me.btnPOSTInit.TabStop = False
        Me.btnPOSTInit.Text = "v v v     Postanschrift initialisieren     v v v"
        Me.btnPOSTInit.UseVisualStyleBackColor = True
        '
        'utePostAnschrift
        '
        Me.utePostAnschrift.AcceptsReturn = True
        Me.utePostAnschrift.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.utePostAnschrift.iBSAutoSelect = False
        Me.utePostAnschrift.iBSFNr = 0
        Me.utePostAnschrift.iBSMerkmal01 = Nothing
        Me.utePostAnschrift.iBSMerkmal02 = Nothing
        Me.utePostAnschrift.iBSPruefStatus = Nothing
        Me.utePostAnschrift.iBSSMOD_ok = False
        Me.utePostAnschrift.Location = New System.Drawing.Point(3, 36)
        Me.utePostAnschrift.Multiline = True
        Me.utePostAnschrift.Name = "utePostAnschrift"
        Me.utePostAnschrift.Size = New System.Drawing.Size(607, 361)
        Me.utePostAnschrift.TabIndex = 0
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.ugGruppen)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(613, 402)
        '
        'ugGruppen
        '
        Me.ugGruppen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugGruppen.iBSHilfe_Einsprung = Nothing
        Me.ugGruppen.iBSMerkmal01 = Nothing
        Me.ugGruppen.iBSMerkmal02 = Nothing
        Me.ugGruppen.Location = New System.Drawing.Point(3, 3)
        Me.ugGruppen.Name = "ugGruppen"
        Me.ugGruppen.Size = New System.Drawing.Size(607, 394)
        Me.ugGruppen.TabIndex = 0
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.ugTaetig)
        Me.UltraTabPageControl10.Controls.Add(Me.ugBranche)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(613, 402)
        '
        'ugTaetig
        '
        Me.ugTaetig.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugTaetig.iBSHilfe_Einsprung = Nothing
        Me.ugTaetig.iBSMerkmal01 = Nothing
        Me.ugTaetig.iBSMerkmal02 = Nothing
        Me.ugTaetig.Location = New System.Drawing.Point(315, 13)
        Me.ugTaetig.Name = "ugTaetig"
        Me.ugTaetig.Size = New System.Drawing.Size(295, 380)
        Me.ugTaetig.TabIndex = 2
        Me.ugTaetig.Text = "Tätigkeiten"
        '
        'ugBranche
        '
        Me.ugBranche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugBranche.iBSHilfe_Einsprung = Nothing
        Me.ugBranche.iBSMerkmal01 = Nothing
        Me.ugBranche.iBSMerkmal02 = Nothing
        Me.ugBranche.Location = New System.Drawing.Point(14, 13)
        Me.ugBranche.Name = "ugBranche"
        Me.ugBranche.Size = New System.Drawing.Size(284, 380)
        Me.ugBranche.TabIndex = 1
        Me.ugBranche.Text = "Branchen"
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.uteBEMERKUNG)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(613, 402)
        '
        'uteBEMERKUNG
        '
        Me.uteBEMERKUNG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteBEMERKUNG.iBSAutoSelect = False
        Me.uteBEMERKUNG.iBSFNr = 0
        Me.uteBEMERKUNG.iBSMerkmal01 = Nothing
        Me.uteBEMERKUNG.iBSMerkmal02 = Nothing
        Me.uteBEMERKUNG.iBSPruefStatus = Nothing
        Me.uteBEMERKUNG.iBSSMOD_ok = False
        Me.uteBEMERKUNG.Location = New System.Drawing.Point(3, 3)
        Me.uteBEMERKUNG.Multiline = True
        Me.uteBEMERKUNG.Name = "uteBEMERKUNG"
        Me.uteBEMERKUNG.Size = New System.Drawing.Size(605, 390)
        Me.uteBEMERKUNG.TabIndex = 0
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.ugBANKVERB)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(613, 402)
        '
        'ugBANKVERB
        '
        Me.ugBANKVERB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugBANKVERB.iBSHilfe_Einsprung = Nothing
        Me.ugBANKVERB.iBSMerkmal01 = Nothing
        Me.ugBANKVERB.iBSMerkmal02 = Nothing
        Me.ugBANKVERB.Location = New System.Drawing.Point(3, 3)
        Me.ugBANKVERB.Name = "ugBANKVERB"
        Me.ugBANKVERB.Size = New System.Drawing.Size(607, 394)
        Me.ugBANKVERB.TabIndex = 0
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.uteXIBemerkung)
        Me.UltraTabPageControl11.Controls.Add(Me.ugXIWerte)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(613, 402)
        '
        'uteXIBemerkung
        '
        Me.uteXIBemerkung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteXIBemerkung.iBSAutoSelect = False
        Me.uteXIBemerkung.iBSFNr = 0
        Me.uteXIBemerkung.iBSMerkmal01 = Nothing
        Me.uteXIBemerkung.iBSMerkmal02 = Nothing
        Me.uteXIBemerkung.iBSPruefStatus = Nothing
        Me.uteXIBemerkung.iBSSMOD_ok = False
        Me.uteXIBemerkung.Location = New System.Drawing.Point(3, 202)
        Me.uteXIBemerkung.Multiline = True
        Me.uteXIBemerkung.Name = "uteXIBemerkung"
        Me.uteXIBemerkung.Size = New System.Drawing.Size(606, 136)
        Me.uteXIBemerkung.TabIndex = 3
        '
        'ugXIWerte
        '
        Me.ugXIWerte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugXIWerte.iBSHilfe_Einsprung = Nothing
        Me.ugXIWerte.iBSMerkmal01 = Nothing
        Me.ugXIWerte.iBSMerkmal02 = Nothing
        Me.ugXIWerte.Location = New System.Drawing.Point(3, 3)
        Me.ugXIWerte.Name = "ugXIWerte"
        Me.ugXIWerte.Size = New System.Drawing.Size(607, 193)
        Me.ugXIWerte.TabIndex = 2
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(967, 328)
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(967, 328)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(978, 360)
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.tsbErweiterteSuche, Me.ToolStripSeparator3, Me.tsbHardCopy, Me.ToolStripSeparator1, Me.tsbDrucken, Me.ToolStripSeparator6, Me.tsbKarte})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(992, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Image = CType(resources.GetObject("tsbNeu.Image"), System.Drawing.Image)
        Me.tsbNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNeu.Name = "tsbNeu"
        Me.tsbNeu.Size = New System.Drawing.Size(23, 22)
        Me.tsbNeu.Text = "ToolStripButton1"
        Me.tsbNeu.ToolTipText = "Neuer Datensatz"
        '
        'tsbSpeichern
        '
        Me.tsbSpeichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSpeichern.Image = CType(resources.GetObject("tsbSpeichern.Image"), System.Drawing.Image)
        Me.tsbSpeichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSpeichern.Name = "tsbSpeichern"
        Me.tsbSpeichern.Size = New System.Drawing.Size(23, 22)
        Me.tsbSpeichern.Text = "ToolStripButton1"
        Me.tsbSpeichern.ToolTipText = "Speichern"
        '
        'tsbLoeschen
        '
        Me.tsbLoeschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLoeschen.Image = CType(resources.GetObject("tsbLoeschen.Image"), System.Drawing.Image)
        Me.tsbLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoeschen.Name = "tsbLoeschen"
        Me.tsbLoeschen.Size = New System.Drawing.Size(23, 22)
        Me.tsbLoeschen.Text = "Löschen"
        '
        'tsbEnde
        '
        Me.tsbEnde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnde.Image = CType(resources.GetObject("tsbEnde.Image"), System.Drawing.Image)
        Me.tsbEnde.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnde.Name = "tsbEnde"
        Me.tsbEnde.Size = New System.Drawing.Size(23, 22)
        Me.tsbEnde.Text = "Ende"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbSuchen
        '
        Me.tsbSuchen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSuchen.Image = CType(resources.GetObject("tsbSuchen.Image"), System.Drawing.Image)
        Me.tsbSuchen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSuchen.Name = "tsbSuchen"
        Me.tsbSuchen.Size = New System.Drawing.Size(23, 22)
        Me.tsbSuchen.Text = "Suchen"
        Me.tsbSuchen.ToolTipText = "Neue Suche"
        '
        'tsbErweiterteSuche
        '
        Me.tsbErweiterteSuche.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbErweiterteSuche.Image = CType(resources.GetObject("tsbErweiterteSuche.Image"), System.Drawing.Image)
        Me.tsbErweiterteSuche.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbErweiterteSuche.Name = "tsbErweiterteSuche"
        Me.tsbErweiterteSuche.Size = New System.Drawing.Size(98, 22)
        Me.tsbErweiterteSuche.Text = "Erweiterte Suche"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbDrucken
        '
        Me.tsbDrucken.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDrucken.Image = My.Resources.Resources.print_16
        Me.tsbDrucken.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDrucken.Name = "tsbDrucken"
        Me.tsbDrucken.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'tsbKarte
        '
        Me.tsbKarte.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbKarte.Image = CType(resources.GetObject("tsbKarte.Image"), System.Drawing.Image)
        Me.tsbKarte.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbKarte.Name = "tsbKarte"
        Me.tsbKarte.Size = New System.Drawing.Size(152, 22)
        Me.tsbKarte.Text = "Adresse auf Karte anzeigen"
        '
        'btnNeu
        '
        Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNeu.Enabled = False
        Me.btnNeu.Location = New System.Drawing.Point(3, 437)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 24)
        Me.btnNeu.TabIndex = 2
        Me.btnNeu.Text = "Neuer Satz"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiAnzeige, Me.tsmiEinstellungen, Me.tsmiProgramme, Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(992, 24)
        Me.mnuPGM.TabIndex = 138
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiMaske
        '
        Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeSuchen, Me.tsmiMaskeNeuerSatz, Me.tsmiMaskeSpeichern, Me.tsmiMaskeLoeschen, Me.ToolStripSeparator7, Me.tsmiMaskeMaskeNeueSuche, Me.ToolStripSeparator8, Me.tsmiMaskeBeenden})
        Me.tsmiMaske.Name = "tsmiMaske"
        Me.tsmiMaske.Size = New System.Drawing.Size(53, 20)
        Me.tsmiMaske.Text = "&Maske"
        '
        'tsmiMaskeSuchen
        '
        Me.tsmiMaskeSuchen.Image = My.Resources.Resources.srch_16
        Me.tsmiMaskeSuchen.Name = "tsmiMaskeSuchen"
        Me.tsmiMaskeSuchen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiMaskeSuchen.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeSuchen.Text = "Datensätze suchen"
        '
        'tsmiMaskeNeuerSatz
        '
        Me.tsmiMaskeNeuerSatz.Image = My.Resources.Resources.new_16
        Me.tsmiMaskeNeuerSatz.Name = "tsmiMaskeNeuerSatz"
        Me.tsmiMaskeNeuerSatz.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiMaskeNeuerSatz.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeNeuerSatz.Text = "Neuer Datensatz"
        '
        'tsmiMaskeSpeichern
        '
        Me.tsmiMaskeSpeichern.Image = My.Resources.Resources.save_16
        Me.tsmiMaskeSpeichern.Name = "tsmiMaskeSpeichern"
        Me.tsmiMaskeSpeichern.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiMaskeSpeichern.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeSpeichern.Text = "Datensatz speichern"
        '
        'tsmiMaskeLoeschen
        '
        Me.tsmiMaskeLoeschen.Image = My.Resources.Resources.trash_16
        Me.tsmiMaskeLoeschen.Name = "tsmiMaskeLoeschen"
        Me.tsmiMaskeLoeschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmiMaskeLoeschen.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeLoeschen.Text = "Datensatz löschen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(218, 6)
        '
        'tsmiMaskeMaskeNeueSuche
        '
        Me.tsmiMaskeMaskeNeueSuche.Name = "tsmiMaskeMaskeNeueSuche"
        Me.tsmiMaskeMaskeNeueSuche.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.tsmiMaskeMaskeNeueSuche.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeMaskeNeueSuche.Text = "Neue Suche"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(218, 6)
        '
        'tsmiMaskeBeenden
        '
        Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
        Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeBeenden.Text = "&Beenden"
        '
        'tsmiAnzeige
        '
        Me.tsmiAnzeige.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAnzeigeInaktiv, Me.ToolStripSeparator9, Me.tsmiAnzeigeADAPnichtAutomatisch, Me.tsmiAnzeigeNur1ADAP})
        Me.tsmiAnzeige.Name = "tsmiAnzeige"
        Me.tsmiAnzeige.Size = New System.Drawing.Size(61, 20)
        Me.tsmiAnzeige.Text = "Anzeige"
        '
        'tsmiAnzeigeInaktiv
        '
        Me.tsmiAnzeigeInaktiv.Name = "tsmiAnzeigeInaktiv"
        Me.tsmiAnzeigeInaktiv.Size = New System.Drawing.Size(367, 22)
        Me.tsmiAnzeigeInaktiv.Text = "inaktive Adressen anzeigen"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(364, 6)
        '
        'tsmiAnzeigeADAPnichtAutomatisch
        '
        Me.tsmiAnzeigeADAPnichtAutomatisch.Name = "tsmiAnzeigeADAPnichtAutomatisch"
        Me.tsmiAnzeigeADAPnichtAutomatisch.Size = New System.Drawing.Size(367, 22)
        Me.tsmiAnzeigeADAPnichtAutomatisch.Text = "Ansprechpartner nicht automatisch anzeigen"
        '
        'tsmiAnzeigeNur1ADAP
        '
        Me.tsmiAnzeigeNur1ADAP.Name = "tsmiAnzeigeNur1ADAP"
        Me.tsmiAnzeigeNur1ADAP.Size = New System.Drawing.Size(367, 22)
        Me.tsmiAnzeigeNur1ADAP.Text = "nur die Ansprechpartner der aktuellen Adresse anzeigen"
        '
        'tsmiEinstellungen
        '
        Me.tsmiEinstellungen.Name = "tsmiEinstellungen"
        Me.tsmiEinstellungen.Size = New System.Drawing.Size(90, 20)
        Me.tsmiEinstellungen.Text = "Einstellungen"
        '
        'tsmiProgramme
        '
        Me.tsmiProgramme.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiGLAdressenEinstell, Me.ToolStripSeparator4, Me.tsmiGLAdressenBriefe, Me.tsmiGLAdressenMail, Me.tsmiGLAdressenNetPhone, Me.ToolStripSeparator5, Me.tsmiGLAdressenPruefen, Me.tssSDS1, Me.tsmiSDSAdressenInitialisieren, Me.tsmiGLLKZEinlesen, Me.tsmiGLBLZEinlesen, Me.ToolStripSeparator11, Me.tsmiAdressenLoeschenMulti, Me.ToolStripSeparator12, Me.tsmiInternational, Me.tssFibuKontenDrucken, Me.tsmiFibuKontenDrucken, Me.tssFuS, Me.tsmiFuSHoehneSL, Me.tsmiFuSSL})
        Me.tsmiProgramme.Name = "tsmiProgramme"
        Me.tsmiProgramme.Size = New System.Drawing.Size(82, 20)
        Me.tsmiProgramme.Text = "Programme"
        '
        'tsmiGLAdressenEinstell
        '
        Me.tsmiGLAdressenEinstell.Name = "tsmiGLAdressenEinstell"
        Me.tsmiGLAdressenEinstell.Size = New System.Drawing.Size(484, 22)
        Me.tsmiGLAdressenEinstell.Text = "Globale Einstellungen für die Adressverwaltung"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(481, 6)
        '
        'tsmiGLAdressenBriefe
        '
        Me.tsmiGLAdressenBriefe.Name = "tsmiGLAdressenBriefe"
        Me.tsmiGLAdressenBriefe.Size = New System.Drawing.Size(484, 22)
        Me.tsmiGLAdressenBriefe.Text = "Serienbriefe und Aufkleber"
        '
        'tsmiGLAdressenMail
        '
        Me.tsmiGLAdressenMail.Name = "tsmiGLAdressenMail"
        Me.tsmiGLAdressenMail.Size = New System.Drawing.Size(484, 22)
        Me.tsmiGLAdressenMail.Text = "Adressen für Mailing suchen"
        Me.tsmiGLAdressenMail.Visible = False
        '
        'tsmiGLAdressenNetPhone
        '
        Me.tsmiGLAdressenNetPhone.Name = "tsmiGLAdressenNetPhone"
        Me.tsmiGLAdressenNetPhone.Size = New System.Drawing.Size(484, 22)
        Me.tsmiGLAdressenNetPhone.Text = "Dateien für NetPhone (Globales Telefonbuch) und VisualContacts bereitstellen"
        Me.tsmiGLAdressenNetPhone.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(481, 6)
        '
        'tsmiGLAdressenPruefen
        '
        Me.tsmiGLAdressenPruefen.Name = "tsmiGLAdressenPruefen"
        Me.tsmiGLAdressenPruefen.Size = New System.Drawing.Size(484, 22)
        Me.tsmiGLAdressenPruefen.Text = "Adressen auf Inkonsistenz prüfen"
        '
        'tssSDS1
        '
        Me.tssSDS1.Name = "tssSDS1"
        Me.tssSDS1.Size = New System.Drawing.Size(481, 6)
        Me.tssSDS1.Visible = False
        '
        'tsmiSDSAdressenInitialisieren
        '
        Me.tsmiSDSAdressenInitialisieren.Name = "tsmiSDSAdressenInitialisieren"
        Me.tsmiSDSAdressenInitialisieren.Size = New System.Drawing.Size(484, 22)
        Me.tsmiSDSAdressenInitialisieren.Text = "angezeigte Adressen in SDS initialisieren"
        Me.tsmiSDSAdressenInitialisieren.Visible = False
        '
        'tsmiGLLKZEinlesen
        '
        Me.tsmiGLLKZEinlesen.Name = "tsmiGLLKZEinlesen"
        Me.tsmiGLLKZEinlesen.Size = New System.Drawing.Size(484, 22)
        Me.tsmiGLLKZEinlesen.Text = "Länderkennzeichen einlesen"
        '
        'tsmiGLBLZEinlesen
        '
        Me.tsmiGLBLZEinlesen.Name = "tsmiGLBLZEinlesen"
        Me.tsmiGLBLZEinlesen.Size = New System.Drawing.Size(484, 22)
        Me.tsmiGLBLZEinlesen.Text = "Bankleitzahlen einlesen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(481, 6)
        '
        'tsmiAdressenLoeschenMulti
        '
        Me.tsmiAdressenLoeschenMulti.Name = "tsmiAdressenLoeschenMulti"
        Me.tsmiAdressenLoeschenMulti.Size = New System.Drawing.Size(484, 22)
        Me.tsmiAdressenLoeschenMulti.Text = "Alle Adressen mit Status 'Z' (=verdichtet) löschen"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(481, 6)
        '
        'tsmiInternational
        '
        Me.tsmiInternational.Name = "tsmiInternational"
        Me.tsmiInternational.Size = New System.Drawing.Size(484, 22)
        Me.tsmiInternational.Text = "Telefon/Fax internationalisieren"
        '
        'tssFibuKontenDrucken
        '
        Me.tssFibuKontenDrucken.Name = "tssFibuKontenDrucken"
        Me.tssFibuKontenDrucken.Size = New System.Drawing.Size(481, 6)
        Me.tssFibuKontenDrucken.Visible = False
        '
        'tsmiFibuKontenDrucken
        '
        Me.tsmiFibuKontenDrucken.Name = "tsmiFibuKontenDrucken"
        Me.tsmiFibuKontenDrucken.Size = New System.Drawing.Size(484, 22)
        Me.tsmiFibuKontenDrucken.Text = "Fibukonten zu angezeigten Adressen drucken"
        Me.tsmiFibuKontenDrucken.Visible = False
        '
        'tssFuS
        '
        Me.tssFuS.Name = "tssFuS"
        Me.tssFuS.Size = New System.Drawing.Size(481, 6)
        Me.tssFuS.Visible = False
        '
        'tsmiFuSHoehneSL
        '
        Me.tsmiFuSHoehneSL.Name = "tsmiFuSHoehneSL"
        Me.tsmiFuSHoehneSL.Size = New System.Drawing.Size(484, 22)
        Me.tsmiFuSHoehneSL.Text = "Sonderliste Valnolio"
        Me.tsmiFuSHoehneSL.Visible = False
        '
        'tsmiFuSSL
        '
        Me.tsmiFuSSL.Name = "tsmiFuSSL"
        Me.tsmiFuSSL.Size = New System.Drawing.Size(484, 22)
        Me.tsmiFuSSL.Text = "Sonderliste MellaLix"
        Me.tsmiFuSSL.Visible = False
        '
        'tsmiFZ
        '
        Me.tsmiFZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZHilfe})
        Me.tsmiFZ.Name = "tsmiFZ"
        Me.tsmiFZ.Size = New System.Drawing.Size(24, 20)
        Me.tsmiFZ.Text = "?"
        '
        'tsmiFZHilfe
        '
        Me.tsmiFZHilfe.Name = "tsmiFZHilfe"
        Me.tsmiFZHilfe.ShortcutKeyDisplayString = "F1"
        Me.tsmiFZHilfe.Size = New System.Drawing.Size(118, 22)
        Me.tsmiFZHilfe.Text = "Hilfe"
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Enabled = False
        Me.btnSpeichern.Location = New System.Drawing.Point(905, 437)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 24)
        Me.btnSpeichern.TabIndex = 0
        Me.btnSpeichern.Text = " OK"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(824, 437)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 24)
        Me.btnEnde.TabIndex = 1
        Me.btnEnde.Text = "Ende"
        '
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl3)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl4)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl5)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl8)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl9)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl10)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl11)
        Me.utcPGM.Location = New System.Drawing.Point(363, 3)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(617, 428)
        Me.utcPGM.TabIndex = 2
        UltraTab2.Key = "KOMM"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "Kommunikation"
        UltraTab3.Key = "SONST"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "Sonstiges"
        UltraTab5.Key = "POST"
        UltraTab5.TabPage = Me.UltraTabPageControl5
        UltraTab5.Text = "Postanschrift"
        UltraTab8.Key = "GRUPPEN"
        UltraTab8.TabPage = Me.UltraTabPageControl4
        UltraTab8.Text = "Gruppen"
        UltraTab1.Key = "BT"
        UltraTab1.TabPage = Me.UltraTabPageControl10
        UltraTab1.Text = "Branchen, Tätigkeiten"
        UltraTab4.Key = "BEMERK"
        UltraTab4.TabPage = Me.UltraTabPageControl8
        UltraTab4.Text = "Bemerkung"
        UltraTab6.Key = "BANKVERB"
        UltraTab6.TabPage = Me.UltraTabPageControl9
        UltraTab6.Text = "Bankverbindungen"
        UltraTab7.Key = "XI"
        UltraTab7.TabPage = Me.UltraTabPageControl11
        UltraTab7.Text = "Valnolio spezial"
        UltraTab7.Visible = False
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab3, UltraTab5, UltraTab8, UltraTab1, UltraTab4, UltraTab6, UltraTab7})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(613, 402)
        '
        'ugrpHaupt
        '
        Me.ugrpHaupt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel33)
        Me.ugrpHaupt.Controls.Add(Me.uteNAME4)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel34)
        Me.ugrpHaupt.Controls.Add(Me.uteNAME3)
        Me.ugrpHaupt.Controls.Add(Me.uteFREMDKennung)
        Me.ugrpHaupt.Controls.Add(Me.lblFREMDKennung)
        Me.ugrpHaupt.Controls.Add(Me.uchkSDS_ADRESSE)
        Me.ugrpHaupt.Controls.Add(Me.ucboSTATUS)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel26)
        Me.ugrpHaupt.Controls.Add(Me.ucboANREDE)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel23)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel9)
        Me.ugrpHaupt.Controls.Add(Me.utePF)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel8)
        Me.ugrpHaupt.Controls.Add(Me.utePLZ_PF)
        Me.ugrpHaupt.Controls.Add(Me.uteORT_PF)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel7)
        Me.ugrpHaupt.Controls.Add(Me.utePLZ_STR)
        Me.ugrpHaupt.Controls.Add(Me.uteORT)
        Me.ugrpHaupt.Controls.Add(Me.ucboLKZ)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel6)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel5)
        Me.ugrpHaupt.Controls.Add(Me.uteSTR)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel4)
        Me.ugrpHaupt.Controls.Add(Me.uteNAME2)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel3)
        Me.ugrpHaupt.Controls.Add(Me.uteVNAME)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel2)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel1)
        Me.ugrpHaupt.Controls.Add(Me.uteNAME1)
        Me.ugrpHaupt.Controls.Add(Me.uneIDENT)
        Me.ugrpHaupt.Location = New System.Drawing.Point(3, 3)
        Me.ugrpHaupt.Name = "ugrpHaupt"
        Me.ugrpHaupt.Size = New System.Drawing.Size(358, 428)
        Me.ugrpHaupt.TabIndex = 1
        '
        'IBSLabel33
        '
        Me.IBSLabel33.AutoSize = True
        Me.IBSLabel33.iBSMerkmal01 = Nothing
        Me.IBSLabel33.iBSMerkmal02 = Nothing
        Me.IBSLabel33.Location = New System.Drawing.Point(7, 151)
        Me.IBSLabel33.Name = "IBSLabel33"
        Me.IBSLabel33.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel33.TabIndex = 42
        Me.IBSLabel33.Text = "Name 4"
        '
        'uteNAME4
        '
        Me.uteNAME4.ContextMenuStrip = Me.cmnFUS
        Me.uteNAME4.iBSAutoSelect = True
        Me.uteNAME4.iBSFNr = 0
        Me.uteNAME4.iBSMerkmal01 = Nothing
        Me.uteNAME4.iBSMerkmal02 = Nothing
        Me.uteNAME4.iBSPruefStatus = Nothing
        Me.uteNAME4.iBSSMOD_ok = False
        Me.uteNAME4.iBSSuchFeld = True
        Me.uteNAME4.Location = New System.Drawing.Point(82, 148)
        Me.uteNAME4.MaxLength = 35
        Me.uteNAME4.Name = "uteNAME4"
        Me.uteNAME4.ShowOverflowIndicator = True
        Me.uteNAME4.Size = New System.Drawing.Size(250, 21)
        Me.uteNAME4.TabIndex = 5
        '
        'IBSLabel34
        '
        Me.IBSLabel34.AutoSize = True
        Me.IBSLabel34.iBSMerkmal01 = Nothing
        Me.IBSLabel34.iBSMerkmal02 = Nothing
        Me.IBSLabel34.Location = New System.Drawing.Point(7, 124)
        Me.IBSLabel34.Name = "IBSLabel34"
        Me.IBSLabel34.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel34.TabIndex = 41
        Me.IBSLabel34.Text = "Name 3"
        '
        'uteNAME3
        '
        Me.uteNAME3.ContextMenuStrip = Me.cmnFUS
        Me.uteNAME3.iBSAutoSelect = True
        Me.uteNAME3.iBSFNr = 0
        Me.uteNAME3.iBSMerkmal01 = Nothing
        Me.uteNAME3.iBSMerkmal02 = Nothing
        Me.uteNAME3.iBSPruefStatus = Nothing
        Me.uteNAME3.iBSSMOD_ok = False
        Me.uteNAME3.iBSSuchFeld = True
        Me.uteNAME3.Location = New System.Drawing.Point(82, 121)
        Me.uteNAME3.MaxLength = 35
        Me.uteNAME3.Name = "uteNAME3"
        Me.uteNAME3.ShowOverflowIndicator = True
        Me.uteNAME3.Size = New System.Drawing.Size(250, 21)
        Me.uteNAME3.TabIndex = 4
        '
        'uteFREMDKennung
        '
        Me.uteFREMDKennung.iBSAutoSelect = False
        Me.uteFREMDKennung.iBSFNr = 0
        Me.uteFREMDKennung.iBSMerkmal01 = Nothing
        Me.uteFREMDKennung.iBSMerkmal02 = Nothing
        Me.uteFREMDKennung.iBSPruefStatus = Nothing
        Me.uteFREMDKennung.iBSSMOD_ok = False
        Me.uteFREMDKennung.Location = New System.Drawing.Point(82, 399)
        Me.uteFREMDKennung.Name = "uteFREMDKennung"
        Me.uteFREMDKennung.ReadOnly = True
        Me.uteFREMDKennung.ShowOverflowIndicator = True
        Me.uteFREMDKennung.Size = New System.Drawing.Size(250, 21)
        Me.uteFREMDKennung.TabIndex = 17
        Me.uteFREMDKennung.TabStop = False
        Me.uteFREMDKennung.Visible = False
        '
        'lblFREMDKennung
        '
        Me.lblFREMDKennung.AutoSize = True
        Me.lblFREMDKennung.iBSMerkmal01 = Nothing
        Me.lblFREMDKennung.iBSMerkmal02 = Nothing
        Me.lblFREMDKennung.Location = New System.Drawing.Point(7, 403)
        Me.lblFREMDKennung.Name = "lblFREMDKennung"
        Me.lblFREMDKennung.Size = New System.Drawing.Size(69, 13)
        Me.lblFREMDKennung.TabIndex = 16
        Me.lblFREMDKennung.Text = "sds-Kennung"
        Me.lblFREMDKennung.Visible = False
        '
        'uchkSDS_ADRESSE
        '
        Me.uchkSDS_ADRESSE.iBSMerkmal01 = Nothing
        Me.uchkSDS_ADRESSE.iBSMerkmal02 = Nothing
        Me.uchkSDS_ADRESSE.Location = New System.Drawing.Point(82, 373)
        Me.uchkSDS_ADRESSE.Name = "uchkSDS_ADRESSE"
        Me.uchkSDS_ADRESSE.Size = New System.Drawing.Size(250, 20)
        Me.uchkSDS_ADRESSE.TabIndex = 15
        Me.uchkSDS_ADRESSE.Text = "Adresse mit SDS verbinden"
        '
        'ucboSTATUS
        '
        Me.ucboSTATUS.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboSTATUS.iBSMerkmal01 = Nothing
        Me.ucboSTATUS.iBSMerkmal02 = Nothing
        Me.ucboSTATUS.Location = New System.Drawing.Point(82, 341)
        Me.ucboSTATUS.Name = "ucboSTATUS"
        Me.ucboSTATUS.Size = New System.Drawing.Size(250, 22)
        Me.ucboSTATUS.TabIndex = 14
        '
        'IBSLabel26
        '
        Me.IBSLabel26.AutoSize = True
        Me.IBSLabel26.iBSMerkmal01 = Nothing
        Me.IBSLabel26.iBSMerkmal02 = Nothing
        Me.IBSLabel26.Location = New System.Drawing.Point(7, 346)
        Me.IBSLabel26.Name = "IBSLabel26"
        Me.IBSLabel26.Size = New System.Drawing.Size(37, 13)
        Me.IBSLabel26.TabIndex = 34
        Me.IBSLabel26.Text = "Status"
        '
        'ucboANREDE
        '
        Me.ucboANREDE.iBSMerkmal01 = Nothing
        Me.ucboANREDE.iBSMerkmal02 = Nothing
        Me.ucboANREDE.Location = New System.Drawing.Point(82, 36)
        Me.ucboANREDE.Name = "ucboANREDE"
        Me.ucboANREDE.Size = New System.Drawing.Size(107, 22)
        Me.ucboANREDE.TabIndex = 1
        '
        'IBSLabel23
        '
        Me.IBSLabel23.AutoSize = True
        Me.IBSLabel23.iBSMerkmal01 = Nothing
        Me.IBSLabel23.iBSMerkmal02 = Nothing
        Me.IBSLabel23.Location = New System.Drawing.Point(7, 40)
        Me.IBSLabel23.Name = "IBSLabel23"
        Me.IBSLabel23.Size = New System.Drawing.Size(41, 13)
        Me.IBSLabel23.TabIndex = 21
        Me.IBSLabel23.Text = "Anrede"
        '
        'IBSLabel9
        '
        Me.IBSLabel9.AutoSize = True
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(7, 290)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(49, 13)
        Me.IBSLabel9.TabIndex = 20
        Me.IBSLabel9.Text = "Postfach"
        '
        'utePF
        '
        Me.utePF.iBSAutoSelect = True
        Me.utePF.iBSFNr = 0
        Me.utePF.iBSMerkmal01 = Nothing
        Me.utePF.iBSMerkmal02 = Nothing
        Me.utePF.iBSPruefStatus = Nothing
        Me.utePF.iBSSMOD_ok = False
        Me.utePF.Location = New System.Drawing.Point(82, 287)
        Me.utePF.MaxLength = 10
        Me.utePF.Name = "utePF"
        Me.utePF.ShowOverflowIndicator = True
        Me.utePF.Size = New System.Drawing.Size(70, 21)
        Me.utePF.TabIndex = 11
        '
        'IBSLabel8
        '
        Me.IBSLabel8.AutoSize = True
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(7, 317)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel8.TabIndex = 18
        Me.IBSLabel8.Text = "PLZ Ort"
        '
        'utePLZ_PF
        '
        Me.utePLZ_PF.iBSAutoSelect = True
        Me.utePLZ_PF.iBSFNr = 0
        Me.utePLZ_PF.iBSMerkmal01 = Nothing
        Me.utePLZ_PF.iBSMerkmal02 = Nothing
        Me.utePLZ_PF.iBSPruefStatus = Nothing
        Me.utePLZ_PF.iBSSMOD_ok = False
        Me.utePLZ_PF.Location = New System.Drawing.Point(82, 314)
        Me.utePLZ_PF.MaxLength = 9
        Me.utePLZ_PF.Name = "utePLZ_PF"
        Me.utePLZ_PF.ShowOverflowIndicator = True
        Me.utePLZ_PF.Size = New System.Drawing.Size(70, 21)
        Me.utePLZ_PF.TabIndex = 12
        '
        'uteORT_PF
        '
        Me.uteORT_PF.iBSAutoSelect = True
        Me.uteORT_PF.iBSFNr = 0
        Me.uteORT_PF.iBSMerkmal01 = Nothing
        Me.uteORT_PF.iBSMerkmal02 = Nothing
        Me.uteORT_PF.iBSPruefStatus = Nothing
        Me.uteORT_PF.iBSSMOD_ok = False
        Me.uteORT_PF.Location = New System.Drawing.Point(152, 314)
        Me.uteORT_PF.MaxLength = 35
        Me.uteORT_PF.Name = "uteORT_PF"
        Me.uteORT_PF.ShowOverflowIndicator = True
        Me.uteORT_PF.Size = New System.Drawing.Size(180, 21)
        Me.uteORT_PF.TabIndex = 13
        '
        'IBSLabel7
        '
        Me.IBSLabel7.AutoSize = True
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(7, 260)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel7.TabIndex = 15
        Me.IBSLabel7.Text = "PLZ Ort"
        '
        'utePLZ_STR
        '
        Me.utePLZ_STR.ContextMenuStrip = Me.cmnFUS
        Me.utePLZ_STR.iBSAutoSelect = True
        Me.utePLZ_STR.iBSFNr = 0
        Me.utePLZ_STR.iBSMerkmal01 = Nothing
        Me.utePLZ_STR.iBSMerkmal02 = Nothing
        Me.utePLZ_STR.iBSPruefStatus = Nothing
        Me.utePLZ_STR.iBSSMOD_ok = False
        Me.utePLZ_STR.iBSSuchFeld = True
        Me.utePLZ_STR.Location = New System.Drawing.Point(82, 257)
        Me.utePLZ_STR.MaxLength = 9
        Me.utePLZ_STR.Name = "utePLZ_STR"
        Me.utePLZ_STR.ShowOverflowIndicator = True
        Me.utePLZ_STR.Size = New System.Drawing.Size(70, 21)
        Me.utePLZ_STR.TabIndex = 9
        '
        'uteORT
        '
        Me.uteORT.ContextMenuStrip = Me.cmnFUS
        Me.uteORT.iBSAutoSelect = True
        Me.uteORT.iBSFNr = 0
        Me.uteORT.iBSMerkmal01 = Nothing
        Me.uteORT.iBSMerkmal02 = Nothing
        Me.uteORT.iBSPruefStatus = Nothing
        Me.uteORT.iBSSMOD_ok = False
        Me.uteORT.iBSSuchFeld = True
        Me.uteORT.Location = New System.Drawing.Point(152, 257)
        Me.uteORT.MaxLength = 35
        Me.uteORT.Name = "uteORT"
        Me.uteORT.ShowOverflowIndicator = True
        Me.uteORT.Size = New System.Drawing.Size(180, 21)
        Me.uteORT.TabIndex = 10
        '
        'ucboLKZ
        '
        Me.ucboLKZ.ContextMenuStrip = Me.cmnFUS
        Me.ucboLKZ.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboLKZ.iBSMerkmal01 = Nothing
        Me.ucboLKZ.iBSMerkmal02 = Nothing
        Me.ucboLKZ.iBSSuchFeld = True
        Me.ucboLKZ.Location = New System.Drawing.Point(82, 229)
        Me.ucboLKZ.Name = "ucboLKZ"
        Me.ucboLKZ.Size = New System.Drawing.Size(250, 22)
        Me.ucboLKZ.TabIndex = 8
        '
        'IBSLabel6
        '
        Me.IBSLabel6.AutoSize = True
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(7, 233)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(31, 13)
        Me.IBSLabel6.TabIndex = 11
        Me.IBSLabel6.Text = "Land"
        '
        'IBSLabel5
        '
        Me.IBSLabel5.AutoSize = True
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(7, 205)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(38, 13)
        Me.IBSLabel5.TabIndex = 10
        Me.IBSLabel5.Text = "Straße"
        '
        'uteSTR
        '
        Me.uteSTR.ContextMenuStrip = Me.cmnFUS
        Me.uteSTR.iBSAutoSelect = True
        Me.uteSTR.iBSFNr = 0
        Me.uteSTR.iBSMerkmal01 = Nothing
        Me.uteSTR.iBSMerkmal02 = Nothing
        Me.uteSTR.iBSPruefStatus = Nothing
        Me.uteSTR.iBSSMOD_ok = False
        Me.uteSTR.iBSSuchFeld = True
        Me.uteSTR.Location = New System.Drawing.Point(82, 202)
        Me.uteSTR.MaxLength = 35
        Me.uteSTR.Name = "uteSTR"
        Me.uteSTR.ShowOverflowIndicator = True
        Me.uteSTR.Size = New System.Drawing.Size(250, 21)
        Me.uteSTR.TabIndex = 7
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(7, 97)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel4.TabIndex = 8
        Me.IBSLabel4.Text = "Name 2"
        '
        'uteNAME2
        '
        Me.uteNAME2.ContextMenuStrip = Me.cmnFUS
        Me.uteNAME2.iBSAutoSelect = True
        Me.uteNAME2.iBSFNr = 0
        Me.uteNAME2.iBSMerkmal01 = Nothing
        Me.uteNAME2.iBSMerkmal02 = Nothing
        Me.uteNAME2.iBSPruefStatus = Nothing
        Me.uteNAME2.iBSSMOD_ok = False
        Me.uteNAME2.iBSSuchFeld = True
        Me.uteNAME2.Location = New System.Drawing.Point(82, 94)
        Me.uteNAME2.MaxLength = 35
        Me.uteNAME2.Name = "uteNAME2"
        Me.uteNAME2.ShowOverflowIndicator = True
        Me.uteNAME2.Size = New System.Drawing.Size(250, 21)
        Me.uteNAME2.TabIndex = 3
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(7, 178)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(49, 13)
        Me.IBSLabel3.TabIndex = 6
        Me.IBSLabel3.Text = "Vorname"
        '
        'uteVNAME
        '
        Me.uteVNAME.ContextMenuStrip = Me.cmnFUS
        Me.uteVNAME.iBSAutoSelect = True
        Me.uteVNAME.iBSFNr = 0
        Me.uteVNAME.iBSMerkmal01 = Nothing
        Me.uteVNAME.iBSMerkmal02 = Nothing
        Me.uteVNAME.iBSPruefStatus = Nothing
        Me.uteVNAME.iBSSMOD_ok = False
        Me.uteVNAME.Location = New System.Drawing.Point(82, 175)
        Me.uteVNAME.MaxLength = 35
        Me.uteVNAME.Name = "uteVNAME"
        Me.uteVNAME.ShowOverflowIndicator = True
        Me.uteVNAME.Size = New System.Drawing.Size(250, 21)
        Me.uteVNAME.TabIndex = 6
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(7, 70)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel2.TabIndex = 4
        Me.IBSLabel2.Text = "Name 1"
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(7, 12)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(56, 13)
        Me.IBSLabel1.TabIndex = 3
        Me.IBSLabel1.Text = "Adress-Nr."
        '
        'uteNAME1
        '
        Me.uteNAME1.ContextMenuStrip = Me.cmnFUS
        Me.uteNAME1.iBSAutoSelect = True
        Me.uteNAME1.iBSFNr = 0
        Me.uteNAME1.iBSMerkmal01 = Nothing
        Me.uteNAME1.iBSMerkmal02 = Nothing
        Me.uteNAME1.iBSPruefStatus = Nothing
        Me.uteNAME1.iBSSMOD_ok = False
        Me.uteNAME1.iBSSuchFeld = True
        Me.uteNAME1.Location = New System.Drawing.Point(82, 67)
        Me.uteNAME1.MaxLength = 35
        Me.uteNAME1.Name = "uteNAME1"
        Me.uteNAME1.ShowOverflowIndicator = True
        Me.uteNAME1.Size = New System.Drawing.Size(250, 21)
        Me.uteNAME1.TabIndex = 2
        '
        'uneIDENT
        '
        Me.uneIDENT.FormatString = "#########0"
        Me.uneIDENT.iBSAutoSelect = True
        Me.uneIDENT.iBSFNr = 0
        Me.uneIDENT.iBSMerkmal01 = Nothing
        Me.uneIDENT.iBSMerkmal02 = Nothing
        Me.uneIDENT.iBSPruefStatus = Nothing
        Me.uneIDENT.iBSSMOD_ok = False
        Me.uneIDENT.iBSSuchFeld = True
        Me.uneIDENT.Location = New System.Drawing.Point(82, 9)
        Me.uneIDENT.MaskInput = "nnnnnnnnnn"
        Me.uneIDENT.MaxValue = CType(9999999999, Long)
        Me.uneIDENT.MinValue = 0
        Me.uneIDENT.Name = "uneIDENT"
        Me.uneIDENT.Nullable = True
        Me.uneIDENT.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.uneIDENT.ReadOnly = True
        Me.uneIDENT.Size = New System.Drawing.Size(77, 21)
        Me.uneIDENT.TabIndex = 0
        Me.uneIDENT.TabStop = False
        '
        'cmnLiteral
        '
        Me.cmnLiteral.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiVerwaltung})
        Me.cmnLiteral.Name = "cmnLiteralart"
        Me.cmnLiteral.Size = New System.Drawing.Size(134, 26)
        '
        'tsmiVerwaltung
        '
        Me.tsmiVerwaltung.Name = "tsmiVerwaltung"
        Me.tsmiVerwaltung.Size = New System.Drawing.Size(133, 22)
        Me.tsmiVerwaltung.Text = "Verwaltung"
        '
        'ugAnzeige
        '
        Me.ugAnzeige.ContextMenuStrip = Me.cmnSonderFunktionen
        Me.ugAnzeige.DisplayLayout.MaxColScrollRegions = 1
        Me.ugAnzeige.DisplayLayout.MaxRowScrollRegions = 1
        Me.ugAnzeige.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.ugAnzeige.DisplayLayout.Override.CellPadding = 0
        Me.ugAnzeige.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ugAnzeige.iBSHilfe_Einsprung = Nothing
        Me.ugAnzeige.iBSLayoutVerwalten = True
        Me.ugAnzeige.iBSMerkmal01 = Nothing
        Me.ugAnzeige.iBSMerkmal02 = Nothing
        Me.ugAnzeige.Location = New System.Drawing.Point(0, 0)
        Me.ugAnzeige.Name = "ugAnzeige"
        Me.ugAnzeige.Size = New System.Drawing.Size(983, 244)
        Me.ugAnzeige.TabIndex = 0
        '
        'cmnSonderFunktionen
        '
        Me.cmnSonderFunktionen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSFKT_FibuKonten, Me.tssStrich1, Me.tsmiAusgabeExcel, Me.tsmiAusgabeExcelOhneAP, Me.tssEmail2Clipboard, Me.tsmiEmail12Clipboard, Me.tsmiEmail22Clipboard})
        Me.cmnSonderFunktionen.Name = "cmnSonderFunktionen"
        Me.cmnSonderFunktionen.Size = New System.Drawing.Size(309, 126)
        '
        'tsmiSFKT_FibuKonten
        '
        Me.tsmiSFKT_FibuKonten.Name = "tsmiSFKT_FibuKonten"
        Me.tsmiSFKT_FibuKonten.Size = New System.Drawing.Size(308, 22)
        Me.tsmiSFKT_FibuKonten.Text = "alle zugeordneten Fibu-Konten anzeigen"
        '
        'tssStrich1
        '
        Me.tssStrich1.Name = "tssStrich1"
        Me.tssStrich1.Size = New System.Drawing.Size(305, 6)
        '
        'tsmiAusgabeExcel
        '
        Me.tsmiAusgabeExcel.Name = "tsmiAusgabeExcel"
        Me.tsmiAusgabeExcel.Size = New System.Drawing.Size(308, 22)
        Me.tsmiAusgabeExcel.Text = "Ausgabe nach Excel (mit Ansprechpartnern)"
        '
        'tsmiAusgabeExcelOhneAP
        '
        Me.tsmiAusgabeExcelOhneAP.Name = "tsmiAusgabeExcelOhneAP"
        Me.tsmiAusgabeExcelOhneAP.Size = New System.Drawing.Size(308, 22)
        Me.tsmiAusgabeExcelOhneAP.Text = "Ausgabe nach Excel (ohne Ansprechpartner)"
        '
        'tssEmail2Clipboard
        '
        Me.tssEmail2Clipboard.Name = "tssEmail2Clipboard"
        Me.tssEmail2Clipboard.Size = New System.Drawing.Size(305, 6)
        '
        'tsmiEmail12Clipboard
        '
        Me.tsmiEmail12Clipboard.Name = "tsmiEmail12Clipboard"
        Me.tsmiEmail12Clipboard.Size = New System.Drawing.Size(308, 22)
        Me.tsmiEmail12Clipboard.Text = "Email in Zwischenablage kopieren"
        '
        'tsmiEmail22Clipboard
        '
        Me.tsmiEmail22Clipboard.Name = "tsmiEmail22Clipboard"
        Me.tsmiEmail22Clipboard.Size = New System.Drawing.Size(308, 22)
        Me.tsmiEmail22Clipboard.Text = "Int. Email in Zwischenablage kopieren"
        '
        'utipHinweis
        '
        Me.utipHinweis.AutoPopDelay = 0
        Me.utipHinweis.ContainingControl = Me
        '
        'btnAdresseZuruek
        '
        Me.btnAdresseZuruek.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdresseZuruek.Location = New System.Drawing.Point(367, 437)
        Me.btnAdresseZuruek.Name = "btnAdresseZuruek"
        Me.btnAdresseZuruek.Size = New System.Drawing.Size(243, 24)
        Me.btnAdresseZuruek.TabIndex = 139
        Me.btnAdresseZuruek.Text = "Adresse zurückgeben"
        Me.btnAdresseZuruek.Visible = False
        '
        'splitPGM
        '
        Me.splitPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitPGM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitPGM.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splitPGM.Location = New System.Drawing.Point(2, 52)
        Me.splitPGM.Name = "splitPGM"
        Me.splitPGM.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitPGM.Panel1
        '
        Me.splitPGM.Panel1.Controls.Add(Me.ugAnzeige)
        '
        'splitPGM.Panel2
        '
        Me.splitPGM.Panel2.Controls.Add(Me.uteIBAN)
        Me.splitPGM.Panel2.Controls.Add(Me.ugrpHaupt)
        Me.splitPGM.Panel2.Controls.Add(Me.btnNeu)
        Me.splitPGM.Panel2.Controls.Add(Me.btnSpeichern)
        Me.splitPGM.Panel2.Controls.Add(Me.btnEnde)
        Me.splitPGM.Panel2.Controls.Add(Me.btnAdresseZuruek)
        Me.splitPGM.Panel2.Controls.Add(Me.utcPGM)
        Me.splitPGM.Size = New System.Drawing.Size(987, 720)
        Me.splitPGM.SplitterDistance = 248
        Me.splitPGM.TabIndex = 140
        '
        'uteIBAN
        '
        Me.uteIBAN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.Image = My.Resources.Resources.wiz_16
        Appearance9.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance9.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton6.Appearance = Appearance9
        EditorButton6.Key = "CHECK"
        Me.uteIBAN.ButtonsRight.Add(EditorButton6)
        Me.uteIBAN.iBSAutoSelect = True
        Me.uteIBAN.iBSFNr = 0
        Me.uteIBAN.iBSMerkmal01 = Nothing
        Me.uteIBAN.iBSMerkmal02 = Nothing
        Me.uteIBAN.iBSPruefStatus = Nothing
        Me.uteIBAN.iBSSMOD_ok = False
        Me.uteIBAN.Location = New System.Drawing.Point(719, 440)
        Me.uteIBAN.Name = "uteIBAN"
        Me.uteIBAN.Size = New System.Drawing.Size(65, 21)
        Me.uteIBAN.TabIndex = 140
        Me.uteIBAN.Visible = False
        '
        'GLADRESSEN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(992, 801)
        Me.Controls.Add(Me.splitPGM)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSArtF2Taste = CYLARIA.ENTW.iBS.iBSForm.iBSEnumArtF2Taste.Suche
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.00"
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLADRESSEN"
        Me.ShowInTaskbar = True
        Me.Text = "Verwaltung Adressen"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.splitPGM, 0)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.uteE_MAIL2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.udteDAT_AEND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteUSER_AEND, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnFUS.ResumeLayout(False)
        CType(Me.udteDAT_ANL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteUSER_ANL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteINTERNET, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteINTERN_EMAIL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteE_MAIL1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteHANDY2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteHANDY1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteTEL_PRIV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteTEL2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteFAX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteTEL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.uteNAME_KURZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteMC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBRIEFANREDE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboSPR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboFW_CODE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosKZ_LAND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteUST_ID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuCheckUStId.ResumeLayout(False)
        CType(Me.udteGEB_DAT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl5.PerformLayout()
        CType(Me.utePostAnschrift, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.ugGruppen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl10.ResumeLayout(False)
        CType(Me.ugTaetig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugBranche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.UltraTabPageControl8.PerformLayout()
        CType(Me.uteBEMERKUNG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        CType(Me.ugBANKVERB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.UltraTabPageControl11.PerformLayout()
        CType(Me.uteXIBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugXIWerte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        CType(Me.ugrpHaupt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugrpHaupt.ResumeLayout(False)
        Me.ugrpHaupt.PerformLayout()
        CType(Me.uteNAME4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNAME3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteFREMDKennung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkSDS_ADRESSE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboSTATUS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboANREDE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePLZ_PF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteORT_PF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePLZ_STR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboLKZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSTR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNAME2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteVNAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNAME1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneIDENT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnLiteral.ResumeLayout(False)
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnSonderFunktionen.ResumeLayout(False)
        Me.splitPGM.Panel1.ResumeLayout(False)
        Me.splitPGM.Panel2.ResumeLayout(False)
        Me.splitPGM.Panel2.PerformLayout()
        CType(Me.splitPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitPGM.ResumeLayout(False)
        CType(Me.uteIBAN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
