Partial Class KABPR111
  Inherits CYLARIA.ENTW.iBS.iBSForm

  'Hinweis: Die folgende Prozedur ist für den Designer erforderlich.
  'Das Bearbeiten ist mit dem Designer möglich.
  '   Nicht mit dem Code-Editor bearbeiten.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponentPart2()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPR111))
    Me.LB_BAUAKTE = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.GB_ALG = New CYLARIA.ENTW.iBS.iBSuGroupBox()
    Me.LB_BGW = New Infragistics.Win.Misc.UltraLabel()
    Me.B_ICS = New CYLARIA.ENTW.iBS.iBSButton()
    Me.LB_UST = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.DD_UST = New CYLARIA.ENTW.iBS.iBSuCombo()
    Me.UHRZEIT = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
    Me.CB_LOESCHSPERRE = New CYLARIA.ENTW.iBS.iBSCheckBox()
    Me.DD_ART = New CYLARIA.ENTW.iBS.iBSuCombo()
    Me.LB_ART = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.B_12 = New CYLARIA.ENTW.iBS.iBSButton()
    Me.IBSuGroupBox6 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
    Me.IBSuGroupBox5 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
    Me.IBSuGroupBox4 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
    Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
    Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
    Me.IBSuGroupBox3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
    Me.B_GRINFO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.B_GRUPPE = New CYLARIA.ENTW.iBS.iBSButton()
    Me.GRUPPE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.LB_GRUPPE = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.BIETER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.BAUHERR2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.BAUHERR1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.B_BRIEFBOGEN = New CYLARIA.ENTW.iBS.iBSButton()
    Me.LB_BRIEFBOGEN = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.BRIEFBOGEN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.LB_Zusatztext_5 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.AD_TEXT5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.LB_Zusatztext_4 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.AD_TEXT4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.LB_Zusatztext_3 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.AD_TEXT3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.LB_Zusatztext_2 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.AD_TEXT2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.LB_Zusatztext_1 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.AD_TEXT1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.OZ_MASKE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.LB_OZ_MASKE = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.REFERENZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.LB_REFERENZ = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.SUBMISSION = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
    Me.LB_SUBMISSION = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.BAULEITER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.LB_BAULEITER = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.KALKULATOR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.LB_KALKULATOR = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.CB_KZ_IN = New CYLARIA.ENTW.iBS.iBSCheckBox()
    Me.CB_KZ_RE = New CYLARIA.ENTW.iBS.iBSCheckBox()
    Me.CB_KZ_LI = New CYLARIA.ENTW.iBS.iBSCheckBox()
    Me.LB_Planung = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.LB_UPROVON = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.B_BIETER = New CYLARIA.ENTW.iBS.iBSButton()
    Me.UPROVON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.B_BAUHERR2 = New CYLARIA.ENTW.iBS.iBSButton()
    Me.LB_STATUS = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.KUERZEL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.LB_KUERZEL = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.LB_DRUCK = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.LB_Bieter = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.KUBEZ2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.LB_KUBEZ3 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.LB_KUBEZ2 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.B_BAUHERR1 = New CYLARIA.ENTW.iBS.iBSButton()
    Me.KUBEZ1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.LB_KUBEZ1 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.LB_Bauherr = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.H_TEXT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.SAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
    Me.cnm218 = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.ToolStripSeparator182 = New System.Windows.Forms.ToolStripSeparator()
    Me.cnm218_Rechner = New System.Windows.Forms.ToolStripMenuItem()
    Me.cnm218_Editor = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
    Me.cnm_CUT = New System.Windows.Forms.ToolStripMenuItem()
    Me.cnm_COPY = New System.Windows.Forms.ToolStripMenuItem()
    Me.cnm_PASTE = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
    Me.cnm_Fernwartung = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator181 = New System.Windows.Forms.ToolStripSeparator()
    Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
    Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
    Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
    Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
    Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
    Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
    Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
    Me.SPLITTER_HLI = New System.Windows.Forms.SplitContainer()
    Me.BAR_ALL = New CYLARIA.ENTW.iBS.iBSLinkLabel()
    Me.IBSBAR_LL27_EXE = New CYLARIA.ENTW.iBS.iBSLinkLabel()
    Me.BAR_AEN = New CYLARIA.ENTW.iBS.iBSLinkLabel()
    Me.PRAUS_Panel = New System.Windows.Forms.Panel()
    Me.PRAUS = New CYLARIA.ENTW.iBS.iBSuGrid()
    Me.DRANZ_PANEL = New System.Windows.Forms.Panel()
    Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
    Me.STANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
    Me.PRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
    Me.PVANZ_alt = New CYLARIA.ENTW.iBS.iBSuGrid()
    Me.LL_HOE = New CYLARIA.ENTW.iBS.iBSLinkLabel()
    Me.ADANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
    Me.GB_ALL = New CYLARIA.ENTW.iBS.iBSuGroupBox()
    Me.SPLITTER_VRE = New System.Windows.Forms.SplitContainer()
    Me.SPLITTER_HRE = New System.Windows.Forms.SplitContainer()
    Me.GB_TEXT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
    Me.SPLITTER_RV1 = New System.Windows.Forms.SplitContainer()
    Me.SPLITTER_RV2 = New System.Windows.Forms.SplitContainer()
    Me.SPLITTER_RV3 = New System.Windows.Forms.SplitContainer()
    Me.A250U = New Infragistics.Win.Misc.UltraButton()
    Me.A250 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.E250U = New Infragistics.Win.Misc.UltraButton()
    Me.E250 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.PVANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
    Me.GB_OZ = New CYLARIA.ENTW.iBS.iBSuGroupBox()
    Me.B_NEU = New CYLARIA.ENTW.iBS.iBSButton()
    Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.LB_Kennung = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.H_NUMMER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.cnm111 = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.ToolStripSeparator233 = New System.Windows.Forms.ToolStripSeparator()
    Me.PV_01 = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator234 = New System.Windows.Forms.ToolStripSeparator()
    Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel27 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel28 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel29 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel30 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel31 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel32 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel33 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel34 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel35 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel36 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel39 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel40 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel41 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel42 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel43 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel44 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel45 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel46 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel47 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel48 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel49 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.IBSLabel50 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
    Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
    Me.ColorDialog = New System.Windows.Forms.ColorDialog()
    Me.OFD = New System.Windows.Forms.OpenFileDialog()
    Me.BGW = New System.ComponentModel.BackgroundWorker()
    Me.ToolStripSeparator138 = New System.Windows.Forms.ToolStripSeparator()
    Me.FBD = New System.Windows.Forms.FolderBrowserDialog()
    Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
    Me.ts_PGM.SuspendLayout()
    Me.mnu_PGM.SuspendLayout()
    Me.cmnAnzeige.SuspendLayout()
    CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.KUBEZ3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuTextEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuTextEditor2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuTextEditor3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuTextEditor4, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuTextEditor5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuTextEditor6, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuTextEditor7, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuTextEditor8, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuTextEditor9, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuTextEditor10, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuTextEditor11, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuTextEditor12, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.H_BAUAKTE, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DD_STATUS, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.H_BIETER, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PLANUNG, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.BAUHERR, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GB_BAK, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GB_BAK.SuspendLayout()
    CType(Me.BAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GB_ALG.SuspendLayout()
    CType(Me.DD_UST, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.UHRZEIT, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DD_ART, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.B_GRINFO, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GRUPPE, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.BIETER, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.BAUHERR2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.BAUHERR1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.BRIEFBOGEN, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.AD_TEXT5, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.AD_TEXT4, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.AD_TEXT3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.AD_TEXT2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.AD_TEXT1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.OZ_MASKE, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.REFERENZ, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.SUBMISSION, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.BAULEITER, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.KALKULATOR, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.UPROVON, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.KUERZEL, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.KUBEZ2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.KUBEZ1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.H_TEXT, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.SAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.cnm218.SuspendLayout()
    Me.Panel1.SuspendLayout()
    CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SPLITTER_VER.Panel1.SuspendLayout()
    Me.SPLITTER_VER.Panel2.SuspendLayout()
    Me.SPLITTER_VER.SuspendLayout()
    CType(Me.SPLITTER_HLI, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SPLITTER_HLI.Panel1.SuspendLayout()
    Me.SPLITTER_HLI.Panel2.SuspendLayout()
    Me.SPLITTER_HLI.SuspendLayout()
    Me.PRAUS_Panel.SuspendLayout()
    CType(Me.PRAUS, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.DRANZ_PANEL.SuspendLayout()
    CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.STANZ, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PVANZ_alt, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ADANZ, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GB_ALL, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GB_ALL.SuspendLayout()
    CType(Me.SPLITTER_VRE, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SPLITTER_VRE.Panel1.SuspendLayout()
    Me.SPLITTER_VRE.Panel2.SuspendLayout()
    Me.SPLITTER_VRE.SuspendLayout()
    CType(Me.SPLITTER_HRE, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SPLITTER_HRE.Panel1.SuspendLayout()
    Me.SPLITTER_HRE.Panel2.SuspendLayout()
    Me.SPLITTER_HRE.SuspendLayout()
    CType(Me.GB_TEXT, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GB_TEXT.SuspendLayout()
    CType(Me.SPLITTER_RV1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SPLITTER_RV1.Panel1.SuspendLayout()
    Me.SPLITTER_RV1.Panel2.SuspendLayout()
    Me.SPLITTER_RV1.SuspendLayout()
    CType(Me.SPLITTER_RV2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SPLITTER_RV2.Panel1.SuspendLayout()
    Me.SPLITTER_RV2.Panel2.SuspendLayout()
    Me.SPLITTER_RV2.SuspendLayout()
    CType(Me.SPLITTER_RV3, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SPLITTER_RV3.Panel1.SuspendLayout()
    Me.SPLITTER_RV3.Panel2.SuspendLayout()
    Me.SPLITTER_RV3.SuspendLayout()
    CType(Me.A250, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.E250, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PVANZ, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GB_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GB_OZ.SuspendLayout()
    CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.cnm111.SuspendLayout()
    Me.SuspendLayout()
    '
    'ts_PGM
    '
    Me.ts_PGM.ImageScalingSize = New System.Drawing.Size(20, 20)
    Me.ts_PGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_DRUCKEN, Me.ToolStripSeparator111, Me.tsb_KAL113, Me.ToolStripSeparator86, Me.tsb_Umschalten, Me.ToolStripSeparator3, Me.tsb_PRSUCH, Me.ToolStripSeparator99, Me.tsb_POSUCH, Me.ToolStripSeparator2, Me.tsb_CALC, Me.ToolStripSeparator100, Me.tsb_EDITOR, Me.ToolStripSeparator101, Me.tsb_HardCopy, Me.ToolStripSeparator102, Me.tsb_QUICKY, Me.ToolStripSeparator52, Me.tsb_KABKA215, Me.ToolStripSeparator225, Me.tsddb_X, Me.ToolStripSeparator195, Me.tsb_BIS, Me.ToolStripSeparator18, Me.tsb_P01, Me.tss_P02, Me.tsb_P02, Me.tss_P01, Me.tsb_P03, Me.tss_P03, Me.tsb_P04, Me.tss_P04, Me.tsb_P05, Me.tss_P05, Me.tsb_P06, Me.tss_P06, Me.tsb_P07, Me.tss_P07, Me.tsb_P08, Me.tss_P08, Me.tsb_P09, Me.tss_P09, Me.tsb_P10, Me.tss_P10, Me.tst_VAR, Me.tss_SUEIN, Me.tstb_SUEIN, Me.tsb_AUTO, Me.tsb_NORM, Me.ToolStripSeparator231})
    Me.ts_PGM.Location = New System.Drawing.Point(0, 26)
    Me.ts_PGM.Name = "ts_PGM"
    Me.ts_PGM.Size = New System.Drawing.Size(1377, 27)
    Me.ts_PGM.TabIndex = 126
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_DRUCKEN
    '
    Me.tsb_DRUCKEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_DRUCKEN.Image = CType(resources.GetObject("tsb_DRUCKEN.Image"), System.Drawing.Image)
    Me.tsb_DRUCKEN.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_DRUCKEN.Name = "tsb_DRUCKEN"
    Me.tsb_DRUCKEN.Size = New System.Drawing.Size(24, 24)
    Me.tsb_DRUCKEN.Text = "Aufruf des letzten Druckprogrammes"
    '
    'ToolStripSeparator111
    '
    Me.ToolStripSeparator111.Name = "ToolStripSeparator111"
    Me.ToolStripSeparator111.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_KAL113
    '
    Me.tsb_KAL113.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_KAL113.Image = CType(resources.GetObject("tsb_KAL113.Image"), System.Drawing.Image)
    Me.tsb_KAL113.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_KAL113.Name = "tsb_KAL113"
    Me.tsb_KAL113.Size = New System.Drawing.Size(24, 24)
    Me.tsb_KAL113.Text = "Positionsliste"
    '
    'ToolStripSeparator86
    '
    Me.ToolStripSeparator86.Name = "ToolStripSeparator86"
    Me.ToolStripSeparator86.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_Umschalten
    '
    Me.tsb_Umschalten.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_Umschalten.Image = CType(resources.GetObject("tsb_Umschalten.Image"), System.Drawing.Image)
    Me.tsb_Umschalten.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_Umschalten.Name = "tsb_Umschalten"
    Me.tsb_Umschalten.Size = New System.Drawing.Size(24, 24)
    Me.tsb_Umschalten.ToolTipText = "Umschalten auf Listenanzeige"
    '
    'ToolStripSeparator3
    '
    Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
    Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_PRSUCH
    '
    Me.tsb_PRSUCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_PRSUCH.Image = CType(resources.GetObject("tsb_PRSUCH.Image"), System.Drawing.Image)
    Me.tsb_PRSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_PRSUCH.Name = "tsb_PRSUCH"
    Me.tsb_PRSUCH.Size = New System.Drawing.Size(24, 24)
    Me.tsb_PRSUCH.Text = "Suchen"
    Me.tsb_PRSUCH.ToolTipText = "Suchen nach Projekten/Hinterlegung der Referenzprojekte"
    '
    'ToolStripSeparator99
    '
    Me.ToolStripSeparator99.Name = "ToolStripSeparator99"
    Me.ToolStripSeparator99.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_POSUCH
    '
    Me.tsb_POSUCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_POSUCH.Image = CType(resources.GetObject("tsb_POSUCH.Image"), System.Drawing.Image)
    Me.tsb_POSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_POSUCH.Name = "tsb_POSUCH"
    Me.tsb_POSUCH.Size = New System.Drawing.Size(24, 24)
    Me.tsb_POSUCH.Text = "Suchen"
    Me.tsb_POSUCH.ToolTipText = "Suchen nach Positionen des aktuellen Projektes"
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_CALC
    '
    Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_CALC.Image = CType(resources.GetObject("tsb_CALC.Image"), System.Drawing.Image)
    Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_CALC.Name = "tsb_CALC"
    Me.tsb_CALC.Size = New System.Drawing.Size(24, 24)
    Me.tsb_CALC.Text = "Rechner"
    '
    'ToolStripSeparator100
    '
    Me.ToolStripSeparator100.Name = "ToolStripSeparator100"
    Me.ToolStripSeparator100.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_EDITOR
    '
    Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_EDITOR.Image = CType(resources.GetObject("tsb_EDITOR.Image"), System.Drawing.Image)
    Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_EDITOR.Name = "tsb_EDITOR"
    Me.tsb_EDITOR.Size = New System.Drawing.Size(24, 24)
    Me.tsb_EDITOR.Text = "Editor"
    '
    'ToolStripSeparator101
    '
    Me.ToolStripSeparator101.Name = "ToolStripSeparator101"
    Me.ToolStripSeparator101.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_HardCopy
    '
    Me.tsb_HardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_HardCopy.Image = CType(resources.GetObject("tsb_HardCopy.Image"), System.Drawing.Image)
    Me.tsb_HardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_HardCopy.Name = "tsb_HardCopy"
    Me.tsb_HardCopy.Size = New System.Drawing.Size(24, 24)
    Me.tsb_HardCopy.ToolTipText = "Druck Bildschirminhalt"
    '
    'ToolStripSeparator102
    '
    Me.ToolStripSeparator102.Name = "ToolStripSeparator102"
    Me.ToolStripSeparator102.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_QUICKY
    '
    Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_QUICKY.Image = CType(resources.GetObject("tsb_QUICKY.Image"), System.Drawing.Image)
    Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_QUICKY.Name = "tsb_QUICKY"
    Me.tsb_QUICKY.Size = New System.Drawing.Size(24, 24)
    Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen und/oder Schnellstartleiste definieren."
    '
    'ToolStripSeparator52
    '
    Me.ToolStripSeparator52.Name = "ToolStripSeparator52"
    Me.ToolStripSeparator52.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_KABKA215
    '
    Me.tsb_KABKA215.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_KABKA215.Image = CType(resources.GetObject("tsb_KABKA215.Image"), System.Drawing.Image)
    Me.tsb_KABKA215.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_KABKA215.Name = "tsb_KABKA215"
    Me.tsb_KABKA215.Size = New System.Drawing.Size(24, 24)
    Me.tsb_KABKA215.Text = "Aufruf des letzten Programmes"
    '
    'ToolStripSeparator225
    '
    Me.ToolStripSeparator225.Name = "ToolStripSeparator225"
    Me.ToolStripSeparator225.Size = New System.Drawing.Size(6, 27)
    '
    'tsddb_X
    '
    Me.tsddb_X.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsddb_X.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator131, Me.tstb_01, Me.tstb_02, Me.tstb_03, Me.tstb_04, Me.tstb_05, Me.tstb_06, Me.tstb_07, Me.tstb_08, Me.tstb_09, Me.tstb_10, Me.ToolStripSeparator22})
    Me.tsddb_X.Image = CType(resources.GetObject("tsddb_X.Image"), System.Drawing.Image)
    Me.tsddb_X.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsddb_X.Name = "tsddb_X"
    Me.tsddb_X.Size = New System.Drawing.Size(33, 24)
    Me.tsddb_X.ToolTipText = "Anzeige der (max. 10) bearbeiteten Projekte (seit Programmstart!)."
    '
    'ToolStripSeparator131
    '
    Me.ToolStripSeparator131.Name = "ToolStripSeparator131"
    Me.ToolStripSeparator131.Size = New System.Drawing.Size(357, 6)
    '
    'tstb_01
    '
    Me.tstb_01.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.tstb_01.Name = "tstb_01"
    Me.tstb_01.ReadOnly = True
    Me.tstb_01.Size = New System.Drawing.Size(300, 23)
    '
    'tstb_02
    '
    Me.tstb_02.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.tstb_02.Name = "tstb_02"
    Me.tstb_02.ReadOnly = True
    Me.tstb_02.Size = New System.Drawing.Size(300, 23)
    '
    'tstb_03
    '
    Me.tstb_03.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.tstb_03.Name = "tstb_03"
    Me.tstb_03.ReadOnly = True
    Me.tstb_03.Size = New System.Drawing.Size(300, 23)
    '
    'tstb_04
    '
    Me.tstb_04.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.tstb_04.Name = "tstb_04"
    Me.tstb_04.ReadOnly = True
    Me.tstb_04.Size = New System.Drawing.Size(300, 23)
    '
    'tstb_05
    '
    Me.tstb_05.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.tstb_05.Name = "tstb_05"
    Me.tstb_05.ReadOnly = True
    Me.tstb_05.Size = New System.Drawing.Size(300, 23)
    '
    'tstb_06
    '
    Me.tstb_06.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.tstb_06.Name = "tstb_06"
    Me.tstb_06.ReadOnly = True
    Me.tstb_06.Size = New System.Drawing.Size(300, 23)
    '
    'tstb_07
    '
    Me.tstb_07.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.tstb_07.Name = "tstb_07"
    Me.tstb_07.ReadOnly = True
    Me.tstb_07.Size = New System.Drawing.Size(300, 23)
    '
    'tstb_08
    '
    Me.tstb_08.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.tstb_08.Name = "tstb_08"
    Me.tstb_08.ReadOnly = True
    Me.tstb_08.Size = New System.Drawing.Size(300, 23)
    '
    'tstb_09
    '
    Me.tstb_09.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.tstb_09.Name = "tstb_09"
    Me.tstb_09.ReadOnly = True
    Me.tstb_09.Size = New System.Drawing.Size(300, 23)
    '
    'tstb_10
    '
    Me.tstb_10.Font = New System.Drawing.Font("Segoe UI", 9.0!)
    Me.tstb_10.Name = "tstb_10"
    Me.tstb_10.ReadOnly = True
    Me.tstb_10.Size = New System.Drawing.Size(300, 23)
    '
    'ToolStripSeparator22
    '
    Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
    Me.ToolStripSeparator22.Size = New System.Drawing.Size(357, 6)
    '
    'ToolStripSeparator195
    '
    Me.ToolStripSeparator195.Name = "ToolStripSeparator195"
    Me.ToolStripSeparator195.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_BIS
    '
    Me.tsb_BIS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_BIS.Image = CType(resources.GetObject("tsb_BIS.Image"), System.Drawing.Image)
    Me.tsb_BIS.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_BIS.Name = "tsb_BIS"
    Me.tsb_BIS.Size = New System.Drawing.Size(24, 24)
    Me.tsb_BIS.Text = "BIS"
    Me.tsb_BIS.ToolTipText = "BauauftragsInformationsSystem (BIS)"
    '
    'ToolStripSeparator18
    '
    Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
    Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_P01
    '
    Me.tsb_P01.CheckOnClick = True
    Me.tsb_P01.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsb_P01.DoubleClickEnabled = True
    Me.tsb_P01.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tsb_P01.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_P01.Name = "tsb_P01"
    Me.tsb_P01.Size = New System.Drawing.Size(32, 24)
    Me.tsb_P01.Text = "P01"
    Me.tsb_P01.ToolTipText = "Programmfavorit 1"
    '
    'tss_P02
    '
    Me.tss_P02.Name = "tss_P02"
    Me.tss_P02.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_P02
    '
    Me.tsb_P02.CheckOnClick = True
    Me.tsb_P02.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsb_P02.DoubleClickEnabled = True
    Me.tsb_P02.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tsb_P02.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_P02.Name = "tsb_P02"
    Me.tsb_P02.Size = New System.Drawing.Size(32, 24)
    Me.tsb_P02.Text = "P02"
    Me.tsb_P02.ToolTipText = "Programmfavorit 2"
    '
    'tss_P01
    '
    Me.tss_P01.Name = "tss_P01"
    Me.tss_P01.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_P03
    '
    Me.tsb_P03.CheckOnClick = True
    Me.tsb_P03.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsb_P03.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tsb_P03.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_P03.Name = "tsb_P03"
    Me.tsb_P03.Size = New System.Drawing.Size(32, 24)
    Me.tsb_P03.Text = "P03"
    Me.tsb_P03.ToolTipText = "Programmfavorit 3"
    '
    'tss_P03
    '
    Me.tss_P03.Name = "tss_P03"
    Me.tss_P03.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_P04
    '
    Me.tsb_P04.CheckOnClick = True
    Me.tsb_P04.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsb_P04.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tsb_P04.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_P04.Name = "tsb_P04"
    Me.tsb_P04.Size = New System.Drawing.Size(32, 24)
    Me.tsb_P04.Text = "P04"
    Me.tsb_P04.ToolTipText = "Programmfavorit 4"
    '
    'tss_P04
    '
    Me.tss_P04.Name = "tss_P04"
    Me.tss_P04.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_P05
    '
    Me.tsb_P05.CheckOnClick = True
    Me.tsb_P05.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsb_P05.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tsb_P05.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_P05.Name = "tsb_P05"
    Me.tsb_P05.Size = New System.Drawing.Size(32, 24)
    Me.tsb_P05.Text = "P05"
    Me.tsb_P05.ToolTipText = "Programmfavorit 5"
    '
    'tss_P05
    '
    Me.tss_P05.Name = "tss_P05"
    Me.tss_P05.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_P06
    '
    Me.tsb_P06.CheckOnClick = True
    Me.tsb_P06.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsb_P06.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tsb_P06.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_P06.Name = "tsb_P06"
    Me.tsb_P06.Size = New System.Drawing.Size(32, 24)
    Me.tsb_P06.Text = "P06"
    Me.tsb_P06.ToolTipText = "Programmfavorit 6"
    '
    'tss_P06
    '
    Me.tss_P06.Name = "tss_P06"
    Me.tss_P06.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_P07
    '
    Me.tsb_P07.CheckOnClick = True
    Me.tsb_P07.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsb_P07.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tsb_P07.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_P07.Name = "tsb_P07"
    Me.tsb_P07.Size = New System.Drawing.Size(32, 24)
    Me.tsb_P07.Text = "P07"
    Me.tsb_P07.ToolTipText = "Programmfavorit 7"
    '
    'tss_P07
    '
    Me.tss_P07.Name = "tss_P07"
    Me.tss_P07.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_P08
    '
    Me.tsb_P08.CheckOnClick = True
    Me.tsb_P08.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsb_P08.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tsb_P08.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_P08.Name = "tsb_P08"
    Me.tsb_P08.Size = New System.Drawing.Size(32, 24)
    Me.tsb_P08.Text = "P08"
    Me.tsb_P08.ToolTipText = "Programmfavorit 8"
    '
    'tss_P08
    '
    Me.tss_P08.Name = "tss_P08"
    Me.tss_P08.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_P09
    '
    Me.tsb_P09.CheckOnClick = True
    Me.tsb_P09.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsb_P09.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tsb_P09.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_P09.Name = "tsb_P09"
    Me.tsb_P09.Size = New System.Drawing.Size(32, 24)
    Me.tsb_P09.Text = "P09"
    Me.tsb_P09.ToolTipText = "Programmfavorit 9"
    '
    'tss_P09
    '
    Me.tss_P09.Name = "tss_P09"
    Me.tss_P09.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_P10
    '
    Me.tsb_P10.CheckOnClick = True
    Me.tsb_P10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsb_P10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tsb_P10.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_P10.Name = "tsb_P10"
    Me.tsb_P10.Size = New System.Drawing.Size(32, 24)
    Me.tsb_P10.Text = "P10"
    Me.tsb_P10.ToolTipText = "Programmfavorit 10"
    '
    'tss_P10
    '
    Me.tss_P10.Name = "tss_P10"
    Me.tss_P10.Size = New System.Drawing.Size(6, 27)
    '
    'tst_VAR
    '
    Me.tst_VAR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.tst_VAR.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tst_VAR.MaxLength = 3
    Me.tst_VAR.Name = "tst_VAR"
    Me.tst_VAR.Size = New System.Drawing.Size(40, 27)
    Me.tst_VAR.ToolTipText = "Strg+F9: Programmnummer eingeben, dann mit Enter auslösen."
    '
    'tss_SUEIN
    '
    Me.tss_SUEIN.Name = "tss_SUEIN"
    Me.tss_SUEIN.Size = New System.Drawing.Size(6, 27)
    '
    'tstb_SUEIN
    '
    Me.tstb_SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
    Me.tstb_SUEIN.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tstb_SUEIN.Name = "tstb_SUEIN"
    Me.tstb_SUEIN.Size = New System.Drawing.Size(200, 27)
    Me.tstb_SUEIN.ToolTipText = "Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter oder " &
    "Strg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem S" &
    "chema: Beginnt mit..."
    '
    'tsb_AUTO
    '
    Me.tsb_AUTO.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.tsb_AUTO.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
    Me.tsb_AUTO.Image = CType(resources.GetObject("tsb_AUTO.Image"), System.Drawing.Image)
    Me.tsb_AUTO.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_AUTO.Name = "tsb_AUTO"
    Me.tsb_AUTO.Size = New System.Drawing.Size(23, 24)
    '
    'tsb_NORM
    '
    Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_NORM.Image = CType(resources.GetObject("tsb_NORM.Image"), System.Drawing.Image)
    Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_NORM.Name = "tsb_NORM"
    Me.tsb_NORM.Size = New System.Drawing.Size(24, 24)
    Me.tsb_NORM.ToolTipText = "Maske normieren"
    '
    'ToolStripSeparator231
    '
    Me.ToolStripSeparator231.Name = "ToolStripSeparator231"
    Me.ToolStripSeparator231.Size = New System.Drawing.Size(6, 27)
    '
    'mnu_PGM
    '
    Me.mnu_PGM.ImageScalingSize = New System.Drawing.Size(20, 20)
    Me.mnu_PGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsm_FUNKTIONEN, Me.tsm_DATEN, Me.tsm_SPALTEN, Me.tsm_MTEXTE, Me.tsm_OPTIONEN, Me.tsm_ANZ, Me.tsm_I, Me.tsm_FW})
    Me.mnu_PGM.Location = New System.Drawing.Point(0, 0)
    Me.mnu_PGM.Name = "mnu_PGM"
    Me.mnu_PGM.Size = New System.Drawing.Size(1377, 26)
    Me.mnu_PGM.TabIndex = 9
    Me.mnu_PGM.Text = "MenuStrip1"
    '
    'tsm_PROGRAMME
    '
    Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator139, Me.tsm_GLADRESSEN, Me.ToolStripSeparator92, Me.tsm_KABPO113, Me.ToolStripSeparator8, Me.tsm_KABGO115, Me.ToolStripSeparator44, Me.tsm_KAL, Me.ToolStripSeparator17, Me.tsm_MAS, Me.ToolStripSeparator55, Me.tsm_KABRK300, Me.tss_DB, Me.tsm_DB, Me.ToolStripSeparator43, Me.tsm_STAMM, Me.ToolStripSeparator32, Me.tsm_DAT, Me.ToolStripSeparator5, Me.tsm_EIN, Me.ToolStripSeparator38, Me.tsm_ENDE, Me.ToolStripSeparator148})
    Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
    Me.tsm_PROGRAMME.Size = New System.Drawing.Size(82, 22)
    Me.tsm_PROGRAMME.Text = "&Programme"
    Me.tsm_PROGRAMME.ToolTipText = "Positionsverwaltung, Kalkulation, Faktura, Datenaustausch, Einstellungen..."
    '
    'ToolStripSeparator139
    '
    Me.ToolStripSeparator139.Name = "ToolStripSeparator139"
    Me.ToolStripSeparator139.Size = New System.Drawing.Size(199, 6)
    '
    'tsm_GLADRESSEN
    '
    Me.tsm_GLADRESSEN.Name = "tsm_GLADRESSEN"
    Me.tsm_GLADRESSEN.Size = New System.Drawing.Size(202, 22)
    Me.tsm_GLADRESSEN.Text = "A&dressverwaltung"
    '
    'ToolStripSeparator92
    '
    Me.ToolStripSeparator92.Name = "ToolStripSeparator92"
    Me.ToolStripSeparator92.Size = New System.Drawing.Size(199, 6)
    '
    'tsm_KABPO113
    '
    Me.tsm_KABPO113.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator141, Me.tsm_KABKO113, Me.tsm_KABKA215, Me.tsm_KABUP113, Me.tsm_KABNL113, Me.tsm_KABDD113, Me.ToolStripSeparator90, Me.tsm_KABGL113, Me.tsm_KABSA113, Me.tsm_KABVA220, Me.ToolStripSeparator87, Me.tsm_POSUCH, Me.tsm_KAL113, Me.ToolStripSeparator91})
    Me.tsm_KABPO113.Name = "tsm_KABPO113"
    Me.tsm_KABPO113.Size = New System.Drawing.Size(202, 22)
    Me.tsm_KABPO113.Text = "113 &Positionsverwaltung"
    '
    'ToolStripSeparator141
    '
    Me.ToolStripSeparator141.Name = "ToolStripSeparator141"
    Me.ToolStripSeparator141.Size = New System.Drawing.Size(234, 6)
    '
    'tsm_KABKO113
    '
    Me.tsm_KABKO113.Image = CType(resources.GetObject("tsm_KABKO113.Image"), System.Drawing.Image)
    Me.tsm_KABKO113.Name = "tsm_KABKO113"
    Me.tsm_KABKO113.Size = New System.Drawing.Size(237, 22)
    Me.tsm_KABKO113.Text = "Kopieren von Positionen"
    '
    'tsm_KABKA215
    '
    Me.tsm_KABKA215.Image = CType(resources.GetObject("tsm_KABKA215.Image"), System.Drawing.Image)
    Me.tsm_KABKA215.Name = "tsm_KABKA215"
    Me.tsm_KABKA215.Size = New System.Drawing.Size(237, 22)
    Me.tsm_KABKA215.Text = "Kosten&abgleich von Positionen"
    '
    'tsm_KABUP113
    '
    Me.tsm_KABUP113.Image = CType(resources.GetObject("tsm_KABUP113.Image"), System.Drawing.Image)
    Me.tsm_KABUP113.Name = "tsm_KABUP113"
    Me.tsm_KABUP113.Size = New System.Drawing.Size(237, 22)
    Me.tsm_KABUP113.Text = "Umbenennen Positionen"
    Me.tsm_KABUP113.ToolTipText = "Umbenennen [oder Kopieren] von Positionen/Stufen."
    '
    'tsm_KABNL113
    '
    Me.tsm_KABNL113.Image = My.Resources.Resources.open_16
    Me.tsm_KABNL113.Name = "tsm_KABNL113"
    Me.tsm_KABNL113.Size = New System.Drawing.Size(237, 22)
    Me.tsm_KABNL113.Text = "Neustrukturierung LV"
    Me.tsm_KABNL113.ToolTipText = "Neustrukturierung des kompletten Leistungsverzeichnisses."
    '
    'tsm_KABDD113
    '
    Me.tsm_KABDD113.Image = My.Resources.Resources.open_16
    Me.tsm_KABDD113.Name = "tsm_KABDD113"
    Me.tsm_KABDD113.Size = New System.Drawing.Size(237, 22)
    Me.tsm_KABDD113.Text = "Neustrukturierung Positionen"
    Me.tsm_KABDD113.ToolTipText = "Neustrukturierung | Verschieben von Positionen innerhalb eines Titels (Drag & Dr" &
    "op)."
    '
    'ToolStripSeparator90
    '
    Me.ToolStripSeparator90.Name = "ToolStripSeparator90"
    Me.ToolStripSeparator90.Size = New System.Drawing.Size(234, 6)
    '
    'tsm_KABGL113
    '
    Me.tsm_KABGL113.Name = "tsm_KABGL113"
    Me.tsm_KABGL113.Size = New System.Drawing.Size(237, 22)
    Me.tsm_KABGL113.Text = "Globaländerungen Positionen"
    Me.tsm_KABGL113.ToolTipText = "Neunummerierung, Gruppe-->OZ, EP_Fak-->0..."
    '
    'tsm_KABSA113
    '
    Me.tsm_KABSA113.Name = "tsm_KABSA113"
    Me.tsm_KABSA113.Size = New System.Drawing.Size(237, 22)
    Me.tsm_KABSA113.Text = "Sammeländerung Positionen"
    Me.tsm_KABSA113.ToolTipText = "Tabellarische Änderung verschiedener Positionsdaten"
    '
    'tsm_KABVA220
    '
    Me.tsm_KABVA220.Name = "tsm_KABVA220"
    Me.tsm_KABVA220.Size = New System.Drawing.Size(237, 22)
    Me.tsm_KABVA220.Text = "VA Mengenbearbeitung"
    Me.tsm_KABVA220.ToolTipText = "Tabellarische Änderung der VA Mengen"
    '
    'ToolStripSeparator87
    '
    Me.ToolStripSeparator87.Name = "ToolStripSeparator87"
    Me.ToolStripSeparator87.Size = New System.Drawing.Size(234, 6)
    '
    'tsm_POSUCH
    '
    Me.tsm_POSUCH.Image = CType(resources.GetObject("tsm_POSUCH.Image"), System.Drawing.Image)
    Me.tsm_POSUCH.Name = "tsm_POSUCH"
    Me.tsm_POSUCH.Size = New System.Drawing.Size(237, 22)
    Me.tsm_POSUCH.Text = "Suchen Positionen"
    '
    'tsm_KAL113
    '
    Me.tsm_KAL113.Image = CType(resources.GetObject("tsm_KAL113.Image"), System.Drawing.Image)
    Me.tsm_KAL113.Name = "tsm_KAL113"
    Me.tsm_KAL113.Size = New System.Drawing.Size(237, 22)
    Me.tsm_KAL113.Text = "Drucken Positionen"
    '
    'ToolStripSeparator91
    '
    Me.ToolStripSeparator91.Name = "ToolStripSeparator91"
    Me.ToolStripSeparator91.Size = New System.Drawing.Size(234, 6)
    '
    'ToolStripSeparator8
    '
    Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
    Me.ToolStripSeparator8.Size = New System.Drawing.Size(199, 6)
    '
    'tsm_KABGO115
    '
    Me.tsm_KABGO115.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator142, Me.tsm_KAL280, Me.tsm_KAL285, Me.ToolStripSeparator129, Me.tsm_KABPS115, Me.ToolStripSeparator130})
    Me.tsm_KABGO115.Name = "tsm_KABGO115"
    Me.tsm_KABGO115.Size = New System.Drawing.Size(202, 22)
    Me.tsm_KABGO115.Text = "115 &Ausschreibung"
    '
    'ToolStripSeparator142
    '
    Me.ToolStripSeparator142.Name = "ToolStripSeparator142"
    Me.ToolStripSeparator142.Size = New System.Drawing.Size(205, 6)
    '
    'tsm_KAL280
    '
    Me.tsm_KAL280.Image = CType(resources.GetObject("tsm_KAL280.Image"), System.Drawing.Image)
    Me.tsm_KAL280.Name = "tsm_KAL280"
    Me.tsm_KAL280.Size = New System.Drawing.Size(208, 22)
    Me.tsm_KAL280.Text = "280 Druck &Ausschreibung"
    '
    'tsm_KAL285
    '
    Me.tsm_KAL285.Image = CType(resources.GetObject("tsm_KAL285.Image"), System.Drawing.Image)
    Me.tsm_KAL285.Name = "tsm_KAL285"
    Me.tsm_KAL285.Size = New System.Drawing.Size(208, 22)
    Me.tsm_KAL285.Text = "285 Druck &Preisspiegel"
    '
    'ToolStripSeparator129
    '
    Me.ToolStripSeparator129.Name = "ToolStripSeparator129"
    Me.ToolStripSeparator129.Size = New System.Drawing.Size(205, 6)
    '
    'tsm_KABPS115
    '
    Me.tsm_KABPS115.Name = "tsm_KABPS115"
    Me.tsm_KABPS115.Size = New System.Drawing.Size(208, 22)
    Me.tsm_KABPS115.Text = "Preisspiegel ► E&xcel"
    '
    'ToolStripSeparator130
    '
    Me.ToolStripSeparator130.Name = "ToolStripSeparator130"
    Me.ToolStripSeparator130.Size = New System.Drawing.Size(205, 6)
    '
    'ToolStripSeparator44
    '
    Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
    Me.ToolStripSeparator44.Size = New System.Drawing.Size(199, 6)
    '
    'tsm_KAL
    '
    Me.tsm_KAL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator143, Me.tsm_KABSK210, Me.tsm_KABKK213, Me.tsm_KABTK215, Me.tsm_KABEN220, Me.ToolStripSeparator34, Me.tsm_KAL250, Me.tsm_KABUR255, Me.ToolStripSeparator47, Me.tsm_KAL265, Me.tsm_KAL266, Me.tsm_KAL268, Me.ToolStripSeparator48})
    Me.tsm_KAL.Name = "tsm_KAL"
    Me.tsm_KAL.Size = New System.Drawing.Size(202, 22)
    Me.tsm_KAL.Text = "&Kalkulation"
    '
    'ToolStripSeparator143
    '
    Me.ToolStripSeparator143.Name = "ToolStripSeparator143"
    Me.ToolStripSeparator143.Size = New System.Drawing.Size(244, 6)
    '
    'tsm_KABSK210
    '
    Me.tsm_KABSK210.Name = "tsm_KABSK210"
    Me.tsm_KABSK210.Size = New System.Drawing.Size(247, 22)
    Me.tsm_KABSK210.Text = "210 &Festpreise"
    '
    'tsm_KABKK213
    '
    Me.tsm_KABKK213.Name = "tsm_KABKK213"
    Me.tsm_KABKK213.Size = New System.Drawing.Size(247, 22)
    Me.tsm_KABKK213.Text = "213 &Kurzkalkulation"
    '
    'tsm_KABTK215
    '
    Me.tsm_KABTK215.Name = "tsm_KABTK215"
    Me.tsm_KABTK215.Size = New System.Drawing.Size(247, 22)
    Me.tsm_KABTK215.Text = "215 &TL Kalkulation"
    Me.tsm_KABTK215.ToolTipText = "Kostenermittlung über TeilLeistungen [auch EKT]"
    '
    'tsm_KABEN220
    '
    Me.tsm_KABEN220.Name = "tsm_KABEN220"
    Me.tsm_KABEN220.Size = New System.Drawing.Size(247, 22)
    Me.tsm_KABEN220.Text = "220 &EKT Kalkulation"
    Me.tsm_KABEN220.ToolTipText = "Kostenermittlung über EKT's [EinzelKosten der Teilleistungen]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
    '
    'ToolStripSeparator34
    '
    Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
    Me.ToolStripSeparator34.Size = New System.Drawing.Size(244, 6)
    '
    'tsm_KAL250
    '
    Me.tsm_KAL250.Name = "tsm_KAL250"
    Me.tsm_KAL250.Size = New System.Drawing.Size(247, 22)
    Me.tsm_KAL250.Text = "250 &Angebotsschreibung"
    '
    'tsm_KABUR255
    '
    Me.tsm_KABUR255.Name = "tsm_KABUR255"
    Me.tsm_KABUR255.Size = New System.Drawing.Size(247, 22)
    Me.tsm_KABUR255.Text = "255 &Urkalkulation"
    '
    'ToolStripSeparator47
    '
    Me.ToolStripSeparator47.Name = "ToolStripSeparator47"
    Me.ToolStripSeparator47.Size = New System.Drawing.Size(244, 6)
    '
    'tsm_KAL265
    '
    Me.tsm_KAL265.Name = "tsm_KAL265"
    Me.tsm_KAL265.Size = New System.Drawing.Size(247, 22)
    Me.tsm_KAL265.Text = "265 Formblatt 221 [EFB &1a]"
    '
    'tsm_KAL266
    '
    Me.tsm_KAL266.Name = "tsm_KAL266"
    Me.tsm_KAL266.Size = New System.Drawing.Size(247, 22)
    Me.tsm_KAL266.Text = "266 Formblatt 223 [EFB Preis &2]"
    '
    'tsm_KAL268
    '
    Me.tsm_KAL268.Name = "tsm_KAL268"
    Me.tsm_KAL268.Size = New System.Drawing.Size(247, 22)
    Me.tsm_KAL268.Text = "268 &Nachunternehmerleistungen"
    '
    'ToolStripSeparator48
    '
    Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
    Me.ToolStripSeparator48.Size = New System.Drawing.Size(244, 6)
    '
    'ToolStripSeparator17
    '
    Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
    Me.ToolStripSeparator17.Size = New System.Drawing.Size(199, 6)
    '
    'tsm_MAS
    '
    Me.tsm_MAS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator144, Me.tsm_KABGM300, Me.tsm_KABTM305, Me.tsm_KABME310, Me.ToolStripSeparator69, Me.tsm_KAL350, Me.tsm_KAL370, Me.tsm_KAL373, Me.tsm_KAL374, Me.ToolStripSeparator53, Me.tsm_KABKO500, Me.tsm_KABNK510, Me.tss_134, Me.tsm_DA11, Me.ToolStripSeparator70, Me.tsm_KABUB795, Me.ToolStripSeparator98})
    Me.tsm_MAS.Name = "tsm_MAS"
    Me.tsm_MAS.Size = New System.Drawing.Size(202, 22)
    Me.tsm_MAS.Text = "&Mengenermittlung"
    '
    'ToolStripSeparator144
    '
    Me.ToolStripSeparator144.Name = "ToolStripSeparator144"
    Me.ToolStripSeparator144.Size = New System.Drawing.Size(236, 6)
    '
    'tsm_KABGM300
    '
    Me.tsm_KABGM300.Name = "tsm_KABGM300"
    Me.tsm_KABGM300.Size = New System.Drawing.Size(239, 22)
    Me.tsm_KABGM300.Text = "300 &Gesamtmengenfaktura"
    '
    'tsm_KABTM305
    '
    Me.tsm_KABTM305.Name = "tsm_KABTM305"
    Me.tsm_KABTM305.Size = New System.Drawing.Size(239, 22)
    Me.tsm_KABTM305.Text = "305 &Teilmengenfaktura"
    Me.tsm_KABTM305.ToolTipText = "Tabellarische Mengenerfassung nach Abschlagsnummern inkl. Kostenträger"
    '
    'tsm_KABME310
    '
    Me.tsm_KABME310.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_KABME310_Blatt})
    Me.tsm_KABME310.Name = "tsm_KABME310"
    Me.tsm_KABME310.Size = New System.Drawing.Size(239, 22)
    Me.tsm_KABME310.Text = "310 &Mengenermittlung"
    Me.tsm_KABME310.ToolTipText = "Mengenermittlung nach REB oder freie Mengenermittlung"
    '
    'tsm_KABME310_Blatt
    '
    Me.tsm_KABME310_Blatt.Name = "tsm_KABME310_Blatt"
    Me.tsm_KABME310_Blatt.Size = New System.Drawing.Size(200, 22)
    Me.tsm_KABME310_Blatt.Text = "Aufmaßblattverwaltung"
    '
    'ToolStripSeparator69
    '
    Me.ToolStripSeparator69.Name = "ToolStripSeparator69"
    Me.ToolStripSeparator69.Size = New System.Drawing.Size(236, 6)
    '
    'tsm_KAL350
    '
    Me.tsm_KAL350.Name = "tsm_KAL350"
    Me.tsm_KAL350.Size = New System.Drawing.Size(239, 22)
    Me.tsm_KAL350.Text = "350 &Rechnungsschreibung"
    Me.tsm_KAL350.ToolTipText = "Druck der Rechnung [Mengen Soll/Ist Vergleich]"
    '
    'tsm_KAL370
    '
    Me.tsm_KAL370.Name = "tsm_KAL370"
    Me.tsm_KAL370.Size = New System.Drawing.Size(239, 22)
    Me.tsm_KAL370.Text = "370 Druck &Mengenermittlung"
    '
    'tsm_KAL373
    '
    Me.tsm_KAL373.Name = "tsm_KAL373"
    Me.tsm_KAL373.Size = New System.Drawing.Size(239, 22)
    Me.tsm_KAL373.Text = "373 Mengen Soll/Istvergleich"
    '
    'tsm_KAL374
    '
    Me.tsm_KAL374.Name = "tsm_KAL374"
    Me.tsm_KAL374.Size = New System.Drawing.Size(239, 22)
    Me.tsm_KAL374.Text = "374 Mehr|Mindermengenertrag"
    '
    'ToolStripSeparator53
    '
    Me.ToolStripSeparator53.Name = "ToolStripSeparator53"
    Me.ToolStripSeparator53.Size = New System.Drawing.Size(236, 6)
    '
    'tsm_KABKO500
    '
    Me.tsm_KABKO500.Name = "tsm_KABKO500"
    Me.tsm_KABKO500.Size = New System.Drawing.Size(239, 22)
    Me.tsm_KABKO500.Text = "500 &Kostenerfassung"
    Me.tsm_KABKO500.ToolTipText = "Erfassung von Lieferscheinen, Stundenlöhnen zur Istkostenerfassung."
    '
    'tsm_KABNK510
    '
    Me.tsm_KABNK510.Name = "tsm_KABNK510"
    Me.tsm_KABNK510.Size = New System.Drawing.Size(239, 22)
    Me.tsm_KABNK510.Text = "510 &Nachkalkulation"
    Me.tsm_KABNK510.ToolTipText = "Nachkalkulation von Positionen"
    '
    'tss_134
    '
    Me.tss_134.Name = "tss_134"
    Me.tss_134.Size = New System.Drawing.Size(236, 6)
    '
    'tsm_DA11
    '
    Me.tsm_DA11.Name = "tsm_DA11"
    Me.tsm_DA11.Size = New System.Drawing.Size(239, 22)
    Me.tsm_DA11.Text = "730 Datenausgabe &DA11"
    '
    'ToolStripSeparator70
    '
    Me.ToolStripSeparator70.Name = "ToolStripSeparator70"
    Me.ToolStripSeparator70.Size = New System.Drawing.Size(236, 6)
    '
    'tsm_KABUB795
    '
    Me.tsm_KABUB795.Name = "tsm_KABUB795"
    Me.tsm_KABUB795.Size = New System.Drawing.Size(239, 22)
    Me.tsm_KABUB795.Text = "795 Sollkosten-->Controlling"
    Me.tsm_KABUB795.ToolTipText = "Übergabe der Sollkosten an das Controlling."
    '
    'ToolStripSeparator98
    '
    Me.ToolStripSeparator98.Name = "ToolStripSeparator98"
    Me.ToolStripSeparator98.Size = New System.Drawing.Size(236, 6)
    '
    'ToolStripSeparator55
    '
    Me.ToolStripSeparator55.Name = "ToolStripSeparator55"
    Me.ToolStripSeparator55.Size = New System.Drawing.Size(199, 6)
    '
    'tsm_KABRK300
    '
    Me.tsm_KABRK300.Name = "tsm_KABRK300"
    Me.tsm_KABRK300.Size = New System.Drawing.Size(202, 22)
    Me.tsm_KABRK300.Text = "380 Allgemein&faktura"
    Me.tsm_KABRK300.ToolTipText = "Allgemeinfaktura, Regierechnungen"
    '
    'tss_DB
    '
    Me.tss_DB.Name = "tss_DB"
    Me.tss_DB.Size = New System.Drawing.Size(199, 6)
    '
    'tsm_DB
    '
    Me.tsm_DB.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator158, Me.tsm_KAL600, Me.tsm_KAL601, Me.tsm_KAL602, Me.tsm_KAL603, Me.tsm_KAL604, Me.ToolStripSeparator159})
    Me.tsm_DB.Name = "tsm_DB"
    Me.tsm_DB.Size = New System.Drawing.Size(202, 22)
    Me.tsm_DB.Text = "DB Auswertungen"
    Me.tsm_DB.ToolTipText = "Auswertungen für die Deutsche Bahn"
    '
    'ToolStripSeparator158
    '
    Me.ToolStripSeparator158.Name = "ToolStripSeparator158"
    Me.ToolStripSeparator158.Size = New System.Drawing.Size(319, 6)
    '
    'tsm_KAL600
    '
    Me.tsm_KAL600.Name = "tsm_KAL600"
    Me.tsm_KAL600.Size = New System.Drawing.Size(322, 22)
    Me.tsm_KAL600.Text = "600 Anlage 4.4 DB Kalkulationsmittellohn"
    '
    'tsm_KAL601
    '
    Me.tsm_KAL601.Name = "tsm_KAL601"
    Me.tsm_KAL601.Size = New System.Drawing.Size(322, 22)
    Me.tsm_KAL601.Text = "601 Anlage 4.1 DB Kalkulationsschlußblatt"
    '
    'tsm_KAL602
    '
    Me.tsm_KAL602.Name = "tsm_KAL602"
    Me.tsm_KAL602.Size = New System.Drawing.Size(322, 22)
    Me.tsm_KAL602.Text = "602 Anlage 4.2 DB Angaben zur Preisermittlung"
    '
    'tsm_KAL603
    '
    Me.tsm_KAL603.Name = "tsm_KAL603"
    Me.tsm_KAL603.Size = New System.Drawing.Size(322, 22)
    Me.tsm_KAL603.Text = "603 Anlage 4.6 DB Leistungsgeräte"
    '
    'tsm_KAL604
    '
    Me.tsm_KAL604.Name = "tsm_KAL604"
    Me.tsm_KAL604.Size = New System.Drawing.Size(322, 22)
    Me.tsm_KAL604.Text = "604 Anlage 4.7 DB Bereitstellungsgeräte"
    '
    'ToolStripSeparator159
    '
    Me.ToolStripSeparator159.Name = "ToolStripSeparator159"
    Me.ToolStripSeparator159.Size = New System.Drawing.Size(319, 6)
    '
    'ToolStripSeparator43
    '
    Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
    Me.ToolStripSeparator43.Size = New System.Drawing.Size(199, 6)
    '
    'tsm_STAMM
    '
    Me.tsm_STAMM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator145, Me.tsm_KASFT001, Me.tsm_GLME, Me.tsm_KASPA004, Me.tsm_KASGW006, Me.tsm_KASST007, Me.tsm_KASBK008, Me.tsm_KASTX009, Me.ToolStripSeparator23, Me.tsm_KASKA010, Me.tsm_KASSA012, Me.tsm_KASKT015, Me.ToolStripSeparator33, Me.tsm_KASMA020, Me.tsm_KASGE022, Me.tsm_KASLO024, Me.tsm_KASSM025, Me.ToolStripSeparator36, Me.tsm_KASTL030, Me.ToolStripSeparator35, Me.tsm_KASFO080, Me.ToolStripSeparator80})
    Me.tsm_STAMM.Name = "tsm_STAMM"
    Me.tsm_STAMM.Size = New System.Drawing.Size(202, 22)
    Me.tsm_STAMM.Text = "&Stammdaten"
    '
    'ToolStripSeparator145
    '
    Me.ToolStripSeparator145.Name = "ToolStripSeparator145"
    Me.ToolStripSeparator145.Size = New System.Drawing.Size(314, 6)
    '
    'tsm_KASFT001
    '
    Me.tsm_KASFT001.Name = "tsm_KASFT001"
    Me.tsm_KASFT001.Size = New System.Drawing.Size(317, 22)
    Me.tsm_KASFT001.Text = "001 &Firmentabellen"
    Me.tsm_KASFT001.ToolTipText = "Verwaltung der Firmentabellen"
    '
    'tsm_GLME
    '
    Me.tsm_GLME.Name = "tsm_GLME"
    Me.tsm_GLME.Size = New System.Drawing.Size(317, 22)
    Me.tsm_GLME.Text = "003 M&engeneinheiten"
    Me.tsm_GLME.ToolTipText = "Verwaltung der Mengeneinheiten"
    '
    'tsm_KASPA004
    '
    Me.tsm_KASPA004.Name = "tsm_KASPA004"
    Me.tsm_KASPA004.Size = New System.Drawing.Size(317, 22)
    Me.tsm_KASPA004.Text = "004 &Positionsarten"
    Me.tsm_KASPA004.ToolTipText = "Verwaltung der Positionsarten"
    '
    'tsm_KASGW006
    '
    Me.tsm_KASGW006.Name = "tsm_KASGW006"
    Me.tsm_KASGW006.Size = New System.Drawing.Size(317, 22)
    Me.tsm_KASGW006.Text = "006 &Gruppen [Gewerke, Warengruppen...]"
    Me.tsm_KASGW006.ToolTipText = "Verwaltung der Stammgruppen: Gewerke, Warengruppen, Gerätegruppen, Lohngruppen..."
    '
    'tsm_KASST007
    '
    Me.tsm_KASST007.Name = "tsm_KASST007"
    Me.tsm_KASST007.Size = New System.Drawing.Size(317, 22)
    Me.tsm_KASST007.Text = "007 Projekt&stati"
    Me.tsm_KASST007.ToolTipText = "Verwaltung der Projektstati [Klassifizierung der Projekte in Klassen...]"
    '
    'tsm_KASBK008
    '
    Me.tsm_KASBK008.Name = "tsm_KASBK008"
    Me.tsm_KASBK008.Size = New System.Drawing.Size(317, 22)
    Me.tsm_KASBK008.Text = "008 &Belegkreise"
    Me.tsm_KASBK008.ToolTipText = "Verwaltung der Belegkreise für die Rechnungsschreibung"
    '
    'tsm_KASTX009
    '
    Me.tsm_KASTX009.Name = "tsm_KASTX009"
    Me.tsm_KASTX009.Size = New System.Drawing.Size(317, 22)
    Me.tsm_KASTX009.Text = "009 Te&xtbausteine"
    Me.tsm_KASTX009.ToolTipText = "Verwaltung der Textbausteine."
    '
    'ToolStripSeparator23
    '
    Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
    Me.ToolStripSeparator23.Size = New System.Drawing.Size(314, 6)
    '
    'tsm_KASKA010
    '
    Me.tsm_KASKA010.Name = "tsm_KASKA010"
    Me.tsm_KASKA010.Size = New System.Drawing.Size(317, 22)
    Me.tsm_KASKA010.Text = "010 &Kostenarten"
    Me.tsm_KASKA010.ToolTipText = "Verwaltung der Stammkostenarten"
    '
    'tsm_KASSA012
    '
    Me.tsm_KASSA012.Name = "tsm_KASSA012"
    Me.tsm_KASSA012.Size = New System.Drawing.Size(317, 22)
    Me.tsm_KASSA012.Text = "012 Stamm&datenarten [Kostenartensteuerung]"
    Me.tsm_KASSA012.ToolTipText = "Verwaltung der Stammgruppenarten: Steuerung der Kostenarten für Geräte..."
    '
    'tsm_KASKT015
    '
    Me.tsm_KASKT015.Name = "tsm_KASKT015"
    Me.tsm_KASKT015.Size = New System.Drawing.Size(317, 22)
    Me.tsm_KASKT015.Text = "015 K&ataloge"
  End Sub

End Class
