Partial Class KABPE111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'INFO: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Bauakte", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Bauakte", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPE111))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.PA08 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PA01 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PA02 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PA03 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PA04 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PA05 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PA06 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PA07 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PA09 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.PAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.IBSButton1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.PA14_XML = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PA14_BAR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_AUFAB = New CYLARIA.ENTW.iBS.iBSButton()
        Me.PA13_XML = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PA13_BAR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.PA12 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.PA11 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.PA10 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA09, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.PAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA14_XML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA14_BAR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA13_XML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA13_BAR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'PA08
        '
        Me.PA08.AutoSize = False
        Me.PA08.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PA08.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA08.iBSAutoSelect = True
        Me.PA08.iBSFNr = 0
        Me.PA08.iBSMerkmal01 = Nothing
        Me.PA08.iBSMerkmal02 = Nothing
        Me.PA08.iBSPruefStatus = Nothing
        Me.PA08.iBSSMOD_ok = False
        Me.PA08.Location = New System.Drawing.Point(347, 181)
        Me.PA08.Margin = New System.Windows.Forms.Padding(4)
        Me.PA08.MaxLength = 3
        Me.PA08.Name = "PA08"
        Me.PA08.Size = New System.Drawing.Size(49, 25)
        Me.PA08.TabIndex = 8
        Me.tipFTaste.SetToolTip(Me.PA08, "Kürzel für diese Positionsart z.B. 'A' für Alternativpositionsart")
        Me.PA08.WordWrap = False
        '
        'PA01
        '
        Me.PA01.AutoSize = False
        Me.PA01.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PA01.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA01.iBSAutoSelect = True
        Me.PA01.iBSFNr = 0
        Me.PA01.iBSMerkmal01 = Nothing
        Me.PA01.iBSMerkmal02 = Nothing
        Me.PA01.iBSPruefStatus = Nothing
        Me.PA01.iBSSMOD_ok = False
        Me.PA01.Location = New System.Drawing.Point(347, 6)
        Me.PA01.Margin = New System.Windows.Forms.Padding(4)
        Me.PA01.MaxLength = 3
        Me.PA01.Name = "PA01"
        Me.PA01.Size = New System.Drawing.Size(49, 25)
        Me.PA01.TabIndex = 1
        Me.PA01.WordWrap = False
        '
        'PA02
        '
        Me.PA02.AutoSize = False
        Me.PA02.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PA02.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA02.iBSAutoSelect = True
        Me.PA02.iBSFNr = 0
        Me.PA02.iBSMerkmal01 = Nothing
        Me.PA02.iBSMerkmal02 = Nothing
        Me.PA02.iBSPruefStatus = Nothing
        Me.PA02.iBSSMOD_ok = False
        Me.PA02.Location = New System.Drawing.Point(347, 31)
        Me.PA02.Margin = New System.Windows.Forms.Padding(4)
        Me.PA02.MaxLength = 3
        Me.PA02.Name = "PA02"
        Me.PA02.Size = New System.Drawing.Size(49, 25)
        Me.PA02.TabIndex = 2
        Me.PA02.WordWrap = False
        '
        'PA03
        '
        Me.PA03.AutoSize = False
        Me.PA03.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PA03.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA03.iBSAutoSelect = True
        Me.PA03.iBSFNr = 0
        Me.PA03.iBSMerkmal01 = Nothing
        Me.PA03.iBSMerkmal02 = Nothing
        Me.PA03.iBSPruefStatus = Nothing
        Me.PA03.iBSSMOD_ok = False
        Me.PA03.Location = New System.Drawing.Point(347, 56)
        Me.PA03.Margin = New System.Windows.Forms.Padding(4)
        Me.PA03.MaxLength = 3
        Me.PA03.Name = "PA03"
        Me.PA03.Size = New System.Drawing.Size(49, 25)
        Me.PA03.TabIndex = 3
        Me.PA03.WordWrap = False
        '
        'PA04
        '
        Me.PA04.AutoSize = False
        Me.PA04.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PA04.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA04.iBSAutoSelect = True
        Me.PA04.iBSFNr = 0
        Me.PA04.iBSMerkmal01 = Nothing
        Me.PA04.iBSMerkmal02 = Nothing
        Me.PA04.iBSPruefStatus = Nothing
        Me.PA04.iBSSMOD_ok = False
        Me.PA04.Location = New System.Drawing.Point(347, 81)
        Me.PA04.Margin = New System.Windows.Forms.Padding(4)
        Me.PA04.MaxLength = 3
        Me.PA04.Name = "PA04"
        Me.PA04.Size = New System.Drawing.Size(49, 25)
        Me.PA04.TabIndex = 4
        Me.PA04.WordWrap = False
        '
        'PA05
        '
        Me.PA05.AutoSize = False
        Me.PA05.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PA05.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA05.iBSAutoSelect = True
        Me.PA05.iBSFNr = 0
        Me.PA05.iBSMerkmal01 = Nothing
        Me.PA05.iBSMerkmal02 = Nothing
        Me.PA05.iBSPruefStatus = Nothing
        Me.PA05.iBSSMOD_ok = False
        Me.PA05.Location = New System.Drawing.Point(347, 106)
        Me.PA05.Margin = New System.Windows.Forms.Padding(4)
        Me.PA05.MaxLength = 3
        Me.PA05.Name = "PA05"
        Me.PA05.Size = New System.Drawing.Size(49, 25)
        Me.PA05.TabIndex = 5
        Me.PA05.WordWrap = False
        '
        'PA06
        '
        Me.PA06.AutoSize = False
        Me.PA06.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PA06.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA06.iBSAutoSelect = True
        Me.PA06.iBSFNr = 0
        Me.PA06.iBSMerkmal01 = Nothing
        Me.PA06.iBSMerkmal02 = Nothing
        Me.PA06.iBSPruefStatus = Nothing
        Me.PA06.iBSSMOD_ok = False
        Me.PA06.Location = New System.Drawing.Point(347, 131)
        Me.PA06.Margin = New System.Windows.Forms.Padding(4)
        Me.PA06.MaxLength = 3
        Me.PA06.Name = "PA06"
        Me.PA06.Size = New System.Drawing.Size(49, 25)
        Me.PA06.TabIndex = 6
        Me.PA06.WordWrap = False
        '
        'PA07
        '
        Me.PA07.AutoSize = False
        Me.PA07.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PA07.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA07.iBSAutoSelect = True
        Me.PA07.iBSFNr = 0
        Me.PA07.iBSMerkmal01 = Nothing
        Me.PA07.iBSMerkmal02 = Nothing
        Me.PA07.iBSPruefStatus = Nothing
        Me.PA07.iBSSMOD_ok = False
        Me.PA07.Location = New System.Drawing.Point(347, 156)
        Me.PA07.Margin = New System.Windows.Forms.Padding(4)
        Me.PA07.MaxLength = 3
        Me.PA07.Name = "PA07"
        Me.PA07.Size = New System.Drawing.Size(49, 25)
        Me.PA07.TabIndex = 7
        Me.PA07.WordWrap = False
        '
        'PA09
        '
        Me.PA09.AutoSize = False
        Me.PA09.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PA09.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA09.iBSAutoSelect = True
        Me.PA09.iBSFNr = 0
        Me.PA09.iBSMerkmal01 = Nothing
        Me.PA09.iBSMerkmal02 = Nothing
        Me.PA09.iBSPruefStatus = Nothing
        Me.PA09.iBSSMOD_ok = False
        Me.PA09.Location = New System.Drawing.Point(347, 206)
        Me.PA09.Margin = New System.Windows.Forms.Padding(4)
        Me.PA09.MaxLength = 3
        Me.PA09.Name = "PA09"
        Me.PA09.Size = New System.Drawing.Size(49, 25)
        Me.PA09.TabIndex = 9
        Me.PA09.WordWrap = False
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 758)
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
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(0, 60)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(905, 385)
        Me.Panel1.TabIndex = 263
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.PAANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSButton1)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA14_XML)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA14_BAR)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.B_AUFAB)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA13_XML)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA13_BAR)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel14)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel13)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA12)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel12)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GroupBox3)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA11)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel11)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA10)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel10)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA09)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA08)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA07)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA06)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA05)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA04)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA03)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA02)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.PA01)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel9)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel8)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel7)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel6)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel5)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel4)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel3)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel1)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel2)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(903, 383)
        Me.SPLITTER_VER.SplitterDistance = 456
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 0
        '
        'PAANZ
        '
        Me.PAANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
    Or System.Windows.Forms.AnchorStyles.Left) _
    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PAANZ.DisplayLayout.Appearance = Appearance23
        Me.PAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance19.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance19.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance19.BorderColor = System.Drawing.SystemColors.Window
        Me.PAANZ.DisplayLayout.GroupByBox.Appearance = Appearance19
        Appearance20.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance20
        Me.PAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance21.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance21.BackColor2 = System.Drawing.SystemColors.Control
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance21
        Me.PAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance35
        Appearance36.BackColor = System.Drawing.SystemColors.Highlight
        Appearance36.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance36
        Me.PAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Me.PAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance24
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PAANZ.DisplayLayout.Override.CellAppearance = Appearance22
        Me.PAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance26.BackColor = System.Drawing.SystemColors.Control
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.PAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance26
        Appearance25.TextHAlignAsString = "Left"
        Me.PAANZ.DisplayLayout.Override.HeaderAppearance = Appearance25
        Me.PAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.PAANZ.DisplayLayout.Override.RowAppearance = Appearance12
        Me.PAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.PAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PAANZ.iBSHilfe_Einsprung = Nothing
        Me.PAANZ.iBSMerkmal01 = Nothing
        Me.PAANZ.iBSMerkmal02 = Nothing
        Me.PAANZ.Location = New System.Drawing.Point(0, 0)
        Me.PAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PAANZ.Name = "PAANZ"
        Me.PAANZ.Size = New System.Drawing.Size(453, 378)
        Me.PAANZ.TabIndex = 61
        '
        'IBSButton1
        '
        Me.IBSButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSButton1.Image = My.Resources.Resources.forwd_16
        Me.IBSButton1.Location = New System.Drawing.Point(316, 341)
        Me.IBSButton1.Name = "IBSButton1"
        Me.IBSButton1.Size = New System.Drawing.Size(27, 25)
        Me.IBSButton1.TabIndex = 326
        Me.IBSButton1.TabStop = False
        UltraToolTipInfo31.ToolTipTextFormatted = "Minimieren/Maximieren des Bauaktenverzeichnisses."
        UltraToolTipInfo31.ToolTipTitle = "Bauakte"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSButton1, UltraToolTipInfo31)
        Me.IBSButton1.UseVisualStyleBackColor = True
        '
        'PA14_XML
        '
        Me.PA14_XML.AutoSize = False
        Me.PA14_XML.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA14_XML.iBSAutoSelect = True
        Me.PA14_XML.iBSFNr = 0
        Me.PA14_XML.iBSMerkmal01 = Nothing
        Me.PA14_XML.iBSMerkmal02 = Nothing
        Me.PA14_XML.iBSPruefStatus = Nothing
        Me.PA14_XML.iBSSMOD_ok = False
        Me.PA14_XML.Location = New System.Drawing.Point(268, 341)
        Me.PA14_XML.Margin = New System.Windows.Forms.Padding(4)
        Me.PA14_XML.MaxLength = 10
        Me.PA14_XML.Name = "PA14_XML"
        Me.PA14_XML.Size = New System.Drawing.Size(49, 25)
        Me.PA14_XML.TabIndex = 324
        UltraToolTipInfo32.ToolTipTextFormatted = "Die XML Codierung <span style=""text-decoration:underline;"">[XXX]</span> wird umge" & _
    "setzt zu Positionsart 1,2,3..."
        Me.UTOOLTIP.SetUltraToolTip(Me.PA14_XML, UltraToolTipInfo32)
        Me.PA14_XML.WordWrap = False
        '
        'PA14_BAR
        '
        Me.PA14_BAR.AutoSize = False
        Me.PA14_BAR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA14_BAR.iBSAutoSelect = True
        Me.PA14_BAR.iBSFNr = 0
        Me.PA14_BAR.iBSMerkmal01 = Nothing
        Me.PA14_BAR.iBSMerkmal02 = Nothing
        Me.PA14_BAR.iBSPruefStatus = Nothing
        Me.PA14_BAR.iBSSMOD_ok = False
        Me.PA14_BAR.Location = New System.Drawing.Point(347, 341)
        Me.PA14_BAR.Margin = New System.Windows.Forms.Padding(4)
        Me.PA14_BAR.MaxLength = 3
        Me.PA14_BAR.Name = "PA14_BAR"
        Me.PA14_BAR.Size = New System.Drawing.Size(49, 25)
        Me.PA14_BAR.TabIndex = 325
        Me.PA14_BAR.WordWrap = False
        '
        'B_AUFAB
        '
        Me.B_AUFAB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_AUFAB.Image = My.Resources.Resources.forwd_16
        Me.B_AUFAB.Location = New System.Drawing.Point(316, 316)
        Me.B_AUFAB.Name = "B_AUFAB"
        Me.B_AUFAB.Size = New System.Drawing.Size(27, 25)
        Me.B_AUFAB.TabIndex = 323
        Me.B_AUFAB.TabStop = False
        UltraToolTipInfo27.ToolTipTextFormatted = "Minimieren/Maximieren des Bauaktenverzeichnisses."
        UltraToolTipInfo27.ToolTipTitle = "Bauakte"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_AUFAB, UltraToolTipInfo27)
        Me.B_AUFAB.UseVisualStyleBackColor = True
        '
        'PA13_XML
        '
        Me.PA13_XML.AutoSize = False
        Me.PA13_XML.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA13_XML.iBSAutoSelect = True
        Me.PA13_XML.iBSFNr = 0
        Me.PA13_XML.iBSMerkmal01 = Nothing
        Me.PA13_XML.iBSMerkmal02 = Nothing
        Me.PA13_XML.iBSPruefStatus = Nothing
        Me.PA13_XML.iBSSMOD_ok = False
        Me.PA13_XML.Location = New System.Drawing.Point(268, 316)
        Me.PA13_XML.Margin = New System.Windows.Forms.Padding(4)
        Me.PA13_XML.MaxLength = 10
        Me.PA13_XML.Name = "PA13_XML"
        Me.PA13_XML.Size = New System.Drawing.Size(49, 25)
        Me.PA13_XML.TabIndex = 13
        UltraToolTipInfo28.ToolTipTextFormatted = "Die XML Codierung <span style=""text-decoration:underline;"">[XXX]</span> wird umge" & _
    "setzt zu Positionsart 1,2,3..."
        Me.UTOOLTIP.SetUltraToolTip(Me.PA13_XML, UltraToolTipInfo28)
        Me.PA13_XML.WordWrap = False
        '
        'PA13_BAR
        '
        Me.PA13_BAR.AutoSize = False
        Me.PA13_BAR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA13_BAR.iBSAutoSelect = True
        Me.PA13_BAR.iBSFNr = 0
        Me.PA13_BAR.iBSMerkmal01 = Nothing
        Me.PA13_BAR.iBSMerkmal02 = Nothing
        Me.PA13_BAR.iBSPruefStatus = Nothing
        Me.PA13_BAR.iBSSMOD_ok = False
        Me.PA13_BAR.Location = New System.Drawing.Point(347, 316)
        Me.PA13_BAR.Margin = New System.Windows.Forms.Padding(4)
        Me.PA13_BAR.MaxLength = 3
        Me.PA13_BAR.Name = "PA13_BAR"
        Me.PA13_BAR.Size = New System.Drawing.Size(49, 25)
        Me.PA13_BAR.TabIndex = 14
        Me.PA13_BAR.WordWrap = False
        '
        'IBSLabel14
        '
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(4, 341)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(255, 25)
        Me.IBSLabel14.TabIndex = 320
        Me.IBSLabel14.Text = "14: XML Codierung [x] ergibt Po.-art=y"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(4, 316)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(255, 25)
        Me.IBSLabel13.TabIndex = 319
        Me.IBSLabel13.Text = "13: XML Codierung [x] ergibt Po.-art=y"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PA12
        '
        Me.PA12.AutoSize = False
        Me.PA12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PA12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA12.iBSAutoSelect = True
        Me.PA12.iBSFNr = 0
        Me.PA12.iBSMerkmal01 = Nothing
        Me.PA12.iBSMerkmal02 = Nothing
        Me.PA12.iBSPruefStatus = Nothing
        Me.PA12.iBSSMOD_ok = False
        Me.PA12.Location = New System.Drawing.Point(347, 291)
        Me.PA12.Margin = New System.Windows.Forms.Padding(4)
        Me.PA12.MaxLength = 3
        Me.PA12.Name = "PA12"
        Me.PA12.Size = New System.Drawing.Size(49, 25)
        Me.PA12.TabIndex = 12
        UltraToolTipInfo29.ToolTipTextFormatted = "Die XML Codierung (<span style=""text-decoration:underline;"">withtotal)</span> erg" & _
    "ibt eine Bedarfsposition <span style=""text-decoration:underline;"">mit</span> GP."
        Me.UTOOLTIP.SetUltraToolTip(Me.PA12, UltraToolTipInfo29)
        Me.PA12.WordWrap = False
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(4, 291)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(332, 25)
        Me.IBSLabel12.TabIndex = 318
        Me.IBSLabel12.Text = "12: Bedarfsposition mit GP (XML) ergibt Po.-art"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(4, 260)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(393, 2)
        Me.GroupBox3.TabIndex = 316
        Me.GroupBox3.TabStop = False
        '
        'PA11
        '
        Me.PA11.AutoSize = False
        Me.PA11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PA11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA11.iBSAutoSelect = True
        Me.PA11.iBSFNr = 0
        Me.PA11.iBSMerkmal01 = Nothing
        Me.PA11.iBSMerkmal02 = Nothing
        Me.PA11.iBSPruefStatus = Nothing
        Me.PA11.iBSSMOD_ok = False
        Me.PA11.Location = New System.Drawing.Point(347, 266)
        Me.PA11.Margin = New System.Windows.Forms.Padding(4)
        Me.PA11.MaxLength = 3
        Me.PA11.Name = "PA11"
        Me.PA11.Size = New System.Drawing.Size(49, 25)
        Me.PA11.TabIndex = 11
        UltraToolTipInfo30.ToolTipTextFormatted = "Die XML Codierung (<span style=""text-decoration:underline;"">withouttotal)</span> " & _
    "ergibt eine Bedarfsposition <span style=""text-decoration:underline;"">ohne</span>" & _
    " GP."
        Me.UTOOLTIP.SetUltraToolTip(Me.PA11, UltraToolTipInfo30)
        Me.PA11.WordWrap = False
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(4, 266)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(332, 25)
        Me.IBSLabel11.TabIndex = 315
        Me.IBSLabel11.Text = "11: Bedafsposition ohne GP  (XML) ergibt Po.-art"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PA10
        '
        Me.PA10.AutoSize = False
        Me.PA10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PA10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA10.iBSAutoSelect = True
        Me.PA10.iBSFNr = 0
        Me.PA10.iBSMerkmal01 = Nothing
        Me.PA10.iBSMerkmal02 = Nothing
        Me.PA10.iBSPruefStatus = Nothing
        Me.PA10.iBSSMOD_ok = False
        Me.PA10.Location = New System.Drawing.Point(347, 231)
        Me.PA10.Margin = New System.Windows.Forms.Padding(4)
        Me.PA10.MaxLength = 3
        Me.PA10.Name = "PA10"
        Me.PA10.Size = New System.Drawing.Size(49, 25)
        Me.PA10.TabIndex = 10
        Me.PA10.WordWrap = False
        '
        'IBSLabel10
        '
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(4, 231)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(332, 25)
        Me.IBSLabel10.TabIndex = 313
        Me.IBSLabel10.Text = "10: Zuschlagsposition GAEB2000 ergibt Po.-art"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(4, 206)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(332, 25)
        Me.IBSLabel9.TabIndex = 303
        Me.IBSLabel9.Text = "09: Schwerpunktposition GAEB2000 ergibt Po.-art"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(4, 181)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(335, 25)
        Me.IBSLabel8.TabIndex = 302
        Me.IBSLabel8.Text = "08: Nachtragsposition GAEB2000 ergibt Po.-art"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(4, 156)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(333, 25)
        Me.IBSLabel7.TabIndex = 301
        Me.IBSLabel7.Text = "07: Entfallende Position GAEB2000 ergibt Po.-art"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(4, 131)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(331, 25)
        Me.IBSLabel6.TabIndex = 300
        Me.IBSLabel6.Text = "06: Stundenlohnposition GAEB2000 ergibt Po.-art"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(4, 106)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(335, 25)
        Me.IBSLabel5.TabIndex = 299
        Me.IBSLabel5.Text = "05: Pauschalposition aus GAEB2000 ergibt Po.-art"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(4, 81)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(335, 25)
        Me.IBSLabel4.TabIndex = 298
        Me.IBSLabel4.Text = "04: Wahlposition aus GAEB2000 ergibt Po.-art"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(4, 56)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(336, 25)
        Me.IBSLabel3.TabIndex = 297
        Me.IBSLabel3.Text = "03: Grundposition aus GAEB2000 ergibt Po.-art"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(4, 31)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(337, 25)
        Me.IBSLabel1.TabIndex = 296
        Me.IBSLabel1.Text = "02: Bedarf 'M' aus GAEB2000 ergibt Po.-art"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(4, 6)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(337, 25)
        Me.IBSLabel2.TabIndex = 295
        Me.IBSLabel2.Text = "01: Bedarf 'E' aus GAEB2000 ergibt Po.-art"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(668, 455)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(232, 25)
        Me.F8.TabIndex = 20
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
        Me.F7.Location = New System.Drawing.Point(468, 455)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(200, 25)
        Me.F7.TabIndex = 21
        Me.F7.Text = "F7: Abbruch"
        Me.F7.UseVisualStyleBackColor = True
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(905, 28)
        Me.mnuPGM.TabIndex = 264
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator4, Me.tsm_NORM, Me.ToolStripSeparator19, Me.tsm_ENDE, Me.ToolStripSeparator23})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(236, 6)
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
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.tsm_INFO, Me.ToolStripSeparator8, Me.tsm_FAVI, Me.ToolStripSeparator10})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(28, 24)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(157, 6)
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator11, Me.tsb_NORM, Me.ToolStripSeparator24})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(905, 25)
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
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 25)
        '
        'KABPE111
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(905, 523)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KABPE111"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABPE111 - Positionsartenersetzungsliste"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA09, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.PAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA14_XML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA14_BAR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA13_XML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA13_BAR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
