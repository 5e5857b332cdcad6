Partial Class KASSM025
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'HINWEIS: Die folgende Prozedur ist für den Designer erforderlich
    'Sie können sie mit dem Windows Form-Designer ändern.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Stammteilleistungen werden über TL Gruppen geordnet", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Materialdaten werden über Warengruppen geordnet", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Gerätedaten werden über Gerätegruppen geordnet", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Lohndaten werden über Lohngruppen geordnet", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KASSM025))
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.CB_TL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_MA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_GE = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_LO = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_LO = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.lo_ist_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.lo_st1_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.lo_st2_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.lo_st3_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.lo_st4_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.lo_st5_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.lo_ist = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.lo_st1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.lo_st2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.lo_st3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.lo_st4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.lo_st5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.lo_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_GE = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ge_st1_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ge_st2_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ge_st3_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ge_st4_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ge_st5_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ge_ist = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ge_st1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ge_st2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ge_st3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ge_st4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ge_st5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ge_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_TL = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.TL_IST_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.TL_ST1_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.TL_ST2_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.TL_ST3_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.TL_ST4_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.tl_st5_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.tl_ist = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.tl_st1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.tl_st2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.tl_st3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.tl_st4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.tl_st5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.TL_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_MA = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.ma_ist = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ma_st1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ma_st2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ma_st3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ma_st4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ma_st5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ma_ist_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ma_st1_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ma_st2_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ma_st3_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ma_st4_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ma_st5_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.MA_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox1.SuspendLayout()
        CType(Me.GB_LO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_LO.SuspendLayout()
        CType(Me.lo_ist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lo_st1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lo_st2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lo_st3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lo_st4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lo_st5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_GE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_GE.SuspendLayout()
        CType(Me.ge_ist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ge_st1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ge_st2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ge_st3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ge_st4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ge_st5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_TL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_TL.SuspendLayout()
        CType(Me.tl_ist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tl_st1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tl_st2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tl_st3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tl_st4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tl_st5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_MA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_MA.SuspendLayout()
        CType(Me.ma_ist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ma_st1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ma_st2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ma_st3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ma_st4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ma_st5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'CB_TL
        '
        Me.CB_TL.AutoSize = True
        Me.CB_TL.iBSMerkmal01 = Nothing
        Me.CB_TL.iBSMerkmal02 = Nothing
        Me.CB_TL.Location = New System.Drawing.Point(28, 21)
        Me.CB_TL.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_TL.Name = "CB_TL"
        Me.CB_TL.Size = New System.Drawing.Size(200, 21)
        Me.CB_TL.TabIndex = 40
        Me.CB_TL.Text = "Stammteilleistungsgruppen"
        UltraToolTipInfo1.ToolTipText = "Aktiviert: Die Stammteilleistungen werden über TL Gruppen geordnet"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_TL, UltraToolTipInfo1)
        Me.CB_TL.UseVisualStyleBackColor = True
        '
        'CB_MA
        '
        Me.CB_MA.AutoSize = True
        Me.CB_MA.iBSMerkmal01 = Nothing
        Me.CB_MA.iBSMerkmal02 = Nothing
        Me.CB_MA.Location = New System.Drawing.Point(340, 21)
        Me.CB_MA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_MA.Name = "CB_MA"
        Me.CB_MA.Size = New System.Drawing.Size(125, 21)
        Me.CB_MA.TabIndex = 41
        Me.CB_MA.Text = "Warengruppen"
        UltraToolTipInfo3.ToolTipText = "Die Materialdaten werden über Warengruppen geordnet"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_MA, UltraToolTipInfo3)
        Me.CB_MA.UseVisualStyleBackColor = True
        '
        'CB_GE
        '
        Me.CB_GE.AutoSize = True
        Me.CB_GE.iBSMerkmal01 = Nothing
        Me.CB_GE.iBSMerkmal02 = Nothing
        Me.CB_GE.Location = New System.Drawing.Point(28, 76)
        Me.CB_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_GE.Name = "CB_GE"
        Me.CB_GE.Size = New System.Drawing.Size(127, 21)
        Me.CB_GE.TabIndex = 42
        Me.CB_GE.Text = "Gerätegruppen"
        UltraToolTipInfo2.ToolTipText = "Die Gerätedaten werden über Gerätegruppen geordnet"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_GE, UltraToolTipInfo2)
        Me.CB_GE.UseVisualStyleBackColor = True
        '
        'CB_LO
        '
        Me.CB_LO.AutoSize = True
        Me.CB_LO.iBSMerkmal01 = Nothing
        Me.CB_LO.iBSMerkmal02 = Nothing
        Me.CB_LO.Location = New System.Drawing.Point(340, 76)
        Me.CB_LO.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_LO.Name = "CB_LO"
        Me.CB_LO.Size = New System.Drawing.Size(115, 21)
        Me.CB_LO.TabIndex = 43
        Me.CB_LO.Text = "Lohngruppen"
        UltraToolTipInfo4.ToolTipText = "Die Lohndaten werden über Lohngruppen geordnet"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_LO, UltraToolTipInfo4)
        Me.CB_LO.UseVisualStyleBackColor = True
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 932)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.mnuPGM)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox1)
        Me.Panel1.Controls.Add(Me.GB_LO)
        Me.Panel1.Controls.Add(Me.GB_GE)
        Me.Panel1.Controls.Add(Me.GB_TL)
        Me.Panel1.Controls.Add(Me.GB_MA)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(667, 623)
        Me.Panel1.TabIndex = 263
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_HILFE, Me.tsb_NORM})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(665, 28)
        Me.mnuPGM.TabIndex = 10
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_NORM, Me.ToolStripSeparator19, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(239, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(239, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(236, 6)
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
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = Global.BAR.My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 21)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel2)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_LO)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_GE)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_MA)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_TL)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(4, 379)
        Me.IBSuGroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(655, 216)
        Me.IBSuGroupBox1.TabIndex = 4
        '
        'IBSLabel2
        '
        Me.IBSLabel2.ForeColor = System.Drawing.Color.Blue
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(27, 130)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(588, 65)
        Me.IBSLabel2.TabIndex = 40
        Me.IBSLabel2.Text = "Alternativ können die Stammdaten auch über Gruppen geordnet und angezeigt werden." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Siehe " & _
        "Stammdaten-->Gruppen [Gewerke, Warengruppen...]."
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GB_LO
        '
        Me.GB_LO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GB_LO.Controls.Add(Me.lo_ist_label)
        Me.GB_LO.Controls.Add(Me.lo_st1_label)
        Me.GB_LO.Controls.Add(Me.lo_st2_label)
        Me.GB_LO.Controls.Add(Me.lo_st3_label)
        Me.GB_LO.Controls.Add(Me.lo_st4_label)
        Me.GB_LO.Controls.Add(Me.lo_st5_label)
        Me.GB_LO.Controls.Add(Me.lo_ist)
        Me.GB_LO.Controls.Add(Me.lo_st1)
        Me.GB_LO.Controls.Add(Me.lo_st2)
        Me.GB_LO.Controls.Add(Me.lo_st3)
        Me.GB_LO.Controls.Add(Me.lo_st4)
        Me.GB_LO.Controls.Add(Me.lo_st5)
        Me.GB_LO.Controls.Add(Me.lo_label)
        Me.GB_LO.iBSHilfe_Einsprung = Nothing
        Me.GB_LO.iBSMerkmal01 = Nothing
        Me.GB_LO.iBSMerkmal02 = Nothing
        Me.GB_LO.Location = New System.Drawing.Point(320, 201)
        Me.GB_LO.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_LO.Name = "GB_LO"
        Me.GB_LO.Size = New System.Drawing.Size(339, 177)
        Me.GB_LO.TabIndex = 3
        '
        'lo_ist_label
        '
        Me.lo_ist_label.AutoSize = True
        Me.lo_ist_label.iBSMerkmal01 = Nothing
        Me.lo_ist_label.iBSMerkmal02 = Nothing
        Me.lo_ist_label.Location = New System.Drawing.Point(232, 74)
        Me.lo_ist_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lo_ist_label.Name = "lo_ist_label"
        Me.lo_ist_label.Size = New System.Drawing.Size(22, 17)
        Me.lo_ist_label.TabIndex = 40
        Me.lo_ist_label.Text = "Ist"
        '
        'lo_st1_label
        '
        Me.lo_st1_label.AutoSize = True
        Me.lo_st1_label.iBSMerkmal01 = Nothing
        Me.lo_st1_label.iBSMerkmal02 = Nothing
        Me.lo_st1_label.Location = New System.Drawing.Point(167, 74)
        Me.lo_st1_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lo_st1_label.Name = "lo_st1_label"
        Me.lo_st1_label.Size = New System.Drawing.Size(16, 17)
        Me.lo_st1_label.TabIndex = 39
        Me.lo_st1_label.Text = "1"
        '
        'lo_st2_label
        '
        Me.lo_st2_label.AutoSize = True
        Me.lo_st2_label.iBSMerkmal01 = Nothing
        Me.lo_st2_label.iBSMerkmal02 = Nothing
        Me.lo_st2_label.Location = New System.Drawing.Point(133, 74)
        Me.lo_st2_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lo_st2_label.Name = "lo_st2_label"
        Me.lo_st2_label.Size = New System.Drawing.Size(16, 17)
        Me.lo_st2_label.TabIndex = 38
        Me.lo_st2_label.Text = "2"
        '
        'lo_st3_label
        '
        Me.lo_st3_label.AutoSize = True
        Me.lo_st3_label.iBSMerkmal01 = Nothing
        Me.lo_st3_label.iBSMerkmal02 = Nothing
        Me.lo_st3_label.Location = New System.Drawing.Point(100, 74)
        Me.lo_st3_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lo_st3_label.Name = "lo_st3_label"
        Me.lo_st3_label.Size = New System.Drawing.Size(16, 17)
        Me.lo_st3_label.TabIndex = 37
        Me.lo_st3_label.Text = "3"
        '
        'lo_st4_label
        '
        Me.lo_st4_label.AutoSize = True
        Me.lo_st4_label.iBSMerkmal01 = Nothing
        Me.lo_st4_label.iBSMerkmal02 = Nothing
        Me.lo_st4_label.Location = New System.Drawing.Point(67, 74)
        Me.lo_st4_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lo_st4_label.Name = "lo_st4_label"
        Me.lo_st4_label.Size = New System.Drawing.Size(16, 17)
        Me.lo_st4_label.TabIndex = 36
        Me.lo_st4_label.Text = "4"
        '
        'lo_st5_label
        '
        Me.lo_st5_label.AutoSize = True
        Me.lo_st5_label.iBSMerkmal01 = Nothing
        Me.lo_st5_label.iBSMerkmal02 = Nothing
        Me.lo_st5_label.Location = New System.Drawing.Point(32, 74)
        Me.lo_st5_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lo_st5_label.Name = "lo_st5_label"
        Me.lo_st5_label.Size = New System.Drawing.Size(16, 17)
        Me.lo_st5_label.TabIndex = 35
        Me.lo_st5_label.Text = "5"
        '
        'lo_ist
        '
        Appearance4.ForeColor = System.Drawing.Color.Red
        Me.lo_ist.Appearance = Appearance4
        Me.lo_ist.iBSAutoSelect = False
        Me.lo_ist.iBSFNr = 0
        Me.lo_ist.iBSMerkmal01 = Nothing
        Me.lo_ist.iBSMerkmal02 = Nothing
        Me.lo_ist.iBSPruefStatus = Nothing
        Me.lo_ist.iBSSMOD_ok = False
        Me.lo_ist.Location = New System.Drawing.Point(228, 101)
        Me.lo_ist.Margin = New System.Windows.Forms.Padding(4)
        Me.lo_ist.Name = "lo_ist"
        Me.lo_ist.ReadOnly = True
        Me.lo_ist.Size = New System.Drawing.Size(33, 24)
        Me.lo_ist.TabIndex = 34
        Me.lo_ist.TabStop = False
        '
        'lo_st1
        '
        Me.lo_st1.iBSAutoSelect = False
        Me.lo_st1.iBSFNr = 0
        Me.lo_st1.iBSMerkmal01 = Nothing
        Me.lo_st1.iBSMerkmal02 = Nothing
        Me.lo_st1.iBSPruefStatus = Nothing
        Me.lo_st1.iBSSMOD_ok = False
        Me.lo_st1.Location = New System.Drawing.Point(156, 101)
        Me.lo_st1.Margin = New System.Windows.Forms.Padding(4)
        Me.lo_st1.MaxLength = 2
        Me.lo_st1.Name = "lo_st1"
        Me.lo_st1.Size = New System.Drawing.Size(33, 24)
        Me.lo_st1.TabIndex = 34
        '
        'lo_st2
        '
        Me.lo_st2.iBSAutoSelect = False
        Me.lo_st2.iBSFNr = 0
        Me.lo_st2.iBSMerkmal01 = Nothing
        Me.lo_st2.iBSMerkmal02 = Nothing
        Me.lo_st2.iBSPruefStatus = Nothing
        Me.lo_st2.iBSSMOD_ok = False
        Me.lo_st2.Location = New System.Drawing.Point(123, 101)
        Me.lo_st2.Margin = New System.Windows.Forms.Padding(4)
        Me.lo_st2.MaxLength = 2
        Me.lo_st2.Name = "lo_st2"
        Me.lo_st2.Size = New System.Drawing.Size(33, 24)
        Me.lo_st2.TabIndex = 33
        '
        'lo_st3
        '
        Me.lo_st3.iBSAutoSelect = False
        Me.lo_st3.iBSFNr = 0
        Me.lo_st3.iBSMerkmal01 = Nothing
        Me.lo_st3.iBSMerkmal02 = Nothing
        Me.lo_st3.iBSPruefStatus = Nothing
        Me.lo_st3.iBSSMOD_ok = False
        Me.lo_st3.Location = New System.Drawing.Point(90, 101)
        Me.lo_st3.Margin = New System.Windows.Forms.Padding(4)
        Me.lo_st3.MaxLength = 2
        Me.lo_st3.Name = "lo_st3"
        Me.lo_st3.Size = New System.Drawing.Size(33, 24)
        Me.lo_st3.TabIndex = 32
        '
        'lo_st4
        '
        Me.lo_st4.iBSAutoSelect = False
        Me.lo_st4.iBSFNr = 0
        Me.lo_st4.iBSMerkmal01 = Nothing
        Me.lo_st4.iBSMerkmal02 = Nothing
        Me.lo_st4.iBSPruefStatus = Nothing
        Me.lo_st4.iBSSMOD_ok = False
        Me.lo_st4.Location = New System.Drawing.Point(57, 101)
        Me.lo_st4.Margin = New System.Windows.Forms.Padding(4)
        Me.lo_st4.MaxLength = 2
        Me.lo_st4.Name = "lo_st4"
        Me.lo_st4.Size = New System.Drawing.Size(33, 24)
        Me.lo_st4.TabIndex = 31
        '
        'lo_st5
        '
        Me.lo_st5.iBSAutoSelect = True
        Me.lo_st5.iBSFNr = 0
        Me.lo_st5.iBSMerkmal01 = Nothing
        Me.lo_st5.iBSMerkmal02 = Nothing
        Me.lo_st5.iBSPruefStatus = Nothing
        Me.lo_st5.iBSSMOD_ok = False
        Me.lo_st5.Location = New System.Drawing.Point(24, 101)
        Me.lo_st5.Margin = New System.Windows.Forms.Padding(4)
        Me.lo_st5.MaxLength = 2
        Me.lo_st5.Name = "lo_st5"
        Me.lo_st5.Size = New System.Drawing.Size(33, 24)
        Me.lo_st5.TabIndex = 30
        '
        'lo_label
        '
        Me.lo_label.ForeColor = System.Drawing.Color.Blue
        Me.lo_label.iBSMerkmal01 = Nothing
        Me.lo_label.iBSMerkmal02 = Nothing
        Me.lo_label.Location = New System.Drawing.Point(24, 25)
        Me.lo_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lo_label.Name = "lo_label"
        Me.lo_label.Size = New System.Drawing.Size(245, 36)
        Me.lo_label.TabIndex = 2
        Me.lo_label.Text = "Maske zum Aufbau der max." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "10-stelligen Lohnnummer"
        Me.lo_label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GB_GE
        '
        Me.GB_GE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GB_GE.Controls.Add(Me.IBSLabel1)
        Me.GB_GE.Controls.Add(Me.ge_st1_label)
        Me.GB_GE.Controls.Add(Me.ge_st2_label)
        Me.GB_GE.Controls.Add(Me.ge_st3_label)
        Me.GB_GE.Controls.Add(Me.ge_st4_label)
        Me.GB_GE.Controls.Add(Me.ge_st5_label)
        Me.GB_GE.Controls.Add(Me.ge_ist)
        Me.GB_GE.Controls.Add(Me.ge_st1)
        Me.GB_GE.Controls.Add(Me.ge_st2)
        Me.GB_GE.Controls.Add(Me.ge_st3)
        Me.GB_GE.Controls.Add(Me.ge_st4)
        Me.GB_GE.Controls.Add(Me.ge_st5)
        Me.GB_GE.Controls.Add(Me.ge_label)
        Me.GB_GE.iBSHilfe_Einsprung = Nothing
        Me.GB_GE.iBSMerkmal01 = Nothing
        Me.GB_GE.iBSMerkmal02 = Nothing
        Me.GB_GE.Location = New System.Drawing.Point(4, 201)
        Me.GB_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_GE.Name = "GB_GE"
        Me.GB_GE.Size = New System.Drawing.Size(304, 177)
        Me.GB_GE.TabIndex = 2
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(241, 74)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(22, 17)
        Me.IBSLabel1.TabIndex = 40
        Me.IBSLabel1.Text = "Ist"
        '
        'ge_st1_label
        '
        Me.ge_st1_label.AutoSize = True
        Me.ge_st1_label.iBSMerkmal01 = Nothing
        Me.ge_st1_label.iBSMerkmal02 = Nothing
        Me.ge_st1_label.Location = New System.Drawing.Point(176, 74)
        Me.ge_st1_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ge_st1_label.Name = "ge_st1_label"
        Me.ge_st1_label.Size = New System.Drawing.Size(16, 17)
        Me.ge_st1_label.TabIndex = 39
        Me.ge_st1_label.Text = "1"
        '
        'ge_st2_label
        '
        Me.ge_st2_label.AutoSize = True
        Me.ge_st2_label.iBSMerkmal01 = Nothing
        Me.ge_st2_label.iBSMerkmal02 = Nothing
        Me.ge_st2_label.Location = New System.Drawing.Point(143, 74)
        Me.ge_st2_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ge_st2_label.Name = "ge_st2_label"
        Me.ge_st2_label.Size = New System.Drawing.Size(16, 17)
        Me.ge_st2_label.TabIndex = 38
        Me.ge_st2_label.Text = "2"
        '
        'ge_st3_label
        '
        Me.ge_st3_label.AutoSize = True
        Me.ge_st3_label.iBSMerkmal01 = Nothing
        Me.ge_st3_label.iBSMerkmal02 = Nothing
        Me.ge_st3_label.Location = New System.Drawing.Point(109, 74)
        Me.ge_st3_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ge_st3_label.Name = "ge_st3_label"
        Me.ge_st3_label.Size = New System.Drawing.Size(16, 17)
        Me.ge_st3_label.TabIndex = 37
        Me.ge_st3_label.Text = "3"
        '
        'ge_st4_label
        '
        Me.ge_st4_label.AutoSize = True
        Me.ge_st4_label.iBSMerkmal01 = Nothing
        Me.ge_st4_label.iBSMerkmal02 = Nothing
        Me.ge_st4_label.Location = New System.Drawing.Point(76, 74)
        Me.ge_st4_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ge_st4_label.Name = "ge_st4_label"
        Me.ge_st4_label.Size = New System.Drawing.Size(16, 17)
        Me.ge_st4_label.TabIndex = 36
        Me.ge_st4_label.Text = "4"
        '
        'ge_st5_label
        '
        Me.ge_st5_label.AutoSize = True
        Me.ge_st5_label.iBSMerkmal01 = Nothing
        Me.ge_st5_label.iBSMerkmal02 = Nothing
        Me.ge_st5_label.Location = New System.Drawing.Point(41, 74)
        Me.ge_st5_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ge_st5_label.Name = "ge_st5_label"
        Me.ge_st5_label.Size = New System.Drawing.Size(16, 17)
        Me.ge_st5_label.TabIndex = 35
        Me.ge_st5_label.Text = "5"
        '
        'ge_ist
        '
        Appearance7.ForeColor = System.Drawing.Color.Red
        Me.ge_ist.Appearance = Appearance7
        Me.ge_ist.iBSAutoSelect = False
        Me.ge_ist.iBSFNr = 0
        Me.ge_ist.iBSMerkmal01 = Nothing
        Me.ge_ist.iBSMerkmal02 = Nothing
        Me.ge_ist.iBSPruefStatus = Nothing
        Me.ge_ist.iBSSMOD_ok = False
        Me.ge_ist.Location = New System.Drawing.Point(239, 101)
        Me.ge_ist.Margin = New System.Windows.Forms.Padding(4)
        Me.ge_ist.Name = "ge_ist"
        Me.ge_ist.ReadOnly = True
        Me.ge_ist.Size = New System.Drawing.Size(33, 24)
        Me.ge_ist.TabIndex = 34
        Me.ge_ist.TabStop = False
        '
        'ge_st1
        '
        Me.ge_st1.iBSAutoSelect = False
        Me.ge_st1.iBSFNr = 0
        Me.ge_st1.iBSMerkmal01 = Nothing
        Me.ge_st1.iBSMerkmal02 = Nothing
        Me.ge_st1.iBSPruefStatus = Nothing
        Me.ge_st1.iBSSMOD_ok = False
        Me.ge_st1.Location = New System.Drawing.Point(167, 101)
        Me.ge_st1.Margin = New System.Windows.Forms.Padding(4)
        Me.ge_st1.MaxLength = 2
        Me.ge_st1.Name = "ge_st1"
        Me.ge_st1.Size = New System.Drawing.Size(33, 24)
        Me.ge_st1.TabIndex = 24
        '
        'ge_st2
        '
        Me.ge_st2.iBSAutoSelect = False
        Me.ge_st2.iBSFNr = 0
        Me.ge_st2.iBSMerkmal01 = Nothing
        Me.ge_st2.iBSMerkmal02 = Nothing
        Me.ge_st2.iBSPruefStatus = Nothing
        Me.ge_st2.iBSSMOD_ok = False
        Me.ge_st2.Location = New System.Drawing.Point(134, 101)
        Me.ge_st2.Margin = New System.Windows.Forms.Padding(4)
        Me.ge_st2.MaxLength = 2
        Me.ge_st2.Name = "ge_st2"
        Me.ge_st2.Size = New System.Drawing.Size(33, 24)
        Me.ge_st2.TabIndex = 23
        '
        'ge_st3
        '
        Me.ge_st3.iBSAutoSelect = False
        Me.ge_st3.iBSFNr = 0
        Me.ge_st3.iBSMerkmal01 = Nothing
        Me.ge_st3.iBSMerkmal02 = Nothing
        Me.ge_st3.iBSPruefStatus = Nothing
        Me.ge_st3.iBSSMOD_ok = False
        Me.ge_st3.Location = New System.Drawing.Point(101, 101)
        Me.ge_st3.Margin = New System.Windows.Forms.Padding(4)
        Me.ge_st3.MaxLength = 2
        Me.ge_st3.Name = "ge_st3"
        Me.ge_st3.Size = New System.Drawing.Size(33, 24)
        Me.ge_st3.TabIndex = 22
        '
        'ge_st4
        '
        Me.ge_st4.iBSAutoSelect = False
        Me.ge_st4.iBSFNr = 0
        Me.ge_st4.iBSMerkmal01 = Nothing
        Me.ge_st4.iBSMerkmal02 = Nothing
        Me.ge_st4.iBSPruefStatus = Nothing
        Me.ge_st4.iBSSMOD_ok = False
        Me.ge_st4.Location = New System.Drawing.Point(68, 101)
        Me.ge_st4.Margin = New System.Windows.Forms.Padding(4)
        Me.ge_st4.MaxLength = 2
        Me.ge_st4.Name = "ge_st4"
        Me.ge_st4.Size = New System.Drawing.Size(33, 24)
        Me.ge_st4.TabIndex = 21
        '
        'ge_st5
        '
        Me.ge_st5.iBSAutoSelect = True
        Me.ge_st5.iBSFNr = 0
        Me.ge_st5.iBSMerkmal01 = Nothing
        Me.ge_st5.iBSMerkmal02 = Nothing
        Me.ge_st5.iBSPruefStatus = Nothing
        Me.ge_st5.iBSSMOD_ok = False
        Me.ge_st5.Location = New System.Drawing.Point(35, 101)
        Me.ge_st5.Margin = New System.Windows.Forms.Padding(4)
        Me.ge_st5.MaxLength = 2
        Me.ge_st5.Name = "ge_st5"
        Me.ge_st5.Size = New System.Drawing.Size(33, 24)
        Me.ge_st5.TabIndex = 20
        '
        'ge_label
        '
        Me.ge_label.ForeColor = System.Drawing.Color.Blue
        Me.ge_label.iBSMerkmal01 = Nothing
        Me.ge_label.iBSMerkmal02 = Nothing
        Me.ge_label.Location = New System.Drawing.Point(24, 25)
        Me.ge_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ge_label.Name = "ge_label"
        Me.ge_label.Size = New System.Drawing.Size(245, 36)
        Me.ge_label.TabIndex = 2
        Me.ge_label.Text = "Maske zum Aufbau der max." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "15-stelligen Gerätenummer"
        Me.ge_label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GB_TL
        '
        Me.GB_TL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GB_TL.Controls.Add(Me.TL_IST_Label)
        Me.GB_TL.Controls.Add(Me.TL_ST1_Label)
        Me.GB_TL.Controls.Add(Me.TL_ST2_Label)
        Me.GB_TL.Controls.Add(Me.TL_ST3_Label)
        Me.GB_TL.Controls.Add(Me.TL_ST4_Label)
        Me.GB_TL.Controls.Add(Me.tl_st5_label)
        Me.GB_TL.Controls.Add(Me.tl_ist)
        Me.GB_TL.Controls.Add(Me.tl_st1)
        Me.GB_TL.Controls.Add(Me.tl_st2)
        Me.GB_TL.Controls.Add(Me.tl_st3)
        Me.GB_TL.Controls.Add(Me.tl_st4)
        Me.GB_TL.Controls.Add(Me.tl_st5)
        Me.GB_TL.Controls.Add(Me.TL_Label)
        Me.GB_TL.iBSHilfe_Einsprung = Nothing
        Me.GB_TL.iBSMerkmal01 = Nothing
        Me.GB_TL.iBSMerkmal02 = Nothing
        Me.GB_TL.Location = New System.Drawing.Point(4, 18)
        Me.GB_TL.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_TL.Name = "GB_TL"
        Me.GB_TL.Size = New System.Drawing.Size(307, 177)
        Me.GB_TL.TabIndex = 1
        '
        'TL_IST_Label
        '
        Me.TL_IST_Label.AutoSize = True
        Me.TL_IST_Label.iBSMerkmal01 = Nothing
        Me.TL_IST_Label.iBSMerkmal02 = Nothing
        Me.TL_IST_Label.Location = New System.Drawing.Point(241, 73)
        Me.TL_IST_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TL_IST_Label.Name = "TL_IST_Label"
        Me.TL_IST_Label.Size = New System.Drawing.Size(22, 17)
        Me.TL_IST_Label.TabIndex = 28
        Me.TL_IST_Label.Text = "Ist"
        '
        'TL_ST1_Label
        '
        Me.TL_ST1_Label.AutoSize = True
        Me.TL_ST1_Label.iBSMerkmal01 = Nothing
        Me.TL_ST1_Label.iBSMerkmal02 = Nothing
        Me.TL_ST1_Label.Location = New System.Drawing.Point(176, 73)
        Me.TL_ST1_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TL_ST1_Label.Name = "TL_ST1_Label"
        Me.TL_ST1_Label.Size = New System.Drawing.Size(16, 17)
        Me.TL_ST1_Label.TabIndex = 27
        Me.TL_ST1_Label.Text = "1"
        '
        'TL_ST2_Label
        '
        Me.TL_ST2_Label.AutoSize = True
        Me.TL_ST2_Label.iBSMerkmal01 = Nothing
        Me.TL_ST2_Label.iBSMerkmal02 = Nothing
        Me.TL_ST2_Label.Location = New System.Drawing.Point(143, 73)
        Me.TL_ST2_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TL_ST2_Label.Name = "TL_ST2_Label"
        Me.TL_ST2_Label.Size = New System.Drawing.Size(16, 17)
        Me.TL_ST2_Label.TabIndex = 26
        Me.TL_ST2_Label.Text = "2"
        '
        'TL_ST3_Label
        '
        Me.TL_ST3_Label.AutoSize = True
        Me.TL_ST3_Label.iBSMerkmal01 = Nothing
        Me.TL_ST3_Label.iBSMerkmal02 = Nothing
        Me.TL_ST3_Label.Location = New System.Drawing.Point(109, 73)
        Me.TL_ST3_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TL_ST3_Label.Name = "TL_ST3_Label"
        Me.TL_ST3_Label.Size = New System.Drawing.Size(16, 17)
        Me.TL_ST3_Label.TabIndex = 25
        Me.TL_ST3_Label.Text = "3"
        '
        'TL_ST4_Label
        '
        Me.TL_ST4_Label.AutoSize = True
        Me.TL_ST4_Label.iBSMerkmal01 = Nothing
        Me.TL_ST4_Label.iBSMerkmal02 = Nothing
        Me.TL_ST4_Label.Location = New System.Drawing.Point(76, 73)
        Me.TL_ST4_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TL_ST4_Label.Name = "TL_ST4_Label"
        Me.TL_ST4_Label.Size = New System.Drawing.Size(16, 17)
        Me.TL_ST4_Label.TabIndex = 24
        Me.TL_ST4_Label.Text = "4"
        '
        'tl_st5_label
        '
        Me.tl_st5_label.AutoSize = True
        Me.tl_st5_label.iBSMerkmal01 = Nothing
        Me.tl_st5_label.iBSMerkmal02 = Nothing
        Me.tl_st5_label.Location = New System.Drawing.Point(41, 73)
        Me.tl_st5_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.tl_st5_label.Name = "tl_st5_label"
        Me.tl_st5_label.Size = New System.Drawing.Size(16, 17)
        Me.tl_st5_label.TabIndex = 23
        Me.tl_st5_label.Text = "5"
        '
        'tl_ist
        '
        Appearance5.ForeColor = System.Drawing.Color.Red
        Me.tl_ist.Appearance = Appearance5
        Me.tl_ist.iBSAutoSelect = False
        Me.tl_ist.iBSFNr = 0
        Me.tl_ist.iBSMerkmal01 = Nothing
        Me.tl_ist.iBSMerkmal02 = Nothing
        Me.tl_ist.iBSPruefStatus = Nothing
        Me.tl_ist.iBSSMOD_ok = False
        Me.tl_ist.Location = New System.Drawing.Point(239, 101)
        Me.tl_ist.Margin = New System.Windows.Forms.Padding(4)
        Me.tl_ist.Name = "tl_ist"
        Me.tl_ist.ReadOnly = True
        Me.tl_ist.Size = New System.Drawing.Size(33, 24)
        Me.tl_ist.TabIndex = 22
        Me.tl_ist.TabStop = False
        '
        'tl_st1
        '
        Me.tl_st1.iBSAutoSelect = False
        Me.tl_st1.iBSFNr = 0
        Me.tl_st1.iBSMerkmal01 = Nothing
        Me.tl_st1.iBSMerkmal02 = Nothing
        Me.tl_st1.iBSPruefStatus = Nothing
        Me.tl_st1.iBSSMOD_ok = False
        Me.tl_st1.Location = New System.Drawing.Point(167, 101)
        Me.tl_st1.Margin = New System.Windows.Forms.Padding(4)
        Me.tl_st1.MaxLength = 2
        Me.tl_st1.Name = "tl_st1"
        Me.tl_st1.Size = New System.Drawing.Size(33, 24)
        Me.tl_st1.TabIndex = 5
        '
        'tl_st2
        '
        Me.tl_st2.iBSAutoSelect = False
        Me.tl_st2.iBSFNr = 0
        Me.tl_st2.iBSMerkmal01 = Nothing
        Me.tl_st2.iBSMerkmal02 = Nothing
        Me.tl_st2.iBSPruefStatus = Nothing
        Me.tl_st2.iBSSMOD_ok = False
        Me.tl_st2.Location = New System.Drawing.Point(134, 101)
        Me.tl_st2.Margin = New System.Windows.Forms.Padding(4)
        Me.tl_st2.MaxLength = 2
        Me.tl_st2.Name = "tl_st2"
        Me.tl_st2.Size = New System.Drawing.Size(33, 24)
        Me.tl_st2.TabIndex = 4
        '
        'tl_st3
        '
        Me.tl_st3.iBSAutoSelect = False
        Me.tl_st3.iBSFNr = 0
        Me.tl_st3.iBSMerkmal01 = Nothing
        Me.tl_st3.iBSMerkmal02 = Nothing
        Me.tl_st3.iBSPruefStatus = Nothing
        Me.tl_st3.iBSSMOD_ok = False
        Me.tl_st3.Location = New System.Drawing.Point(101, 101)
        Me.tl_st3.Margin = New System.Windows.Forms.Padding(4)
        Me.tl_st3.MaxLength = 2
        Me.tl_st3.Name = "tl_st3"
        Me.tl_st3.Size = New System.Drawing.Size(33, 24)
        Me.tl_st3.TabIndex = 3
        '
        'tl_st4
        '
        Me.tl_st4.iBSAutoSelect = False
        Me.tl_st4.iBSFNr = 0
        Me.tl_st4.iBSMerkmal01 = Nothing
        Me.tl_st4.iBSMerkmal02 = Nothing
        Me.tl_st4.iBSPruefStatus = Nothing
        Me.tl_st4.iBSSMOD_ok = False
        Me.tl_st4.Location = New System.Drawing.Point(68, 101)
        Me.tl_st4.Margin = New System.Windows.Forms.Padding(4)
        Me.tl_st4.MaxLength = 2
        Me.tl_st4.Name = "tl_st4"
        Me.tl_st4.Size = New System.Drawing.Size(33, 24)
        Me.tl_st4.TabIndex = 2
        '
        'tl_st5
        '
        Me.tl_st5.iBSAutoSelect = True
        Me.tl_st5.iBSFNr = 0
        Me.tl_st5.iBSMerkmal01 = Nothing
        Me.tl_st5.iBSMerkmal02 = Nothing
        Me.tl_st5.iBSPruefStatus = Nothing
        Me.tl_st5.iBSSMOD_ok = False
        Me.tl_st5.Location = New System.Drawing.Point(35, 101)
        Me.tl_st5.Margin = New System.Windows.Forms.Padding(4)
        Me.tl_st5.MaxLength = 2
        Me.tl_st5.Name = "tl_st5"
        Me.tl_st5.Size = New System.Drawing.Size(33, 24)
        Me.tl_st5.TabIndex = 1
        '
        'TL_Label
        '
        Me.TL_Label.ForeColor = System.Drawing.Color.Blue
        Me.TL_Label.iBSMerkmal01 = Nothing
        Me.TL_Label.iBSMerkmal02 = Nothing
        Me.TL_Label.Location = New System.Drawing.Point(24, 25)
        Me.TL_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.TL_Label.Name = "TL_Label"
        Me.TL_Label.Size = New System.Drawing.Size(245, 36)
        Me.TL_Label.TabIndex = 1
        Me.TL_Label.Text = "Maske zum Aufbau der max." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "15-stelligen Teilleistungsnummer"
        Me.TL_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GB_MA
        '
        Me.GB_MA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GB_MA.Controls.Add(Me.ma_ist)
        Me.GB_MA.Controls.Add(Me.ma_st1)
        Me.GB_MA.Controls.Add(Me.ma_st2)
        Me.GB_MA.Controls.Add(Me.ma_st3)
        Me.GB_MA.Controls.Add(Me.ma_st4)
        Me.GB_MA.Controls.Add(Me.ma_st5)
        Me.GB_MA.Controls.Add(Me.ma_ist_label)
        Me.GB_MA.Controls.Add(Me.ma_st1_label)
        Me.GB_MA.Controls.Add(Me.ma_st2_label)
        Me.GB_MA.Controls.Add(Me.ma_st3_label)
        Me.GB_MA.Controls.Add(Me.ma_st4_label)
        Me.GB_MA.Controls.Add(Me.ma_st5_label)
        Me.GB_MA.Controls.Add(Me.MA_Label)
        Me.GB_MA.iBSHilfe_Einsprung = Nothing
        Me.GB_MA.iBSMerkmal01 = Nothing
        Me.GB_MA.iBSMerkmal02 = Nothing
        Me.GB_MA.Location = New System.Drawing.Point(320, 18)
        Me.GB_MA.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_MA.Name = "GB_MA"
        Me.GB_MA.Size = New System.Drawing.Size(339, 177)
        Me.GB_MA.TabIndex = 0
        '
        'ma_ist
        '
        Appearance6.ForeColor = System.Drawing.Color.Red
        Me.ma_ist.Appearance = Appearance6
        Me.ma_ist.iBSAutoSelect = False
        Me.ma_ist.iBSFNr = 0
        Me.ma_ist.iBSMerkmal01 = Nothing
        Me.ma_ist.iBSMerkmal02 = Nothing
        Me.ma_ist.iBSPruefStatus = Nothing
        Me.ma_ist.iBSSMOD_ok = False
        Me.ma_ist.Location = New System.Drawing.Point(228, 101)
        Me.ma_ist.Margin = New System.Windows.Forms.Padding(4)
        Me.ma_ist.Name = "ma_ist"
        Me.ma_ist.ReadOnly = True
        Me.ma_ist.Size = New System.Drawing.Size(33, 24)
        Me.ma_ist.TabIndex = 16
        Me.ma_ist.TabStop = False
        '
        'ma_st1
        '
        Me.ma_st1.iBSAutoSelect = False
        Me.ma_st1.iBSFNr = 0
        Me.ma_st1.iBSMerkmal01 = Nothing
        Me.ma_st1.iBSMerkmal02 = Nothing
        Me.ma_st1.iBSPruefStatus = Nothing
        Me.ma_st1.iBSSMOD_ok = False
        Me.ma_st1.Location = New System.Drawing.Point(156, 101)
        Me.ma_st1.Margin = New System.Windows.Forms.Padding(4)
        Me.ma_st1.MaxLength = 2
        Me.ma_st1.Name = "ma_st1"
        Me.ma_st1.Size = New System.Drawing.Size(33, 24)
        Me.ma_st1.TabIndex = 14
        '
        'ma_st2
        '
        Me.ma_st2.iBSAutoSelect = False
        Me.ma_st2.iBSFNr = 0
        Me.ma_st2.iBSMerkmal01 = Nothing
        Me.ma_st2.iBSMerkmal02 = Nothing
        Me.ma_st2.iBSPruefStatus = Nothing
        Me.ma_st2.iBSSMOD_ok = False
        Me.ma_st2.Location = New System.Drawing.Point(123, 101)
        Me.ma_st2.Margin = New System.Windows.Forms.Padding(4)
        Me.ma_st2.MaxLength = 2
        Me.ma_st2.Name = "ma_st2"
        Me.ma_st2.Size = New System.Drawing.Size(33, 24)
        Me.ma_st2.TabIndex = 13
        '
        'ma_st3
        '
        Me.ma_st3.iBSAutoSelect = False
        Me.ma_st3.iBSFNr = 0
        Me.ma_st3.iBSMerkmal01 = Nothing
        Me.ma_st3.iBSMerkmal02 = Nothing
        Me.ma_st3.iBSPruefStatus = Nothing
        Me.ma_st3.iBSSMOD_ok = False
        Me.ma_st3.Location = New System.Drawing.Point(90, 101)
        Me.ma_st3.Margin = New System.Windows.Forms.Padding(4)
        Me.ma_st3.MaxLength = 2
        Me.ma_st3.Name = "ma_st3"
        Me.ma_st3.Size = New System.Drawing.Size(33, 24)
        Me.ma_st3.TabIndex = 12
        '
        'ma_st4
        '
        Me.ma_st4.iBSAutoSelect = False
        Me.ma_st4.iBSFNr = 0
        Me.ma_st4.iBSMerkmal01 = Nothing
        Me.ma_st4.iBSMerkmal02 = Nothing
        Me.ma_st4.iBSPruefStatus = Nothing
        Me.ma_st4.iBSSMOD_ok = False
        Me.ma_st4.Location = New System.Drawing.Point(57, 101)
        Me.ma_st4.Margin = New System.Windows.Forms.Padding(4)
        Me.ma_st4.MaxLength = 2
        Me.ma_st4.Name = "ma_st4"
        Me.ma_st4.Size = New System.Drawing.Size(33, 24)
        Me.ma_st4.TabIndex = 11
        '
        'ma_st5
        '
        Me.ma_st5.iBSAutoSelect = True
        Me.ma_st5.iBSFNr = 0
        Me.ma_st5.iBSMerkmal01 = Nothing
        Me.ma_st5.iBSMerkmal02 = Nothing
        Me.ma_st5.iBSPruefStatus = Nothing
        Me.ma_st5.iBSSMOD_ok = False
        Me.ma_st5.Location = New System.Drawing.Point(24, 101)
        Me.ma_st5.Margin = New System.Windows.Forms.Padding(4)
        Me.ma_st5.MaxLength = 2
        Me.ma_st5.Name = "ma_st5"
        Me.ma_st5.Size = New System.Drawing.Size(33, 24)
        Me.ma_st5.TabIndex = 10
        '
        'ma_ist_label
        '
        Me.ma_ist_label.AutoSize = True
        Me.ma_ist_label.iBSMerkmal01 = Nothing
        Me.ma_ist_label.iBSMerkmal02 = Nothing
        Me.ma_ist_label.Location = New System.Drawing.Point(232, 78)
        Me.ma_ist_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ma_ist_label.Name = "ma_ist_label"
        Me.ma_ist_label.Size = New System.Drawing.Size(22, 17)
        Me.ma_ist_label.TabIndex = 15
        Me.ma_ist_label.Text = "Ist"
        '
        'ma_st1_label
        '
        Me.ma_st1_label.AutoSize = True
        Me.ma_st1_label.iBSMerkmal01 = Nothing
        Me.ma_st1_label.iBSMerkmal02 = Nothing
        Me.ma_st1_label.Location = New System.Drawing.Point(167, 78)
        Me.ma_st1_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ma_st1_label.Name = "ma_st1_label"
        Me.ma_st1_label.Size = New System.Drawing.Size(16, 17)
        Me.ma_st1_label.TabIndex = 5
        Me.ma_st1_label.Text = "1"
        '
        'ma_st2_label
        '
        Me.ma_st2_label.AutoSize = True
        Me.ma_st2_label.iBSMerkmal01 = Nothing
        Me.ma_st2_label.iBSMerkmal02 = Nothing
        Me.ma_st2_label.Location = New System.Drawing.Point(133, 78)
        Me.ma_st2_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ma_st2_label.Name = "ma_st2_label"
        Me.ma_st2_label.Size = New System.Drawing.Size(16, 17)
        Me.ma_st2_label.TabIndex = 4
        Me.ma_st2_label.Text = "2"
        '
        'ma_st3_label
        '
        Me.ma_st3_label.AutoSize = True
        Me.ma_st3_label.iBSMerkmal01 = Nothing
        Me.ma_st3_label.iBSMerkmal02 = Nothing
        Me.ma_st3_label.Location = New System.Drawing.Point(100, 78)
        Me.ma_st3_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ma_st3_label.Name = "ma_st3_label"
        Me.ma_st3_label.Size = New System.Drawing.Size(16, 17)
        Me.ma_st3_label.TabIndex = 3
        Me.ma_st3_label.Text = "3"
        '
        'ma_st4_label
        '
        Me.ma_st4_label.AutoSize = True
        Me.ma_st4_label.iBSMerkmal01 = Nothing
        Me.ma_st4_label.iBSMerkmal02 = Nothing
        Me.ma_st4_label.Location = New System.Drawing.Point(67, 78)
        Me.ma_st4_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ma_st4_label.Name = "ma_st4_label"
        Me.ma_st4_label.Size = New System.Drawing.Size(16, 17)
        Me.ma_st4_label.TabIndex = 2
        Me.ma_st4_label.Text = "4"
        '
        'ma_st5_label
        '
        Me.ma_st5_label.AutoSize = True
        Me.ma_st5_label.iBSMerkmal01 = Nothing
        Me.ma_st5_label.iBSMerkmal02 = Nothing
        Me.ma_st5_label.Location = New System.Drawing.Point(32, 78)
        Me.ma_st5_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ma_st5_label.Name = "ma_st5_label"
        Me.ma_st5_label.Size = New System.Drawing.Size(16, 17)
        Me.ma_st5_label.TabIndex = 1
        Me.ma_st5_label.Text = "5"
        '
        'MA_Label
        '
        Me.MA_Label.ForeColor = System.Drawing.Color.Blue
        Me.MA_Label.iBSMerkmal01 = Nothing
        Me.MA_Label.iBSMerkmal02 = Nothing
        Me.MA_Label.Location = New System.Drawing.Point(24, 25)
        Me.MA_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.MA_Label.Name = "MA_Label"
        Me.MA_Label.Size = New System.Drawing.Size(245, 36)
        Me.MA_Label.TabIndex = 0
        Me.MA_Label.Text = "Maske zum Aufbau der max." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "15-stelligen Materialnummer"
        Me.MA_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(336, 632)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(315, 25)
        Me.F8.TabIndex = 50
        Me.F8.Text = "F8: OK"
        Me.F8.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(15, 632)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(312, 25)
        Me.F7.TabIndex = 51
        Me.F7.Text = "F7: Ende"
        '
        'KASSM025
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(667, 697)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KASSM025"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KASSM025 - Stammdatenmasken"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox1.ResumeLayout(False)
        Me.IBSuGroupBox1.PerformLayout()
        CType(Me.GB_LO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_LO.ResumeLayout(False)
        Me.GB_LO.PerformLayout()
        CType(Me.lo_ist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lo_st1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lo_st2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lo_st3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lo_st4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lo_st5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_GE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_GE.ResumeLayout(False)
        Me.GB_GE.PerformLayout()
        CType(Me.ge_ist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ge_st1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ge_st2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ge_st3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ge_st4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ge_st5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_TL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_TL.ResumeLayout(False)
        Me.GB_TL.PerformLayout()
        CType(Me.tl_ist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tl_st1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tl_st2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tl_st3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tl_st4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tl_st5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_MA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_MA.ResumeLayout(False)
        Me.GB_MA.PerformLayout()
        CType(Me.ma_ist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ma_st1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ma_st2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ma_st3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ma_st4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ma_st5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
