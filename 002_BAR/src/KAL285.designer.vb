Partial Class KAL285
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: In den Eigenen Preisen wird der AGK Faktor berücksichtigt.", Infragistics.Win.ToolTipImage.Info, "Faktor: Eigene Preise", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: In den Eigenen Preisen wird der W+G Faktor berücksichtigt.", Infragistics.Win.ToolTipImage.Info, "Faktor: Eigene Preise", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: In den Eigenen Preisen wird der BGK Faktor berücksichtigt.", Infragistics.Win.ToolTipImage.Info, "Faktor: Eigene Preise", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: In den Eigenen Preisen wird der Zuschlagsfaktor berücksichtigt.", Infragistics.Win.ToolTipImage.Info, "Faktor: Eigene Preise", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der Ansatz (Betrag/Stunden) dieser Kostenart wird als eigener Preis/Ansatz ausgegeben.", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird kein Eigener Preis ausgegeben.", Infragistics.Win.ToolTipImage.Info, "Eigene Preise", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Wenn alle EP's der Bieter bei dieser Position = '0' sind, diese Position nicht drucken.", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Stoffanteil der Position wird ausgegeben.", Infragistics.Win.ToolTipImage.Info, "Eigene Preise", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Lohnanteil der Position wird ausgegeben.", Infragistics.Win.ToolTipImage.Info, "Eigene Preise", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der EP der Position wird ausgegeben.", Infragistics.Win.ToolTipImage.Info, "Eigene Preise", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Am Ende der Liste wird eine Titelzusammenstellung ausgegeben.", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der fehlende Bieterpreis wird nicht ersetzt.", Infragistics.Win.ToolTipImage.Info, "Ersetzen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der fehlende Bieterpreis wird durch den Durchschnittsbieterpreis ersetzt.", Infragistics.Win.ToolTipImage.Info, "Ersetzen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der fehlende Bieterpreis wird durch den höchsten Bieterpreis ersetzt.", Infragistics.Win.ToolTipImage.Info, "Ersetzen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der fehlende Bieterpreis wird durch den niedrigsten Bieterpreis ersetzt.", Infragistics.Win.ToolTipImage.Info, "Ersetzen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Alle Gewerke markieren oder demarkieren", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt " & _
        "werden.", Infragistics.Win.ToolTipImage.Info, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Zwischenbearbeitung für die Excelübergabe", Infragistics.Win.ToolTipImage.Info, "Excel", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben.", Infragistics.Win.ToolTipImage.Info, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. ", Infragistics.Win.ToolTipImage.Info, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird sofort auf dem Standardrucker ausgegeben.", Infragistics.Win.ToolTipImage.Info, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.Info, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert", Infragistics.Win.ToolTipImage.Info, "Bauakte", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Ausgabe erfolgt nach Excel.", Infragistics.Win.ToolTipImage.Info, "Excel", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der hier eingegebene Text kann in die Druckvorlage übernommen werden.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL285))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Info, "NEP", Infragistics.Win.DefaultableBoolean.[Default])
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CB_AGK = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_WUG = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_BGK = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_ZFAK = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DD_KA = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.CB_EP_OH = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EP0 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EP_MA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EP_LO = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EP_EP = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_ZUS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_NER = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_MIT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_HOE = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_NIE = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_DATUM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_GW = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GWANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.LB_Drucker = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_DRU = New System.Windows.Forms.ComboBox()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_KAX285 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRW = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_BA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EXL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.LB_Druckvorlagen = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DRUVOR_KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GWANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_CENTER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssb_MH = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MH_LV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MH_VA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator77 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator78 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Valnolio = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator79 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Miberen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_I_Fenrivia = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator80 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Galdavel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator81 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.CB_NEP = New CYLARIA.ENTW.iBS.iBSCheckBox()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GWANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox2.SuspendLayout()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 750)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.CB_NEP)
        Me.Panel1.Controls.Add(Me.CB_AGK)
        Me.Panel1.Controls.Add(Me.CB_WUG)
        Me.Panel1.Controls.Add(Me.CB_BGK)
        Me.Panel1.Controls.Add(Me.IBSLabel3)
        Me.Panel1.Controls.Add(Me.CB_ZFAK)
        Me.Panel1.Controls.Add(Me.DD_KA)
        Me.Panel1.Controls.Add(Me.CB_EP_OH)
        Me.Panel1.Controls.Add(Me.CB_EP0)
        Me.Panel1.Controls.Add(Me.CB_EP_MA)
        Me.Panel1.Controls.Add(Me.CB_EP_LO)
        Me.Panel1.Controls.Add(Me.CB_EP_EP)
        Me.Panel1.Controls.Add(Me.IBSLabel2)
        Me.Panel1.Controls.Add(Me.CB_ZUS)
        Me.Panel1.Controls.Add(Me.CB_NER)
        Me.Panel1.Controls.Add(Me.CB_MIT)
        Me.Panel1.Controls.Add(Me.CB_HOE)
        Me.Panel1.Controls.Add(Me.CB_NIE)
        Me.Panel1.Controls.Add(Me.IBSLabel1)
        Me.Panel1.Controls.Add(Me.H_DATUM)
        Me.Panel1.Controls.Add(Me.IBSLabel11)
        Me.Panel1.Controls.Add(Me.B_GW)
        Me.Panel1.Controls.Add(Me.IBSLabel4)
        Me.Panel1.Controls.Add(Me.GWANZ)
        Me.Panel1.Controls.Add(Me.LB_Drucker)
        Me.Panel1.Controls.Add(Me.DD_DRU)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox2)
        Me.Panel1.Controls.Add(Me.LB_Druckvorlagen)
        Me.Panel1.Controls.Add(Me.DRUVOR_KOM)
        Me.Panel1.Controls.Add(Me.DD_DV)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(992, 441)
        Me.Panel1.TabIndex = 263
        '
        'CB_AGK
        '
        Me.CB_AGK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_AGK.iBSMerkmal01 = Nothing
        Me.CB_AGK.iBSMerkmal02 = Nothing
        Me.CB_AGK.Location = New System.Drawing.Point(912, 311)
        Me.CB_AGK.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_AGK.Name = "CB_AGK"
        Me.CB_AGK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_AGK.Size = New System.Drawing.Size(20, 25)
        Me.CB_AGK.TabIndex = 445
        UltraToolTipInfo2.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2.ToolTipText = "Aktiviert: In den Eigenen Preisen wird der AGK Faktor berücksichtigt."
        UltraToolTipInfo2.ToolTipTitle = "Faktor: Eigene Preise"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_AGK, UltraToolTipInfo2)
        Me.CB_AGK.UseVisualStyleBackColor = True
        '
        'CB_WUG
        '
        Me.CB_WUG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_WUG.iBSMerkmal01 = Nothing
        Me.CB_WUG.iBSMerkmal02 = Nothing
        Me.CB_WUG.Location = New System.Drawing.Point(944, 311)
        Me.CB_WUG.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_WUG.Name = "CB_WUG"
        Me.CB_WUG.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_WUG.Size = New System.Drawing.Size(20, 25)
        Me.CB_WUG.TabIndex = 444
        UltraToolTipInfo17.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo17.ToolTipText = "Aktiviert: In den Eigenen Preisen wird der W+G Faktor berücksichtigt."
        UltraToolTipInfo17.ToolTipTitle = "Faktor: Eigene Preise"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_WUG, UltraToolTipInfo17)
        Me.CB_WUG.UseVisualStyleBackColor = True
        '
        'CB_BGK
        '
        Me.CB_BGK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_BGK.iBSMerkmal01 = Nothing
        Me.CB_BGK.iBSMerkmal02 = Nothing
        Me.CB_BGK.Location = New System.Drawing.Point(880, 311)
        Me.CB_BGK.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_BGK.Name = "CB_BGK"
        Me.CB_BGK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BGK.Size = New System.Drawing.Size(20, 25)
        Me.CB_BGK.TabIndex = 443
        UltraToolTipInfo6.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo6.ToolTipText = "Aktiviert: In den Eigenen Preisen wird der BGK Faktor berücksichtigt."
        UltraToolTipInfo6.ToolTipTitle = "Faktor: Eigene Preise"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BGK, UltraToolTipInfo6)
        Me.CB_BGK.UseVisualStyleBackColor = True
        '
        'IBSLabel3
        '
        Me.IBSLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(713, 286)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(264, 25)
        Me.IBSLabel3.TabIndex = 442
        Me.IBSLabel3.Text = "Mit Zuschlägen: ZFak BGK AGK W+G"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CB_ZFAK
        '
        Me.CB_ZFAK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_ZFAK.iBSMerkmal01 = Nothing
        Me.CB_ZFAK.iBSMerkmal02 = Nothing
        Me.CB_ZFAK.Location = New System.Drawing.Point(848, 311)
        Me.CB_ZFAK.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ZFAK.Name = "CB_ZFAK"
        Me.CB_ZFAK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ZFAK.Size = New System.Drawing.Size(20, 25)
        Me.CB_ZFAK.TabIndex = 441
        UltraToolTipInfo10.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo10.ToolTipText = "Aktiviert: In den Eigenen Preisen wird der Zuschlagsfaktor berücksichtigt."
        UltraToolTipInfo10.ToolTipTitle = "Faktor: Eigene Preise"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ZFAK, UltraToolTipInfo10)
        Me.CB_ZFAK.UseVisualStyleBackColor = True
        '
        'DD_KA
        '
        Me.DD_KA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_KA.AutoSize = False
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA.DisplayLayout.Appearance = Appearance11
        Me.DD_KA.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance12.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance12.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.GroupByBox.Appearance = Appearance12
        Appearance13.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance13
        Me.DD_KA.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance14.BackColor2 = System.Drawing.SystemColors.Control
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance14.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.PromptAppearance = Appearance14
        Me.DD_KA.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA.DisplayLayout.MaxRowScrollRegions = 1
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA.DisplayLayout.Override.ActiveCellAppearance = Appearance15
        Appearance16.BackColor = System.Drawing.SystemColors.Highlight
        Appearance16.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA.DisplayLayout.Override.ActiveRowAppearance = Appearance16
        Me.DD_KA.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.CardAreaAppearance = Appearance17
        Appearance18.BorderColor = System.Drawing.Color.Silver
        Appearance18.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA.DisplayLayout.Override.CellAppearance = Appearance18
        Me.DD_KA.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KA.DisplayLayout.Override.CellPadding = 0
        Appearance19.BackColor = System.Drawing.SystemColors.Control
        Appearance19.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance19.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance19.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.GroupByRowAppearance = Appearance19
        Appearance20.TextHAlignAsString = "Left"
        Me.DD_KA.DisplayLayout.Override.HeaderAppearance = Appearance20
        Me.DD_KA.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA.DisplayLayout.Override.RowAppearance = Appearance21
        Me.DD_KA.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance22.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA.DisplayLayout.Override.TemplateAddRowAppearance = Appearance22
        Me.DD_KA.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA.iBSMerkmal01 = Nothing
        Me.DD_KA.iBSMerkmal02 = Nothing
        Me.DD_KA.Location = New System.Drawing.Point(840, 249)
        Me.DD_KA.MaxLength = 4
        Me.DD_KA.Name = "DD_KA"
        Me.DD_KA.Size = New System.Drawing.Size(137, 25)
        Me.DD_KA.TabIndex = 14
        UltraToolTipInfo4.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo4.ToolTipText = "Der Ansatz (Betrag/Stunden) dieser Kostenart wird als eigener Preis/Ansatz ausge" & _
    "geben."
        UltraToolTipInfo4.ToolTipTextFormatted = "Der Ansatz (Betrag/Stunden) dieser Kostenart wird als eigener Preis berechnet un" & _
    "d auswiesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_KA, UltraToolTipInfo4)
        '
        'CB_EP_OH
        '
        Me.CB_EP_OH.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EP_OH.iBSMerkmal01 = Nothing
        Me.CB_EP_OH.iBSMerkmal02 = Nothing
        Me.CB_EP_OH.Location = New System.Drawing.Point(869, 224)
        Me.CB_EP_OH.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EP_OH.Name = "CB_EP_OH"
        Me.CB_EP_OH.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EP_OH.Size = New System.Drawing.Size(108, 25)
        Me.CB_EP_OH.TabIndex = 13
        Me.CB_EP_OH.Text = "Ohne"
        UltraToolTipInfo7.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo7.ToolTipText = "Aktiviert: Es wird kein Eigener Preis ausgegeben."
        UltraToolTipInfo7.ToolTipTitle = "Eigene Preise"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EP_OH, UltraToolTipInfo7)
        Me.CB_EP_OH.UseVisualStyleBackColor = True
        '
        'CB_EP0
        '
        Me.CB_EP0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EP0.iBSMerkmal01 = Nothing
        Me.CB_EP0.iBSMerkmal02 = Nothing
        Me.CB_EP0.Location = New System.Drawing.Point(509, 268)
        Me.CB_EP0.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EP0.Name = "CB_EP0"
        Me.CB_EP0.Size = New System.Drawing.Size(237, 25)
        Me.CB_EP0.TabIndex = 15
        Me.CB_EP0.Text = "EP=0 nicht drucken"
        UltraToolTipInfo3.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo3.ToolTipText = "Aktiviert: Wenn alle EP's der Bieter bei dieser Position = '0' sind, diese Positi" & _
    "on nicht drucken."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EP0, UltraToolTipInfo3)
        Me.CB_EP0.UseVisualStyleBackColor = True
        '
        'CB_EP_MA
        '
        Me.CB_EP_MA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EP_MA.iBSMerkmal01 = Nothing
        Me.CB_EP_MA.iBSMerkmal02 = Nothing
        Me.CB_EP_MA.Location = New System.Drawing.Point(869, 199)
        Me.CB_EP_MA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EP_MA.Name = "CB_EP_MA"
        Me.CB_EP_MA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EP_MA.Size = New System.Drawing.Size(108, 25)
        Me.CB_EP_MA.TabIndex = 12
        Me.CB_EP_MA.Text = "Material"
        UltraToolTipInfo9.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo9.ToolTipText = "Aktiviert: Der Stoffanteil der Position wird ausgegeben."
        UltraToolTipInfo9.ToolTipTitle = "Eigene Preise"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EP_MA, UltraToolTipInfo9)
        Me.CB_EP_MA.UseVisualStyleBackColor = True
        '
        'CB_EP_LO
        '
        Me.CB_EP_LO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EP_LO.iBSMerkmal01 = Nothing
        Me.CB_EP_LO.iBSMerkmal02 = Nothing
        Me.CB_EP_LO.Location = New System.Drawing.Point(869, 174)
        Me.CB_EP_LO.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EP_LO.Name = "CB_EP_LO"
        Me.CB_EP_LO.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EP_LO.Size = New System.Drawing.Size(108, 25)
        Me.CB_EP_LO.TabIndex = 11
        Me.CB_EP_LO.Text = "Lohn"
        UltraToolTipInfo8.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo8.ToolTipText = "Aktiviert: Der Lohnanteil der Position wird ausgegeben."
        UltraToolTipInfo8.ToolTipTitle = "Eigene Preise"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EP_LO, UltraToolTipInfo8)
        Me.CB_EP_LO.UseVisualStyleBackColor = True
        '
        'CB_EP_EP
        '
        Me.CB_EP_EP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EP_EP.iBSMerkmal01 = Nothing
        Me.CB_EP_EP.iBSMerkmal02 = Nothing
        Me.CB_EP_EP.Location = New System.Drawing.Point(869, 149)
        Me.CB_EP_EP.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EP_EP.Name = "CB_EP_EP"
        Me.CB_EP_EP.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EP_EP.Size = New System.Drawing.Size(108, 25)
        Me.CB_EP_EP.TabIndex = 10
        Me.CB_EP_EP.Text = "EP"
        UltraToolTipInfo5.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo5.ToolTipText = "Aktiviert: Der EP der Position wird ausgegeben."
        UltraToolTipInfo5.ToolTipTitle = "Eigene Preise"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EP_EP, UltraToolTipInfo5)
        Me.CB_EP_EP.UseVisualStyleBackColor = True
        '
        'IBSLabel2
        '
        Me.IBSLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(871, 119)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(106, 25)
        Me.IBSLabel2.TabIndex = 440
        Me.IBSLabel2.Text = "Eigene Preise:"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CB_ZUS
        '
        Me.CB_ZUS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_ZUS.iBSMerkmal01 = Nothing
        Me.CB_ZUS.iBSMerkmal02 = Nothing
        Me.CB_ZUS.Location = New System.Drawing.Point(509, 301)
        Me.CB_ZUS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ZUS.Name = "CB_ZUS"
        Me.CB_ZUS.Size = New System.Drawing.Size(237, 25)
        Me.CB_ZUS.TabIndex = 16
        Me.CB_ZUS.Text = "Titelzusammenstellung"
        UltraToolTipInfo11.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo11.ToolTipText = "Aktiviert: Am Ende der Liste wird eine Titelzusammenstellung ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ZUS, UltraToolTipInfo11)
        Me.CB_ZUS.UseVisualStyleBackColor = True
        '
        'CB_NER
        '
        Me.CB_NER.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_NER.iBSMerkmal01 = Nothing
        Me.CB_NER.iBSMerkmal02 = Nothing
        Me.CB_NER.Location = New System.Drawing.Point(509, 219)
        Me.CB_NER.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_NER.Name = "CB_NER"
        Me.CB_NER.Size = New System.Drawing.Size(237, 25)
        Me.CB_NER.TabIndex = 5
        Me.CB_NER.Text = "Keine Ersetzung"
        UltraToolTipInfo13.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo13.ToolTipText = "Aktiviert: Der fehlende Bieterpreis wird nicht ersetzt."
        UltraToolTipInfo13.ToolTipTitle = "Ersetzen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NER, UltraToolTipInfo13)
        Me.CB_NER.UseVisualStyleBackColor = True
        '
        'CB_MIT
        '
        Me.CB_MIT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_MIT.iBSMerkmal01 = Nothing
        Me.CB_MIT.iBSMerkmal02 = Nothing
        Me.CB_MIT.Location = New System.Drawing.Point(509, 194)
        Me.CB_MIT.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_MIT.Name = "CB_MIT"
        Me.CB_MIT.Size = New System.Drawing.Size(237, 25)
        Me.CB_MIT.TabIndex = 4
        Me.CB_MIT.Text = "Durch 'Durchschnitt' ersetzen"
        UltraToolTipInfo14.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo14.ToolTipText = "Aktiviert: Der fehlende Bieterpreis wird durch den Durchschnittsbieterpreis erse" & _
    "tzt."
        UltraToolTipInfo14.ToolTipTitle = "Ersetzen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_MIT, UltraToolTipInfo14)
        Me.CB_MIT.UseVisualStyleBackColor = True
        '
        'CB_HOE
        '
        Me.CB_HOE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_HOE.iBSMerkmal01 = Nothing
        Me.CB_HOE.iBSMerkmal02 = Nothing
        Me.CB_HOE.Location = New System.Drawing.Point(509, 169)
        Me.CB_HOE.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_HOE.Name = "CB_HOE"
        Me.CB_HOE.Size = New System.Drawing.Size(237, 25)
        Me.CB_HOE.TabIndex = 3
        Me.CB_HOE.Text = "Durch 'höchsten' ersetzen"
        UltraToolTipInfo16.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo16.ToolTipText = "Aktiviert: Der fehlende Bieterpreis wird durch den höchsten Bieterpreis ersetzt."
        UltraToolTipInfo16.ToolTipTitle = "Ersetzen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_HOE, UltraToolTipInfo16)
        Me.CB_HOE.UseVisualStyleBackColor = True
        '
        'CB_NIE
        '
        Me.CB_NIE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_NIE.iBSMerkmal01 = Nothing
        Me.CB_NIE.iBSMerkmal02 = Nothing
        Me.CB_NIE.Location = New System.Drawing.Point(509, 144)
        Me.CB_NIE.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_NIE.Name = "CB_NIE"
        Me.CB_NIE.Size = New System.Drawing.Size(237, 25)
        Me.CB_NIE.TabIndex = 2
        Me.CB_NIE.Text = "Durch 'niedrigsten' ersetzen"
        UltraToolTipInfo15.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo15.ToolTipText = "Aktiviert: Der fehlende Bieterpreis wird durch den niedrigsten Bieterpreis erset" & _
    "zt."
        UltraToolTipInfo15.ToolTipTitle = "Ersetzen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NIE, UltraToolTipInfo15)
        Me.CB_NIE.UseVisualStyleBackColor = True
        '
        'IBSLabel1
        '
        Me.IBSLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(509, 119)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(249, 25)
        Me.IBSLabel1.TabIndex = 434
        Me.IBSLabel1.Text = "Verhalten bei fehlende Bieterpreisen:"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_DATUM
        '
        Me.H_DATUM.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.H_DATUM.AutoSize = False
        Me.H_DATUM.iBSAutoSelect = True
        Me.H_DATUM.iBSFNr = 0
        Me.H_DATUM.iBSMerkmal01 = Nothing
        Me.H_DATUM.iBSMerkmal02 = Nothing
        Me.H_DATUM.iBSPruefStatus = Nothing
        Me.H_DATUM.iBSSMOD_ok = False
        Me.H_DATUM.Location = New System.Drawing.Point(599, 80)
        Me.H_DATUM.Margin = New System.Windows.Forms.Padding(4)
        Me.H_DATUM.Name = "H_DATUM"
        Me.H_DATUM.Size = New System.Drawing.Size(117, 25)
        Me.H_DATUM.TabIndex = 1
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(509, 80)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel11.TabIndex = 433
        Me.IBSLabel11.Text = "Druckdatum"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_GW
        '
        Me.B_GW.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_GW.Location = New System.Drawing.Point(464, 51)
        Me.B_GW.Name = "B_GW"
        Me.B_GW.Size = New System.Drawing.Size(27, 25)
        Me.B_GW.TabIndex = 429
        Me.B_GW.Text = "+"
        UltraToolTipInfo26.ToolTipText = "Alle Gewerke markieren oder demarkieren"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_GW, UltraToolTipInfo26)
        Me.B_GW.UseVisualStyleBackColor = True
        Me.B_GW.Visible = False
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(3, 51)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(427, 25)
        Me.IBSLabel4.TabIndex = 431
        Me.IBSLabel4.Text = "Wählen Sie die zu druckenden Gewerke aus:"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GWANZ
        '
        Me.GWANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.GWANZ.DisplayLayout.Appearance = Appearance9
        Me.GWANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.GWANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.GWANZ.DisplayLayout.GroupByBox.Appearance = Appearance10
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.GWANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2
        Me.GWANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.GWANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.GWANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.GWANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GWANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.SystemColors.Highlight
        Appearance5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GWANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance5
        Me.GWANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.GWANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Me.GWANZ.DisplayLayout.Override.CardAreaAppearance = Appearance6
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.GWANZ.DisplayLayout.Override.CellAppearance = Appearance7
        Me.GWANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.GWANZ.DisplayLayout.Override.CellPadding = 0
        Appearance1.BackColor = System.Drawing.SystemColors.Control
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.GWANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance1
        Appearance8.TextHAlignAsString = "Left"
        Me.GWANZ.DisplayLayout.Override.HeaderAppearance = Appearance8
        Me.GWANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.GWANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.GWANZ.DisplayLayout.Override.RowAppearance = Appearance23
        Me.GWANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance34.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GWANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance34
        Me.GWANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.GWANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.GWANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.GWANZ.iBSHilfe_Einsprung = Nothing
        Me.GWANZ.iBSMerkmal01 = Nothing
        Me.GWANZ.iBSMerkmal02 = Nothing
        Me.GWANZ.Location = New System.Drawing.Point(3, 80)
        Me.GWANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.GWANZ.Name = "GWANZ"
        Me.GWANZ.Size = New System.Drawing.Size(488, 246)
        Me.GWANZ.TabIndex = 430
        '
        'LB_Drucker
        '
        Me.LB_Drucker.iBSMerkmal01 = Nothing
        Me.LB_Drucker.iBSMerkmal02 = Nothing
        Me.LB_Drucker.Location = New System.Drawing.Point(500, 381)
        Me.LB_Drucker.Name = "LB_Drucker"
        Me.LB_Drucker.Size = New System.Drawing.Size(238, 25)
        Me.LB_Drucker.TabIndex = 428
        Me.LB_Drucker.Text = "Drucker"
        Me.LB_Drucker.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DD_DRU
        '
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(500, 410)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(474, 24)
        Me.DD_DRU.TabIndex = 52
        UltraToolTipInfo12.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo12.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt w" & _
    "erden."
        UltraToolTipInfo12.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo12)
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_KAX285)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_DRW)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_PDF)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_DRD)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_VOR)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_BA)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_EXL)
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(6, 333)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(977, 46)
        Me.IBSuGroupBox2.TabIndex = 417
        Me.IBSuGroupBox2.Text = "Ausgabe"
        '
        'CB_KAX285
        '
        Me.CB_KAX285.iBSMerkmal01 = Nothing
        Me.CB_KAX285.iBSMerkmal02 = Nothing
        Me.CB_KAX285.Location = New System.Drawing.Point(379, 17)
        Me.CB_KAX285.Name = "CB_KAX285"
        Me.CB_KAX285.Size = New System.Drawing.Size(20, 25)
        Me.CB_KAX285.TabIndex = 460
        UltraToolTipInfo38.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo38.ToolTipText = "Aktiviert: Zwischenbearbeitung für die Excelübergabe"
        UltraToolTipInfo38.ToolTipTitle = "Excel"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KAX285, UltraToolTipInfo38)
        Me.CB_KAX285.UseVisualStyleBackColor = True
        '
        'CB_DRW
        '
        Me.CB_DRW.iBSMerkmal01 = Nothing
        Me.CB_DRW.iBSMerkmal02 = Nothing
        Me.CB_DRW.Location = New System.Drawing.Point(175, 17)
        Me.CB_DRW.Name = "CB_DRW"
        Me.CB_DRW.Size = New System.Drawing.Size(20, 25)
        Me.CB_DRW.TabIndex = 56
        Me.CB_DRW.TabStop = False
        UltraToolTipInfo39.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo39.ToolTipText = "Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben."
        UltraToolTipInfo39.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRW, UltraToolTipInfo39)
        Me.CB_DRW.UseVisualStyleBackColor = True
        Me.CB_DRW.Visible = False
        '
        'CB_PDF
        '
        Me.CB_PDF.iBSMerkmal01 = Nothing
        Me.CB_PDF.iBSMerkmal02 = Nothing
        Me.CB_PDF.Location = New System.Drawing.Point(3, 17)
        Me.CB_PDF.Name = "CB_PDF"
        Me.CB_PDF.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_PDF.Size = New System.Drawing.Size(60, 25)
        Me.CB_PDF.TabIndex = 50
        Me.CB_PDF.Text = "PDF"
        UltraToolTipInfo36.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo36.ToolTipText = "Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. "
        UltraToolTipInfo36.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo36)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'CB_DRD
        '
        Me.CB_DRD.iBSMerkmal01 = Nothing
        Me.CB_DRD.iBSMerkmal02 = Nothing
        Me.CB_DRD.Location = New System.Drawing.Point(85, 17)
        Me.CB_DRD.Name = "CB_DRD"
        Me.CB_DRD.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_DRD.Size = New System.Drawing.Size(90, 25)
        Me.CB_DRD.TabIndex = 51
        Me.CB_DRD.Text = "Drucker"
        UltraToolTipInfo33.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo33.ToolTipText = "Aktiviert: Der Druck wird sofort auf dem Standardrucker ausgegeben."
        UltraToolTipInfo33.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo33)
        Me.CB_DRD.UseVisualStyleBackColor = True
        '
        'CB_VOR
        '
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(197, 17)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_VOR.Size = New System.Drawing.Size(90, 25)
        Me.CB_VOR.TabIndex = 53
        Me.CB_VOR.Text = "Vorschau"
        UltraToolTipInfo34.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo34.ToolTipText = "Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben."
        UltraToolTipInfo34.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo34)
        Me.CB_VOR.UseVisualStyleBackColor = True
        '
        'CB_BA
        '
        Me.CB_BA.iBSMerkmal01 = Nothing
        Me.CB_BA.iBSMerkmal02 = Nothing
        Me.CB_BA.Location = New System.Drawing.Point(496, 17)
        Me.CB_BA.Name = "CB_BA"
        Me.CB_BA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BA.Size = New System.Drawing.Size(90, 25)
        Me.CB_BA.TabIndex = 55
        Me.CB_BA.Text = "Bauakte"
        Me.CB_BA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo37.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo37.ToolTipText = "Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert"
        UltraToolTipInfo37.ToolTipTitle = "Bauakte"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BA, UltraToolTipInfo37)
        Me.CB_BA.UseVisualStyleBackColor = True
        '
        'CB_EXL
        '
        Me.CB_EXL.iBSMerkmal01 = Nothing
        Me.CB_EXL.iBSMerkmal02 = Nothing
        Me.CB_EXL.Location = New System.Drawing.Point(309, 17)
        Me.CB_EXL.Name = "CB_EXL"
        Me.CB_EXL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EXL.Size = New System.Drawing.Size(70, 25)
        Me.CB_EXL.TabIndex = 54
        Me.CB_EXL.TabStop = False
        Me.CB_EXL.Text = "Excel"
        UltraToolTipInfo32.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo32.ToolTipText = "Aktiviert: Die Ausgabe erfolgt nach Excel."
        UltraToolTipInfo32.ToolTipTitle = "Excel"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EXL, UltraToolTipInfo32)
        Me.CB_EXL.UseVisualStyleBackColor = True
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.iBSMerkmal01 = Nothing
        Me.LB_Druckvorlagen.iBSMerkmal02 = Nothing
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(3, 381)
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.LB_Druckvorlagen.Size = New System.Drawing.Size(312, 25)
        Me.LB_Druckvorlagen.TabIndex = 25
        Me.LB_Druckvorlagen.Text = "Druckvorlagen"
        Me.LB_Druckvorlagen.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DRUVOR_KOM
        '
        Me.DRUVOR_KOM.AutoSize = False
        Me.DRUVOR_KOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DRUVOR_KOM.iBSAutoSelect = False
        Me.DRUVOR_KOM.iBSFNr = 0
        Me.DRUVOR_KOM.iBSMerkmal01 = Nothing
        Me.DRUVOR_KOM.iBSMerkmal02 = Nothing
        Me.DRUVOR_KOM.iBSPruefStatus = Nothing
        Me.DRUVOR_KOM.iBSSMOD_ok = False
        Me.DRUVOR_KOM.Location = New System.Drawing.Point(337, 409)
        Me.DRUVOR_KOM.MaxLength = 255
        Me.DRUVOR_KOM.Name = "DRUVOR_KOM"
        Me.DRUVOR_KOM.Size = New System.Drawing.Size(140, 25)
        Me.DRUVOR_KOM.TabIndex = 110
        UltraToolTipInfo35.ToolTipText = "Der hier eingegebene Text kann in die Druckvorlage übernommen werden."
        Me.UTOOLTIP.SetUltraToolTip(Me.DRUVOR_KOM, UltraToolTipInfo35)
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance24
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance25.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance25.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance25
        Appearance26.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance26
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance27.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance27.BackColor2 = System.Drawing.SystemColors.Control
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance27
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance28
        Appearance29.BackColor = System.Drawing.SystemColors.Highlight
        Appearance29.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance29
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance30
        Appearance31.BorderColor = System.Drawing.Color.Silver
        Appearance31.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance31
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance32.BackColor = System.Drawing.SystemColors.Control
        Appearance32.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance32.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance32.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance32
        Appearance33.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance33
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance35
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(3, 409)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(312, 25)
        Me.DD_DV.TabIndex = 20
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(3, 450)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(100, 25)
        Me.UPB.TabIndex = 330
        Me.UPB.Text = "[Formatted]"
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(633, 450)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(341, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8: OK"
        Me.F8.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tssb_MH, Me.ToolStripMenuItem2})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(992, 31)
        Me.mnuPGM.TabIndex = 264
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.tsm_GWANZ, Me.ToolStripSeparator2, Me.tsm_QUICKY, Me.ToolStripSeparator29, Me.tsm_NORM, Me.tsm_CENTER, Me.ToolStripSeparator21, Me.tsm_ENDE, Me.ToolStripSeparator35})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 27)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_GWANZ
        '
        Me.tsm_GWANZ.Name = "tsm_GWANZ"
        Me.tsm_GWANZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.tsm_GWANZ.Size = New System.Drawing.Size(284, 24)
        Me.tsm_GWANZ.Text = "Mit Gewerk aufsetzen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(284, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(284, 24)
        Me.tsm_NORM.Text = "Maske  normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'tsm_CENTER
        '
        Me.tsm_CENTER.CheckOnClick = True
        Me.tsm_CENTER.Name = "tsm_CENTER"
        Me.tsm_CENTER.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsm_CENTER.Size = New System.Drawing.Size(284, 24)
        Me.tsm_CENTER.Text = "Maske immer zentrieren"
        Me.tsm_CENTER.ToolTipText = "Diese Maske wird immer zentriert gesendet."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(284, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.tsm_SCHRIST, Me.ToolStripSeparator5})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 27)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(204, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(201, 6)
        '
        'tssb_MH
        '
        Me.tssb_MH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssb_MH.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator23, Me.tsm_MH_LV, Me.tsm_MH_VA, Me.ToolStripSeparator24})
        Me.tssb_MH.Image = CType(resources.GetObject("tssb_MH.Image"), System.Drawing.Image)
        Me.tssb_MH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_MH.Name = "tssb_MH"
        Me.tssb_MH.Size = New System.Drawing.Size(133, 24)
        Me.tssb_MH.Text = "Mengenherkunft"
        Me.tssb_MH.ToolTipText = "Mengenherkunft: LV-Mengen oder Geleistete Mengen!"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(153, 6)
        '
        'tsm_MH_LV
        '
        Me.tsm_MH_LV.CheckOnClick = True
        Me.tsm_MH_LV.Name = "tsm_MH_LV"
        Me.tsm_MH_LV.Size = New System.Drawing.Size(156, 24)
        Me.tsm_MH_LV.Text = "LV-Mengen"
        '
        'tsm_MH_VA
        '
        Me.tsm_MH_VA.CheckOnClick = True
        Me.tsm_MH_VA.Name = "tsm_MH_VA"
        Me.tsm_MH_VA.Size = New System.Drawing.Size(156, 24)
        Me.tsm_MH_VA.Text = "VA-Mengen"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(153, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripMenuItem2.Text = "?"
        Me.ToolStripMenuItem2.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator77, Me.tsm_INFO_I, Me.ToolStripSeparator78, Me.tsm_I_Valnolio, Me.ToolStripSeparator79, Me.tsm_I_Miberen, Me.tsm_I_Fenrivia, Me.ToolStripSeparator80, Me.tsm_I_Galdavel, Me.ToolStripSeparator81})
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(146, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator77
        '
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.ToolStripSeparator77.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_INFO_I
        '
        Me.tsm_INFO_I.Image = My.Resources.Resources.about_16
        Me.tsm_INFO_I.Name = "tsm_INFO_I"
        Me.tsm_INFO_I.Size = New System.Drawing.Size(459, 24)
        Me.tsm_INFO_I.Text = "Programminformation"
        '
        'ToolStripSeparator78
        '
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Valnolio
        '
        Me.tsm_I_Valnolio.Image = CType(resources.GetObject("tsm_I_Valnolio.Image"), System.Drawing.Image)
        Me.tsm_I_Valnolio.Name = "tsm_I_Valnolio"
        Me.tsm_I_Valnolio.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Valnolio.Text = "Systemhaus Beispiel · 01234 56 789 · www.systemhaus.example/"
        Me.tsm_I_Valnolio.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator79
        '
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Miberen
        '
        Me.tsm_I_Miberen.Image = CType(resources.GetObject("tsm_I_Miberen.Image"), System.Drawing.Image)
        Me.tsm_I_Miberen.Name = "tsm_I_Miberen"
        Me.tsm_I_Miberen.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Miberen.Text = "M. Muster · 01234 567890 · BAR@entwickler.example"
        Me.tsm_I_Miberen.ToolTipText = "Bauauftragsrechnung"
        '
        'tsm_I_Fenrivia
        '
        Me.tsm_I_Fenrivia.Image = CType(resources.GetObject("tsm_I_Fenrivia.Image"), System.Drawing.Image)
        Me.tsm_I_Fenrivia.Name = "tsm_I_Fenrivia"
        Me.tsm_I_Fenrivia.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Fenrivia.Text = "M. Beispiel · 01234 56789 · m_beispiel@systemhaus.example"
        Me.tsm_I_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        '
        'ToolStripSeparator80
        '
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.ToolStripSeparator80.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Galdavel
        '
        Me.tsm_I_Galdavel.Image = CType(resources.GetObject("tsm_I_Galdavel.Image"), System.Drawing.Image)
        Me.tsm_I_Galdavel.Name = "tsm_I_Galdavel"
        Me.tsm_I_Galdavel.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Galdavel.Text = "U. Mustermann · 01234 5678901 · u_mustermann@systemhaus.example"
        Me.tsm_I_Galdavel.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator81
        '
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(456, 6)
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator4, Me.tsb_QUICKY, Me.tsb_NORM, Me.ToolStripSeparator7})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 31)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(992, 25)
        Me.toolstripPGM.TabIndex = 265
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(32, 19)
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(318, 450)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(315, 25)
        Me.F7.TabIndex = 101
        Me.F7.Text = "F7: Ende"
        Me.F7.UseVisualStyleBackColor = True
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(3, 450)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(315, 25)
        Me.F5.TabIndex = 102
        Me.F5.Text = "F5: Formulardesigner aufrufen"
        Me.F5.UseVisualStyleBackColor = True
        '
        'CB_NEP
        '
        Me.CB_NEP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_NEP.iBSMerkmal01 = Nothing
        Me.CB_NEP.iBSMerkmal02 = Nothing
        Me.CB_NEP.Location = New System.Drawing.Point(827, 80)
        Me.CB_NEP.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_NEP.Name = "CB_NEP"
        Me.CB_NEP.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_NEP.Size = New System.Drawing.Size(150, 25)
        Me.CB_NEP.TabIndex = 446
        Me.CB_NEP.Text = "NEP wie normal"
        Me.CB_NEP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo1.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo1.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        UltraToolTipInfo1.ToolTipTitle = "NEP"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NEP, UltraToolTipInfo1)
        Me.CB_NEP.UseVisualStyleBackColor = True
        '
        'KAL285
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(992, 515)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.UPB)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KAL285"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KAL285 - Druck Preisspiegel"
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GWANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox2.ResumeLayout(False)
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
