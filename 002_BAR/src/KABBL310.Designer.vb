Partial Class KABBL310

    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABBL310))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4_Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4_Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4_Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4_Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4_Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4_Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4_Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4_Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("ToolTipText: Kennzeichnung des Aufmaßblattes (-->Fakurmengen, LV Mengen, VA Mengen, Geschätze Menden).", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme des Kostenträgers bis Blatt Bis", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme des Kostenträgers in Blatt Von", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Mengen werden bei der Rechnungsschreibung berücksichtigt.", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter oder Strg+" &
        "N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema" &
        ": Beginnt mit...", Infragistics.Win.ToolTipImage.Default, "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aufmaßblattnummer: Neuanlage Aufmaßblatt: Nummer eingeben, dann mit Enter auslösen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.ts_PGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_KAL350 = New System.Windows.Forms.ToolStripButton()
        Me.tsb_KAL370 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_POSUCH = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_380 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LOESCHEN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.tsb_GSHIFT = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_AKT = New System.Windows.Forms.ToolStripTextBox()
        Me.tss_20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_DAK = New System.Windows.Forms.ToolStripTextBox()
        Me.tss_21 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABKT111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator54 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL350 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL370 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MTEXTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tst_Aufmassblatt = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_Blatt = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MELDUNG = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KSUMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GSUMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.DD_KTR = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel54 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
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
        Me.BLANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_DAT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_Summen = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRAFIK = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GRAFIK = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_Grafik = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_SPERRE = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DD_MKZ = New System.Windows.Forms.ComboBox()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.DD_BIS = New System.Windows.Forms.ComboBox()
        Me.DD_VON = New System.Windows.Forms.ComboBox()
        Me.CE_ANR = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_DATUM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.TEXT_02 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.TEXT_03 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.TEXT_04 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.TEXT_05 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.TEXT_06 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.TEXT_08 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.TEXT_07 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_AKTIV = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.TEXT_01 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_KEY = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_Aufmassblatt = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_BLATT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_MARK = New CYLARIA.ENTW.iBS.iBSButton()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.ts_PGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KTR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_DAT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_DAT.SuspendLayout()
        CType(Me.GRAFIK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CE_ANR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEXT_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEXT_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEXT_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEXT_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEXT_06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEXT_08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEXT_07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEXT_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_KEY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_KEY.SuspendLayout()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_BLATT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ts_PGM
        '
        Me.ts_PGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ts_PGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator16, Me.tsb_KAL350, Me.tsb_KAL370, Me.ToolStripSeparator23, Me.tsb_POSUCH, Me.ToolStripSeparator31, Me.tsb_380, Me.ToolStripSeparator17, Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator7, Me.tsb_QUICKY, Me.ToolStripSeparator8, Me.tsb_LOESCHEN, Me.ToolStripSeparator13, Me.ToolStripSeparator19, Me.tsb_NORM, Me.tsb_GSHIFT, Me.ToolStripSeparator26, Me.tsb_AKT, Me.tss_20, Me.tsb_DAK, Me.tss_21})
        Me.ts_PGM.Location = New System.Drawing.Point(0, 28)
        Me.ts_PGM.Name = "ts_PGM"
        Me.ts_PGM.Size = New System.Drawing.Size(1082, 25)
        Me.ts_PGM.TabIndex = 126
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_KAL350
        '
        Me.tsb_KAL350.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL350.Image = CType(resources.GetObject("tsb_KAL350.Image"), System.Drawing.Image)
        Me.tsb_KAL350.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL350.Name = "tsb_KAL350"
        Me.tsb_KAL350.Size = New System.Drawing.Size(23, 22)
        Me.tsb_KAL350.ToolTipText = "Drucken der Rechnung"
        '
        'tsb_KAL370
        '
        Me.tsb_KAL370.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL370.Image = CType(resources.GetObject("tsb_KAL370.Image"), System.Drawing.Image)
        Me.tsb_KAL370.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL370.Name = "tsb_KAL370"
        Me.tsb_KAL370.Size = New System.Drawing.Size(23, 22)
        Me.tsb_KAL370.ToolTipText = "Drucken der Mengenermittlung"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_POSUCH
        '
        Me.tsb_POSUCH.CheckOnClick = True
        Me.tsb_POSUCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_POSUCH.Image = CType(resources.GetObject("tsb_POSUCH.Image"), System.Drawing.Image)
        Me.tsb_POSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_POSUCH.Name = "tsb_POSUCH"
        Me.tsb_POSUCH.Size = New System.Drawing.Size(23, 22)
        Me.tsb_POSUCH.Text = "Suchen"
        Me.tsb_POSUCH.ToolTipText = "Anzeige der Positionen des aktuellen Aufmaßblattes."
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_380
        '
        Me.tsb_380.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_380.Image = CType(resources.GetObject("tsb_380.Image"), System.Drawing.Image)
        Me.tsb_380.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_380.Name = "tsb_380"
        Me.tsb_380.Size = New System.Drawing.Size(23, 22)
        Me.tsb_380.Text = "Drucken"
        Me.tsb_380.ToolTipText = "Übergabe an Excel/PDF"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 25)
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
        'tsb_GSHIFT
        '
        Me.tsb_GSHIFT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_GSHIFT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_GSHIFT.Image = My.Resources.Resources.play_16
        Me.tsb_GSHIFT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_GSHIFT.Name = "tsb_GSHIFT"
        Me.tsb_GSHIFT.Size = New System.Drawing.Size(23, 22)
        Me.tsb_GSHIFT.ToolTipText = "Gridshifter"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_AKT
        '
        Me.tsb_AKT.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_AKT.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_AKT.Name = "tsb_AKT"
        Me.tsb_AKT.Size = New System.Drawing.Size(250, 25)
        Me.tsb_AKT.ToolTipText = "Summe der Blätter mit Fakturamengen"
        '
        'tss_20
        '
        Me.tss_20.Name = "tss_20"
        Me.tss_20.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_DAK
        '
        Me.tsb_DAK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_DAK.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsb_DAK.Name = "tsb_DAK"
        Me.tsb_DAK.Size = New System.Drawing.Size(250, 25)
        Me.tsb_DAK.ToolTipText = "Summe der deaktivierten Blätter mit Fakturamengen."
        '
        'tss_21
        '
        Me.tss_21.Name = "tss_21"
        Me.tss_21.Size = New System.Drawing.Size(6, 25)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsm_FUNKTIONEN, Me.tsm_MTEXTE, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1082, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_PROGRAMME
        '
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator28, Me.tsm_KABKT111, Me.ToolStripSeparator54, Me.tsm_KAL350, Me.tsm_KAL370, Me.ToolStripSeparator18, Me.tsm_ENDE, Me.ToolStripSeparator30})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(99, 24)
        Me.tsm_PROGRAMME.Text = "&Programme"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(299, 6)
        '
        'tsm_KABKT111
        '
        Me.tsm_KABKT111.Name = "tsm_KABKT111"
        Me.tsm_KABKT111.Size = New System.Drawing.Size(302, 24)
        Me.tsm_KABKT111.Text = "Kostenträger"
        '
        'ToolStripSeparator54
        '
        Me.ToolStripSeparator54.Name = "ToolStripSeparator54"
        Me.ToolStripSeparator54.Size = New System.Drawing.Size(299, 6)
        '
        'tsm_KAL350
        '
        Me.tsm_KAL350.Name = "tsm_KAL350"
        Me.tsm_KAL350.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsm_KAL350.Size = New System.Drawing.Size(302, 24)
        Me.tsm_KAL350.Text = "&Rechnungsschreibung"
        '
        'tsm_KAL370
        '
        Me.tsm_KAL370.Name = "tsm_KAL370"
        Me.tsm_KAL370.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.tsm_KAL370.Size = New System.Drawing.Size(302, 24)
        Me.tsm_KAL370.Text = "Druck &Mengenermittlung"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(299, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(302, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(299, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator24, Me.tsm_F, Me.ToolStripSeparator21, Me.tsm_QUICKY, Me.ToolStripSeparator12, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_NORM, Me.ToolStripSeparator15})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_F
        '
        Me.tsm_F.Name = "tsm_F"
        Me.tsm_F.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_F.Size = New System.Drawing.Size(269, 24)
        Me.tsm_F.Text = "Blatt&finden"
        Me.tsm_F.ToolTipText = "Einen Suchbegriff dynamisch eingeben, dann mit 'Enter' oder Strg+N navigieren."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.tsm_QUICKY.Size = New System.Drawing.Size(269, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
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
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_MTEXTE
        '
        Me.tsm_MTEXTE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tst_Aufmassblatt, Me.tst_Blatt, Me.ToolStripSeparator14})
        Me.tsm_MTEXTE.Name = "tsm_MTEXTE"
        Me.tsm_MTEXTE.Size = New System.Drawing.Size(104, 24)
        Me.tsm_MTEXTE.Text = "Maskentexte"
        Me.tsm_MTEXTE.ToolTipText = "Änderung von Maskentexten"
        '
        'tst_Aufmassblatt
        '
        Me.tst_Aufmassblatt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Aufmassblatt.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Aufmassblatt.ForeColor = System.Drawing.Color.Blue
        Me.tst_Aufmassblatt.MaxLength = 50
        Me.tst_Aufmassblatt.Name = "tst_Aufmassblatt"
        Me.tst_Aufmassblatt.Size = New System.Drawing.Size(200, 25)
        '
        'tst_Blatt
        '
        Me.tst_Blatt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Blatt.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Blatt.ForeColor = System.Drawing.Color.Blue
        Me.tst_Blatt.MaxLength = 50
        Me.tst_Blatt.Name = "tst_Blatt"
        Me.tst_Blatt.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator20, Me.tsm_MELDUNG, Me.tsm_KSUMME, Me.ToolStripSeparator22, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(466, 6)
        '
        'tsm_MELDUNG
        '
        Me.tsm_MELDUNG.CheckOnClick = True
        Me.tsm_MELDUNG.Name = "tsm_MELDUNG"
        Me.tsm_MELDUNG.Size = New System.Drawing.Size(469, 24)
        Me.tsm_MELDUNG.Text = "Keine Meldung bei Änderung der Aktivierung"
        Me.tsm_MELDUNG.ToolTipText = "Aktiviert: Beim Ändern des Aktivierungsstatus wird keine Meldung angezeigt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_KSUMME
        '
        Me.tsm_KSUMME.CheckOnClick = True
        Me.tsm_KSUMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator27, Me.tsm_GSUMME, Me.ToolStripSeparator29})
        Me.tsm_KSUMME.Name = "tsm_KSUMME"
        Me.tsm_KSUMME.Size = New System.Drawing.Size(469, 24)
        Me.tsm_KSUMME.Text = "Keine Aufsummierung der Blattsummen bei Programmstart"
        Me.tsm_KSUMME.ToolTipText = "Aktiviert: Beim Starten des Programmes werden die Blattsummen (-->Faktura) 'nich" &
    "t' automtisch ermittelt." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(343, 6)
        '
        'tsm_GSUMME
        '
        Me.tsm_GSUMME.CheckOnClick = True
        Me.tsm_GSUMME.Name = "tsm_GSUMME"
        Me.tsm_GSUMME.Size = New System.Drawing.Size(346, 24)
        Me.tsm_GSUMME.Text = "Keine Gesamtaufsummierung der Blätter"
        Me.tsm_GSUMME.ToolTipText = "Aktiviert: Keine Ermittlung der Gesamtsumme aller angezeigten Blätter."
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(343, 6)
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(466, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator10, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator25})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(469, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(220, 6)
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
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(469, 24)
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
        Me.tsm_SW.Size = New System.Drawing.Size(469, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(466, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(469, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(469, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(466, 6)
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
        'DD_KTR
        '
        Me.DD_KTR.AutoSize = False
        Me.DD_KTR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KTR.DisplayLayout.Appearance = Appearance1
        Me.DD_KTR.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KTR.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KTR.DisplayLayout.GroupByBox.Appearance = appearance2
        UltraGridBand4_Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KTR.DisplayLayout.GroupByBox.BandLabelAppearance = UltraGridBand4_Appearance2
        Me.DD_KTR.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        UltraGridBand4_Appearance1.BackColor = System.Drawing.SystemColors.ControlLightLight
        UltraGridBand4_Appearance1.BackColor2 = System.Drawing.SystemColors.Control
        UltraGridBand4_Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraGridBand4_Appearance1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KTR.DisplayLayout.GroupByBox.PromptAppearance = UltraGridBand4_Appearance1
        Me.DD_KTR.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KTR.DisplayLayout.MaxRowScrollRegions = 1
        appearance3.BackColor = System.Drawing.SystemColors.Window
        appearance3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KTR.DisplayLayout.Override.ActiveCellAppearance = appearance3
        UltraGridBand4_Appearance3.BackColor = System.Drawing.SystemColors.Highlight
        UltraGridBand4_Appearance3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KTR.DisplayLayout.Override.ActiveRowAppearance = UltraGridBand4_Appearance3
        Me.DD_KTR.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KTR.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        UltraGridBand4_Appearance4.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KTR.DisplayLayout.Override.CardAreaAppearance = UltraGridBand4_Appearance4
        UltraGridBand4_Appearance5.BorderColor = System.Drawing.Color.Silver
        UltraGridBand4_Appearance5.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KTR.DisplayLayout.Override.CellAppearance = UltraGridBand4_Appearance5
        Me.DD_KTR.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KTR.DisplayLayout.Override.CellPadding = 0
        UltraGridBand4_Appearance6.BackColor = System.Drawing.SystemColors.Control
        UltraGridBand4_Appearance6.BackColor2 = System.Drawing.SystemColors.ControlDark
        UltraGridBand4_Appearance6.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        UltraGridBand4_Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        UltraGridBand4_Appearance6.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KTR.DisplayLayout.Override.GroupByRowAppearance = UltraGridBand4_Appearance6
        appearance4.TextHAlignAsString = "Left"
        Me.DD_KTR.DisplayLayout.Override.HeaderAppearance = appearance4
        Me.DD_KTR.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KTR.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        UltraGridBand4_Appearance7.BackColor = System.Drawing.SystemColors.Window
        UltraGridBand4_Appearance7.BorderColor = System.Drawing.Color.Silver
        Me.DD_KTR.DisplayLayout.Override.RowAppearance = UltraGridBand4_Appearance7
        Me.DD_KTR.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        UltraGridBand4_Appearance8.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KTR.DisplayLayout.Override.TemplateAddRowAppearance = UltraGridBand4_Appearance8
        Me.DD_KTR.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KTR.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KTR.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KTR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_KTR.iBSMerkmal01 = Nothing
        Me.DD_KTR.iBSMerkmal02 = Nothing
        Me.DD_KTR.Location = New System.Drawing.Point(109, 289)
        Me.DD_KTR.MaxLength = 10
        Me.DD_KTR.Name = "DD_KTR"
        Me.DD_KTR.Size = New System.Drawing.Size(360, 25)
        Me.DD_KTR.TabIndex = 40
        Me.tipFTaste.SetToolTip(Me.DD_KTR, "Kostenträger")
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.Location = New System.Drawing.Point(302, 688)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(110, 25)
        Me.F3.TabIndex = 335
        Me.F3.Text = "F3: Einlesen"
        Me.tipFTaste.SetToolTip(Me.F3, "Alle Aufmaßblätter anzeigen")
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(9, 338)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(96, 25)
        Me.IBSLabel12.TabIndex = 312
        Me.IBSLabel12.Text = "Blatt Bis"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel12, "Kostenträger = 0-->Hauptprojekt")
        '
        'IBSLabel54
        '
        Me.IBSLabel54.iBSMerkmal01 = Nothing
        Me.IBSLabel54.iBSMerkmal02 = Nothing
        Me.IBSLabel54.Location = New System.Drawing.Point(9, 289)
        Me.IBSLabel54.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel54.Name = "IBSLabel54"
        Me.IBSLabel54.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel54.TabIndex = 306
        Me.IBSLabel54.Text = "Kostenträger"
        Me.IBSLabel54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel10
        '
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(9, 387)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(96, 25)
        Me.IBSLabel10.TabIndex = 308
        Me.IBSLabel10.Text = "Abschlag-Nr.:"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(9, 313)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(96, 25)
        Me.IBSLabel11.TabIndex = 310
        Me.IBSLabel11.Text = "Blatt Von"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(9, 362)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(99, 25)
        Me.IBSLabel13.TabIndex = 314
        Me.IBSLabel13.Text = "Kennzeichen"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(742, 688)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(110, 25)
        Me.F8.TabIndex = 50
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo2.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo2)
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
        Me.F7.Location = New System.Drawing.Point(632, 688)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(110, 25)
        Me.F7.TabIndex = 51
        Me.F7.Text = "F7: Ende"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(0, 57)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1082, 623)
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
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.BLANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_DAT)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_KEY)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1076, 619)
        Me.SPLITTER_VER.SplitterDistance = 538
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'BLANZ
        '
        Me.BLANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        appearance9.BackColor = System.Drawing.SystemColors.Window
        appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BLANZ.DisplayLayout.Appearance = appearance9
        Me.BLANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BLANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        appearance10.BackColor = System.Drawing.SystemColors.ActiveBorder
        appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.GroupByBox.Appearance = appearance10
        appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BLANZ.DisplayLayout.GroupByBox.BandLabelAppearance = appearance11
        Me.BLANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        appearance12.BackColor = System.Drawing.SystemColors.ControlLightLight
        appearance12.BackColor2 = System.Drawing.SystemColors.Control
        appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        appearance12.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BLANZ.DisplayLayout.GroupByBox.PromptAppearance = appearance12
        Me.BLANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.BLANZ.DisplayLayout.MaxRowScrollRegions = 1
        appearance13.BackColor = System.Drawing.SystemColors.Window
        appearance13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BLANZ.DisplayLayout.Override.ActiveCellAppearance = appearance13
        appearance14.BackColor = System.Drawing.SystemColors.Highlight
        appearance14.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BLANZ.DisplayLayout.Override.ActiveRowAppearance = appearance14
        Me.BLANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BLANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        appearance15.BackColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.Override.CardAreaAppearance = appearance15
        appearance16.BorderColor = System.Drawing.Color.Silver
        appearance16.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BLANZ.DisplayLayout.Override.CellAppearance = appearance16
        Me.BLANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.BLANZ.DisplayLayout.Override.CellPadding = 0
        appearance17.BackColor = System.Drawing.SystemColors.Control
        appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        appearance17.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.Override.GroupByRowAppearance = appearance17
        appearance18.TextHAlignAsString = "Left"
        Me.BLANZ.DisplayLayout.Override.HeaderAppearance = appearance18
        Me.BLANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BLANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        appearance19.BackColor = System.Drawing.SystemColors.Window
        appearance19.BorderColor = System.Drawing.Color.Silver
        Me.BLANZ.DisplayLayout.Override.RowAppearance = appearance19
        Me.BLANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        appearance20.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BLANZ.DisplayLayout.Override.TemplateAddRowAppearance = appearance20
        Me.BLANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BLANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BLANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BLANZ.iBSHilfe_Einsprung = Nothing
        Me.BLANZ.iBSMerkmal01 = Nothing
        Me.BLANZ.iBSMerkmal02 = Nothing
        Me.BLANZ.Location = New System.Drawing.Point(0, 0)
        Me.BLANZ.Name = "BLANZ"
        Me.BLANZ.Size = New System.Drawing.Size(405, 268)
        Me.BLANZ.TabIndex = 818
        Me.BLANZ.Visible = False
        '
        'GB_DAT
        '
        Me.GB_DAT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_DAT.Controls.Add(Me.B_Summen)
        Me.GB_DAT.Controls.Add(Me.B_GRAFIK)
        Me.GB_DAT.Controls.Add(Me.GRAFIK)
        Me.GB_DAT.Controls.Add(Me.LB_Grafik)
        Me.GB_DAT.Controls.Add(Me.CB_SPERRE)
        Me.GB_DAT.Controls.Add(Me.DD_MKZ)
        Me.GB_DAT.Controls.Add(Me.IBSuGroupBox1)
        Me.GB_DAT.Controls.Add(Me.IBSLabel13)
        Me.GB_DAT.Controls.Add(Me.DD_BIS)
        Me.GB_DAT.Controls.Add(Me.DD_VON)
        Me.GB_DAT.Controls.Add(Me.IBSLabel12)
        Me.GB_DAT.Controls.Add(Me.IBSLabel11)
        Me.GB_DAT.Controls.Add(Me.CE_ANR)
        Me.GB_DAT.Controls.Add(Me.IBSLabel10)
        Me.GB_DAT.Controls.Add(Me.DD_KTR)
        Me.GB_DAT.Controls.Add(Me.IBSLabel54)
        Me.GB_DAT.Controls.Add(Me.IBSLabel9)
        Me.GB_DAT.Controls.Add(Me.H_DATUM)
        Me.GB_DAT.Controls.Add(Me.TEXT_02)
        Me.GB_DAT.Controls.Add(Me.TEXT_03)
        Me.GB_DAT.Controls.Add(Me.TEXT_04)
        Me.GB_DAT.Controls.Add(Me.TEXT_05)
        Me.GB_DAT.Controls.Add(Me.TEXT_06)
        Me.GB_DAT.Controls.Add(Me.TEXT_08)
        Me.GB_DAT.Controls.Add(Me.TEXT_07)
        Me.GB_DAT.Controls.Add(Me.IBSLabel8)
        Me.GB_DAT.Controls.Add(Me.IBSLabel7)
        Me.GB_DAT.Controls.Add(Me.IBSLabel6)
        Me.GB_DAT.Controls.Add(Me.IBSLabel5)
        Me.GB_DAT.Controls.Add(Me.IBSLabel4)
        Me.GB_DAT.Controls.Add(Me.IBSLabel3)
        Me.GB_DAT.Controls.Add(Me.IBSLabel1)
        Me.GB_DAT.Controls.Add(Me.CB_AKTIV)
        Me.GB_DAT.Controls.Add(Me.IBSLabel2)
        Me.GB_DAT.Controls.Add(Me.TEXT_01)
        Me.GB_DAT.iBSHilfe_Einsprung = Nothing
        Me.GB_DAT.iBSMerkmal01 = Nothing
        Me.GB_DAT.iBSMerkmal02 = Nothing
        Me.GB_DAT.Location = New System.Drawing.Point(4, 69)
        Me.GB_DAT.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_DAT.Name = "GB_DAT"
        Me.GB_DAT.Size = New System.Drawing.Size(513, 544)
        Me.GB_DAT.TabIndex = 291
        '
        'B_Summen
        '
        Me.B_Summen.Location = New System.Drawing.Point(109, 443)
        Me.B_Summen.Name = "B_Summen"
        Me.B_Summen.Size = New System.Drawing.Size(376, 25)
        Me.B_Summen.TabIndex = 869
        Me.B_Summen.Text = "Blattsummen [h | €]"
        UltraToolTipInfo3.ToolTipTextFormatted = "Grafikdatei suchen und übernehmen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_Summen, UltraToolTipInfo3)
        Me.B_Summen.UseVisualStyleBackColor = True
        '
        'B_GRAFIK
        '
        Me.B_GRAFIK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_GRAFIK.Image = CType(resources.GetObject("B_GRAFIK.Image"), System.Drawing.Image)
        Me.B_GRAFIK.Location = New System.Drawing.Point(483, 412)
        Me.B_GRAFIK.Name = "B_GRAFIK"
        Me.B_GRAFIK.Size = New System.Drawing.Size(27, 25)
        Me.B_GRAFIK.TabIndex = 867
        UltraToolTipInfo4.ToolTipTextFormatted = "Grafikdatei suchen und übernehmen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_GRAFIK, UltraToolTipInfo4)
        Me.B_GRAFIK.UseVisualStyleBackColor = True
        '
        'GRAFIK
        '
        Me.GRAFIK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GRAFIK.AutoSize = False
        Me.GRAFIK.iBSAutoSelect = True
        Me.GRAFIK.iBSFNr = 0
        Me.GRAFIK.iBSMerkmal01 = Nothing
        Me.GRAFIK.iBSMerkmal02 = Nothing
        Me.GRAFIK.iBSPruefStatus = Nothing
        Me.GRAFIK.iBSSMOD_ok = False
        Me.GRAFIK.Location = New System.Drawing.Point(109, 412)
        Me.GRAFIK.MaxLength = 255
        Me.GRAFIK.Name = "GRAFIK"
        Me.GRAFIK.Size = New System.Drawing.Size(374, 25)
        Me.GRAFIK.TabIndex = 866
        Me.GRAFIK.TabStop = False
        UltraToolTipInfo5.ToolTipTextFormatted = "Pfadname der Grafikdatei."
        Me.UTOOLTIP.SetUltraToolTip(Me.GRAFIK, UltraToolTipInfo5)
        Me.GRAFIK.WordWrap = False
        '
        'LB_Grafik
        '
        Me.LB_Grafik.iBSMerkmal01 = Nothing
        Me.LB_Grafik.iBSMerkmal02 = Nothing
        Me.LB_Grafik.Location = New System.Drawing.Point(9, 412)
        Me.LB_Grafik.Name = "LB_Grafik"
        Me.LB_Grafik.Size = New System.Drawing.Size(90, 25)
        Me.LB_Grafik.TabIndex = 868
        Me.LB_Grafik.Text = "Grafik"
        Me.LB_Grafik.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_SPERRE
        '
        Me.CB_SPERRE.iBSMerkmal01 = Nothing
        Me.CB_SPERRE.iBSMerkmal02 = Nothing
        Me.CB_SPERRE.Location = New System.Drawing.Point(330, 5)
        Me.CB_SPERRE.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_SPERRE.Name = "CB_SPERRE"
        Me.CB_SPERRE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_SPERRE.Size = New System.Drawing.Size(150, 25)
        Me.CB_SPERRE.TabIndex = 848
        Me.CB_SPERRE.Text = "Sperrkennzeichen"
        Me.CB_SPERRE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo6.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo4.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SPERRE, UltraToolTipInfo6)
        Me.CB_SPERRE.UseVisualStyleBackColor = True
        '
        'DD_MKZ
        '
        Me.DD_MKZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_MKZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_MKZ.FormattingEnabled = True
        Me.DD_MKZ.Location = New System.Drawing.Point(109, 363)
        Me.DD_MKZ.Name = "DD_MKZ"
        Me.DD_MKZ.Size = New System.Drawing.Size(374, 24)
        Me.DD_MKZ.TabIndex = 842
        UltraToolTipInfo7.ToolTipText = "ToolTipText: Kennzeichnung des Aufmaßblattes (-->Fakurmengen, LV Mengen, VA Mengen," &
    " Geschätze Menden)."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_MKZ, UltraToolTipInfo7)
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(9, 251)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(480, 2)
        Me.IBSuGroupBox1.TabIndex = 840
        '
        'DD_BIS
        '
        Me.DD_BIS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_BIS.FormattingEnabled = True
        Me.DD_BIS.Location = New System.Drawing.Point(109, 338)
        Me.DD_BIS.Name = "DD_BIS"
        Me.DD_BIS.Size = New System.Drawing.Size(374, 24)
        Me.DD_BIS.TabIndex = 42
        UltraToolTipInfo1.ToolTipText = "Übernahme des Kostenträgers bis Blatt Bis"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_BIS, UltraToolTipInfo1)
        '
        'DD_VON
        '
        Me.DD_VON.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_VON.FormattingEnabled = True
        Me.DD_VON.Location = New System.Drawing.Point(109, 314)
        Me.DD_VON.Name = "DD_VON"
        Me.DD_VON.Size = New System.Drawing.Size(374, 24)
        Me.DD_VON.TabIndex = 41
        UltraToolTipInfo8.ToolTipText = "Übernahme des Kostenträgers in Blatt Von"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_VON, UltraToolTipInfo8)
        '
        'CE_ANR
        '
        Me.CE_ANR.AutoSize = False
        Me.CE_ANR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CE_ANR.iBSMerkmal01 = Nothing
        Me.CE_ANR.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = "ValueListItem0"
        ValueListItem1.DisplayText = "1"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem2.DisplayText = "2"
        ValueListItem3.DataValue = "ValueListItem2"
        ValueListItem3.DisplayText = "3"
        ValueListItem4.DataValue = "ValueListItem3"
        ValueListItem4.DisplayText = "4"
        ValueListItem5.DataValue = "ValueListItem4"
        ValueListItem5.DisplayText = "5"
        ValueListItem6.DataValue = "ValueListItem5"
        ValueListItem6.DisplayText = "6"
        ValueListItem7.DataValue = "ValueListItem6"
        ValueListItem7.DisplayText = "7"
        ValueListItem8.DataValue = "ValueListItem7"
        ValueListItem8.DisplayText = "8"
        ValueListItem9.DataValue = "ValueListItem8"
        ValueListItem9.DisplayText = "9"
        ValueListItem10.DataValue = "ValueListItem9"
        ValueListItem10.DisplayText = "10"
        ValueListItem11.DataValue = "ValueListItem10"
        ValueListItem11.DisplayText = "999"
        Me.CE_ANR.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10, ValueListItem11})
        Me.CE_ANR.Location = New System.Drawing.Point(109, 387)
        Me.CE_ANR.MaxLength = 3
        Me.CE_ANR.Name = "CE_ANR"
        Me.CE_ANR.Size = New System.Drawing.Size(80, 25)
        Me.CE_ANR.TabIndex = 45
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(9, 264)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel9.TabIndex = 304
        Me.IBSLabel9.Text = "Erfasst am"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_DATUM
        '
        Me.H_DATUM.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.None
        Me.H_DATUM.AutoSize = False
        Me.H_DATUM.iBSAutoSelect = True
        Me.H_DATUM.iBSFNr = 0
        Me.H_DATUM.iBSMerkmal01 = Nothing
        Me.H_DATUM.iBSMerkmal02 = Nothing
        Me.H_DATUM.iBSPruefStatus = Nothing
        Me.H_DATUM.iBSSMOD_ok = False
        Me.H_DATUM.Location = New System.Drawing.Point(109, 264)
        Me.H_DATUM.Margin = New System.Windows.Forms.Padding(4)
        Me.H_DATUM.Name = "H_DATUM"
        Me.H_DATUM.Size = New System.Drawing.Size(117, 25)
        Me.H_DATUM.TabIndex = 30
        '
        'TEXT_02
        '
        Me.TEXT_02.AutoSize = False
        Me.TEXT_02.iBSAutoSelect = True
        Me.TEXT_02.iBSFNr = 0
        Me.TEXT_02.iBSMerkmal01 = Nothing
        Me.TEXT_02.iBSMerkmal02 = Nothing
        Me.TEXT_02.iBSPruefStatus = Nothing
        Me.TEXT_02.iBSSMOD_ok = False
        Me.TEXT_02.Location = New System.Drawing.Point(109, 63)
        Me.TEXT_02.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_02.MaxLength = 55
        Me.TEXT_02.Name = "TEXT_02"
        Me.TEXT_02.Size = New System.Drawing.Size(371, 25)
        Me.TEXT_02.TabIndex = 11
        Me.TEXT_02.WordWrap = False
        '
        'TEXT_03
        '
        Me.TEXT_03.AutoSize = False
        Me.TEXT_03.iBSAutoSelect = True
        Me.TEXT_03.iBSFNr = 0
        Me.TEXT_03.iBSMerkmal01 = Nothing
        Me.TEXT_03.iBSMerkmal02 = Nothing
        Me.TEXT_03.iBSPruefStatus = Nothing
        Me.TEXT_03.iBSSMOD_ok = False
        Me.TEXT_03.Location = New System.Drawing.Point(109, 88)
        Me.TEXT_03.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_03.MaxLength = 55
        Me.TEXT_03.Name = "TEXT_03"
        Me.TEXT_03.Size = New System.Drawing.Size(371, 25)
        Me.TEXT_03.TabIndex = 12
        Me.TEXT_03.WordWrap = False
        '
        'TEXT_04
        '
        Me.TEXT_04.AutoSize = False
        Me.TEXT_04.iBSAutoSelect = True
        Me.TEXT_04.iBSFNr = 0
        Me.TEXT_04.iBSMerkmal01 = Nothing
        Me.TEXT_04.iBSMerkmal02 = Nothing
        Me.TEXT_04.iBSPruefStatus = Nothing
        Me.TEXT_04.iBSSMOD_ok = False
        Me.TEXT_04.Location = New System.Drawing.Point(109, 113)
        Me.TEXT_04.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_04.MaxLength = 55
        Me.TEXT_04.Name = "TEXT_04"
        Me.TEXT_04.Size = New System.Drawing.Size(371, 25)
        Me.TEXT_04.TabIndex = 13
        Me.TEXT_04.WordWrap = False
        '
        'TEXT_05
        '
        Me.TEXT_05.AutoSize = False
        Me.TEXT_05.iBSAutoSelect = True
        Me.TEXT_05.iBSFNr = 0
        Me.TEXT_05.iBSMerkmal01 = Nothing
        Me.TEXT_05.iBSMerkmal02 = Nothing
        Me.TEXT_05.iBSPruefStatus = Nothing
        Me.TEXT_05.iBSSMOD_ok = False
        Me.TEXT_05.Location = New System.Drawing.Point(109, 138)
        Me.TEXT_05.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_05.MaxLength = 55
        Me.TEXT_05.Name = "TEXT_05"
        Me.TEXT_05.Size = New System.Drawing.Size(371, 25)
        Me.TEXT_05.TabIndex = 14
        Me.TEXT_05.WordWrap = False
        '
        'TEXT_06
        '
        Me.TEXT_06.AutoSize = False
        Me.TEXT_06.iBSAutoSelect = True
        Me.TEXT_06.iBSFNr = 0
        Me.TEXT_06.iBSMerkmal01 = Nothing
        Me.TEXT_06.iBSMerkmal02 = Nothing
        Me.TEXT_06.iBSPruefStatus = Nothing
        Me.TEXT_06.iBSSMOD_ok = False
        Me.TEXT_06.Location = New System.Drawing.Point(109, 163)
        Me.TEXT_06.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_06.MaxLength = 55
        Me.TEXT_06.Name = "TEXT_06"
        Me.TEXT_06.Size = New System.Drawing.Size(371, 25)
        Me.TEXT_06.TabIndex = 15
        Me.TEXT_06.WordWrap = False
        '
        'TEXT_08
        '
        Me.TEXT_08.AutoSize = False
        Me.TEXT_08.iBSAutoSelect = True
        Me.TEXT_08.iBSFNr = 0
        Me.TEXT_08.iBSMerkmal01 = Nothing
        Me.TEXT_08.iBSMerkmal02 = Nothing
        Me.TEXT_08.iBSPruefStatus = Nothing
        Me.TEXT_08.iBSSMOD_ok = False
        Me.TEXT_08.Location = New System.Drawing.Point(109, 213)
        Me.TEXT_08.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_08.MaxLength = 55
        Me.TEXT_08.Name = "TEXT_08"
        Me.TEXT_08.Size = New System.Drawing.Size(371, 25)
        Me.TEXT_08.TabIndex = 17
        Me.TEXT_08.WordWrap = False
        '
        'TEXT_07
        '
        Me.TEXT_07.AutoSize = False
        Me.TEXT_07.iBSAutoSelect = True
        Me.TEXT_07.iBSFNr = 0
        Me.TEXT_07.iBSMerkmal01 = Nothing
        Me.TEXT_07.iBSMerkmal02 = Nothing
        Me.TEXT_07.iBSPruefStatus = Nothing
        Me.TEXT_07.iBSSMOD_ok = False
        Me.TEXT_07.Location = New System.Drawing.Point(109, 188)
        Me.TEXT_07.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_07.MaxLength = 55
        Me.TEXT_07.Name = "TEXT_07"
        Me.TEXT_07.Size = New System.Drawing.Size(371, 25)
        Me.TEXT_07.TabIndex = 16
        Me.TEXT_07.WordWrap = False
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(9, 63)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel8.TabIndex = 302
        Me.IBSLabel8.Text = "Text 02"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(9, 88)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel7.TabIndex = 301
        Me.IBSLabel7.Text = "Text 03"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(9, 113)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel6.TabIndex = 300
        Me.IBSLabel6.Text = "Text 04"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(9, 138)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel5.TabIndex = 299
        Me.IBSLabel5.Text = "Text 05"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(9, 163)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel4.TabIndex = 298
        Me.IBSLabel4.Text = "Text 06"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(9, 188)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel3.TabIndex = 297
        Me.IBSLabel3.Text = "Text 07"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(9, 213)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel1.TabIndex = 296
        Me.IBSLabel1.Text = "Text 08"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_AKTIV
        '
        Me.CB_AKTIV.iBSMerkmal01 = Nothing
        Me.CB_AKTIV.iBSMerkmal02 = Nothing
        Me.CB_AKTIV.Location = New System.Drawing.Point(9, 5)
        Me.CB_AKTIV.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_AKTIV.Name = "CB_AKTIV"
        Me.CB_AKTIV.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_AKTIV.Size = New System.Drawing.Size(117, 25)
        Me.CB_AKTIV.TabIndex = 1
        Me.CB_AKTIV.Text = "Aktiv"
        Me.CB_AKTIV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo9.ToolTipText = "Aktiviert: Die Mengen werden bei der Rechnungsschreibung berücksichtigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_AKTIV, UltraToolTipInfo9)
        Me.CB_AKTIV.UseVisualStyleBackColor = True
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 38)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel2.TabIndex = 294
        Me.IBSLabel2.Text = "Text 01"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TEXT_01
        '
        Me.TEXT_01.AutoSize = False
        Me.TEXT_01.iBSAutoSelect = True
        Me.TEXT_01.iBSFNr = 0
        Me.TEXT_01.iBSMerkmal01 = Nothing
        Me.TEXT_01.iBSMerkmal02 = Nothing
        Me.TEXT_01.iBSPruefStatus = Nothing
        Me.TEXT_01.iBSSMOD_ok = False
        Me.TEXT_01.Location = New System.Drawing.Point(109, 38)
        Me.TEXT_01.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_01.MaxLength = 55
        Me.TEXT_01.Name = "TEXT_01"
        Me.TEXT_01.Size = New System.Drawing.Size(371, 25)
        Me.TEXT_01.TabIndex = 10
        Me.TEXT_01.WordWrap = False
        '
        'GB_KEY
        '
        Me.GB_KEY.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_KEY.Controls.Add(Me.SUEIN)
        Me.GB_KEY.Controls.Add(Me.LB_Aufmassblatt)
        Me.GB_KEY.Controls.Add(Me.H_BLATT)
        Me.GB_KEY.iBSHilfe_Einsprung = Nothing
        Me.GB_KEY.iBSMerkmal01 = Nothing
        Me.GB_KEY.iBSMerkmal02 = Nothing
        Me.GB_KEY.Location = New System.Drawing.Point(4, 4)
        Me.GB_KEY.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_KEY.Name = "GB_KEY"
        Me.GB_KEY.Size = New System.Drawing.Size(513, 58)
        Me.GB_KEY.TabIndex = 290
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
        Me.SUEIN.Location = New System.Drawing.Point(237, 15)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(238, 25)
        Me.SUEIN.TabIndex = 335
        UltraToolTipInfo10.ToolTipText = "Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter oder S" &
    "trg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Sc" &
    "hema: Beginnt mit..."
        UltraToolTipInfo10.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo10)
        Me.SUEIN.WordWrap = False
        '
        'LB_Aufmassblatt
        '
        Me.LB_Aufmassblatt.iBSMerkmal01 = Nothing
        Me.LB_Aufmassblatt.iBSMerkmal02 = Nothing
        Me.LB_Aufmassblatt.Location = New System.Drawing.Point(9, 16)
        Me.LB_Aufmassblatt.Name = "LB_Aufmassblatt"
        Me.LB_Aufmassblatt.Size = New System.Drawing.Size(100, 25)
        Me.LB_Aufmassblatt.TabIndex = 499
        Me.LB_Aufmassblatt.Text = "Aufmaßblatt"
        Me.LB_Aufmassblatt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_BLATT
        '
        Me.H_BLATT.AutoSize = False
        Me.H_BLATT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_BLATT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_BLATT.iBSAutoSelect = True
        Me.H_BLATT.iBSFNr = 0
        Me.H_BLATT.iBSMerkmal01 = Nothing
        Me.H_BLATT.iBSMerkmal02 = Nothing
        Me.H_BLATT.iBSPruefStatus = Nothing
        Me.H_BLATT.iBSSMOD_ok = False
        Me.H_BLATT.Location = New System.Drawing.Point(109, 15)
        Me.H_BLATT.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BLATT.MaxLength = 10
        Me.H_BLATT.Name = "H_BLATT"
        Me.H_BLATT.Size = New System.Drawing.Size(120, 25)
        Me.H_BLATT.TabIndex = 0
        UltraToolTipInfo11.ToolTipText = "Aufmaßblattnummer: Neuanlage Aufmaßblatt: Nummer eingeben, dann mit Enter auslös" &
    "en."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_BLATT, UltraToolTipInfo11)
        Me.H_BLATT.WordWrap = False
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(412, 688)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(110, 25)
        Me.F5.TabIndex = 53
        Me.F5.Text = "F5: -"
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(522, 688)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(110, 25)
        Me.F6.TabIndex = 52
        Me.F6.Text = "F6: +"
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(962, 688)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(110, 25)
        Me.F12.TabIndex = 60
        Me.F12.Text = "F12:  Löschen"
        Me.F12.UseVisualStyleBackColor = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(3, 688)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(250, 25)
        Me.UPB.TabIndex = 331
        Me.UPB.Text = "[Formatted]"
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(852, 688)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(110, 25)
        Me.F11.TabIndex = 332
        Me.F11.Text = "F11: Drucken"
        '
        'B_MARK
        '
        Me.B_MARK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_MARK.Location = New System.Drawing.Point(3, 688)
        Me.B_MARK.Margin = New System.Windows.Forms.Padding(4)
        Me.B_MARK.Name = "B_MARK"
        Me.B_MARK.Size = New System.Drawing.Size(200, 25)
        Me.B_MARK.TabIndex = 334
        Me.B_MARK.Text = "Alle Demarkieren"
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'KABBL310
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1082, 753)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.B_MARK)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F12)
        Me.Controls.Add(Me.F6)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.ts_PGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KABBL310"
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABBL310 - Aufmaßblatt"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.ts_PGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.F6, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.Controls.SetChildIndex(Me.B_MARK, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.ts_PGM.ResumeLayout(False)
        Me.ts_PGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KTR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_DAT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_DAT.ResumeLayout(False)
        CType(Me.GRAFIK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CE_ANR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_KEY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_KEY.ResumeLayout(False)
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BLATT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
