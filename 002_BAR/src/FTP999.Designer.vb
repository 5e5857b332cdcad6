Partial Class FTP999
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("PIN Sparkasse", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FTP999))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.TEXT_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GB_FTP = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.RMANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.PASSWORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FTP_DOTNET = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FTP_BAR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FTP_DUMP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FTP_PBO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FTP_Bilder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QCZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RUN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator161 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_IExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Pearl = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_iPhoneTicker = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Apple = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator199 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_YOUTV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Starobserver = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator200 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Google = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Google_Maps = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator201 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Sparkasse = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Anrufweiterleitung = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Fahrplanauskunft = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_DB = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ebay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Telekom_Festnetz = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Telekom_Mobil = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator198 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Explorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FileZilla = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_UltraEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SQL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_DOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PicPick = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator83 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FastMaster = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FastClient = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator57 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FastMaster_Alt = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator106 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_FTP_DOTNET = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_FTP_BAR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_FTP_DUMP = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_FTP_PBO = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TEXT_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GB_FTP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_FTP.SuspendLayout()
        CType(Me.RMANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PASSWORT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'TEXT_ANZ
        '
        Me.TEXT_ANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TEXT_ANZ.Font = New System.Drawing.Font("Courier New", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TEXT_ANZ.iBSAutoSelect = False
        Me.TEXT_ANZ.iBSFNr = 0
        Me.TEXT_ANZ.iBSMerkmal01 = Nothing
        Me.TEXT_ANZ.iBSMerkmal02 = Nothing
        Me.TEXT_ANZ.iBSPruefStatus = Nothing
        Me.TEXT_ANZ.iBSSMOD_ok = False
        Me.TEXT_ANZ.Location = New System.Drawing.Point(3, 3)
        Me.TEXT_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.TEXT_ANZ.MaxLength = 32000
        Me.TEXT_ANZ.Multiline = True
        Me.TEXT_ANZ.Name = "TEXT_ANZ"
        Me.TEXT_ANZ.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TEXT_ANZ.Size = New System.Drawing.Size(659, 608)
        Me.TEXT_ANZ.TabIndex = 17
        Me.tipFTaste.SetToolTip(Me.TEXT_ANZ, "Standardtext der FTP")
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
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
        Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GB_FTP)
        Me.Panel1.Location = New System.Drawing.Point(0, 60)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(667, 616)
        Me.Panel1.TabIndex = 263
        '
        'GB_FTP
        '
        Me.GB_FTP.Controls.Add(Me.RMANZ)
        Me.GB_FTP.Controls.Add(Me.TEXT_ANZ)
        Me.GB_FTP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GB_FTP.iBSHilfe_Einsprung = Nothing
        Me.GB_FTP.iBSMerkmal01 = Nothing
        Me.GB_FTP.iBSMerkmal02 = Nothing
        Me.GB_FTP.Location = New System.Drawing.Point(0, 0)
        Me.GB_FTP.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_FTP.Name = "GB_FTP"
        Me.GB_FTP.Size = New System.Drawing.Size(665, 614)
        Me.GB_FTP.TabIndex = 1
        '
        'RMANZ
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.RMANZ.DisplayLayout.Appearance = Appearance1
        Me.RMANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.RMANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.RMANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RMANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.RMANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance10.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance10.BackColor2 = System.Drawing.SystemColors.Control
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RMANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance10
        Me.RMANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.RMANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RMANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance11
        Appearance12.BackColor = System.Drawing.SystemColors.Highlight
        Appearance12.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.RMANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance12
        Me.RMANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.RMANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Me.RMANZ.DisplayLayout.Override.CardAreaAppearance = Appearance4
        Appearance5.BorderColor = System.Drawing.Color.Silver
        Appearance5.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.RMANZ.DisplayLayout.Override.CellAppearance = Appearance5
        Me.RMANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.RMANZ.DisplayLayout.Override.CellPadding = 0
        Appearance6.BackColor = System.Drawing.SystemColors.Control
        Appearance6.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance6.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.BorderColor = System.Drawing.SystemColors.Window
        Me.RMANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance6
        Appearance7.TextHAlignAsString = "Left"
        Me.RMANZ.DisplayLayout.Override.HeaderAppearance = Appearance7
        Me.RMANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.RMANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Me.RMANZ.DisplayLayout.Override.RowAppearance = Appearance8
        Me.RMANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ControlLight
        Me.RMANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance9
        Me.RMANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.RMANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.RMANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.RMANZ.iBSHilfe_Einsprung = Nothing
        Me.RMANZ.iBSMerkmal01 = Nothing
        Me.RMANZ.iBSMerkmal02 = Nothing
        Me.RMANZ.Location = New System.Drawing.Point(219, 281)
        Me.RMANZ.Name = "RMANZ"
        Me.RMANZ.Size = New System.Drawing.Size(226, 153)
        Me.RMANZ.TabIndex = 310
        Me.RMANZ.Visible = False
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(336, 688)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(315, 25)
        Me.F8.TabIndex = 50
        Me.F8.Text = "F8: Datensicherung"
        Me.F8.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'PASSWORT
        '
        Me.PASSWORT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PASSWORT.AutoSize = False
        Me.PASSWORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PASSWORT.iBSAutoSelect = False
        Me.PASSWORT.iBSFNr = 0
        Me.PASSWORT.iBSMerkmal01 = Nothing
        Me.PASSWORT.iBSMerkmal02 = Nothing
        Me.PASSWORT.iBSPruefStatus = Nothing
        Me.PASSWORT.iBSSMOD_ok = False
        Me.PASSWORT.Location = New System.Drawing.Point(569, 29)
        Me.PASSWORT.MaxLength = 10
        Me.PASSWORT.Name = "PASSWORT"
        Me.PASSWORT.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PASSWORT.Size = New System.Drawing.Size(60, 25)
        Me.PASSWORT.TabIndex = 380
        UltraToolTipInfo6.ToolTipText = "PIN Sparkasse"
        Me.UTOOLTIP.SetUltraToolTip(Me.PASSWORT, UltraToolTipInfo6)
        Me.PASSWORT.WordWrap = False
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(15, 688)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(312, 25)
        Me.F7.TabIndex = 375
        Me.F7.Text = "F7: Ende"
        '
        'mnuPGM
        '
        Me.mnuPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(667, 24)
        Me.mnuPGM.TabIndex = 377
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsm_FTP_DOTNET, Me.tsm_FTP_BAR, Me.tsm_FTP_DUMP, Me.tsm_FTP_PBO, Me.tsm_FTP_Bilder, Me.ToolStripSeparator2, Me.tsm_QCZ, Me.tsm_RUN, Me.ToolStripSeparator19, Me.tsm_NORM, Me.ToolStripSeparator12, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 20)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(263, 6)
        '
        'tsm_FTP_DOTNET
        '
        Me.tsm_FTP_DOTNET.Name = "tsm_FTP_DOTNET"
        Me.tsm_FTP_DOTNET.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.tsm_FTP_DOTNET.Size = New System.Drawing.Size(266, 22)
        Me.tsm_FTP_DOTNET.Text = "FTP DOTNET Upload"
        '
        'tsm_FTP_BAR
        '
        Me.tsm_FTP_BAR.Name = "tsm_FTP_BAR"
        Me.tsm_FTP_BAR.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsm_FTP_BAR.Size = New System.Drawing.Size(266, 22)
        Me.tsm_FTP_BAR.Text = "FTP BAR Upload"
        '
        'tsm_FTP_DUMP
        '
        Me.tsm_FTP_DUMP.Name = "tsm_FTP_DUMP"
        Me.tsm_FTP_DUMP.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.tsm_FTP_DUMP.Size = New System.Drawing.Size(266, 22)
        Me.tsm_FTP_DUMP.Text = "FTP Upload: 'KAIBS'+'DBIBS'"
        '
        'tsm_FTP_PBO
        '
        Me.tsm_FTP_PBO.Name = "tsm_FTP_PBO"
        Me.tsm_FTP_PBO.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsm_FTP_PBO.Size = New System.Drawing.Size(266, 22)
        Me.tsm_FTP_PBO.Text = "FTP Upload: P | B | O"
        '
        'tsm_FTP_Bilder
        '
        Me.tsm_FTP_Bilder.Name = "tsm_FTP_Bilder"
        Me.tsm_FTP_Bilder.Size = New System.Drawing.Size(266, 22)
        Me.tsm_FTP_Bilder.Text = "FTP Upload: Bilder"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(263, 6)
        '
        'tsm_QCZ
        '
        Me.tsm_QCZ.Name = "tsm_QCZ"
        Me.tsm_QCZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.tsm_QCZ.Size = New System.Drawing.Size(266, 22)
        Me.tsm_QCZ.Text = "QuellCodeZeilen ermitteln"
        '
        'tsm_RUN
        '
        Me.tsm_RUN.Name = "tsm_RUN"
        Me.tsm_RUN.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsm_RUN.Size = New System.Drawing.Size(266, 22)
        Me.tsm_RUN.Text = "Anzeige Runmeter"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(263, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(266, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(263, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(266, 22)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(263, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator161, Me.tsm_IExplorer, Me.ToolStripSeparator6, Me.tsm_Explorer, Me.tsm_FileZilla, Me.tsm_UltraEdit, Me.tsm_SQL, Me.tsm_DOS, Me.tsm_PicPick, Me.ToolStripSeparator83, Me.tsm_FastMaster, Me.tsm_FastClient, Me.ToolStripSeparator57, Me.tsm_FastMaster_Alt, Me.ToolStripSeparator106})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(69, 20)
        Me.tsm_HILFE.Text = "&Internet..."
        '
        'ToolStripSeparator161
        '
        Me.ToolStripSeparator161.Name = "ToolStripSeparator161"
        Me.ToolStripSeparator161.Size = New System.Drawing.Size(155, 6)
        '
        'tsm_IExplorer
        '
        Me.tsm_IExplorer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_Pearl, Me.ToolStripSeparator11, Me.tsm_iPhoneTicker, Me.tsm_Apple, Me.ToolStripSeparator199, Me.tsm_YOUTV, Me.tsm_Starobserver, Me.ToolStripSeparator200, Me.tsm_Google, Me.tsm_Google_Maps, Me.ToolStripSeparator201, Me.tsm_Sparkasse, Me.tsm_Anrufweiterleitung, Me.tsm_Fahrplanauskunft, Me.tsm_DB, Me.tsm_ebay, Me.ToolStripSeparator4, Me.tsm_Telekom_Festnetz, Me.tsm_Telekom_Mobil, Me.ToolStripSeparator198})
        Me.tsm_IExplorer.Name = "tsm_IExplorer"
        Me.tsm_IExplorer.Size = New System.Drawing.Size(158, 22)
        Me.tsm_IExplorer.Text = "InternetExplorer"
        Me.tsm_IExplorer.ToolTipText = "Den Internetexplorer aufrufen"
        '
        'tsm_Pearl
        '
        Me.tsm_Pearl.Name = "tsm_Pearl"
        Me.tsm_Pearl.Size = New System.Drawing.Size(192, 22)
        Me.tsm_Pearl.Text = "Homepageverwaltung"
        Me.tsm_Pearl.ToolTipText = "12345678 <PASSWORD>"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(189, 6)
        '
        'tsm_iPhoneTicker
        '
        Me.tsm_iPhoneTicker.Name = "tsm_iPhoneTicker"
        Me.tsm_iPhoneTicker.Size = New System.Drawing.Size(192, 22)
        Me.tsm_iPhoneTicker.Text = "iPhoneTicker"
        '
        'tsm_Apple
        '
        Me.tsm_Apple.Name = "tsm_Apple"
        Me.tsm_Apple.Size = New System.Drawing.Size(192, 22)
        Me.tsm_Apple.Text = "Apple"
        '
        'ToolStripSeparator199
        '
        Me.ToolStripSeparator199.Name = "ToolStripSeparator199"
        Me.ToolStripSeparator199.Size = New System.Drawing.Size(189, 6)
        '
        'tsm_YOUTV
        '
        Me.tsm_YOUTV.Name = "tsm_YOUTV"
        Me.tsm_YOUTV.Size = New System.Drawing.Size(192, 22)
        Me.tsm_YOUTV.Text = "YOUTV"
        '
        'tsm_Starobserver
        '
        Me.tsm_Starobserver.Name = "tsm_Starobserver"
        Me.tsm_Starobserver.Size = New System.Drawing.Size(192, 22)
        Me.tsm_Starobserver.Text = "Starobserver"
        '
        'ToolStripSeparator200
        '
        Me.ToolStripSeparator200.Name = "ToolStripSeparator200"
        Me.ToolStripSeparator200.Size = New System.Drawing.Size(189, 6)
        '
        'tsm_Google
        '
        Me.tsm_Google.Name = "tsm_Google"
        Me.tsm_Google.Size = New System.Drawing.Size(192, 22)
        Me.tsm_Google.Text = "Google"
        '
        'tsm_Google_Maps
        '
        Me.tsm_Google_Maps.Name = "tsm_Google_Maps"
        Me.tsm_Google_Maps.Size = New System.Drawing.Size(192, 22)
        Me.tsm_Google_Maps.Text = "Google Maps"
        '
        'ToolStripSeparator201
        '
        Me.ToolStripSeparator201.Name = "ToolStripSeparator201"
        Me.ToolStripSeparator201.Size = New System.Drawing.Size(189, 6)
        '
        'tsm_Sparkasse
        '
        Me.tsm_Sparkasse.Name = "tsm_Sparkasse"
        Me.tsm_Sparkasse.Size = New System.Drawing.Size(192, 22)
        Me.tsm_Sparkasse.Text = "Sparkasse"
        '
        'tsm_Anrufweiterleitung
        '
        Me.tsm_Anrufweiterleitung.Name = "tsm_Anrufweiterleitung"
        Me.tsm_Anrufweiterleitung.Size = New System.Drawing.Size(192, 22)
        Me.tsm_Anrufweiterleitung.Text = "Anrufweiterleitung"
        '
        'tsm_Fahrplanauskunft
        '
        Me.tsm_Fahrplanauskunft.Name = "tsm_Fahrplanauskunft"
        Me.tsm_Fahrplanauskunft.Size = New System.Drawing.Size(192, 22)
        Me.tsm_Fahrplanauskunft.Text = "Fahrplanauskunft"
        '
        'tsm_DB
        '
        Me.tsm_DB.Name = "tsm_DB"
        Me.tsm_DB.Size = New System.Drawing.Size(192, 22)
        Me.tsm_DB.Text = "DB "
        Me.tsm_DB.ToolTipText = "info@mustermann.example <PASSWORD>"
        '
        'tsm_ebay
        '
        Me.tsm_ebay.Name = "tsm_ebay"
        Me.tsm_ebay.Size = New System.Drawing.Size(192, 22)
        Me.tsm_ebay.Text = "ebay"
        Me.tsm_ebay.ToolTipText = "musternutzer  <PASSWORD>"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(189, 6)
        '
        'tsm_Telekom_Festnetz
        '
        Me.tsm_Telekom_Festnetz.Name = "tsm_Telekom_Festnetz"
        Me.tsm_Telekom_Festnetz.Size = New System.Drawing.Size(192, 22)
        Me.tsm_Telekom_Festnetz.Text = "Telekom_Festnetz"
        Me.tsm_Telekom_Festnetz.ToolTipText = "mustermann.example - <PASSWORD>"
        '
        'tsm_Telekom_Mobil
        '
        Me.tsm_Telekom_Mobil.Name = "tsm_Telekom_Mobil"
        Me.tsm_Telekom_Mobil.Size = New System.Drawing.Size(192, 22)
        Me.tsm_Telekom_Mobil.Text = "Telekom_Mobil"
        Me.tsm_Telekom_Mobil.ToolTipText = "mustermann.example - <PASSWORD>"
        '
        'ToolStripSeparator198
        '
        Me.ToolStripSeparator198.Name = "ToolStripSeparator198"
        Me.ToolStripSeparator198.Size = New System.Drawing.Size(189, 6)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(155, 6)
        '
        'tsm_Explorer
        '
        Me.tsm_Explorer.Name = "tsm_Explorer"
        Me.tsm_Explorer.Size = New System.Drawing.Size(158, 22)
        Me.tsm_Explorer.Text = "Explorer"
        Me.tsm_Explorer.ToolTipText = "Den Windowsexplorer aufrufen"
        '
        'tsm_FileZilla
        '
        Me.tsm_FileZilla.Name = "tsm_FileZilla"
        Me.tsm_FileZilla.Size = New System.Drawing.Size(158, 22)
        Me.tsm_FileZilla.Text = "FileZilla"
        '
        'tsm_UltraEdit
        '
        Me.tsm_UltraEdit.Name = "tsm_UltraEdit"
        Me.tsm_UltraEdit.Size = New System.Drawing.Size(158, 22)
        Me.tsm_UltraEdit.Text = "UltraEdit"
        '
        'tsm_SQL
        '
        Me.tsm_SQL.Name = "tsm_SQL"
        Me.tsm_SQL.Size = New System.Drawing.Size(158, 22)
        Me.tsm_SQL.Text = "SQL Developer"
        '
        'tsm_DOS
        '
        Me.tsm_DOS.Name = "tsm_DOS"
        Me.tsm_DOS.Size = New System.Drawing.Size(158, 22)
        Me.tsm_DOS.Text = "MS DOS"
        '
        'tsm_PicPick
        '
        Me.tsm_PicPick.Name = "tsm_PicPick"
        Me.tsm_PicPick.Size = New System.Drawing.Size(158, 22)
        Me.tsm_PicPick.Text = "PicPick"
        '
        'ToolStripSeparator83
        '
        Me.ToolStripSeparator83.Name = "ToolStripSeparator83"
        Me.ToolStripSeparator83.Size = New System.Drawing.Size(155, 6)
        '
        'tsm_FastMaster
        '
        Me.tsm_FastMaster.Name = "tsm_FastMaster"
        Me.tsm_FastMaster.Size = New System.Drawing.Size(158, 22)
        Me.tsm_FastMaster.Text = "FastMaster"
        '
        'tsm_FastClient
        '
        Me.tsm_FastClient.Name = "tsm_FastClient"
        Me.tsm_FastClient.Size = New System.Drawing.Size(158, 22)
        Me.tsm_FastClient.Text = "FastClient"
        '
        'ToolStripSeparator57
        '
        Me.ToolStripSeparator57.Name = "ToolStripSeparator57"
        Me.ToolStripSeparator57.Size = New System.Drawing.Size(155, 6)
        '
        'tsm_FastMaster_Alt
        '
        Me.tsm_FastMaster_Alt.Name = "tsm_FastMaster_Alt"
        Me.tsm_FastMaster_Alt.Size = New System.Drawing.Size(158, 22)
        Me.tsm_FastMaster_Alt.Text = "FastMaster [Alt]"
        '
        'ToolStripSeparator106
        '
        Me.ToolStripSeparator106.Name = "ToolStripSeparator106"
        Me.ToolStripSeparator106.Size = New System.Drawing.Size(155, 6)
        '
        'toolstripPGM
        '
        Me.toolstripPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.ToolStripSeparator24, Me.tsb_NORM, Me.ToolStripSeparator26, Me.tsb_FTP_DOTNET, Me.ToolStripSeparator3, Me.tsb_FTP_BAR, Me.ToolStripSeparator5, Me.tsb_FTP_DUMP, Me.ToolStripSeparator8, Me.tsb_FTP_PBO, Me.ToolStripSeparator9, Me.ToolStripButton1})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(667, 27)
        Me.toolstripPGM.TabIndex = 378
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 27)
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(24, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_FTP_DOTNET
        '
        Me.tsb_FTP_DOTNET.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_FTP_DOTNET.CheckOnClick = True
        Me.tsb_FTP_DOTNET.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_FTP_DOTNET.Image = CType(resources.GetObject("tsb_FTP_DOTNET.Image"), System.Drawing.Image)
        Me.tsb_FTP_DOTNET.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_FTP_DOTNET.Name = "tsb_FTP_DOTNET"
        Me.tsb_FTP_DOTNET.Size = New System.Drawing.Size(124, 24)
        Me.tsb_FTP_DOTNET.Text = "FTP DOTNET (Strg+D)"
        Me.tsb_FTP_DOTNET.ToolTipText = "Upload der Quellprogramme"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_FTP_BAR
        '
        Me.tsb_FTP_BAR.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tsb_FTP_BAR.CheckOnClick = True
        Me.tsb_FTP_BAR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_FTP_BAR.Image = CType(resources.GetObject("tsb_FTP_BAR.Image"), System.Drawing.Image)
        Me.tsb_FTP_BAR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_FTP_BAR.Name = "tsb_FTP_BAR"
        Me.tsb_FTP_BAR.Size = New System.Drawing.Size(102, 24)
        Me.tsb_FTP_BAR.Text = "FTP BAR (Strg+B)"
        Me.tsb_FTP_BAR.ToolTipText = "Upload der Änderungsmitteilungen, iBSBAR.EXE und DOTNET_BAR.EXE ."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_FTP_DUMP
        '
        Me.tsb_FTP_DUMP.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tsb_FTP_DUMP.CheckOnClick = True
        Me.tsb_FTP_DUMP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_FTP_DUMP.Image = CType(resources.GetObject("tsb_FTP_DUMP.Image"), System.Drawing.Image)
        Me.tsb_FTP_DUMP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_FTP_DUMP.Name = "tsb_FTP_DUMP"
        Me.tsb_FTP_DUMP.Size = New System.Drawing.Size(114, 24)
        Me.tsb_FTP_DUMP.Text = "FTP Dump (Strg+U)"
        Me.tsb_FTP_DUMP.ToolTipText = "Upload der KAIBS und DBIBS"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_FTP_PBO
        '
        Me.tsb_FTP_PBO.BackColor = System.Drawing.Color.Gold
        Me.tsb_FTP_PBO.CheckOnClick = True
        Me.tsb_FTP_PBO.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_FTP_PBO.Image = CType(resources.GetObject("tsb_FTP_PBO.Image"), System.Drawing.Image)
        Me.tsb_FTP_PBO.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_FTP_PBO.Name = "tsb_FTP_PBO"
        Me.tsb_FTP_PBO.Size = New System.Drawing.Size(56, 24)
        Me.tsb_FTP_PBO.Text = "FTP PBO"
        Me.tsb_FTP_PBO.ToolTipText = "Upload P | B | Outlook"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 27)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(15, 688)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(53, 25)
        Me.UPB.TabIndex = 379
        Me.UPB.Text = "[Formatted]"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 60000
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'FTP999
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(667, 753)
        Me.Controls.Add(Me.PASSWORT)
        Me.Controls.Add(Me.UPB)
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
        Me.Name = "FTP999"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FTP - Datensicherung..."
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.PASSWORT, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TEXT_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GB_FTP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_FTP.ResumeLayout(False)
        Me.GB_FTP.PerformLayout()
        CType(Me.RMANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PASSWORT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
