Partial Class QUICKY
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("ToolTipText: Download IBSBAR.EXE und iBS Controls. Entpacken nach: I:\DOTNET\IBSBAR", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Download BAR.EXE und iBS Controls. Entpacken nach: I:\IBS\KA\DOTNET!", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktuelles Programm hier ablegen  oder mit 'Entf' [oder rechter Maustaste]  wieder entfer" & _
                "nen.", Infragistics.Win.ToolTipImage.[Default], "Programmfavoriten", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Programm wählen oder mit gedrückter Maustaste zur Favoritenliste hinzufügen", Infragistics.Win.ToolTipImage.[Default], "Programmverzeichnis", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Momentan angezeigtes Projekt hier hinterlegen oder mit 'Entf'  [oder Rechtsklick] wieder en" & _
                "tfernen.", Infragistics.Win.ToolTipImage.[Default], "Projektfavoriten", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Folgeprogrammnummer", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QUICKY))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F4 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.F3 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.IBSBAR_EXE = New CYLARIA.ENTW.iBS.iBSLinkLabel()
        Me.BAR_EXE = New CYLARIA.ENTW.iBS.iBSLinkLabel()
        Me.PFANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SPLITTER_HOR = New System.Windows.Forms.SplitContainer()
        Me.PMANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.PVANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.FOLGE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F9 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.F7 = New System.Windows.Forms.Button()
        Me.F8 = New System.Windows.Forms.Button()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PRSUCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PFANZx = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PMANZx = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPR111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABPO113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss_PRSUCH = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_LOE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_PFHOE = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_PVHOE = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUFMIT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator60 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PFANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PMANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FOLGE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ASYNC = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator88 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PROENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss_PROENDE = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BIS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AM_ALL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AM_KAL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AM_MAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AM_AUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AM_ALF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator124 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Dateistruktur = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator137 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Explorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_IExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FastMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HOTLINE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Miberen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Fenrivia = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator84 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Beck = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator85 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BAR_EXE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_IBSBAR_EXE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.DD_AKTIV = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator125 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_KAL113 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_POSUCH = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_HardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.tsb_TAUSCH = New System.Windows.Forms.ToolStripButton()
        Me.tsb_GSHIFT = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EXPAND = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_KABPO113 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_KABPR111 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_PRSUCH = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.PFANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HOR.Panel1.SuspendLayout()
        Me.SPLITTER_HOR.Panel2.SuspendLayout()
        Me.SPLITTER_HOR.SuspendLayout()
        CType(Me.PMANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PVANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FOLGE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'F4
        '
        Me.F4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F4.iBSHilfe_Einsprung = Nothing
        Me.F4.iBSMerkmal01 = Nothing
        Me.F4.iBSMerkmal02 = Nothing
        Me.F4.Location = New System.Drawing.Point(168, 451)
        Me.F4.Margin = New System.Windows.Forms.Padding(4)
        Me.F4.Name = "F4"
        Me.F4.Size = New System.Drawing.Size(150, 25)
        Me.F4.TabIndex = 12
        Me.F4.Text = "F4: -->Programme"
        Me.tipFTaste.SetToolTip(Me.F4, "Im Programmverzeichnis aufsetzen, dann mit den Pfeiltasten blättern und mit 'Ente" & _
        "r' das gewünschte Programm aufrufen.")
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.iBSHilfe_Einsprung = Nothing
        Me.F3.iBSMerkmal01 = Nothing
        Me.F3.iBSMerkmal02 = Nothing
        Me.F3.Location = New System.Drawing.Point(18, 451)
        Me.F3.Margin = New System.Windows.Forms.Padding(4)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(150, 25)
        Me.F3.TabIndex = 270
        Me.F3.Text = "F3: -->Favoriten"
        Me.tipFTaste.SetToolTip(Me.F3, "Im Favoritenverzeichnis aufsetzen, dann mit den Pfeiltasten blättern und mit 'Ent" & _
        "er' das gewünschte Programm aufrufen.")
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.iBSHilfe_Einsprung = Nothing
        Me.F5.iBSMerkmal01 = Nothing
        Me.F5.iBSMerkmal02 = Nothing
        Me.F5.Location = New System.Drawing.Point(318, 451)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(150, 25)
        Me.F5.TabIndex = 273
        Me.F5.Text = "F5: -->Projekte"
        Me.tipFTaste.SetToolTip(Me.F5, "Projektfavoriten anzeigen und mit den Pfeiltaste wählen")
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 801)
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
        Me.Panel1.Size = New System.Drawing.Size(832, 380)
        Me.Panel1.TabIndex = 263
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.IBSBAR_EXE)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.BAR_EXE)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.PFANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.SPLITTER_HOR)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(830, 378)
        Me.SPLITTER_VER.SplitterDistance = 500
        Me.SPLITTER_VER.TabIndex = 277
        '
        'IBSBAR_EXE
        '
        Me.IBSBAR_EXE.AutoSize = True
        Me.IBSBAR_EXE.iBSMerkmal01 = Nothing
        Me.IBSBAR_EXE.iBSMerkmal02 = Nothing
        Me.IBSBAR_EXE.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.IBSBAR_EXE.Location = New System.Drawing.Point(148, 287)
        Me.IBSBAR_EXE.Name = "IBSBAR_EXE"
        Me.IBSBAR_EXE.Size = New System.Drawing.Size(258, 17)
        Me.IBSBAR_EXE.TabIndex = 316
        Me.IBSBAR_EXE.TabStop = True
        Me.IBSBAR_EXE.Text = "http://downloads.example/IBSBAR.exe"
        UltraToolTipInfo1.ToolTipText = "ToolTipText: Download IBSBAR.EXE und iBS Controls. Entpacken nach: I:\DOTNET\IBSB" & _
            "AR"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSBAR_EXE, UltraToolTipInfo1)
        Me.IBSBAR_EXE.Visible = False
        '
        'BAR_EXE
        '
        Me.BAR_EXE.AutoSize = True
        Me.BAR_EXE.iBSMerkmal01 = Nothing
        Me.BAR_EXE.iBSMerkmal02 = Nothing
        Me.BAR_EXE.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.BAR_EXE.Location = New System.Drawing.Point(148, 262)
        Me.BAR_EXE.Name = "BAR_EXE"
        Me.BAR_EXE.Size = New System.Drawing.Size(307, 17)
        Me.BAR_EXE.TabIndex = 315
        Me.BAR_EXE.TabStop = True
        Me.BAR_EXE.Text = "http://downloads.example/DOTNET_BAR.exe"
        UltraToolTipInfo2.ToolTipText = "Download BAR.EXE und iBS Controls. Entpacken nach: I:\IBS\KA\DOTNET!"
        Me.UTOOLTIP.SetUltraToolTip(Me.BAR_EXE, UltraToolTipInfo2)
        Me.BAR_EXE.Visible = False
        '
        'PFANZ
        '
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PFANZ.DisplayLayout.Appearance = Appearance4
        Me.PFANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PFANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.PFANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PFANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance1
        Me.PFANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PFANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.PFANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PFANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PFANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance16
        Appearance17.BackColor = System.Drawing.SystemColors.Highlight
        Appearance17.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PFANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance17
        Me.PFANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PFANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Me.PFANZ.DisplayLayout.Override.CardAreaAppearance = Appearance20
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PFANZ.DisplayLayout.Override.CellAppearance = Appearance7
        Me.PFANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PFANZ.DisplayLayout.Override.CellPadding = 0
        Appearance18.BackColor = System.Drawing.SystemColors.Control
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.PFANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance18
        Appearance19.TextHAlignAsString = "Left"
        Me.PFANZ.DisplayLayout.Override.HeaderAppearance = Appearance19
        Me.PFANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PFANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Me.PFANZ.DisplayLayout.Override.RowAppearance = Appearance6
        Me.PFANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PFANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance5
        Me.PFANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PFANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PFANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PFANZ.iBSHilfe_Einsprung = Nothing
        Me.PFANZ.iBSMerkmal01 = Nothing
        Me.PFANZ.iBSMerkmal02 = Nothing
        Me.PFANZ.Location = New System.Drawing.Point(3, 32)
        Me.PFANZ.Name = "PFANZ"
        Me.PFANZ.Size = New System.Drawing.Size(160, 159)
        Me.PFANZ.TabIndex = 0
        UltraToolTipInfo3.ToolTipText = "Aktuelles Programm hier ablegen  oder mit 'Entf' [oder rechter Maustaste]  wiede" & _
            "r entfernen."
        UltraToolTipInfo3.ToolTipTitle = "Programmfavoriten"
        Me.UTOOLTIP.SetUltraToolTip(Me.PFANZ, UltraToolTipInfo3)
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
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.PMANZ)
        '
        'SPLITTER_HOR.Panel2
        '
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.PVANZ)
        Me.SPLITTER_HOR.Size = New System.Drawing.Size(324, 376)
        Me.SPLITTER_HOR.SplitterDistance = 237
        Me.SPLITTER_HOR.TabIndex = 2
        '
        'PMANZ
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PMANZ.DisplayLayout.Appearance = Appearance8
        Me.PMANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PMANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.PMANZ.DisplayLayout.GroupByBox.Appearance = Appearance9
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PMANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance10
        Me.PMANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance11.BackColor2 = System.Drawing.SystemColors.Control
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PMANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance11
        Me.PMANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PMANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PMANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance12
        Appearance13.BackColor = System.Drawing.SystemColors.Highlight
        Appearance13.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PMANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance13
        Me.PMANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PMANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Me.PMANZ.DisplayLayout.Override.CardAreaAppearance = Appearance14
        Appearance15.BorderColor = System.Drawing.Color.Silver
        Appearance15.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PMANZ.DisplayLayout.Override.CellAppearance = Appearance15
        Me.PMANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PMANZ.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.PMANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.PMANZ.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.PMANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PMANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.PMANZ.DisplayLayout.Override.RowAppearance = Appearance23
        Me.PMANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PMANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.PMANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PMANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PMANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PMANZ.iBSHilfe_Einsprung = Nothing
        Me.PMANZ.iBSMerkmal01 = Nothing
        Me.PMANZ.iBSMerkmal02 = Nothing
        Me.PMANZ.Location = New System.Drawing.Point(23, 22)
        Me.PMANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PMANZ.Name = "PMANZ"
        Me.PMANZ.Size = New System.Drawing.Size(182, 159)
        Me.PMANZ.TabIndex = 7
        UltraToolTipInfo4.ToolTipText = "Programm wählen oder mit gedrückter Maustaste zur Favoritenliste hinzufügen"
        UltraToolTipInfo4.ToolTipTitle = "Programmverzeichnis"
        Me.UTOOLTIP.SetUltraToolTip(Me.PMANZ, UltraToolTipInfo4)
        Me.PMANZ.Visible = False
        '
        'PVANZ
        '
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PVANZ.DisplayLayout.Appearance = Appearance25
        Me.PVANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PVANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.PVANZ.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PVANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.PVANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PVANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.PVANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PVANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PVANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PVANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.PVANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PVANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Me.PVANZ.DisplayLayout.Override.CardAreaAppearance = Appearance31
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PVANZ.DisplayLayout.Override.CellAppearance = Appearance32
        Me.PVANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PVANZ.DisplayLayout.Override.CellPadding = 0
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.PVANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Appearance34.TextHAlignAsString = "Left"
        Me.PVANZ.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.PVANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PVANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.PVANZ.DisplayLayout.Override.RowAppearance = Appearance35
        Me.PVANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PVANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.PVANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PVANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PVANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PVANZ.iBSHilfe_Einsprung = Nothing
        Me.PVANZ.iBSMerkmal01 = Nothing
        Me.PVANZ.iBSMerkmal02 = Nothing
        Me.PVANZ.Location = New System.Drawing.Point(64, 12)
        Me.PVANZ.Name = "PVANZ"
        Me.PVANZ.Size = New System.Drawing.Size(174, 100)
        Me.PVANZ.TabIndex = 276
        UltraToolTipInfo5.ToolTipText = "Momentan angezeigtes Projekt hier hinterlegen oder mit 'Entf'  [oder Rechtsklick]" & _
            " wieder entfernen."
        UltraToolTipInfo5.ToolTipTitle = "Projektfavoriten"
        Me.UTOOLTIP.SetUltraToolTip(Me.PVANZ, UltraToolTipInfo5)
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'FOLGE
        '
        Me.FOLGE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FOLGE.AutoSize = False
        Me.FOLGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FOLGE.iBSAutoSelect = False
        Me.FOLGE.iBSFNr = 0
        Me.FOLGE.iBSMerkmal01 = Nothing
        Me.FOLGE.iBSMerkmal02 = Nothing
        Me.FOLGE.iBSPruefStatus = Nothing
        Me.FOLGE.iBSSMOD_ok = False
        Me.FOLGE.Location = New System.Drawing.Point(769, 451)
        Me.FOLGE.MaxLength = 4
        Me.FOLGE.Name = "FOLGE"
        Me.FOLGE.Size = New System.Drawing.Size(51, 25)
        Me.FOLGE.TabIndex = 20
        UltraToolTipInfo6.ToolTipText = "Folgeprogrammnummer"
        Me.UTOOLTIP.SetUltraToolTip(Me.FOLGE, UltraToolTipInfo6)
        '
        'F9
        '
        Me.F9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F9.iBSHilfe_Einsprung = Nothing
        Me.F9.iBSMerkmal01 = Nothing
        Me.F9.iBSMerkmal02 = Nothing
        Me.F9.Location = New System.Drawing.Point(668, 451)
        Me.F9.Margin = New System.Windows.Forms.Padding(4)
        Me.F9.Name = "F9"
        Me.F9.Size = New System.Drawing.Size(100, 25)
        Me.F9.TabIndex = 13
        Me.F9.Text = "F9: Folge"
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(468, 451)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(100, 25)
        Me.F7.TabIndex = 267
        Me.F7.Text = "F7: Abbruch"
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(568, 451)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(100, 25)
        Me.F8.TabIndex = 268
        Me.F8.Text = "F8: OK"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_AUFMIT, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(832, 28)
        Me.mnuPGM.TabIndex = 271
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsm_PRSUCH, Me.ToolStripSeparator21, Me.tsm_PFANZx, Me.tsm_PMANZx, Me.ToolStripSeparator24, Me.tsm_KABPR111, Me.tsm_KABPO113, Me.tss_PRSUCH, Me.tsm_NORM, Me.tsm_LOE, Me.ToolStripSeparator7, Me.tsm_ENDE, Me.ToolStripSeparator10, Me.tst_PFHOE, Me.tst_PVHOE, Me.ToolStripSeparator20})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(348, 6)
        '
        'tsm_PRSUCH
        '
        Me.tsm_PRSUCH.Name = "tsm_PRSUCH"
        Me.tsm_PRSUCH.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.tsm_PRSUCH.Size = New System.Drawing.Size(351, 24)
        Me.tsm_PRSUCH.Text = "Projektwechsel"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(348, 6)
        '
        'tsm_PFANZx
        '
        Me.tsm_PFANZx.Name = "tsm_PFANZx"
        Me.tsm_PFANZx.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_PFANZx.Size = New System.Drawing.Size(351, 24)
        Me.tsm_PFANZx.Text = "Aufsetzen mit Favoriten"
        '
        'tsm_PMANZx
        '
        Me.tsm_PMANZx.Name = "tsm_PMANZx"
        Me.tsm_PMANZx.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_PMANZx.Size = New System.Drawing.Size(351, 24)
        Me.tsm_PMANZx.Text = "Aufsetzen mit allen Programmen"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(348, 6)
        '
        'tsm_KABPR111
        '
        Me.tsm_KABPR111.Name = "tsm_KABPR111"
        Me.tsm_KABPR111.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.tsm_KABPR111.Size = New System.Drawing.Size(351, 24)
        Me.tsm_KABPR111.Text = "Projektverwaltung"
        '
        'tsm_KABPO113
        '
        Me.tsm_KABPO113.Name = "tsm_KABPO113"
        Me.tsm_KABPO113.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
        Me.tsm_KABPO113.Size = New System.Drawing.Size(351, 24)
        Me.tsm_KABPO113.Text = "Positionsverwaltung"
        '
        'tss_PRSUCH
        '
        Me.tss_PRSUCH.Name = "tss_PRSUCH"
        Me.tss_PRSUCH.Size = New System.Drawing.Size(348, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(351, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'tsm_LOE
        '
        Me.tsm_LOE.Name = "tsm_LOE"
        Me.tsm_LOE.Size = New System.Drawing.Size(351, 24)
        Me.tsm_LOE.Text = "Alle Favoriten löschen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(348, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(351, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(348, 6)
        '
        'tst_PFHOE
        '
        Me.tst_PFHOE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_PFHOE.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tst_PFHOE.Font = New System.Drawing.Font("Segoe UI", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_PFHOE.ForeColor = System.Drawing.Color.Blue
        Me.tst_PFHOE.MaxLength = 10
        Me.tst_PFHOE.Name = "tst_PFHOE"
        Me.tst_PFHOE.Size = New System.Drawing.Size(40, 30)
        Me.tst_PFHOE.ToolTipText = "Höhe der Programmfavoriten in Pixel [20...]"
        '
        'tst_PVHOE
        '
        Me.tst_PVHOE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_PVHOE.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tst_PVHOE.Font = New System.Drawing.Font("Segoe UI", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_PVHOE.ForeColor = System.Drawing.Color.Blue
        Me.tst_PVHOE.MaxLength = 10
        Me.tst_PVHOE.Name = "tst_PVHOE"
        Me.tst_PVHOE.Size = New System.Drawing.Size(40, 30)
        Me.tst_PVHOE.ToolTipText = "Höhe der Projektfavoriten in Pixel [20...]"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(348, 6)
        '
        'tsm_AUFMIT
        '
        Me.tsm_AUFMIT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator60, Me.tsm_PFANZ, Me.tsm_PMANZ, Me.ToolStripSeparator19, Me.tsm_FOLGE, Me.ToolStripSeparator17})
        Me.tsm_AUFMIT.Name = "tsm_AUFMIT"
        Me.tsm_AUFMIT.Size = New System.Drawing.Size(125, 24)
        Me.tsm_AUFMIT.Text = "&Aufsetzen  mit..."
        Me.tsm_AUFMIT.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator60
        '
        Me.ToolStripSeparator60.Name = "ToolStripSeparator60"
        Me.ToolStripSeparator60.Size = New System.Drawing.Size(222, 6)
        '
        'tsm_PFANZ
        '
        Me.tsm_PFANZ.CheckOnClick = True
        Me.tsm_PFANZ.Name = "tsm_PFANZ"
        Me.tsm_PFANZ.Size = New System.Drawing.Size(225, 24)
        Me.tsm_PFANZ.Text = "Programmfavoriten"
        '
        'tsm_PMANZ
        '
        Me.tsm_PMANZ.CheckOnClick = True
        Me.tsm_PMANZ.Name = "tsm_PMANZ"
        Me.tsm_PMANZ.Size = New System.Drawing.Size(225, 24)
        Me.tsm_PMANZ.Text = "Alle Programmen"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(222, 6)
        '
        'tsm_FOLGE
        '
        Me.tsm_FOLGE.CheckOnClick = True
        Me.tsm_FOLGE.Name = "tsm_FOLGE"
        Me.tsm_FOLGE.Size = New System.Drawing.Size(225, 24)
        Me.tsm_FOLGE.Text = "Folgeprogrammaufruf"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(222, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator39, Me.tsm_ASYNC, Me.ToolStripSeparator88, Me.tsm_PROENDE, Me.tss_PROENDE, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator25})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(377, 6)
        '
        'tsm_ASYNC
        '
        Me.tsm_ASYNC.CheckOnClick = True
        Me.tsm_ASYNC.Name = "tsm_ASYNC"
        Me.tsm_ASYNC.Size = New System.Drawing.Size(380, 24)
        Me.tsm_ASYNC.Text = "Programme parallel [asynchron] aufrufen"
        Me.tsm_ASYNC.ToolTipText = "Aktiviert: Das gewählte Programm wird parallel zur Auswahl aufgerufen."
        '
        'ToolStripSeparator88
        '
        Me.ToolStripSeparator88.Name = "ToolStripSeparator88"
        Me.ToolStripSeparator88.Size = New System.Drawing.Size(377, 6)
        '
        'tsm_PROENDE
        '
        Me.tsm_PROENDE.CheckOnClick = True
        Me.tsm_PROENDE.Name = "tsm_PROENDE"
        Me.tsm_PROENDE.Size = New System.Drawing.Size(380, 24)
        Me.tsm_PROENDE.Text = "Bei Programmende: Programmende abfragen"
        Me.tsm_PROENDE.ToolTipText = "Aktiviert: Beim Beenden des Programmes erfolgt eine zusätzliche Abfrage."
        '
        'tss_PROENDE
        '
        Me.tss_PROENDE.Name = "tss_PROENDE"
        Me.tss_PROENDE.Size = New System.Drawing.Size(377, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(380, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(380, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        Me.tsm_TT.ToolTipText = "Tooltips [das sind die gelben Hilfsfähnchen] temporär ausschalten"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(377, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.tsm_INFO, Me.tsm_BIS, Me.ToolStripMenuItem2, Me.ToolStripSeparator9, Me.tsm_Explorer, Me.tsm_IExplorer, Me.ToolStripSeparator23, Me.tsm_FastMaster, Me.tsm_FAVI, Me.tsm_HOTLINE, Me.ToolStripSeparator12})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(28, 24)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(355, 6)
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(358, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'tsm_BIS
        '
        Me.tsm_BIS.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_BIS.Name = "tsm_BIS"
        Me.tsm_BIS.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsm_BIS.Size = New System.Drawing.Size(358, 24)
        Me.tsm_BIS.Text = "BauauftragsInformationsSystem"
        Me.tsm_BIS.ToolTipText = "BauauftragsInformationsSystem"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_AM_ALL, Me.tsm_AM_KAL, Me.tsm_AM_MAS, Me.tsm_AM_AUS, Me.tsm_AM_ALF, Me.ToolStripSeparator124, Me.tsm_Dateistruktur, Me.ToolStripSeparator137})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(358, 24)
        Me.ToolStripMenuItem2.Text = "Änderungsmitteilungen"
        Me.ToolStripMenuItem2.ToolTipText = "Information zum gewählten Programm"
        '
        'tsm_AM_ALL
        '
        Me.tsm_AM_ALL.Name = "tsm_AM_ALL"
        Me.tsm_AM_ALL.Size = New System.Drawing.Size(202, 24)
        Me.tsm_AM_ALL.Text = "Allgemein"
        '
        'tsm_AM_KAL
        '
        Me.tsm_AM_KAL.Name = "tsm_AM_KAL"
        Me.tsm_AM_KAL.Size = New System.Drawing.Size(202, 24)
        Me.tsm_AM_KAL.Text = "Kalkulation"
        '
        'tsm_AM_MAS
        '
        Me.tsm_AM_MAS.Name = "tsm_AM_MAS"
        Me.tsm_AM_MAS.Size = New System.Drawing.Size(202, 24)
        Me.tsm_AM_MAS.Text = "Mengenermittlung"
        '
        'tsm_AM_AUS
        '
        Me.tsm_AM_AUS.Name = "tsm_AM_AUS"
        Me.tsm_AM_AUS.Size = New System.Drawing.Size(202, 24)
        Me.tsm_AM_AUS.Text = "Ausschreibung"
        '
        'tsm_AM_ALF
        '
        Me.tsm_AM_ALF.Name = "tsm_AM_ALF"
        Me.tsm_AM_ALF.Size = New System.Drawing.Size(202, 24)
        Me.tsm_AM_ALF.Text = "Allgemeinfaktura"
        '
        'ToolStripSeparator124
        '
        Me.ToolStripSeparator124.Name = "ToolStripSeparator124"
        Me.ToolStripSeparator124.Size = New System.Drawing.Size(199, 6)
        '
        'tsm_Dateistruktur
        '
        Me.tsm_Dateistruktur.Name = "tsm_Dateistruktur"
        Me.tsm_Dateistruktur.Size = New System.Drawing.Size(202, 24)
        Me.tsm_Dateistruktur.Text = "Neue Dateistruktur"
        Me.tsm_Dateistruktur.ToolTipText = "Anleitung zum Erzeugen der neuen Dateistruktur: I:\DOTNET\IBSBAR\..."
        '
        'ToolStripSeparator137
        '
        Me.ToolStripSeparator137.Name = "ToolStripSeparator137"
        Me.ToolStripSeparator137.Size = New System.Drawing.Size(199, 6)
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(355, 6)
        '
        'tsm_Explorer
        '
        Me.tsm_Explorer.Name = "tsm_Explorer"
        Me.tsm_Explorer.Size = New System.Drawing.Size(358, 24)
        Me.tsm_Explorer.Text = "Explorer"
        Me.tsm_Explorer.ToolTipText = "Den Windowsexplorer aufrufen"
        '
        'tsm_IExplorer
        '
        Me.tsm_IExplorer.Name = "tsm_IExplorer"
        Me.tsm_IExplorer.Size = New System.Drawing.Size(358, 24)
        Me.tsm_IExplorer.Text = "InternetExplorer"
        Me.tsm_IExplorer.ToolTipText = "Den Internetexplorer aufrufen"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(355, 6)
        '
        'tsm_FastMaster
        '
        Me.tsm_FastMaster.Name = "tsm_FastMaster"
        Me.tsm_FastMaster.Size = New System.Drawing.Size(358, 24)
        Me.tsm_FastMaster.Text = "FastMaster"
        Me.tsm_FastMaster.Visible = False
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Image = CType(resources.GetObject("tsm_FAVI.Image"), System.Drawing.Image)
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(358, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'tsm_HOTLINE
        '
        Me.tsm_HOTLINE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator27, Me.tsm_Miberen, Me.tsm_Fenrivia, Me.ToolStripSeparator84, Me.tsm_Beck, Me.ToolStripSeparator85, Me.tsm_BAR_EXE, Me.tsm_IBSBAR_EXE, Me.ToolStripSeparator50, Me.DD_AKTIV, Me.ToolStripSeparator125})
        Me.tsm_HOTLINE.Image = CType(resources.GetObject("tsm_HOTLINE.Image"), System.Drawing.Image)
        Me.tsm_HOTLINE.Name = "tsm_HOTLINE"
        Me.tsm_HOTLINE.Size = New System.Drawing.Size(358, 24)
        Me.tsm_HOTLINE.Text = "Hotline • Download"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(569, 6)
        '
        'tsm_Miberen
        '
        Me.tsm_Miberen.Image = CType(resources.GetObject("tsm_Miberen.Image"), System.Drawing.Image)
        Me.tsm_Miberen.Name = "tsm_Miberen"
        Me.tsm_Miberen.Size = New System.Drawing.Size(572, 24)
        Me.tsm_Miberen.Text = "A. Muster · 0000 000000 · kontakt@support.example"
        Me.tsm_Miberen.ToolTipText = "Bauauftragsrechnung"
        '
        'tsm_Fenrivia
        '
        Me.tsm_Fenrivia.Image = CType(resources.GetObject("tsm_Fenrivia.Image"), System.Drawing.Image)
        Me.tsm_Fenrivia.Name = "tsm_Fenrivia"
        Me.tsm_Fenrivia.Size = New System.Drawing.Size(572, 24)
        Me.tsm_Fenrivia.Text = "B. Beispiel · 0000 000001 · b_beispiel@service.example"
        Me.tsm_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        '
        'ToolStripSeparator84
        '
        Me.ToolStripSeparator84.Name = "ToolStripSeparator84"
        Me.ToolStripSeparator84.Size = New System.Drawing.Size(569, 6)
        '
        'tsm_Beck
        '
        Me.tsm_Beck.Image = CType(resources.GetObject("tsm_Beck.Image"), System.Drawing.Image)
        Me.tsm_Beck.Name = "tsm_Beck"
        Me.tsm_Beck.Size = New System.Drawing.Size(572, 24)
        Me.tsm_Beck.Text = "C. Probe · 0000 000002 · c_probe@service.example"
        Me.tsm_Beck.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator85
        '
        Me.ToolStripSeparator85.Name = "ToolStripSeparator85"
        Me.ToolStripSeparator85.Size = New System.Drawing.Size(569, 6)
        '
        'tsm_BAR_EXE
        '
        Me.tsm_BAR_EXE.Image = CType(resources.GetObject("tsm_BAR_EXE.Image"), System.Drawing.Image)
        Me.tsm_BAR_EXE.Name = "tsm_BAR_EXE"
        Me.tsm_BAR_EXE.Size = New System.Drawing.Size(572, 24)
        Me.tsm_BAR_EXE.Text = "Download Bauauftragsrechnung [I:\IBS\KA\DOTNET...][Alte Dateistruktur]"
        Me.tsm_BAR_EXE.ToolTipText = "Update BAR"
        '
        'tsm_IBSBAR_EXE
        '
        Me.tsm_IBSBAR_EXE.Image = CType(resources.GetObject("tsm_IBSBAR_EXE.Image"), System.Drawing.Image)
        Me.tsm_IBSBAR_EXE.Name = "tsm_IBSBAR_EXE"
        Me.tsm_IBSBAR_EXE.Size = New System.Drawing.Size(572, 24)
        Me.tsm_IBSBAR_EXE.Text = "Download Bauauftragsrechnung [I:\DOTNET\IBSBAR...][Neue Dateistruktur]"
        Me.tsm_IBSBAR_EXE.ToolTipText = "Update BAR"
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(569, 6)
        '
        'DD_AKTIV
        '
        Me.DD_AKTIV.Name = "DD_AKTIV"
        Me.DD_AKTIV.Size = New System.Drawing.Size(300, 28)
        Me.DD_AKTIV.ToolTipText = "Momentan aktive Benutzer der Bauauftragsrechnung"
        '
        'ToolStripSeparator125
        '
        Me.ToolStripSeparator125.Name = "ToolStripSeparator125"
        Me.ToolStripSeparator125.Size = New System.Drawing.Size(569, 6)
        Me.ToolStripSeparator125.Visible = False
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(355, 6)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_KAL113
        '
        Me.tsb_KAL113.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL113.Image = CType(resources.GetObject("tsb_KAL113.Image"), System.Drawing.Image)
        Me.tsb_KAL113.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL113.Name = "tsb_KAL113"
        Me.tsb_KAL113.Size = New System.Drawing.Size(23, 24)
        Me.tsb_KAL113.Text = "Positionsliste"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_POSUCH
        '
        Me.tsb_POSUCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_POSUCH.Image = CType(resources.GetObject("tsb_POSUCH.Image"), System.Drawing.Image)
        Me.tsb_POSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_POSUCH.Name = "tsb_POSUCH"
        Me.tsb_POSUCH.Size = New System.Drawing.Size(23, 24)
        Me.tsb_POSUCH.Text = "Suchen"
        Me.tsb_POSUCH.ToolTipText = "Suchen nach Positionen des aktuellen Projektes"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = CType(resources.GetObject("tsb_CALC.Image"), System.Drawing.Image)
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 24)
        Me.tsb_CALC.Text = "Rechner"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_HardCopy
        '
        Me.tsb_HardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_HardCopy.Image = CType(resources.GetObject("tsb_HardCopy.Image"), System.Drawing.Image)
        Me.tsb_HardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_HardCopy.Name = "tsb_HardCopy"
        Me.tsb_HardCopy.Size = New System.Drawing.Size(23, 24)
        Me.tsb_HardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = CType(resources.GetObject("tsb_EDITOR.Image"), System.Drawing.Image)
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 24)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 27)
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = Global.BAR.My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'tsb_TAUSCH
        '
        Me.tsb_TAUSCH.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_TAUSCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_TAUSCH.Image = Global.BAR.My.Resources.Resources.redo_16
        Me.tsb_TAUSCH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_TAUSCH.Name = "tsb_TAUSCH"
        Me.tsb_TAUSCH.Size = New System.Drawing.Size(23, 24)
        Me.tsb_TAUSCH.ToolTipText = "Vertauschen Programme<>Projektfavoriten"
        '
        'tsb_GSHIFT
        '
        Me.tsb_GSHIFT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_GSHIFT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_GSHIFT.Image = Global.BAR.My.Resources.Resources.play_16
        Me.tsb_GSHIFT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_GSHIFT.Name = "tsb_GSHIFT"
        Me.tsb_GSHIFT.Size = New System.Drawing.Size(23, 24)
        Me.tsb_GSHIFT.ToolTipText = "Vertauschung der Datenraster im Uhrzeigersinn."
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_EXPAND
        '
        Me.tsb_EXPAND.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_EXPAND.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EXPAND.Image = Global.BAR.My.Resources.Resources.down_16
        Me.tsb_EXPAND.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EXPAND.Name = "tsb_EXPAND"
        Me.tsb_EXPAND.Size = New System.Drawing.Size(23, 24)
        Me.tsb_EXPAND.ToolTipText = "Umschalten Projektfavoriten|Allen Programmen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_KABPO113
        '
        Me.tsb_KABPO113.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_KABPO113.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_KABPO113.CheckOnClick = True
        Me.tsb_KABPO113.Image = Global.BAR.My.Resources.Resources.forwd_16
        Me.tsb_KABPO113.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsb_KABPO113.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KABPO113.Name = "tsb_KABPO113"
        Me.tsb_KABPO113.Size = New System.Drawing.Size(97, 24)
        Me.tsb_KABPO113.Text = "Positionen"
        Me.tsb_KABPO113.ToolTipText = "Positionen verwalten"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_KABPR111
        '
        Me.tsb_KABPR111.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_KABPR111.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_KABPR111.CheckOnClick = True
        Me.tsb_KABPR111.Image = Global.BAR.My.Resources.Resources.forwd_16
        Me.tsb_KABPR111.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsb_KABPR111.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KABPR111.Name = "tsb_KABPR111"
        Me.tsb_KABPR111.Size = New System.Drawing.Size(83, 24)
        Me.tsb_KABPR111.Text = "Projekte"
        Me.tsb_KABPR111.ToolTipText = "Projekte verwalten"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_PRSUCH
        '
        Me.tsb_PRSUCH.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_PRSUCH.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_PRSUCH.CheckOnClick = True
        Me.tsb_PRSUCH.Image = CType(resources.GetObject("tsb_PRSUCH.Image"), System.Drawing.Image)
        Me.tsb_PRSUCH.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsb_PRSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_PRSUCH.Name = "tsb_PRSUCH"
        Me.tsb_PRSUCH.Size = New System.Drawing.Size(127, 24)
        Me.tsb_PRSUCH.Text = "Projektwechsel"
        Me.tsb_PRSUCH.ToolTipText = "Neues Projekt auswählen"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 27)
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator4, Me.tsb_KAL113, Me.ToolStripSeparator2, Me.tsb_POSUCH, Me.ToolStripSeparator1, Me.tsb_CALC, Me.ToolStripSeparator13, Me.tsb_HardCopy, Me.ToolStripSeparator11, Me.tsb_EDITOR, Me.ToolStripSeparator22, Me.ToolStripSeparator16, Me.tsb_NORM, Me.tsb_TAUSCH, Me.tsb_GSHIFT, Me.ToolStripSeparator26, Me.tsb_EXPAND, Me.ToolStripSeparator5, Me.tsb_KABPO113, Me.ToolStripSeparator3, Me.tsb_KABPR111, Me.ToolStripSeparator15, Me.tsb_PRSUCH, Me.ToolStripSeparator18})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(832, 27)
        Me.toolstripPGM.TabIndex = 272
        '
        'QUICKY
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(832, 513)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.F4)
        Me.Controls.Add(Me.F9)
        Me.Controls.Add(Me.FOLGE)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.Name = "QUICKY"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Programmfavoriten"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.FOLGE, 0)
        Me.Controls.SetChildIndex(Me.F9, 0)
        Me.Controls.SetChildIndex(Me.F4, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.PerformLayout()
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.PFANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.ResumeLayout(False)
        CType(Me.PMANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PVANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FOLGE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
