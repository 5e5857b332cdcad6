Partial Class KABXR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABXR111))
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Warning, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.BANR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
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
        Me.BAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_ZHL = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.GB_XR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel27 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DB_Name = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DB_Strasse = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DB_PLZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DB_Ort = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSuGroupBox3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox6 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.DB_VON = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.DB_BIS = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DB_HRNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DB_STNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DB_KNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DB_BST = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.Bemerkung = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_PDF_DATEI = New CYLARIA.ENTW.iBS.iBSButton()
        Me.PDF_DATEI = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel26 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.eMail_AG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel25 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.Telefon_AG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuGroupBox4 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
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
        Me.Leitweg_ID = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BANR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.BAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ZHL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ZHL.SuspendLayout()
        CType(Me.GB_XR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_XR.SuspendLayout()
        CType(Me.DB_Name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DB_Strasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DB_PLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DB_Ort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox3.SuspendLayout()
        CType(Me.IBSuGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DB_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DB_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DB_HRNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DB_STNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DB_KNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DB_BST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PDF_DATEI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eMail_AG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Telefon_AG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox4.SuspendLayout()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox1.SuspendLayout()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ansprechpartner_AG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vertragvom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.eMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Telefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ansprechpartner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vertragsnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bestellnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Leitweg_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator3, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(732, 25)
        Me.toolstripPGM.TabIndex = 126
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
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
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
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsmFunktion, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(732, 24)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_PROGRAMME
        '
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator38, Me.tsm_ENDE, Me.ToolStripSeparator22})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(82, 20)
        Me.tsm_PROGRAMME.Text = "&Programme"
        Me.tsm_PROGRAMME.ToolTipText = "Positionsverwaltung, Kalkulation, Faktura, Datenaustausch, Einstellungen..."
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(190, 6)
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
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(190, 6)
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
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 20)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(174, 22)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(174, 22)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(171, 6)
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
        Me.F8.Location = New System.Drawing.Point(592, 634)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 30)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8:  OK"
        UltraToolTipInfo3.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo3)
        Me.F8.UseVisualStyleBackColor = False
        '
        'BANR
        '
        Appearance48.TextHAlignAsString = "Left"
        Me.BANR.Appearance = Appearance48
        Me.BANR.AutoSize = False
        Me.BANR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BANR.iBSAutoSelect = True
        Me.BANR.iBSFNr = 0
        Me.BANR.iBSMerkmal01 = Nothing
        Me.BANR.iBSMerkmal02 = Nothing
        Me.BANR.iBSPruefStatus = Nothing
        Me.BANR.iBSSMOD_ok = False
        Me.BANR.Location = New System.Drawing.Point(131, 270)
        Me.BANR.Margin = New System.Windows.Forms.Padding(4)
        Me.BANR.MaxValue = 999
        Me.BANR.MinValue = 0
        Me.BANR.Name = "BANR"
        Me.BANR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BANR.Size = New System.Drawing.Size(100, 25)
        Me.BANR.TabIndex = 20
        UltraToolTipInfo4.ToolTipTextFormatted = "Bankverbindung für die XRechnung."
        Me.UTOOLTIP.SetUltraToolTip(Me.BANR, UltraToolTipInfo4)
        '
        'cnm218
        '
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(149, 148)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = My.Resources.Resources.calc_32
        Me.cnm218_Rechner.Name = "cnm218_Rechner"
        Me.cnm218_Rechner.Size = New System.Drawing.Size(148, 22)
        Me.cnm218_Rechner.Text = "Rechner"
        '
        'cnm218_Editor
        '
        Me.cnm218_Editor.Name = "cnm218_Editor"
        Me.cnm218_Editor.Size = New System.Drawing.Size(148, 22)
        Me.cnm218_Editor.Text = "Editor"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(145, 6)
        '
        'cnm_CUT
        '
        Me.cnm_CUT.Image = My.Resources.Resources.cut_32
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(148, 22)
        Me.cnm_CUT.Text = "Ausschneiden"
        '
        'cnm_COPY
        '
        Me.cnm_COPY.Image = My.Resources.Resources.copy_32
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(148, 22)
        Me.cnm_COPY.Text = "Kopieren"
        '
        'cnm_PASTE
        '
        Me.cnm_PASTE.Image = My.Resources.Resources.docs_32
        Me.cnm_PASTE.Name = "cnm_PASTE"
        Me.cnm_PASTE.Size = New System.Drawing.Size(148, 22)
        Me.cnm_PASTE.Text = "Einfügen"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(145, 6)
        '
        'tsmFernwartung
        '
        Me.tsmFernwartung.Name = "tsmFernwartung"
        Me.tsmFernwartung.Size = New System.Drawing.Size(148, 22)
        Me.tsmFernwartung.Text = "Fernwartung"
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 938)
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
        Me.F7.Location = New System.Drawing.Point(459, 634)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(133, 30)
        Me.F7.TabIndex = 101
        Me.F7.Text = "F7: Abbruch"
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
        Me.Panel1.Size = New System.Drawing.Size(730, 575)
        Me.Panel1.TabIndex = 295
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Location = New System.Drawing.Point(1, 1)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.BAANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_ZHL)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(727, 572)
        Me.SPLITTER_VER.SplitterDistance = 250
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'BAANZ
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BAANZ.DisplayLayout.Appearance = Appearance6
        Me.BAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance7.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance7.BorderColor = System.Drawing.SystemColors.Window
        Me.BAANZ.DisplayLayout.GroupByBox.Appearance = Appearance7
        Appearance8.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance8
        Me.BAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance9.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance9.BackColor2 = System.Drawing.SystemColors.Control
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance9.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance9
        Me.BAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.BAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance10
        Appearance11.BackColor = System.Drawing.SystemColors.Highlight
        Appearance11.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance11
        Me.BAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Me.BAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance12
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Appearance13.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BAANZ.DisplayLayout.Override.CellAppearance = Appearance13
        Me.BAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.BAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance14.BackColor = System.Drawing.SystemColors.Control
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.BAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance14
        Appearance15.TextHAlignAsString = "Left"
        Me.BAANZ.DisplayLayout.Override.HeaderAppearance = Appearance15
        Me.BAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Me.BAANZ.DisplayLayout.Override.RowAppearance = Appearance16
        Me.BAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance17
        Me.BAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BAANZ.iBSHilfe_Einsprung = Nothing
        Me.BAANZ.iBSMerkmal01 = Nothing
        Me.BAANZ.iBSMerkmal02 = Nothing
        Me.BAANZ.Location = New System.Drawing.Point(0, 0)
        Me.BAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BAANZ.Name = "BAANZ"
        Me.BAANZ.Size = New System.Drawing.Size(171, 142)
        Me.BAANZ.TabIndex = 8
        '
        'GB_ZHL
        '
        Me.GB_ZHL.Controls.Add(Me.GB_XR)
        Me.GB_ZHL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GB_ZHL.iBSHilfe_Einsprung = Nothing
        Me.GB_ZHL.iBSMerkmal01 = Nothing
        Me.GB_ZHL.iBSMerkmal02 = Nothing
        Me.GB_ZHL.Location = New System.Drawing.Point(0, 0)
        Me.GB_ZHL.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ZHL.Name = "GB_ZHL"
        Me.GB_ZHL.Size = New System.Drawing.Size(470, 570)
        Me.GB_ZHL.TabIndex = 289
        '
        'GB_XR
        '
        Me.GB_XR.Controls.Add(Me.IBSLabel27)
        Me.GB_XR.Controls.Add(Me.DB_Name)
        Me.GB_XR.Controls.Add(Me.IBSLabel18)
        Me.GB_XR.Controls.Add(Me.IBSLabel1)
        Me.GB_XR.Controls.Add(Me.IBSLabel17)
        Me.GB_XR.Controls.Add(Me.DB_Strasse)
        Me.GB_XR.Controls.Add(Me.DB_PLZ)
        Me.GB_XR.Controls.Add(Me.IBSLabel8)
        Me.GB_XR.Controls.Add(Me.DB_Ort)
        Me.GB_XR.Controls.Add(Me.IBSLabel6)
        Me.GB_XR.Controls.Add(Me.IBSLabel3)
        Me.GB_XR.Controls.Add(Me.IBSuGroupBox3)
        Me.GB_XR.Controls.Add(Me.DB_VON)
        Me.GB_XR.Controls.Add(Me.DB_BIS)
        Me.GB_XR.Controls.Add(Me.IBSLabel7)
        Me.GB_XR.Controls.Add(Me.DB_HRNR)
        Me.GB_XR.Controls.Add(Me.DB_STNR)
        Me.GB_XR.Controls.Add(Me.DB_KNR)
        Me.GB_XR.Controls.Add(Me.DB_BST)
        Me.GB_XR.Controls.Add(Me.IBSLabel5)
        Me.GB_XR.Controls.Add(Me.IBSLabel2)
        Me.GB_XR.Controls.Add(Me.IBSLabel16)
        Me.GB_XR.Controls.Add(Me.IBSLabel12)
        Me.GB_XR.Controls.Add(Me.IBSLabel11)
        Me.GB_XR.Controls.Add(Me.IBSLabel10)
        Me.GB_XR.Controls.Add(Me.IBSLabel9)
        Me.GB_XR.Controls.Add(Me.Bemerkung)
        Me.GB_XR.Controls.Add(Me.IBSLabel19)
        Me.GB_XR.Controls.Add(Me.B_PDF_DATEI)
        Me.GB_XR.Controls.Add(Me.PDF_DATEI)
        Me.GB_XR.Controls.Add(Me.IBSLabel26)
        Me.GB_XR.Controls.Add(Me.BANR)
        Me.GB_XR.Controls.Add(Me.eMail_AG)
        Me.GB_XR.Controls.Add(Me.IBSLabel4)
        Me.GB_XR.Controls.Add(Me.IBSLabel25)
        Me.GB_XR.Controls.Add(Me.Telefon_AG)
        Me.GB_XR.Controls.Add(Me.IBSuGroupBox4)
        Me.GB_XR.Controls.Add(Me.Ansprechpartner_AG)
        Me.GB_XR.Controls.Add(Me.IBSLabel24)
        Me.GB_XR.Controls.Add(Me.IBSLabel23)
        Me.GB_XR.Controls.Add(Me.Vertragvom)
        Me.GB_XR.Controls.Add(Me.IBSLabel22)
        Me.GB_XR.Controls.Add(Me.IBSLabel21)
        Me.GB_XR.Controls.Add(Me.eMail)
        Me.GB_XR.Controls.Add(Me.Telefon)
        Me.GB_XR.Controls.Add(Me.Ansprechpartner)
        Me.GB_XR.Controls.Add(Me.IBSLabel14)
        Me.GB_XR.Controls.Add(Me.Vertragsnummer)
        Me.GB_XR.Controls.Add(Me.IBSLabel20)
        Me.GB_XR.Controls.Add(Me.Bestellnummer)
        Me.GB_XR.Controls.Add(Me.IBSLabel15)
        Me.GB_XR.Controls.Add(Me.Leitweg_ID)
        Me.GB_XR.Controls.Add(Me.IBSLabel13)
        Me.GB_XR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, CType((System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB_XR.HeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.GB_XR.iBSHilfe_Einsprung = Nothing
        Me.GB_XR.iBSMerkmal01 = Nothing
        Me.GB_XR.iBSMerkmal02 = Nothing
        Me.GB_XR.Location = New System.Drawing.Point(3, 3)
        Me.GB_XR.Name = "GB_XR"
        Me.GB_XR.Size = New System.Drawing.Size(464, 564)
        Me.GB_XR.TabIndex = 849
        Me.GB_XR.Text = "XRechnung (CII)"
        UltraToolTipInfo1.ToolTipTextFormatted = "CII = <span style=""text-decoration:underline;"">C</span>ross <span style=""text-de" &
    "coration:underline;"">I</span>ndustry <span style=""text-decoration:underline;"">I</s" &
    "pan>nvoices"
        Me.UTOOLTIP.SetUltraToolTip(Me.GB_XR, UltraToolTipInfo1)
        '
        'IBSLabel27
        '
        Me.IBSLabel27.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel27.iBSMerkmal01 = Nothing
        Me.IBSLabel27.iBSMerkmal02 = Nothing
        Me.IBSLabel27.Location = New System.Drawing.Point(411, 345)
        Me.IBSLabel27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel27.Name = "IBSLabel27"
        Me.IBSLabel27.Size = New System.Drawing.Size(45, 25)
        Me.IBSLabel27.TabIndex = 900
        Me.IBSLabel27.Text = "(BT-46)"
        Me.IBSLabel27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DB_Name
        '
        Me.DB_Name.AutoSize = False
        Me.DB_Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DB_Name.iBSAutoSelect = True
        Me.DB_Name.iBSFNr = 0
        Me.DB_Name.iBSMerkmal01 = Nothing
        Me.DB_Name.iBSMerkmal02 = Nothing
        Me.DB_Name.iBSPruefStatus = Nothing
        Me.DB_Name.iBSSMOD_ok = False
        Me.DB_Name.Location = New System.Drawing.Point(131, 435)
        Me.DB_Name.Margin = New System.Windows.Forms.Padding(4)
        Me.DB_Name.MaxLength = 255
        Me.DB_Name.Name = "DB_Name"
        Me.DB_Name.Size = New System.Drawing.Size(280, 25)
        Me.DB_Name.TabIndex = 881
        UltraToolTipInfo2.ToolTipTextFormatted = "Lieferanschrift: Name."
        Me.UTOOLTIP.SetUltraToolTip(Me.DB_Name, UltraToolTipInfo2)
        Me.DB_Name.WordWrap = False
        '
        'IBSLabel18
        '
        Me.IBSLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel18.iBSMerkmal01 = Nothing
        Me.IBSLabel18.iBSMerkmal02 = Nothing
        Me.IBSLabel18.Location = New System.Drawing.Point(411, 370)
        Me.IBSLabel18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel18.Name = "IBSLabel18"
        Me.IBSLabel18.Size = New System.Drawing.Size(45, 25)
        Me.IBSLabel18.TabIndex = 899
        Me.IBSLabel18.Text = "(BT-61)"
        Me.IBSLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel1
        '
        Me.IBSLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(7, 435)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel1.TabIndex = 891
        Me.IBSLabel1.Text = "Lieferadresse"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel17
        '
        Me.IBSLabel17.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(261, 345)
        Me.IBSLabel17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(50, 25)
        Me.IBSLabel17.TabIndex = 898
        Me.IBSLabel17.Text = "KD-Nr."
        Me.IBSLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DB_Strasse
        '
        Me.DB_Strasse.AutoSize = False
        Me.DB_Strasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DB_Strasse.iBSAutoSelect = True
        Me.DB_Strasse.iBSFNr = 0
        Me.DB_Strasse.iBSMerkmal01 = Nothing
        Me.DB_Strasse.iBSMerkmal02 = Nothing
        Me.DB_Strasse.iBSPruefStatus = Nothing
        Me.DB_Strasse.iBSSMOD_ok = False
        Me.DB_Strasse.Location = New System.Drawing.Point(131, 460)
        Me.DB_Strasse.Margin = New System.Windows.Forms.Padding(4)
        Me.DB_Strasse.MaxLength = 255
        Me.DB_Strasse.Name = "DB_Strasse"
        Me.DB_Strasse.Size = New System.Drawing.Size(280, 25)
        Me.DB_Strasse.TabIndex = 882
        UltraToolTipInfo5.ToolTipTextFormatted = "Lieferanschrift: Straße."
        Me.UTOOLTIP.SetUltraToolTip(Me.DB_Strasse, UltraToolTipInfo5)
        Me.DB_Strasse.WordWrap = False
        '
        'DB_PLZ
        '
        Me.DB_PLZ.AutoSize = False
        Me.DB_PLZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DB_PLZ.iBSAutoSelect = True
        Me.DB_PLZ.iBSFNr = 0
        Me.DB_PLZ.iBSMerkmal01 = Nothing
        Me.DB_PLZ.iBSMerkmal02 = Nothing
        Me.DB_PLZ.iBSPruefStatus = Nothing
        Me.DB_PLZ.iBSSMOD_ok = False
        Me.DB_PLZ.Location = New System.Drawing.Point(131, 485)
        Me.DB_PLZ.Margin = New System.Windows.Forms.Padding(4)
        Me.DB_PLZ.MaxLength = 5
        Me.DB_PLZ.Name = "DB_PLZ"
        Me.DB_PLZ.Size = New System.Drawing.Size(50, 25)
        Me.DB_PLZ.TabIndex = 883
        UltraToolTipInfo6.ToolTipTextFormatted = "Lieferanschrift: PLZ."
        Me.UTOOLTIP.SetUltraToolTip(Me.DB_PLZ, UltraToolTipInfo6)
        Me.DB_PLZ.WordWrap = False
        '
        'IBSLabel8
        '
        Me.IBSLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(261, 370)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(50, 25)
        Me.IBSLabel8.TabIndex = 897
        Me.IBSLabel8.Text = "HR-Nr."
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DB_Ort
        '
        Me.DB_Ort.AutoSize = False
        Me.DB_Ort.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DB_Ort.iBSAutoSelect = True
        Me.DB_Ort.iBSFNr = 0
        Me.DB_Ort.iBSMerkmal01 = Nothing
        Me.DB_Ort.iBSMerkmal02 = Nothing
        Me.DB_Ort.iBSPruefStatus = Nothing
        Me.DB_Ort.iBSSMOD_ok = False
        Me.DB_Ort.Location = New System.Drawing.Point(181, 485)
        Me.DB_Ort.Margin = New System.Windows.Forms.Padding(4)
        Me.DB_Ort.MaxLength = 255
        Me.DB_Ort.Name = "DB_Ort"
        Me.DB_Ort.Size = New System.Drawing.Size(230, 25)
        Me.DB_Ort.TabIndex = 884
        UltraToolTipInfo7.ToolTipTextFormatted = "Lieferanschrift: Ort."
        Me.UTOOLTIP.SetUltraToolTip(Me.DB_Ort, UltraToolTipInfo7)
        Me.DB_Ort.WordWrap = False
        '
        'IBSLabel6
        '
        Me.IBSLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(411, 395)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(45, 25)
        Me.IBSLabel6.TabIndex = 896
        Me.IBSLabel6.Text = "(BT-74)"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel3
        '
        Me.IBSLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(231, 395)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(45, 25)
        Me.IBSLabel3.TabIndex = 895
        Me.IBSLabel3.Text = "(BT-73)"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSuGroupBox3
        '
        Me.IBSuGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox3.Controls.Add(Me.IBSuGroupBox6)
        Me.IBSuGroupBox3.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox3.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox3.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox3.Location = New System.Drawing.Point(9, 428)
        Me.IBSuGroupBox3.Name = "IBSuGroupBox3"
        Me.IBSuGroupBox3.Size = New System.Drawing.Size(415, 2)
        Me.IBSuGroupBox3.TabIndex = 861
        '
        'IBSuGroupBox6
        '
        Me.IBSuGroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox6.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox6.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox6.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox6.Location = New System.Drawing.Point(0, 164)
        Me.IBSuGroupBox6.Name = "IBSuGroupBox6"
        Me.IBSuGroupBox6.Size = New System.Drawing.Size(415, 2)
        Me.IBSuGroupBox6.TabIndex = 372
        '
        'DB_VON
        '
        Me.DB_VON.AutoSize = False
        Me.DB_VON.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.System
        Me.DB_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DB_VON.iBSAutoSelect = True
        Me.DB_VON.iBSFNr = 0
        Me.DB_VON.iBSMerkmal01 = Nothing
        Me.DB_VON.iBSMerkmal02 = Nothing
        Me.DB_VON.iBSPruefStatus = Nothing
        Me.DB_VON.iBSSMOD_ok = False
        Me.DB_VON.Location = New System.Drawing.Point(131, 395)
        Me.DB_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.DB_VON.Name = "DB_VON"
        Me.DB_VON.Size = New System.Drawing.Size(100, 25)
        Me.DB_VON.TabIndex = 889
        UltraToolTipInfo8.ToolTipTextFormatted = "Ausführungszeitraum von..."
        Me.UTOOLTIP.SetUltraToolTip(Me.DB_VON, UltraToolTipInfo8)
        '
        'DB_BIS
        '
        Me.DB_BIS.AutoSize = False
        Me.DB_BIS.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.System
        Me.DB_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DB_BIS.iBSAutoSelect = True
        Me.DB_BIS.iBSFNr = 0
        Me.DB_BIS.iBSMerkmal01 = Nothing
        Me.DB_BIS.iBSMerkmal02 = Nothing
        Me.DB_BIS.iBSPruefStatus = Nothing
        Me.DB_BIS.iBSSMOD_ok = False
        Me.DB_BIS.Location = New System.Drawing.Point(311, 395)
        Me.DB_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.DB_BIS.Name = "DB_BIS"
        Me.DB_BIS.Size = New System.Drawing.Size(100, 25)
        Me.DB_BIS.TabIndex = 890
        UltraToolTipInfo9.ToolTipTextFormatted = "Ausführungszeitraum bis..."
        Me.UTOOLTIP.SetUltraToolTip(Me.DB_BIS, UltraToolTipInfo9)
        '
        'IBSLabel7
        '
        Me.IBSLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(7, 395)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel7.TabIndex = 894
        Me.IBSLabel7.Text = "Ausführung von"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DB_HRNR
        '
        Me.DB_HRNR.AutoSize = False
        Me.DB_HRNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DB_HRNR.iBSAutoSelect = True
        Me.DB_HRNR.iBSFNr = 0
        Me.DB_HRNR.iBSMerkmal01 = Nothing
        Me.DB_HRNR.iBSMerkmal02 = Nothing
        Me.DB_HRNR.iBSPruefStatus = Nothing
        Me.DB_HRNR.iBSSMOD_ok = False
        Me.DB_HRNR.Location = New System.Drawing.Point(311, 370)
        Me.DB_HRNR.Margin = New System.Windows.Forms.Padding(4)
        Me.DB_HRNR.MaxLength = 255
        Me.DB_HRNR.Name = "DB_HRNR"
        Me.DB_HRNR.Size = New System.Drawing.Size(100, 25)
        Me.DB_HRNR.TabIndex = 888
        UltraToolTipInfo10.ToolTipTextFormatted = "Handelsregisternummer."
        Me.UTOOLTIP.SetUltraToolTip(Me.DB_HRNR, UltraToolTipInfo10)
        Me.DB_HRNR.WordWrap = False
        '
        'DB_STNR
        '
        Me.DB_STNR.AutoSize = False
        Me.DB_STNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DB_STNR.iBSAutoSelect = True
        Me.DB_STNR.iBSFNr = 0
        Me.DB_STNR.iBSMerkmal01 = Nothing
        Me.DB_STNR.iBSMerkmal02 = Nothing
        Me.DB_STNR.iBSPruefStatus = Nothing
        Me.DB_STNR.iBSSMOD_ok = False
        Me.DB_STNR.Location = New System.Drawing.Point(131, 370)
        Me.DB_STNR.Margin = New System.Windows.Forms.Padding(4)
        Me.DB_STNR.MaxLength = 255
        Me.DB_STNR.Name = "DB_STNR"
        Me.DB_STNR.Size = New System.Drawing.Size(100, 25)
        Me.DB_STNR.TabIndex = 887
        UltraToolTipInfo11.ToolTipTextFormatted = "Umsatzsteueridentnummer (AG)."
        Me.UTOOLTIP.SetUltraToolTip(Me.DB_STNR, UltraToolTipInfo11)
        Me.DB_STNR.WordWrap = False
        '
        'DB_KNR
        '
        Me.DB_KNR.AutoSize = False
        Me.DB_KNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DB_KNR.iBSAutoSelect = True
        Me.DB_KNR.iBSFNr = 0
        Me.DB_KNR.iBSMerkmal01 = Nothing
        Me.DB_KNR.iBSMerkmal02 = Nothing
        Me.DB_KNR.iBSPruefStatus = Nothing
        Me.DB_KNR.iBSSMOD_ok = False
        Me.DB_KNR.Location = New System.Drawing.Point(311, 345)
        Me.DB_KNR.Margin = New System.Windows.Forms.Padding(4)
        Me.DB_KNR.MaxLength = 255
        Me.DB_KNR.Name = "DB_KNR"
        Me.DB_KNR.Size = New System.Drawing.Size(100, 25)
        Me.DB_KNR.TabIndex = 886
        UltraToolTipInfo12.ToolTipTextFormatted = "Kundennummer."
        Me.UTOOLTIP.SetUltraToolTip(Me.DB_KNR, UltraToolTipInfo12)
        Me.DB_KNR.WordWrap = False
        '
        'DB_BST
        '
        Me.DB_BST.AutoSize = False
        Me.DB_BST.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DB_BST.iBSAutoSelect = True
        Me.DB_BST.iBSFNr = 0
        Me.DB_BST.iBSMerkmal01 = Nothing
        Me.DB_BST.iBSMerkmal02 = Nothing
        Me.DB_BST.iBSPruefStatus = Nothing
        Me.DB_BST.iBSSMOD_ok = False
        Me.DB_BST.Location = New System.Drawing.Point(131, 345)
        Me.DB_BST.Margin = New System.Windows.Forms.Padding(4)
        Me.DB_BST.MaxLength = 8
        Me.DB_BST.Name = "DB_BST"
        Me.DB_BST.Size = New System.Drawing.Size(100, 25)
        Me.DB_BST.TabIndex = 885
        UltraToolTipInfo13.ToolTipTextFormatted = "Die letzten 8 Stellen der Bestellnummer."
        Me.UTOOLTIP.SetUltraToolTip(Me.DB_BST, UltraToolTipInfo13)
        Me.DB_BST.WordWrap = False
        '
        'IBSLabel5
        '
        Me.IBSLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(7, 370)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel5.TabIndex = 893
        Me.IBSLabel5.Text = "Steuernummer (AG)"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(7, 345)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel2.TabIndex = 892
        Me.IBSLabel2.Text = "Bestellschein"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel16
        '
        Me.IBSLabel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(411, 320)
        Me.IBSLabel16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(45, 25)
        Me.IBSLabel16.TabIndex = 873
        Me.IBSLabel16.Text = "(BT-22)"
        Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel12
        '
        Me.IBSLabel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(406, 73)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(45, 25)
        Me.IBSLabel12.TabIndex = 872
        Me.IBSLabel12.Text = "(BT-12)"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel11
        '
        Me.IBSLabel11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(406, 48)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(45, 25)
        Me.IBSLabel11.TabIndex = 871
        Me.IBSLabel11.Text = "(BT-13)"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel10
        '
        Me.IBSLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(406, 23)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(45, 25)
        Me.IBSLabel10.TabIndex = 870
        Me.IBSLabel10.Text = "(BT-10)"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel9
        '
        Me.IBSLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(7, 320)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel9.TabIndex = 869
        Me.IBSLabel9.Text = "Bemerkung"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Bemerkung
        '
        Me.Bemerkung.AutoSize = False
        Me.Bemerkung.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bemerkung.iBSAutoSelect = True
        Me.Bemerkung.iBSFNr = 0
        Me.Bemerkung.iBSMerkmal01 = Nothing
        Me.Bemerkung.iBSMerkmal02 = Nothing
        Me.Bemerkung.iBSPruefStatus = Nothing
        Me.Bemerkung.iBSSMOD_ok = False
        Me.Bemerkung.Location = New System.Drawing.Point(131, 320)
        Me.Bemerkung.Margin = New System.Windows.Forms.Padding(4)
        Me.Bemerkung.MaxLength = 255
        Me.Bemerkung.Name = "Bemerkung"
        Me.Bemerkung.Size = New System.Drawing.Size(280, 25)
        Me.Bemerkung.TabIndex = 31
        UltraToolTipInfo14.ToolTipTextFormatted = "Bemerkung für diese Rechnung, z.B. <span style=""text-decoration:underline;"">Die L" &
    "eistungen wurden im Namen und für Rechnung ... erbracht.</span>"
        Me.UTOOLTIP.SetUltraToolTip(Me.Bemerkung, UltraToolTipInfo14)
        Me.Bemerkung.WordWrap = False
        '
        'IBSLabel19
        '
        Me.IBSLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(7, 295)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel19.TabIndex = 866
        Me.IBSLabel19.Text = "Dateianlage"
        Me.IBSLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_PDF_DATEI
        '
        Me.B_PDF_DATEI.Image = CType(resources.GetObject("B_PDF_DATEI.Image"), System.Drawing.Image)
        Me.B_PDF_DATEI.Location = New System.Drawing.Point(411, 295)
        Me.B_PDF_DATEI.Name = "B_PDF_DATEI"
        Me.B_PDF_DATEI.Size = New System.Drawing.Size(27, 25)
        Me.B_PDF_DATEI.TabIndex = 865
        UltraToolTipInfo15.ToolTipImage = Infragistics.Win.ToolTipImage.Warning
        Me.UTOOLTIP.SetUltraToolTip(Me.B_PDF_DATEI, UltraToolTipInfo15)
        Me.B_PDF_DATEI.UseVisualStyleBackColor = True
        '
        'PDF_DATEI
        '
        Me.PDF_DATEI.AutoSize = False
        Me.PDF_DATEI.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PDF_DATEI.iBSAutoSelect = True
        Me.PDF_DATEI.iBSFNr = 0
        Me.PDF_DATEI.iBSMerkmal01 = Nothing
        Me.PDF_DATEI.iBSMerkmal02 = Nothing
        Me.PDF_DATEI.iBSPruefStatus = Nothing
        Me.PDF_DATEI.iBSSMOD_ok = False
        Me.PDF_DATEI.Location = New System.Drawing.Point(131, 295)
        Me.PDF_DATEI.Margin = New System.Windows.Forms.Padding(4)
        Me.PDF_DATEI.MaxLength = 255
        Me.PDF_DATEI.Name = "PDF_DATEI"
        Me.PDF_DATEI.Size = New System.Drawing.Size(280, 25)
        Me.PDF_DATEI.TabIndex = 30
        UltraToolTipInfo16.ToolTipTextFormatted = "Pfadname der einzubettenden Datei (PDF, CSV...)."
        Me.UTOOLTIP.SetUltraToolTip(Me.PDF_DATEI, UltraToolTipInfo16)
        Me.PDF_DATEI.WordWrap = False
        '
        'IBSLabel26
        '
        Me.IBSLabel26.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel26.iBSMerkmal01 = Nothing
        Me.IBSLabel26.iBSMerkmal02 = Nothing
        Me.IBSLabel26.Location = New System.Drawing.Point(6, 245)
        Me.IBSLabel26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel26.Name = "IBSLabel26"
        Me.IBSLabel26.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel26.TabIndex = 863
        Me.IBSLabel26.Text = "eMail (AG)"
        Me.IBSLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'eMail_AG
        '
        Me.eMail_AG.AutoSize = False
        Me.eMail_AG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.eMail_AG.iBSAutoSelect = True
        Me.eMail_AG.iBSFNr = 0
        Me.eMail_AG.iBSMerkmal01 = Nothing
        Me.eMail_AG.iBSMerkmal02 = Nothing
        Me.eMail_AG.iBSPruefStatus = Nothing
        Me.eMail_AG.iBSSMOD_ok = False
        Me.eMail_AG.Location = New System.Drawing.Point(131, 245)
        Me.eMail_AG.Margin = New System.Windows.Forms.Padding(4)
        Me.eMail_AG.MaxLength = 255
        Me.eMail_AG.Name = "eMail_AG"
        Me.eMail_AG.Size = New System.Drawing.Size(275, 25)
        Me.eMail_AG.TabIndex = 12
        UltraToolTipInfo17.ToolTipTextFormatted = "eMail des Ansprechpartner des Auftraggebers (AG) für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.eMail_AG, UltraToolTipInfo17)
        Me.eMail_AG.WordWrap = False
        '
        'IBSLabel4
        '
        Me.IBSLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(7, 270)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel4.TabIndex = 274
        Me.IBSLabel4.Text = "Bankverbindung"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel25
        '
        Me.IBSLabel25.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel25.iBSMerkmal01 = Nothing
        Me.IBSLabel25.iBSMerkmal02 = Nothing
        Me.IBSLabel25.Location = New System.Drawing.Point(6, 220)
        Me.IBSLabel25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel25.Name = "IBSLabel25"
        Me.IBSLabel25.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel25.TabIndex = 861
        Me.IBSLabel25.Text = "Telefon (AG)"
        Me.IBSLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Telefon_AG
        '
        Me.Telefon_AG.AutoSize = False
        Me.Telefon_AG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Telefon_AG.iBSAutoSelect = True
        Me.Telefon_AG.iBSFNr = 0
        Me.Telefon_AG.iBSMerkmal01 = Nothing
        Me.Telefon_AG.iBSMerkmal02 = Nothing
        Me.Telefon_AG.iBSPruefStatus = Nothing
        Me.Telefon_AG.iBSSMOD_ok = False
        Me.Telefon_AG.Location = New System.Drawing.Point(131, 220)
        Me.Telefon_AG.Margin = New System.Windows.Forms.Padding(4)
        Me.Telefon_AG.MaxLength = 255
        Me.Telefon_AG.Name = "Telefon_AG"
        Me.Telefon_AG.Size = New System.Drawing.Size(275, 25)
        Me.Telefon_AG.TabIndex = 11
        UltraToolTipInfo18.ToolTipTextFormatted = "Telefonnummer des Ansprechpartner des Auftraggebers (AG) für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Telefon_AG, UltraToolTipInfo18)
        Me.Telefon_AG.WordWrap = False
        '
        'IBSuGroupBox4
        '
        Me.IBSuGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox4.Controls.Add(Me.IBSuGroupBox1)
        Me.IBSuGroupBox4.Controls.Add(Me.IBSuGroupBox5)
        Me.IBSuGroupBox4.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox4.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox4.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox4.Location = New System.Drawing.Point(9, 183)
        Me.IBSuGroupBox4.Name = "IBSuGroupBox4"
        Me.IBSuGroupBox4.Size = New System.Drawing.Size(415, 2)
        Me.IBSuGroupBox4.TabIndex = 859
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSuGroupBox2)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(0, -8)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(415, 2)
        Me.IBSuGroupBox1.TabIndex = 860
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
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(415, 2)
        Me.IBSuGroupBox2.TabIndex = 372
        '
        'IBSuGroupBox5
        '
        Me.IBSuGroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox5.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox5.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox5.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox5.Location = New System.Drawing.Point(0, 164)
        Me.IBSuGroupBox5.Name = "IBSuGroupBox5"
        Me.IBSuGroupBox5.Size = New System.Drawing.Size(415, 2)
        Me.IBSuGroupBox5.TabIndex = 372
        '
        'Ansprechpartner_AG
        '
        Me.Ansprechpartner_AG.AutoSize = False
        Me.Ansprechpartner_AG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ansprechpartner_AG.iBSAutoSelect = True
        Me.Ansprechpartner_AG.iBSFNr = 0
        Me.Ansprechpartner_AG.iBSMerkmal01 = Nothing
        Me.Ansprechpartner_AG.iBSMerkmal02 = Nothing
        Me.Ansprechpartner_AG.iBSPruefStatus = Nothing
        Me.Ansprechpartner_AG.iBSSMOD_ok = False
        Me.Ansprechpartner_AG.Location = New System.Drawing.Point(131, 195)
        Me.Ansprechpartner_AG.Margin = New System.Windows.Forms.Padding(4)
        Me.Ansprechpartner_AG.MaxLength = 255
        Me.Ansprechpartner_AG.Name = "Ansprechpartner_AG"
        Me.Ansprechpartner_AG.Size = New System.Drawing.Size(275, 25)
        Me.Ansprechpartner_AG.TabIndex = 10
        UltraToolTipInfo19.ToolTipTextFormatted = "Ansprechpartner des Auftraggebers (AG) für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Ansprechpartner_AG, UltraToolTipInfo19)
        Me.Ansprechpartner_AG.WordWrap = False
        '
        'IBSLabel24
        '
        Me.IBSLabel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel24.iBSMerkmal01 = Nothing
        Me.IBSLabel24.iBSMerkmal02 = Nothing
        Me.IBSLabel24.Location = New System.Drawing.Point(6, 195)
        Me.IBSLabel24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel24.Name = "IBSLabel24"
        Me.IBSLabel24.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel24.TabIndex = 858
        Me.IBSLabel24.Text = "Kontakt (AG)"
        Me.IBSLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel23
        '
        Me.IBSLabel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel23.iBSMerkmal01 = Nothing
        Me.IBSLabel23.iBSMerkmal02 = Nothing
        Me.IBSLabel23.Location = New System.Drawing.Point(265, 73)
        Me.IBSLabel23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel23.Name = "IBSLabel23"
        Me.IBSLabel23.Size = New System.Drawing.Size(34, 25)
        Me.IBSLabel23.TabIndex = 850
        Me.IBSLabel23.Text = "vom"
        Me.IBSLabel23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Vertragvom
        '
        Me.Vertragvom.AutoSize = False
        Me.Vertragvom.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.System
        Me.Vertragvom.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Vertragvom.iBSAutoSelect = True
        Me.Vertragvom.iBSFNr = 0
        Me.Vertragvom.iBSMerkmal01 = Nothing
        Me.Vertragvom.iBSMerkmal02 = Nothing
        Me.Vertragvom.iBSPruefStatus = Nothing
        Me.Vertragvom.iBSSMOD_ok = False
        Me.Vertragvom.Location = New System.Drawing.Point(306, 73)
        Me.Vertragvom.Margin = New System.Windows.Forms.Padding(4)
        Me.Vertragvom.Name = "Vertragvom"
        Me.Vertragvom.Size = New System.Drawing.Size(100, 25)
        Me.Vertragvom.TabIndex = 4
        UltraToolTipInfo20.ToolTipTextFormatted = "Vertrag Vom."
        Me.UTOOLTIP.SetUltraToolTip(Me.Vertragvom, UltraToolTipInfo20)
        '
        'IBSLabel22
        '
        Me.IBSLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel22.iBSMerkmal01 = Nothing
        Me.IBSLabel22.iBSMerkmal02 = Nothing
        Me.IBSLabel22.Location = New System.Drawing.Point(6, 121)
        Me.IBSLabel22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel22.Name = "IBSLabel22"
        Me.IBSLabel22.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel22.TabIndex = 856
        Me.IBSLabel22.Text = "Telefon (AN)"
        Me.IBSLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel21
        '
        Me.IBSLabel21.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel21.iBSMerkmal01 = Nothing
        Me.IBSLabel21.iBSMerkmal02 = Nothing
        Me.IBSLabel21.Location = New System.Drawing.Point(6, 146)
        Me.IBSLabel21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel21.Name = "IBSLabel21"
        Me.IBSLabel21.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel21.TabIndex = 855
        Me.IBSLabel21.Text = "eMail (AN)"
        Me.IBSLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'eMail
        '
        Me.eMail.AutoSize = False
        Me.eMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.eMail.iBSAutoSelect = True
        Me.eMail.iBSFNr = 0
        Me.eMail.iBSMerkmal01 = Nothing
        Me.eMail.iBSMerkmal02 = Nothing
        Me.eMail.iBSPruefStatus = Nothing
        Me.eMail.iBSSMOD_ok = False
        Me.eMail.Location = New System.Drawing.Point(131, 148)
        Me.eMail.Margin = New System.Windows.Forms.Padding(4)
        Me.eMail.MaxLength = 255
        Me.eMail.Name = "eMail"
        Me.eMail.Size = New System.Drawing.Size(275, 25)
        Me.eMail.TabIndex = 7
        UltraToolTipInfo21.ToolTipTextFormatted = "eMail des Ansprechpartner des Bieters (AN) für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.eMail, UltraToolTipInfo21)
        Me.eMail.WordWrap = False
        '
        'Telefon
        '
        Me.Telefon.AutoSize = False
        Me.Telefon.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Telefon.iBSAutoSelect = True
        Me.Telefon.iBSFNr = 0
        Me.Telefon.iBSMerkmal01 = Nothing
        Me.Telefon.iBSMerkmal02 = Nothing
        Me.Telefon.iBSPruefStatus = Nothing
        Me.Telefon.iBSSMOD_ok = False
        Me.Telefon.Location = New System.Drawing.Point(131, 123)
        Me.Telefon.Margin = New System.Windows.Forms.Padding(4)
        Me.Telefon.MaxLength = 255
        Me.Telefon.Name = "Telefon"
        Me.Telefon.Size = New System.Drawing.Size(275, 25)
        Me.Telefon.TabIndex = 6
        UltraToolTipInfo22.ToolTipTextFormatted = "Telefonnummer des Ansprechpartner des Bieters (AN) für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Telefon, UltraToolTipInfo22)
        Me.Telefon.WordWrap = False
        '
        'Ansprechpartner
        '
        Me.Ansprechpartner.AutoSize = False
        Me.Ansprechpartner.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ansprechpartner.iBSAutoSelect = True
        Me.Ansprechpartner.iBSFNr = 0
        Me.Ansprechpartner.iBSMerkmal01 = Nothing
        Me.Ansprechpartner.iBSMerkmal02 = Nothing
        Me.Ansprechpartner.iBSPruefStatus = Nothing
        Me.Ansprechpartner.iBSSMOD_ok = False
        Me.Ansprechpartner.Location = New System.Drawing.Point(131, 98)
        Me.Ansprechpartner.Margin = New System.Windows.Forms.Padding(4)
        Me.Ansprechpartner.MaxLength = 255
        Me.Ansprechpartner.Name = "Ansprechpartner"
        Me.Ansprechpartner.Size = New System.Drawing.Size(275, 25)
        Me.Ansprechpartner.TabIndex = 5
        UltraToolTipInfo23.ToolTipTextFormatted = "Ansprechpartner des Bieters (AN) für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Ansprechpartner, UltraToolTipInfo23)
        Me.Ansprechpartner.WordWrap = False
        '
        'IBSLabel14
        '
        Me.IBSLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(6, 98)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel14.TabIndex = 852
        Me.IBSLabel14.Text = "Kontakt (AN)"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Vertragsnummer
        '
        Me.Vertragsnummer.AutoSize = False
        Me.Vertragsnummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Vertragsnummer.iBSAutoSelect = True
        Me.Vertragsnummer.iBSFNr = 0
        Me.Vertragsnummer.iBSMerkmal01 = Nothing
        Me.Vertragsnummer.iBSMerkmal02 = Nothing
        Me.Vertragsnummer.iBSPruefStatus = Nothing
        Me.Vertragsnummer.iBSSMOD_ok = False
        Me.Vertragsnummer.Location = New System.Drawing.Point(131, 73)
        Me.Vertragsnummer.Margin = New System.Windows.Forms.Padding(4)
        Me.Vertragsnummer.MaxLength = 255
        Me.Vertragsnummer.Name = "Vertragsnummer"
        Me.Vertragsnummer.Size = New System.Drawing.Size(130, 25)
        Me.Vertragsnummer.TabIndex = 3
        UltraToolTipInfo24.ToolTipTextFormatted = "Vertragsnummer des AG für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Vertragsnummer, UltraToolTipInfo24)
        Me.Vertragsnummer.WordWrap = False
        '
        'Bestellnummer
        '
        Me.Bestellnummer.AutoSize = False
        Me.Bestellnummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bestellnummer.iBSAutoSelect = True
        Me.Bestellnummer.iBSFNr = 0
        Me.Bestellnummer.iBSMerkmal01 = Nothing
        Me.Bestellnummer.iBSMerkmal02 = Nothing
        Me.Bestellnummer.iBSPruefStatus = Nothing
        Me.Bestellnummer.iBSSMOD_ok = False
        Me.Bestellnummer.Location = New System.Drawing.Point(131, 48)
        Me.Bestellnummer.Margin = New System.Windows.Forms.Padding(4)
        Me.Bestellnummer.MaxLength = 255
        Me.Bestellnummer.Name = "Bestellnummer"
        Me.Bestellnummer.Size = New System.Drawing.Size(275, 25)
        Me.Bestellnummer.TabIndex = 2
        UltraToolTipInfo25.ToolTipTextFormatted = "Bestellnummer des AG für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Bestellnummer, UltraToolTipInfo25)
        Me.Bestellnummer.WordWrap = False
        '
        'Leitweg_ID
        '
        Me.Leitweg_ID.AutoSize = False
        Me.Leitweg_ID.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Leitweg_ID.iBSAutoSelect = True
        Me.Leitweg_ID.iBSFNr = 0
        Me.Leitweg_ID.iBSMerkmal01 = Nothing
        Me.Leitweg_ID.iBSMerkmal02 = Nothing
        Me.Leitweg_ID.iBSPruefStatus = Nothing
        Me.Leitweg_ID.iBSSMOD_ok = False
        Me.Leitweg_ID.Location = New System.Drawing.Point(131, 23)
        Me.Leitweg_ID.Margin = New System.Windows.Forms.Padding(4)
        Me.Leitweg_ID.MaxLength = 255
        Me.Leitweg_ID.Name = "Leitweg_ID"
        Me.Leitweg_ID.Size = New System.Drawing.Size(275, 25)
        Me.Leitweg_ID.TabIndex = 1
        UltraToolTipInfo26.ToolTipTextFormatted = "Leitweg ID des AG für XRechnungen."
        Me.UTOOLTIP.SetUltraToolTip(Me.Leitweg_ID, UltraToolTipInfo26)
        Me.Leitweg_ID.WordWrap = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(4, 639)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(443, 25)
        Me.UPB.TabIndex = 297
        Me.UPB.Text = "[Formatted]"
        Me.UPB.Visible = False
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'KABXR111
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(732, 703)
        Me.Controls.Add(Me.UPB)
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
        Me.Name = "KABXR111"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABXR111 - XRechnungsdaten"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BANR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.BAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ZHL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ZHL.ResumeLayout(False)
        CType(Me.GB_XR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_XR.ResumeLayout(False)
        CType(Me.DB_Name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DB_Strasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DB_PLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DB_Ort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox3.ResumeLayout(False)
        CType(Me.IBSuGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DB_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DB_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DB_HRNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DB_STNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DB_KNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DB_BST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PDF_DATEI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eMail_AG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Telefon_AG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox4.ResumeLayout(False)
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox1.ResumeLayout(False)
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ansprechpartner_AG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vertragvom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.eMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Telefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ansprechpartner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vertragsnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bestellnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Leitweg_ID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
