Partial Class KAL266
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt werden.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Zwischenbearbeitung für die Excelübergabe", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Ausgabe erfolgt in Excel.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kennzeichnung der benötigten Positionen als EFB Positionen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Druckdatum", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Vergabenummer für dieses Projekt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die EP's der Positionen werden mit den ermittelten Faktoren bewertet.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Wenn der EP gleich den Sonstigen Kosten ist, die Sonstigen Kosten nicht drucken", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die NU Leistung wird aufgeteilt wie bei 'Ziel-EP's' (=Festpreisen)", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance230 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance231 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance232 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance233 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance234 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance235 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance236 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance237 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance238 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance239 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance240 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance241 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der hier eingegebene Text kann in die Druckvorlage übernommen werden.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance242 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance243 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance244 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance245 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance246 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance247 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance248 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance249 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance250 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance251 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance252 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance253 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance254 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance255 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance256 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance257 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance258 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance259 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance260 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance261 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance262 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance263 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance264 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance265 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Eventuelle Differenzen zwischen Angebotsumme und Kostenartensumme werden auf diese " &
        "Kostenart umgelegt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL266))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LB_Drucker = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_DRU = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CB_KAX266 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRW = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.BA_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EXL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_BA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.GB_SON = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_KABSA113 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.H_DATUM = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_VNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_ZUS = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_SCHUETTELN = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_NU4 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_NUA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.GB_AUS = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.KAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.CB_2008 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.GB_PRO = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.H_LO = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_SUM = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_NU = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_GE = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_MA = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Druckvorlagen = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DRUVOR_KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.DD_DIFF = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_CENTER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstb_BR = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tss_KA = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.BA_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_SON, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_SON.SuspendLayout()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_VNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ZUS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ZUS.SuspendLayout()
        CType(Me.GB_AUS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_AUS.SuspendLayout()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PRO.SuspendLayout()
        CType(Me.H_LO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_NU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_GE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_MA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_DIFF, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Panel1.Controls.Add(Me.LB_Drucker)
        Me.Panel1.Controls.Add(Me.DD_DRU)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.GB_SON)
        Me.Panel1.Controls.Add(Me.GB_ZUS)
        Me.Panel1.Controls.Add(Me.GB_AUS)
        Me.Panel1.Controls.Add(Me.GB_PRO)
        Me.Panel1.Controls.Add(Me.LB_Druckvorlagen)
        Me.Panel1.Controls.Add(Me.DRUVOR_KOM)
        Me.Panel1.Controls.Add(Me.DD_DV)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(992, 441)
        Me.Panel1.TabIndex = 263
        '
        'LB_Drucker
        '
        Me.LB_Drucker.iBSMerkmal01 = Nothing
        Me.LB_Drucker.iBSMerkmal02 = Nothing
        Me.LB_Drucker.Location = New System.Drawing.Point(510, 381)
        Me.LB_Drucker.Name = "LB_Drucker"
        Me.LB_Drucker.Size = New System.Drawing.Size(150, 25)
        Me.LB_Drucker.TabIndex = 430
        Me.LB_Drucker.Text = "Drucker"
        Me.LB_Drucker.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DD_DRU
        '
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(510, 410)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(464, 24)
        Me.DD_DRU.TabIndex = 429
        UltraToolTipInfo1.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt wer" &
    "den."
        UltraToolTipInfo1.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo1)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CB_KAX266)
        Me.GroupBox1.Controls.Add(Me.CB_DRW)
        Me.GroupBox1.Controls.Add(Me.BA_ANZ)
        Me.GroupBox1.Controls.Add(Me.CB_VOR)
        Me.GroupBox1.Controls.Add(Me.CB_EXL)
        Me.GroupBox1.Controls.Add(Me.CB_PDF)
        Me.GroupBox1.Controls.Add(Me.CB_DRD)
        Me.GroupBox1.Controls.Add(Me.CB_BA)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 328)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(973, 58)
        Me.GroupBox1.TabIndex = 421
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ausgabe"
        '
        'CB_KAX266
        '
        Me.CB_KAX266.iBSMerkmal01 = Nothing
        Me.CB_KAX266.iBSMerkmal02 = Nothing
        Me.CB_KAX266.Location = New System.Drawing.Point(435, 21)
        Me.CB_KAX266.Name = "CB_KAX266"
        Me.CB_KAX266.Size = New System.Drawing.Size(20, 25)
        Me.CB_KAX266.TabIndex = 459
        UltraToolTipInfo2.ToolTipText = "Aktiviert: Zwischenbearbeitung für die Excelübergabe"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KAX266, UltraToolTipInfo2)
        Me.CB_KAX266.UseVisualStyleBackColor = True
        '
        'CB_DRW
        '
        Me.CB_DRW.iBSMerkmal01 = Nothing
        Me.CB_DRW.iBSMerkmal02 = Nothing
        Me.CB_DRW.Location = New System.Drawing.Point(179, 21)
        Me.CB_DRW.Name = "CB_DRW"
        Me.CB_DRW.Size = New System.Drawing.Size(20, 25)
        Me.CB_DRW.TabIndex = 457
        UltraToolTipInfo3.ToolTipText = "Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben."
        UltraToolTipInfo3.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRW, UltraToolTipInfo3)
        Me.CB_DRW.UseVisualStyleBackColor = True
        Me.CB_DRW.Visible = False
        '
        'BA_ANZ
        '
        Me.BA_ANZ.AutoSize = False
        Me.BA_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_ANZ.iBSAutoSelect = False
        Me.BA_ANZ.iBSFNr = 0
        Me.BA_ANZ.iBSMerkmal01 = Nothing
        Me.BA_ANZ.iBSMerkmal02 = Nothing
        Me.BA_ANZ.iBSPruefStatus = Nothing
        Me.BA_ANZ.iBSSMOD_ok = False
        Me.BA_ANZ.Location = New System.Drawing.Point(596, 21)
        Me.BA_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_ANZ.MaxLength = 255
        Me.BA_ANZ.Name = "BA_ANZ"
        Me.BA_ANZ.ReadOnly = True
        Me.BA_ANZ.Size = New System.Drawing.Size(364, 25)
        Me.BA_ANZ.TabIndex = 456
        Me.BA_ANZ.WordWrap = False
        '
        'CB_VOR
        '
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(235, 21)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_VOR.Size = New System.Drawing.Size(100, 25)
        Me.CB_VOR.TabIndex = 12
        Me.CB_VOR.Text = "Vorschau"
        UltraToolTipInfo4.ToolTipText = "Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo4)
        Me.CB_VOR.UseVisualStyleBackColor = True
        '
        'CB_EXL
        '
        Me.CB_EXL.iBSMerkmal01 = Nothing
        Me.CB_EXL.iBSMerkmal02 = Nothing
        Me.CB_EXL.Location = New System.Drawing.Point(335, 21)
        Me.CB_EXL.Name = "CB_EXL"
        Me.CB_EXL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EXL.Size = New System.Drawing.Size(100, 25)
        Me.CB_EXL.TabIndex = 420
        Me.CB_EXL.Text = "Excel"
        UltraToolTipInfo5.ToolTipText = "Aktiviert: Die Ausgabe erfolgt in Excel."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EXL, UltraToolTipInfo5)
        Me.CB_EXL.UseVisualStyleBackColor = True
        '
        'CB_PDF
        '
        Me.CB_PDF.iBSMerkmal01 = Nothing
        Me.CB_PDF.iBSMerkmal02 = Nothing
        Me.CB_PDF.Location = New System.Drawing.Point(19, 21)
        Me.CB_PDF.Name = "CB_PDF"
        Me.CB_PDF.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_PDF.Size = New System.Drawing.Size(60, 25)
        Me.CB_PDF.TabIndex = 10
        Me.CB_PDF.Text = "PDF"
        UltraToolTipInfo6.ToolTipText = "Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. "
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo6)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'CB_DRD
        '
        Me.CB_DRD.iBSMerkmal01 = Nothing
        Me.CB_DRD.iBSMerkmal02 = Nothing
        Me.CB_DRD.Location = New System.Drawing.Point(79, 21)
        Me.CB_DRD.Name = "CB_DRD"
        Me.CB_DRD.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_DRD.Size = New System.Drawing.Size(100, 25)
        Me.CB_DRD.TabIndex = 11
        Me.CB_DRD.Text = "Drucker"
        UltraToolTipInfo7.ToolTipText = "Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo7)
        Me.CB_DRD.UseVisualStyleBackColor = True
        '
        'CB_BA
        '
        Me.CB_BA.iBSMerkmal01 = Nothing
        Me.CB_BA.iBSMerkmal02 = Nothing
        Me.CB_BA.Location = New System.Drawing.Point(500, 21)
        Me.CB_BA.Name = "CB_BA"
        Me.CB_BA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BA.Size = New System.Drawing.Size(96, 25)
        Me.CB_BA.TabIndex = 13
        Me.CB_BA.Text = "Bauakte"
        Me.CB_BA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo8.ToolTipText = "Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BA, UltraToolTipInfo8)
        Me.CB_BA.UseVisualStyleBackColor = True
        '
        'GB_SON
        '
        Me.GB_SON.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_SON.Controls.Add(Me.B_KABSA113)
        Me.GB_SON.Controls.Add(Me.H_DATUM)
        Me.GB_SON.Controls.Add(Me.IBSLabel18)
        Me.GB_SON.Controls.Add(Me.H_VNR)
        Me.GB_SON.Controls.Add(Me.IBSLabel16)
        Me.GB_SON.iBSHilfe_Einsprung = Nothing
        Me.GB_SON.iBSMerkmal01 = Nothing
        Me.GB_SON.iBSMerkmal02 = Nothing
        Me.GB_SON.Location = New System.Drawing.Point(6, 237)
        Me.GB_SON.Name = "GB_SON"
        Me.GB_SON.Size = New System.Drawing.Size(973, 88)
        Me.GB_SON.TabIndex = 419
        Me.GB_SON.Text = "Sonstige Daten"
        '
        'B_KABSA113
        '
        Me.B_KABSA113.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_KABSA113.Location = New System.Drawing.Point(753, 25)
        Me.B_KABSA113.Margin = New System.Windows.Forms.Padding(4)
        Me.B_KABSA113.Name = "B_KABSA113"
        Me.B_KABSA113.Size = New System.Drawing.Size(208, 50)
        Me.B_KABSA113.TabIndex = 409
        Me.B_KABSA113.Text = "EFB Kennzeichnung"
        UltraToolTipInfo9.ToolTipText = "Kennzeichnung der benötigten Positionen als EFB Positionen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_KABSA113, UltraToolTipInfo9)
        Me.B_KABSA113.UseVisualStyleBackColor = True
        '
        'H_DATUM
        '
        Me.H_DATUM.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.H_DATUM.AutoSize = False
        Me.H_DATUM.Location = New System.Drawing.Point(194, 48)
        Me.H_DATUM.Margin = New System.Windows.Forms.Padding(4)
        Me.H_DATUM.Name = "H_DATUM"
        Me.H_DATUM.Size = New System.Drawing.Size(123, 25)
        Me.H_DATUM.TabIndex = 6
        UltraToolTipInfo10.ToolTipText = "Druckdatum"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_DATUM, UltraToolTipInfo10)
        '
        'TELLERIOLabel18
        '
        Me.IBSLabel18.iBSMerkmal01 = Nothing
        Me.IBSLabel18.iBSMerkmal02 = Nothing
        Me.IBSLabel18.Location = New System.Drawing.Point(13, 49)
        Me.IBSLabel18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel18.Name = "TELLERIOLabel18"
        Me.IBSLabel18.Size = New System.Drawing.Size(94, 25)
        Me.IBSLabel18.TabIndex = 408
        Me.IBSLabel18.Text = "Druckdatum"
        Me.IBSLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_VNR
        '
        Me.H_VNR.AutoSize = False
        Me.H_VNR.iBSAutoSelect = False
        Me.H_VNR.iBSFNr = 0
        Me.H_VNR.iBSMerkmal01 = Nothing
        Me.H_VNR.iBSMerkmal02 = Nothing
        Me.H_VNR.iBSPruefStatus = Nothing
        Me.H_VNR.iBSSMOD_ok = False
        Me.H_VNR.Location = New System.Drawing.Point(194, 24)
        Me.H_VNR.MaxLength = 20
        Me.H_VNR.Name = "H_VNR"
        Me.H_VNR.Size = New System.Drawing.Size(123, 25)
        Me.H_VNR.TabIndex = 5
        UltraToolTipInfo11.ToolTipText = "Vergabenummer für dieses Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_VNR, UltraToolTipInfo11)
        '
        'TELLERIOLabel16
        '
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(13, 24)
        Me.IBSLabel16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel16.Name = "TELLERIOLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(163, 25)
        Me.IBSLabel16.TabIndex = 404
        Me.IBSLabel16.Text = "Vergabenummer"
        Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_ZUS
        '
        Me.GB_ZUS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ZUS.Controls.Add(Me.CB_SCHUETTELN)
        Me.GB_ZUS.Controls.Add(Me.IBSLabel1)
        Me.GB_ZUS.Controls.Add(Me.CB_NU4)
        Me.GB_ZUS.Controls.Add(Me.CB_NUA)
        Me.GB_ZUS.iBSHilfe_Einsprung = Nothing
        Me.GB_ZUS.iBSMerkmal01 = Nothing
        Me.GB_ZUS.iBSMerkmal02 = Nothing
        Me.GB_ZUS.Location = New System.Drawing.Point(6, 135)
        Me.GB_ZUS.Name = "GB_ZUS"
        Me.GB_ZUS.Size = New System.Drawing.Size(742, 101)
        Me.GB_ZUS.TabIndex = 418
        Me.GB_ZUS.Text = "Optionen"
        '
        'CB_SCHUETTELN
        '
        Me.CB_SCHUETTELN.iBSMerkmal01 = Nothing
        Me.CB_SCHUETTELN.iBSMerkmal02 = Nothing
        Me.CB_SCHUETTELN.Location = New System.Drawing.Point(13, 72)
        Me.CB_SCHUETTELN.Name = "CB_SCHUETTELN"
        Me.CB_SCHUETTELN.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_SCHUETTELN.Size = New System.Drawing.Size(198, 25)
        Me.CB_SCHUETTELN.TabIndex = 411
        Me.CB_SCHUETTELN.Text = "Mit Positionsfaktoren"
        Me.CB_SCHUETTELN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo12.ToolTipText = "Aktiviert: Die EP's der Positionen werden mit den ermittelten Faktoren bewertet."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SCHUETTELN, UltraToolTipInfo12)
        Me.CB_SCHUETTELN.UseVisualStyleBackColor = True
        '
        'TELLERIOLabel1
        '
        Me.IBSLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(211, 47)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "TELLERIOLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(524, 25)
        Me.IBSLabel1.TabIndex = 410
        Me.IBSLabel1.Text = "[Wenn der EP gleich den 'Sonstigen Kosten' ist, in die Spalte 'Sonst.' nichts dru" &
    "cken!]"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_NU4
        '
        Me.CB_NU4.iBSMerkmal01 = Nothing
        Me.CB_NU4.iBSMerkmal02 = Nothing
        Me.CB_NU4.Location = New System.Drawing.Point(13, 47)
        Me.CB_NU4.Name = "CB_NU4"
        Me.CB_NU4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_NU4.Size = New System.Drawing.Size(198, 25)
        Me.CB_NU4.TabIndex = 2
        Me.CB_NU4.Text = "Drucken Sonstige Kosten"
        Me.CB_NU4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo13.ToolTipText = "Aktiviert: Wenn der EP gleich den Sonstigen Kosten ist, die Sonstigen Kosten nich" &
    "t drucken"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NU4, UltraToolTipInfo13)
        Me.CB_NU4.UseVisualStyleBackColor = True
        '
        'CB_NUA
        '
        Me.CB_NUA.iBSMerkmal01 = Nothing
        Me.CB_NUA.iBSMerkmal02 = Nothing
        Me.CB_NUA.Location = New System.Drawing.Point(13, 22)
        Me.CB_NUA.Name = "CB_NUA"
        Me.CB_NUA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_NUA.Size = New System.Drawing.Size(198, 25)
        Me.CB_NUA.TabIndex = 1
        Me.CB_NUA.Text = "NU Aufteilen"
        Me.CB_NUA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo14.ToolTipText = "Aktiviert: Die NU Leistung wird aufgeteilt wie bei 'Ziel-EP's' (=Festpreisen)"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NUA, UltraToolTipInfo14)
        Me.CB_NUA.UseVisualStyleBackColor = True
        '
        'GB_AUS
        '
        Me.GB_AUS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_AUS.Controls.Add(Me.KAANZ)
        Me.GB_AUS.Controls.Add(Me.CB_2008)
        Me.GB_AUS.iBSHilfe_Einsprung = Nothing
        Me.GB_AUS.iBSMerkmal01 = Nothing
        Me.GB_AUS.iBSMerkmal02 = Nothing
        Me.GB_AUS.Location = New System.Drawing.Point(6, 60)
        Me.GB_AUS.Name = "GB_AUS"
        Me.GB_AUS.Size = New System.Drawing.Size(742, 73)
        Me.GB_AUS.TabIndex = 417
        Me.GB_AUS.Text = "Jahr der Ausgabe"
        '
        'KAANZ
        '
        Appearance230.BackColor = System.Drawing.SystemColors.Window
        Appearance230.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KAANZ.DisplayLayout.Appearance = Appearance230
        Me.KAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance231.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance231.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance231.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance231.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.GroupByBox.Appearance = Appearance231
        Appearance232.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance232
        Me.KAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance233.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance233.BackColor2 = System.Drawing.SystemColors.Control
        Appearance233.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance233.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance233
        Me.KAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.KAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance234.BackColor = System.Drawing.SystemColors.Window
        Appearance234.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance234
        Appearance235.BackColor = System.Drawing.SystemColors.Highlight
        Appearance235.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance235
        Me.KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance236.BackColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance236
        Appearance237.BorderColor = System.Drawing.Color.Silver
        Appearance237.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KAANZ.DisplayLayout.Override.CellAppearance = Appearance237
        Me.KAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance238.BackColor = System.Drawing.SystemColors.Control
        Appearance238.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance238.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance238.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance238.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance238
        Appearance239.TextHAlignAsString = "Left"
        Me.KAANZ.DisplayLayout.Override.HeaderAppearance = Appearance239
        Me.KAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance240.BackColor = System.Drawing.SystemColors.Window
        Appearance240.BorderColor = System.Drawing.Color.Silver
        Me.KAANZ.DisplayLayout.Override.RowAppearance = Appearance240
        Me.KAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance241.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance241
        Me.KAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KAANZ.iBSHilfe_Einsprung = Nothing
        Me.KAANZ.iBSMerkmal01 = Nothing
        Me.KAANZ.iBSMerkmal02 = Nothing
        Me.KAANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.KAANZ.Location = New System.Drawing.Point(285, 25)
        Me.KAANZ.Name = "KAANZ"
        Me.KAANZ.Size = New System.Drawing.Size(135, 50)
        Me.KAANZ.TabIndex = 6
        Me.KAANZ.Visible = False
        '
        'CB_2008
        '
        Me.CB_2008.iBSMerkmal01 = Nothing
        Me.CB_2008.iBSMerkmal02 = Nothing
        Me.CB_2008.Location = New System.Drawing.Point(13, 30)
        Me.CB_2008.Name = "CB_2008"
        Me.CB_2008.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_2008.Size = New System.Drawing.Size(198, 25)
        Me.CB_2008.TabIndex = 0
        Me.CB_2008.Text = "Ausgabe 2008 | 2017"
        Me.CB_2008.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_2008.UseVisualStyleBackColor = True
        '
        'GB_PRO
        '
        Me.GB_PRO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_PRO.Controls.Add(Me.H_LO)
        Me.GB_PRO.Controls.Add(Me.IBSLabel15)
        Me.GB_PRO.Controls.Add(Me.IBSLabel14)
        Me.GB_PRO.Controls.Add(Me.IBSLabel13)
        Me.GB_PRO.Controls.Add(Me.IBSLabel12)
        Me.GB_PRO.Controls.Add(Me.IBSLabel11)
        Me.GB_PRO.Controls.Add(Me.IBSLabel5)
        Me.GB_PRO.Controls.Add(Me.H_SUM)
        Me.GB_PRO.Controls.Add(Me.IBSLabel9)
        Me.GB_PRO.Controls.Add(Me.H_NU)
        Me.GB_PRO.Controls.Add(Me.IBSLabel6)
        Me.GB_PRO.Controls.Add(Me.H_GE)
        Me.GB_PRO.Controls.Add(Me.IBSLabel8)
        Me.GB_PRO.Controls.Add(Me.H_MA)
        Me.GB_PRO.Controls.Add(Me.IBSLabel7)
        Me.GB_PRO.iBSHilfe_Einsprung = Nothing
        Me.GB_PRO.iBSMerkmal01 = Nothing
        Me.GB_PRO.iBSMerkmal02 = Nothing
        Me.GB_PRO.Location = New System.Drawing.Point(754, 60)
        Me.GB_PRO.Name = "GB_PRO"
        Me.GB_PRO.Size = New System.Drawing.Size(226, 176)
        Me.GB_PRO.TabIndex = 416
        Me.GB_PRO.Text = "Prozentaufteilung bei Festpreisen"
        '
        'H_LO
        '
        Me.H_LO.AutoSize = False
        Me.H_LO.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_LO.iBSAutoSelect = True
        Me.H_LO.iBSFNr = 0
        Me.H_LO.iBSMerkmal01 = Nothing
        Me.H_LO.iBSMerkmal02 = Nothing
        Me.H_LO.iBSPruefStatus = Nothing
        Me.H_LO.iBSSMOD_ok = False
        Me.H_LO.Location = New System.Drawing.Point(108, 40)
        Me.H_LO.MaskInput = "nnn"
        Me.H_LO.MaxValue = 100.0R
        Me.H_LO.MinValue = 0.0R
        Me.H_LO.Name = "H_LO"
        Me.H_LO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_LO.Size = New System.Drawing.Size(50, 25)
        Me.H_LO.TabIndex = 20
        Me.H_LO.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'TELLERIOLabel15
        '
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(158, 125)
        Me.IBSLabel15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel15.Name = "TELLERIOLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel15.TabIndex = 420
        Me.IBSLabel15.Text = "%"
        Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TELLERIOLabel14
        '
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(158, 100)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "TELLERIOLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel14.TabIndex = 419
        Me.IBSLabel14.Text = "%"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TELLERIOLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(158, 75)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "TELLERIOLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel13.TabIndex = 418
        Me.IBSLabel13.Text = "%"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TELLERIOLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(158, 50)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "TELLERIOLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel12.TabIndex = 417
        Me.IBSLabel12.Text = "%"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TELLERIOLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(158, 25)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "TELLERIOLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel11.TabIndex = 416
        Me.IBSLabel11.Text = "%"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TELLERIOLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(18, 40)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "TELLERIOLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel5.TabIndex = 406
        Me.IBSLabel5.Text = "Lohn"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_SUM
        '
        Me.H_SUM.AutoSize = False
        Me.H_SUM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_SUM.iBSAutoSelect = True
        Me.H_SUM.iBSFNr = 0
        Me.H_SUM.iBSMerkmal01 = Nothing
        Me.H_SUM.iBSMerkmal02 = Nothing
        Me.H_SUM.iBSPruefStatus = Nothing
        Me.H_SUM.iBSSMOD_ok = False
        Me.H_SUM.Location = New System.Drawing.Point(108, 140)
        Me.H_SUM.MaskInput = "nnn"
        Me.H_SUM.Name = "H_SUM"
        Me.H_SUM.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_SUM.ReadOnly = True
        Me.H_SUM.Size = New System.Drawing.Size(50, 25)
        Me.H_SUM.TabIndex = 415
        Me.H_SUM.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'TELLERIOLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(18, 140)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "TELLERIOLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel9.TabIndex = 410
        Me.IBSLabel9.Text = "Summe"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_NU
        '
        Me.H_NU.AutoSize = False
        Me.H_NU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_NU.iBSAutoSelect = True
        Me.H_NU.iBSFNr = 0
        Me.H_NU.iBSMerkmal01 = Nothing
        Me.H_NU.iBSMerkmal02 = Nothing
        Me.H_NU.iBSPruefStatus = Nothing
        Me.H_NU.iBSSMOD_ok = False
        Me.H_NU.Location = New System.Drawing.Point(108, 115)
        Me.H_NU.MaskInput = "nnn"
        Me.H_NU.Name = "H_NU"
        Me.H_NU.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_NU.Size = New System.Drawing.Size(50, 25)
        Me.H_NU.TabIndex = 23
        Me.H_NU.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'TELLERIOLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(18, 65)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "TELLERIOLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel6.TabIndex = 407
        Me.IBSLabel6.Text = "Material"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_GE
        '
        Me.H_GE.AutoSize = False
        Me.H_GE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_GE.iBSAutoSelect = True
        Me.H_GE.iBSFNr = 0
        Me.H_GE.iBSMerkmal01 = Nothing
        Me.H_GE.iBSMerkmal02 = Nothing
        Me.H_GE.iBSPruefStatus = Nothing
        Me.H_GE.iBSSMOD_ok = False
        Me.H_GE.Location = New System.Drawing.Point(108, 90)
        Me.H_GE.MaskInput = "nnn"
        Me.H_GE.Name = "H_GE"
        Me.H_GE.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_GE.Size = New System.Drawing.Size(50, 25)
        Me.H_GE.TabIndex = 22
        Me.H_GE.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'TELLERIOLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(18, 115)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "TELLERIOLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel8.TabIndex = 409
        Me.IBSLabel8.Text = "NU/SO"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_MA
        '
        Me.H_MA.AutoSize = False
        Me.H_MA.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_MA.iBSAutoSelect = True
        Me.H_MA.iBSFNr = 0
        Me.H_MA.iBSMerkmal01 = Nothing
        Me.H_MA.iBSMerkmal02 = Nothing
        Me.H_MA.iBSPruefStatus = Nothing
        Me.H_MA.iBSSMOD_ok = False
        Me.H_MA.Location = New System.Drawing.Point(108, 65)
        Me.H_MA.MaskInput = "nnn"
        Me.H_MA.Name = "H_MA"
        Me.H_MA.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_MA.Size = New System.Drawing.Size(50, 25)
        Me.H_MA.TabIndex = 21
        Me.H_MA.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'TELLERIOLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(18, 90)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "TELLERIOLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel7.TabIndex = 408
        Me.IBSLabel7.Text = "Gerät"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.iBSMerkmal01 = Nothing
        Me.LB_Druckvorlagen.iBSMerkmal02 = Nothing
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(3, 381)
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.LB_Druckvorlagen.Size = New System.Drawing.Size(314, 25)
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
        Me.DRUVOR_KOM.Size = New System.Drawing.Size(160, 25)
        Me.DRUVOR_KOM.TabIndex = 31
        UltraToolTipInfo15.ToolTipText = "Der hier eingegebene Text kann in die Druckvorlage übernommen werden."
        Me.UTOOLTIP.SetUltraToolTip(Me.DRUVOR_KOM, UltraToolTipInfo15)
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance242.BackColor = System.Drawing.SystemColors.Window
        Appearance242.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance242
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance243.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance243.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance243.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance243.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance243
        Appearance244.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance244
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance245.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance245.BackColor2 = System.Drawing.SystemColors.Control
        Appearance245.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance245.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance245
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance246.BackColor = System.Drawing.SystemColors.Window
        Appearance246.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance246
        Appearance247.BackColor = System.Drawing.SystemColors.Highlight
        Appearance247.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance247
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance248.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance248
        Appearance249.BorderColor = System.Drawing.Color.Silver
        Appearance249.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance249
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance250.BackColor = System.Drawing.SystemColors.Control
        Appearance250.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance250.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance250.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance250.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance250
        Appearance251.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance251
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance252.BackColor = System.Drawing.SystemColors.Window
        Appearance252.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance252
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance253.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance253
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(3, 409)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(314, 25)
        Me.DD_DV.TabIndex = 30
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
        Me.F8.Size = New System.Drawing.Size(343, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8: OK"
        Me.F8.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'DD_DIFF
        '
        Me.DD_DIFF.AutoSize = False
        Appearance254.BackColor = System.Drawing.SystemColors.Window
        Appearance254.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DIFF.DisplayLayout.Appearance = Appearance254
        Me.DD_DIFF.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DIFF.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance255.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance255.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance255.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance255.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DIFF.DisplayLayout.GroupByBox.Appearance = Appearance255
        Appearance256.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DIFF.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance256
        Me.DD_DIFF.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance257.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance257.BackColor2 = System.Drawing.SystemColors.Control
        Appearance257.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance257.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DIFF.DisplayLayout.GroupByBox.PromptAppearance = Appearance257
        Me.DD_DIFF.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DIFF.DisplayLayout.MaxRowScrollRegions = 1
        Appearance258.BackColor = System.Drawing.SystemColors.Window
        Appearance258.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DIFF.DisplayLayout.Override.ActiveCellAppearance = Appearance258
        Appearance259.BackColor = System.Drawing.SystemColors.Highlight
        Appearance259.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DIFF.DisplayLayout.Override.ActiveRowAppearance = Appearance259
        Me.DD_DIFF.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DIFF.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance260.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DIFF.DisplayLayout.Override.CardAreaAppearance = Appearance260
        Appearance261.BorderColor = System.Drawing.Color.Silver
        Appearance261.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DIFF.DisplayLayout.Override.CellAppearance = Appearance261
        Me.DD_DIFF.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DIFF.DisplayLayout.Override.CellPadding = 0
        Appearance262.BackColor = System.Drawing.SystemColors.Control
        Appearance262.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance262.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance262.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance262.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DIFF.DisplayLayout.Override.GroupByRowAppearance = Appearance262
        Appearance263.TextHAlignAsString = "Left"
        Me.DD_DIFF.DisplayLayout.Override.HeaderAppearance = Appearance263
        Me.DD_DIFF.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DIFF.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance264.BackColor = System.Drawing.SystemColors.Window
        Appearance264.BorderColor = System.Drawing.Color.Silver
        Me.DD_DIFF.DisplayLayout.Override.RowAppearance = Appearance264
        Me.DD_DIFF.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance265.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DIFF.DisplayLayout.Override.TemplateAddRowAppearance = Appearance265
        Me.DD_DIFF.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DIFF.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DIFF.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DIFF.iBSMerkmal01 = Nothing
        Me.DD_DIFF.iBSMerkmal02 = Nothing
        Me.DD_DIFF.Location = New System.Drawing.Point(400, 100)
        Me.DD_DIFF.Name = "DD_DIFF"
        Me.DD_DIFF.Size = New System.Drawing.Size(147, 200)
        Me.DD_DIFF.TabIndex = 2
        UltraToolTipInfo16.ToolTipText = "Eventuelle Differenzen zwischen Angebotsumme und Kostenartensumme werden auf die" &
    "se Kostenart umgelegt."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DIFF, UltraToolTipInfo16)
        Me.DD_DIFF.Visible = False
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.ToolStripMenuItem2})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(992, 28)
        Me.mnuPGM.TabIndex = 264
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator4, Me.tsm_QUICKY, Me.ToolStripSeparator14, Me.tsm_NORM, Me.tsm_CENTER, Me.ToolStripSeparator3, Me.tsm_KA, Me.tss_KA, Me.tsm_ENDE, Me.ToolStripSeparator22})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(296, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(299, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(296, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(299, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen [1920 x 1080]"
        '
        'tsm_CENTER
        '
        Me.tsm_CENTER.CheckOnClick = True
        Me.tsm_CENTER.Name = "tsm_CENTER"
        Me.tsm_CENTER.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsm_CENTER.Size = New System.Drawing.Size(299, 24)
        Me.tsm_CENTER.Text = "Maske immer zentrieren"
        Me.tsm_CENTER.ToolTipText = "Diese Maske wird immer zentriert gesendet."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(296, 6)
        '
        'tsm_KA
        '
        Me.tsm_KA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tstb_BR, Me.ToolStripSeparator8})
        Me.tsm_KA.Name = "tsm_KA"
        Me.tsm_KA.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_KA.Size = New System.Drawing.Size(299, 24)
        Me.tsm_KA.Text = "Alle Kostenarten-->E&xcel"
        Me.tsm_KA.ToolTipText = "Alle Positionen werden mit allen vorhandene Kostenarten nach Excel exportiert."
        Me.tsm_KA.Visible = False
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(107, 6)
        '
        'tstb_BR
        '
        Me.tstb_BR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tstb_BR.Name = "tstb_BR"
        Me.tstb_BR.Size = New System.Drawing.Size(50, 27)
        Me.tstb_BR.ToolTipText = "Breite einer Spalte (Kostenart) in Pixel."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(107, 6)
        '
        'tss_KA
        '
        Me.tss_KA.Name = "tss_KA"
        Me.tss_KA.Size = New System.Drawing.Size(296, 6)
        Me.tss_KA.Visible = False
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(299, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(296, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator5, Me.tsm_SCHRIST, Me.ToolStripSeparator6})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(204, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(201, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.tsm_FAVI})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(28, 24)
        Me.ToolStripMenuItem2.Text = "?"
        Me.ToolStripMenuItem2.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_CALC, Me.tsbHardCopy, Me.tsb_QUICKY, Me.ToolStripSeparator2, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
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
        Me.tsb_CALC.Image = Global.BAR.My.Resources.Resources.calc_24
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
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = Global.BAR.My.Resources.Resources.open_24
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(23, 22)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = Global.BAR.My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 22)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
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
        Me.F7.TabIndex = 839
        Me.F7.Text = "F7: Ende"
        Me.F7.UseVisualStyleBackColor = True
        '
        'F5
        '
        Me.F5.Location = New System.Drawing.Point(3, 450)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(315, 25)
        Me.F5.TabIndex = 840
        Me.F5.Text = "F5: Formulardesigner aufrufen"
        Me.F5.UseVisualStyleBackColor = True
        '
        'KAL266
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
        Me.Name = "KAL266"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KAL266 - 266 Formblatt 223 [EFB Preis 2]"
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
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.BA_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_SON, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_SON.ResumeLayout(False)
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_VNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ZUS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ZUS.ResumeLayout(False)
        CType(Me.GB_AUS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_AUS.ResumeLayout(False)
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PRO.ResumeLayout(False)
        CType(Me.H_LO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_NU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_GE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_MA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_DIFF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
