Partial Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABAD111))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Umsatzsteuerschlüssel", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Schlüssel Bankverbindung 1", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Schlüssel Bankverbindung 2", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Schlüssel Bankverbindung 3", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Umsatzsteuer wird für diese Rechnung auf Null gesetzt [§13b UStG]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Text für das Schwarzarbeitsbekämpfungsgesetz nach §14b wird gedruckt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Ausgabe der Lohnsumme auf der Rechnung. Die Zeichenkette mit der Lohnsum" &
        "me [€] wird in der Gruppe '350' in der Variablen 'F045' zur Verfügung gestellt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Rechnungen und Anzahlungen werden aus der IBS-Finanzbuchhaltung übernomm" &
        "en", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Sollkosten für dieses Projekt werden an das Controlling übergeben [=Va" &
        "riante 795 Übergabe Sollkosten]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zusatztext 2 [50 Stellen] für den Ausdruck auf Rechnungen, z.B. Bestellnummer... " &
        "oder Angeboten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zusatztext 3 [50 Stellen] für den Ausdruck auf Rechnungen, z.B. Bestellnummer... " &
        "oder Angeboten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Name des Bauleiters", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator139 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FISteuerschluessel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FIZahlungsbed = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABXR111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MTEXTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_Zusatztext_1 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_Zusatztext_2 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_Zusatztext_3 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_Zusatztext_4 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_Zusatztext_5 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator56 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstb_SE = New System.Windows.Forms.ToolStripTextBox()
        Me.tstb_BN = New System.Windows.Forms.ToolStripTextBox()
        Me.tstb_PW = New System.Windows.Forms.ToolStripTextBox()
        Me.tstb_FileZilla = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.LB_BAUENDE = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.USTNR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ZB = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.CB_KAT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.BANR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BANR2 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BANR3 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.CB_P13 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_P14 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_AULO = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_UE_FIBU = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KZ_SOLL_BEBU = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.AD_TEXT2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.AD_TEXT3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BAULEITER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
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
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.BLANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.FSANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.KSANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.FIANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.BAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.ZBANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.MWANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_ZHL = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_BEBU = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_KST = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GM = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSuGroupBox3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_CB = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ORT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSLabel28 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel27 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LAENGENGRAD = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BREITENGRAD = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.LB_BAUBEGINN_KW = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_BAUENDE_KW = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_AUFTRAGVOM_KW = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_XR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_XRechnung = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSLabel26 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.eMail_AG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel25 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.Telefon_AG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuGroupBox4 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox5 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.Ansprechpartner_AG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel24 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel23 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.Vertragvom = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel22 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel21 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.eMail = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Telefon = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Ansprechpartner = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.Vertragsnummer = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Bestellnummer = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Leitlinien_ID = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_BAUENDE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_BAUBEGINN = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_AUFTRAGVOM = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Monatskalender = New System.Windows.Forms.MonthCalendar()
        Me.CB_BRUNAL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_BRIEFBOGEN = New CYLARIA.ENTW.iBS.iBSButton()
        Me.BRIEFBOGEN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_KDNR = New CYLARIA.ENTW.iBS.iBSButton()
        Me.KZI = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LKZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.USTNR_SR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ZB_SR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GEW_NR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Zusatztext_5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AD_TEXT5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_Zusatztext_4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AD_TEXT4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_Zusatztext_2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Zusatztext_3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Zusatztext_1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BAUENDE = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.LB_BAUBEGINN = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BAUBEGINN = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.LB_AUFTRAGVOM = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AUFTRAGVOM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.VERTRAG_NR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.AD_TEXT1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.SK_AB = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.SACHKONTO = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KDNR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KOSTENSTELLE = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.USTNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BANR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BANR2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BANR3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AD_TEXT2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AD_TEXT3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BAULEITER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FSANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KSANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FIANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZBANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MWANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ZHL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ZHL.SuspendLayout()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAENGENGRAD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BREITENGRAD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_XR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_XR.SuspendLayout()
        CType(Me.eMail_AG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Telefon_AG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox4.SuspendLayout()
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ansprechpartner_AG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vertragvom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Telefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ansprechpartner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vertragsnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bestellnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Leitlinien_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BRIEFBOGEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KZI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LKZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.USTNR_SR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZB_SR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GEW_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AD_TEXT5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AD_TEXT4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BAUENDE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BAUBEGINN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AUFTRAGVOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VERTRAG_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AD_TEXT1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SK_AB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SACHKONTO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KDNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KOSTENSTELLE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator3, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1282, 27)
        Me.toolstripPGM.TabIndex = 126
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = My.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(24, 24)
        Me.tsb_CALC.Text = "Rechner"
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(24, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'mnuPGM
        '
        Me.mnuPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsmFunktion, Me.tsm_MTEXTE, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1282, 24)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_PROGRAMME
        '
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator139, Me.tsm_FISteuerschluessel, Me.tsm_FIZahlungsbed, Me.tsm_KABXR111, Me.ToolStripSeparator38, Me.tsm_ENDE, Me.ToolStripSeparator22})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(82, 20)
        Me.tsm_PROGRAMME.Text = "&Programme"
        Me.tsm_PROGRAMME.ToolTipText = "Positionsverwaltung, Kalkulation, Faktura, Datenaustausch, Einstellungen..."
        '
        'ToolStripSeparator139
        '
        Me.ToolStripSeparator139.Name = "ToolStripSeparator139"
        Me.ToolStripSeparator139.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_FISteuerschluessel
        '
        Me.tsm_FISteuerschluessel.Name = "tsm_FISteuerschluessel"
        Me.tsm_FISteuerschluessel.Size = New System.Drawing.Size(194, 22)
        Me.tsm_FISteuerschluessel.Text = "Umsatzsteuerschlüssel"
        '
        'tsm_FIZahlungsbed
        '
        Me.tsm_FIZahlungsbed.Name = "tsm_FIZahlungsbed"
        Me.tsm_FIZahlungsbed.Size = New System.Drawing.Size(194, 22)
        Me.tsm_FIZahlungsbed.Text = "Zahlungsbedingungen"
        '
        'tsm_KABXR111
        '
        Me.tsm_KABXR111.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_KABXR111.Name = "tsm_KABXR111"
        Me.tsm_KABXR111.Size = New System.Drawing.Size(194, 22)
        Me.tsm_KABXR111.Text = "&XRechnung | ZUGFeRD"
        Me.tsm_KABXR111.ToolTipText = "Eingabe der Daten für XRechnung und ZUGFeRD"
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(191, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(194, 22)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(191, 6)
        '
        'tsmFunktion
        '
        Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tsm_NORM, Me.ToolStripSeparator4})
        Me.tsmFunktion.Name = "tsmFunktion"
        Me.tsmFunktion.Size = New System.Drawing.Size(79, 20)
        Me.tsmFunktion.Text = "Funktionen"
        Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(200, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(203, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(200, 6)
        '
        'tsm_MTEXTE
        '
        Me.tsm_MTEXTE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator5, Me.tst_Zusatztext_1, Me.tst_Zusatztext_2, Me.tst_Zusatztext_3, Me.tst_Zusatztext_4, Me.tst_Zusatztext_5, Me.ToolStripSeparator56})
        Me.tsm_MTEXTE.Name = "tsm_MTEXTE"
        Me.tsm_MTEXTE.Size = New System.Drawing.Size(86, 20)
        Me.tsm_MTEXTE.Text = "Maskentexte"
        Me.tsm_MTEXTE.ToolTipText = "Änderung von Maskentexten"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Zusatztext_1
        '
        Me.tst_Zusatztext_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Zusatztext_1.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Zusatztext_1.ForeColor = System.Drawing.Color.Blue
        Me.tst_Zusatztext_1.MaxLength = 50
        Me.tst_Zusatztext_1.Name = "tst_Zusatztext_1"
        Me.tst_Zusatztext_1.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Zusatztext_2
        '
        Me.tst_Zusatztext_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Zusatztext_2.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Zusatztext_2.ForeColor = System.Drawing.Color.Blue
        Me.tst_Zusatztext_2.MaxLength = 50
        Me.tst_Zusatztext_2.Name = "tst_Zusatztext_2"
        Me.tst_Zusatztext_2.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Zusatztext_3
        '
        Me.tst_Zusatztext_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Zusatztext_3.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Zusatztext_3.ForeColor = System.Drawing.Color.Blue
        Me.tst_Zusatztext_3.MaxLength = 50
        Me.tst_Zusatztext_3.Name = "tst_Zusatztext_3"
        Me.tst_Zusatztext_3.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Zusatztext_4
        '
        Me.tst_Zusatztext_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Zusatztext_4.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Zusatztext_4.ForeColor = System.Drawing.Color.Blue
        Me.tst_Zusatztext_4.MaxLength = 50
        Me.tst_Zusatztext_4.Name = "tst_Zusatztext_4"
        Me.tst_Zusatztext_4.Size = New System.Drawing.Size(200, 21)
        '
        'tst_Zusatztext_5
        '
        Me.tst_Zusatztext_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Zusatztext_5.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Zusatztext_5.ForeColor = System.Drawing.Color.Blue
        Me.tst_Zusatztext_5.MaxLength = 50
        Me.tst_Zusatztext_5.Name = "tst_Zusatztext_5"
        Me.tst_Zusatztext_5.Size = New System.Drawing.Size(200, 21)
        '
        'ToolStripSeparator56
        '
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator11, Me.tstb_SE, Me.tstb_BN, Me.tstb_PW, Me.tstb_FileZilla, Me.ToolStripSeparator10})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 20)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(260, 22)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(260, 22)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(257, 6)
        '
        'tstb_SE
        '
        Me.tstb_SE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tstb_SE.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstb_SE.ForeColor = System.Drawing.Color.Blue
        Me.tstb_SE.MaxLength = 50
        Me.tstb_SE.Name = "tstb_SE"
        Me.tstb_SE.Size = New System.Drawing.Size(200, 21)
        Me.tstb_SE.ToolTipText = "Server"
        Me.tstb_SE.Visible = False
        '
        'tstb_BN
        '
        Me.tstb_BN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tstb_BN.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstb_BN.ForeColor = System.Drawing.Color.Blue
        Me.tstb_BN.MaxLength = 50
        Me.tstb_BN.Name = "tstb_BN"
        Me.tstb_BN.Size = New System.Drawing.Size(200, 21)
        Me.tstb_BN.ToolTipText = "Benutzer"
        Me.tstb_BN.Visible = False
        '
        'tstb_PW
        '
        Me.tstb_PW.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tstb_PW.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstb_PW.ForeColor = System.Drawing.Color.Blue
        Me.tstb_PW.MaxLength = 50
        Me.tstb_PW.Name = "tstb_PW"
        Me.tstb_PW.Size = New System.Drawing.Size(200, 21)
        Me.tstb_PW.ToolTipText = "Passwort"
        Me.tstb_PW.Visible = False
        '
        'tstb_FileZilla
        '
        Me.tstb_FileZilla.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tstb_FileZilla.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstb_FileZilla.ForeColor = System.Drawing.Color.Blue
        Me.tstb_FileZilla.MaxLength = 255
        Me.tstb_FileZilla.Name = "tstb_FileZilla"
        Me.tstb_FileZilla.Size = New System.Drawing.Size(200, 21)
        Me.tstb_FileZilla.ToolTipText = "Pfadname FileZilla "
        Me.tstb_FileZilla.Visible = False
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator1, Me.tsm_FAVI, Me.ToolStripSeparator2})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(24, 20)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(141, 22)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(138, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(141, 22)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(138, 6)
        '
        'cmnAnzeige
        '
        Me.cmnAnzeige.ImageScalingSize = New System.Drawing.Size(20, 20)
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
        'LB_BAUENDE
        '
        Me.LB_BAUENDE.iBSMerkmal01 = Nothing
        Me.LB_BAUENDE.iBSMerkmal02 = Nothing
        Me.LB_BAUENDE.Location = New System.Drawing.Point(460, 96)
        Me.LB_BAUENDE.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_BAUENDE.Name = "LB_BAUENDE"
        Me.LB_BAUENDE.Size = New System.Drawing.Size(120, 25)
        Me.LB_BAUENDE.TabIndex = 315
        Me.LB_BAUENDE.Text = "Bauende"
        Me.LB_BAUENDE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.LB_BAUENDE, "Voraussichtliches Bauende")
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(12, 349)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(135, 25)
        Me.IBSLabel12.TabIndex = 309
        Me.IBSLabel12.Text = "Vertrag-Nummer"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel12, "Vertrags- oder Bestellnummer")
        '
        'IBSLabel13
        '
        Me.IBSLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(6, 23)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel13.TabIndex = 845
        Me.IBSLabel13.Text = "Leitweg ID"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel15
        '
        Me.IBSLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(6, 48)
        Me.IBSLabel15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel15.TabIndex = 848
        Me.IBSLabel15.Text = "Bestellnummer"
        Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel20
        '
        Me.IBSLabel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel20.iBSMerkmal01 = Nothing
        Me.IBSLabel20.iBSMerkmal02 = Nothing
        Me.IBSLabel20.Location = New System.Drawing.Point(6, 73)
        Me.IBSLabel20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel20.Name = "IBSLabel20"
        Me.IBSLabel20.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel20.TabIndex = 850
        Me.IBSLabel20.Text = "Vertragsnummer"
        Me.IBSLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(1142, 633)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 30)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8:  OK"
        UltraToolTipInfo1.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F8.UseVisualStyleBackColor = False
        '
        'USTNR
        '
        Appearance10.TextHAlignAsString = "Left"
        Me.USTNR.Appearance = Appearance10
        Me.USTNR.iBSAutoSelect = True
        Me.USTNR.iBSFNr = 0
        Me.USTNR.iBSMerkmal01 = Nothing
        Me.USTNR.iBSMerkmal02 = Nothing
        Me.USTNR.iBSPruefStatus = Nothing
        Me.USTNR.iBSSMOD_ok = False
        Me.USTNR.Location = New System.Drawing.Point(143, 13)
        Me.USTNR.Margin = New System.Windows.Forms.Padding(4)
        Me.USTNR.MaxValue = 999
        Me.USTNR.MinValue = 0
        Me.USTNR.Name = "USTNR"
        Me.USTNR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.USTNR.Size = New System.Drawing.Size(100, 21)
        Me.USTNR.TabIndex = 0
        UltraToolTipInfo2.ToolTipText = "Umsatzsteuerschlüssel"
        Me.UTOOLTIP.SetUltraToolTip(Me.USTNR, UltraToolTipInfo2)
        '
        'ZB
        '
        Appearance49.TextHAlignAsString = "Left"
        Me.ZB.Appearance = Appearance49
        Me.ZB.iBSAutoSelect = True
        Me.ZB.iBSFNr = 0
        Me.ZB.iBSMerkmal01 = Nothing
        Me.ZB.iBSMerkmal02 = Nothing
        Me.ZB.iBSPruefStatus = Nothing
        Me.ZB.iBSSMOD_ok = False
        Me.ZB.Location = New System.Drawing.Point(143, 46)
        Me.ZB.Margin = New System.Windows.Forms.Padding(4)
        Me.ZB.MaxValue = 999
        Me.ZB.MinValue = 0
        Me.ZB.Name = "ZB"
        Me.ZB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZB.Size = New System.Drawing.Size(100, 21)
        Me.ZB.TabIndex = 1
        UltraToolTipInfo3.ToolTipTextFormatted = "Der Schlüssel der Zahlungsbedingungstexte bei <span style=""text-decoration:underli" &
    "ne;"">Abschlagsrechnungen.</span>"
        Me.UTOOLTIP.SetUltraToolTip(Me.ZB, UltraToolTipInfo3)
        '
        'CB_KAT
        '
        Me.CB_KAT.iBSMerkmal01 = Nothing
        Me.CB_KAT.iBSMerkmal02 = Nothing
        Me.CB_KAT.Location = New System.Drawing.Point(243, 45)
        Me.CB_KAT.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KAT.Name = "CB_KAT"
        Me.CB_KAT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KAT.Size = New System.Drawing.Size(160, 25)
        Me.CB_KAT.TabIndex = 2
        Me.CB_KAT.Text = "Zieltageberechnung"
        Me.CB_KAT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo52.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo52.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KAT, UltraToolTipInfo52)
        Me.CB_KAT.UseVisualStyleBackColor = True
        '
        'BANR
        '
        Appearance6.TextHAlignAsString = "Left"
        Me.BANR.Appearance = Appearance6
        Me.BANR.AutoSize = False
        Me.BANR.iBSAutoSelect = True
        Me.BANR.iBSFNr = 0
        Me.BANR.iBSMerkmal01 = Nothing
        Me.BANR.iBSMerkmal02 = Nothing
        Me.BANR.iBSPruefStatus = Nothing
        Me.BANR.iBSSMOD_ok = False
        Me.BANR.Location = New System.Drawing.Point(593, 417)
        Me.BANR.Margin = New System.Windows.Forms.Padding(4)
        Me.BANR.MaxValue = 999
        Me.BANR.MinValue = 0
        Me.BANR.Name = "BANR"
        Me.BANR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BANR.Size = New System.Drawing.Size(100, 25)
        Me.BANR.TabIndex = 60
        UltraToolTipInfo4.ToolTipText = "Schlüssel Bankverbindung 1"
        Me.UTOOLTIP.SetUltraToolTip(Me.BANR, UltraToolTipInfo4)
        '
        'BANR2
        '
        Appearance13.TextHAlignAsString = "Left"
        Me.BANR2.Appearance = Appearance13
        Me.BANR2.AutoSize = False
        Me.BANR2.iBSAutoSelect = True
        Me.BANR2.iBSFNr = 0
        Me.BANR2.iBSMerkmal01 = Nothing
        Me.BANR2.iBSMerkmal02 = Nothing
        Me.BANR2.iBSPruefStatus = Nothing
        Me.BANR2.iBSSMOD_ok = False
        Me.BANR2.Location = New System.Drawing.Point(593, 442)
        Me.BANR2.Margin = New System.Windows.Forms.Padding(4)
        Me.BANR2.MaxValue = 999
        Me.BANR2.MinValue = 0
        Me.BANR2.Name = "BANR2"
        Me.BANR2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BANR2.Size = New System.Drawing.Size(100, 25)
        Me.BANR2.TabIndex = 61
        UltraToolTipInfo5.ToolTipText = "Schlüssel Bankverbindung 2"
        Me.UTOOLTIP.SetUltraToolTip(Me.BANR2, UltraToolTipInfo5)
        '
        'BANR3
        '
        Appearance14.TextHAlignAsString = "Left"
        Me.BANR3.Appearance = Appearance14
        Me.BANR3.AutoSize = False
        Me.BANR3.iBSAutoSelect = True
        Me.BANR3.iBSFNr = 0
        Me.BANR3.iBSMerkmal01 = Nothing
        Me.BANR3.iBSMerkmal02 = Nothing
        Me.BANR3.iBSPruefStatus = Nothing
        Me.BANR3.iBSSMOD_ok = False
        Me.BANR3.Location = New System.Drawing.Point(593, 467)
        Me.BANR3.Margin = New System.Windows.Forms.Padding(4)
        Me.BANR3.MaxValue = 999
        Me.BANR3.MinValue = 0
        Me.BANR3.Name = "BANR3"
        Me.BANR3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BANR3.Size = New System.Drawing.Size(100, 25)
        Me.BANR3.TabIndex = 62
        UltraToolTipInfo6.ToolTipText = "Schlüssel Bankverbindung 3"
        Me.UTOOLTIP.SetUltraToolTip(Me.BANR3, UltraToolTipInfo6)
        '
        'CB_P13
        '
        Me.CB_P13.iBSMerkmal01 = Nothing
        Me.CB_P13.iBSMerkmal02 = Nothing
        Me.CB_P13.Location = New System.Drawing.Point(8, 117)
        Me.CB_P13.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_P13.Name = "CB_P13"
        Me.CB_P13.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_P13.Size = New System.Drawing.Size(153, 25)
        Me.CB_P13.TabIndex = 6
        Me.CB_P13.Text = "Paragraph 13"
        Me.CB_P13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo7.ToolTipText = "Aktiviert: Die Umsatzsteuer wird für diese Rechnung auf Null gesetzt [§13b UStG]"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_P13, UltraToolTipInfo7)
        Me.CB_P13.UseVisualStyleBackColor = True
        '
        'CB_P14
        '
        Me.CB_P14.iBSMerkmal01 = Nothing
        Me.CB_P14.iBSMerkmal02 = Nothing
        Me.CB_P14.Location = New System.Drawing.Point(8, 141)
        Me.CB_P14.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_P14.Name = "CB_P14"
        Me.CB_P14.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_P14.Size = New System.Drawing.Size(153, 25)
        Me.CB_P14.TabIndex = 7
        Me.CB_P14.Text = "Paragraph 14b"
        Me.CB_P14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo8.ToolTipText = "Aktiviert: Der Text für das Schwarzarbeitsbekämpfungsgesetz nach §14b wird gedruc" &
    "kt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_P14, UltraToolTipInfo8)
        Me.CB_P14.UseVisualStyleBackColor = True
        '
        'CB_AULO
        '
        Me.CB_AULO.iBSMerkmal01 = Nothing
        Me.CB_AULO.iBSMerkmal02 = Nothing
        Me.CB_AULO.Location = New System.Drawing.Point(8, 166)
        Me.CB_AULO.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_AULO.Name = "CB_AULO"
        Me.CB_AULO.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_AULO.Size = New System.Drawing.Size(153, 25)
        Me.CB_AULO.TabIndex = 8
        Me.CB_AULO.Text = "Ausgabe Lohn"
        Me.CB_AULO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo9.ToolTipText = "Aktiviert: Ausgabe der Lohnsumme auf der Rechnung. Die Zeichenkette mit der Lohns" &
    "umme [€] wird in der Gruppe '350' in der Variablen 'F045' zur Verfügung gestellt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_AULO, UltraToolTipInfo9)
        Me.CB_AULO.UseVisualStyleBackColor = True
        '
        'CB_UE_FIBU
        '
        Me.CB_UE_FIBU.iBSMerkmal01 = Nothing
        Me.CB_UE_FIBU.iBSMerkmal02 = Nothing
        Me.CB_UE_FIBU.Location = New System.Drawing.Point(8, 191)
        Me.CB_UE_FIBU.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_UE_FIBU.Name = "CB_UE_FIBU"
        Me.CB_UE_FIBU.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_UE_FIBU.Size = New System.Drawing.Size(153, 25)
        Me.CB_UE_FIBU.TabIndex = 9
        Me.CB_UE_FIBU.Text = "Übernahme FiBu"
        Me.CB_UE_FIBU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo10.ToolTipText = "Aktiviert: Rechnungen und Anzahlungen werden aus der IBS-Finanzbuchhaltung über" &
    "nommen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_UE_FIBU, UltraToolTipInfo10)
        Me.CB_UE_FIBU.UseVisualStyleBackColor = True
        '
        'CB_KZ_SOLL_BEBU
        '
        Me.CB_KZ_SOLL_BEBU.iBSMerkmal01 = Nothing
        Me.CB_KZ_SOLL_BEBU.iBSMerkmal02 = Nothing
        Me.CB_KZ_SOLL_BEBU.Location = New System.Drawing.Point(8, 215)
        Me.CB_KZ_SOLL_BEBU.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KZ_SOLL_BEBU.Name = "CB_KZ_SOLL_BEBU"
        Me.CB_KZ_SOLL_BEBU.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KZ_SOLL_BEBU.Size = New System.Drawing.Size(153, 25)
        Me.CB_KZ_SOLL_BEBU.TabIndex = 10
        Me.CB_KZ_SOLL_BEBU.Text = "Übergabe BeBu"
        Me.CB_KZ_SOLL_BEBU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo11.ToolTipText = "Aktiviert: Die Sollkosten für dieses Projekt werden an das Controlling übergeben" &
    " [=Variante 795 Übergabe Sollkosten]"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KZ_SOLL_BEBU, UltraToolTipInfo11)
        Me.CB_KZ_SOLL_BEBU.UseVisualStyleBackColor = True
        '
        'AD_TEXT2
        '
        Me.AD_TEXT2.AutoSize = False
        Me.AD_TEXT2.iBSAutoSelect = True
        Me.AD_TEXT2.iBSFNr = 0
        Me.AD_TEXT2.iBSMerkmal01 = Nothing
        Me.AD_TEXT2.iBSMerkmal02 = Nothing
        Me.AD_TEXT2.iBSPruefStatus = Nothing
        Me.AD_TEXT2.iBSSMOD_ok = False
        Me.AD_TEXT2.Location = New System.Drawing.Point(147, 437)
        Me.AD_TEXT2.Margin = New System.Windows.Forms.Padding(4)
        Me.AD_TEXT2.MaxLength = 50
        Me.AD_TEXT2.Name = "AD_TEXT2"
        Me.AD_TEXT2.Size = New System.Drawing.Size(307, 25)
        Me.AD_TEXT2.TabIndex = 21
        UltraToolTipInfo12.ToolTipText = "Zusatztext 2 [50 Stellen] für den Ausdruck auf Rechnungen, z.B. Bestellnummer... " &
    "oder Angeboten"
        Me.UTOOLTIP.SetUltraToolTip(Me.AD_TEXT2, UltraToolTipInfo12)
        Me.AD_TEXT2.WordWrap = False
        '
        'AD_TEXT3
        '
        Me.AD_TEXT3.AutoSize = False
        Me.AD_TEXT3.iBSAutoSelect = True
        Me.AD_TEXT3.iBSFNr = 0
        Me.AD_TEXT3.iBSMerkmal01 = Nothing
        Me.AD_TEXT3.iBSMerkmal02 = Nothing
        Me.AD_TEXT3.iBSPruefStatus = Nothing
        Me.AD_TEXT3.iBSSMOD_ok = False
        Me.AD_TEXT3.Location = New System.Drawing.Point(147, 462)
        Me.AD_TEXT3.Margin = New System.Windows.Forms.Padding(4)
        Me.AD_TEXT3.MaxLength = 50
        Me.AD_TEXT3.Name = "AD_TEXT3"
        Me.AD_TEXT3.Size = New System.Drawing.Size(307, 25)
        Me.AD_TEXT3.TabIndex = 22
        UltraToolTipInfo13.ToolTipText = "Zusatztext 3 [50 Stellen] für den Ausdruck auf Rechnungen, z.B. Bestellnummer... " &
    "oder Angeboten"
        Me.UTOOLTIP.SetUltraToolTip(Me.AD_TEXT3, UltraToolTipInfo13)
        Me.AD_TEXT3.WordWrap = False
        '
        'BAULEITER
        '
        Me.BAULEITER.AutoSize = False
        Me.BAULEITER.iBSAutoSelect = True
        Me.BAULEITER.iBSFNr = 0
        Me.BAULEITER.iBSMerkmal01 = Nothing
        Me.BAULEITER.iBSMerkmal02 = Nothing
        Me.BAULEITER.iBSPruefStatus = Nothing
        Me.BAULEITER.iBSSMOD_ok = False
        Me.BAULEITER.Location = New System.Drawing.Point(593, 12)
        Me.BAULEITER.Margin = New System.Windows.Forms.Padding(4)
        Me.BAULEITER.MaxLength = 50
        Me.BAULEITER.Name = "BAULEITER"
        Me.BAULEITER.Size = New System.Drawing.Size(275, 25)
        Me.BAULEITER.TabIndex = 30
        UltraToolTipInfo14.ToolTipText = "Name des Bauleiters"
        Me.UTOOLTIP.SetUltraToolTip(Me.BAULEITER, UltraToolTipInfo14)
        Me.BAULEITER.WordWrap = False
        '
        'cnm218
        '
        Me.cnm218.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(153, 172)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()

    End Sub
End Class
