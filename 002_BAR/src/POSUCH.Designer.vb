Partial Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist unmöglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(POSUCH))
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter oder Strg+N" + _
        " in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema:" + _
        " Beginnt mit...", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.DD_SUNA = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.SUNA_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.B_TL99 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UEBERALL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_CALC = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_SUCH1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.cms_M = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cms_MARK = New System.Windows.Forms.ToolStripMenuItem()
        Me.KURZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GESAMT_VA = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GESAMT_DI = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GESAMT_LV = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator42 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPO113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABSA113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABVA220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_STUFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstb_STUFE = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_STWEG = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_U = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_N = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator58 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MARK = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KASU = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KA225B = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KA225B_FM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MAKRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstb_KO1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_DRUZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_LT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.tscb_PA = New System.Windows.Forms.ToolStripComboBox()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_SELECT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_MARK = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_SUNA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.UEBERALL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cms_M.SuspendLayout()
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_VA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_DI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_LV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.Location = New System.Drawing.Point(512, 519)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(176, 25)
        Me.F3.TabIndex = 309
        Me.F3.Text = "F3: Aktualisieren"
        UltraToolTipInfo1.ToolTipTextFormatted = "Die Positionen des Projektes werden neu einlesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F3, UltraToolTipInfo1)
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.Image = My.Resources.Resources.trash_161
        Me.F12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F12.Location = New System.Drawing.Point(948, 519)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(140, 25)
        Me.F12.TabIndex = 281
        Me.F12.Text = "F12: Löschen"
        UltraToolTipInfo2.ToolTipTextFormatted = "Löschen der markierten Positionen im LV!"
        Me.UTOOLTIP.SetUltraToolTip(Me.F12, UltraToolTipInfo2)
        Me.F12.UseVisualStyleBackColor = True
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Image = CType(resources.GetObject("F8.Image"), System.Drawing.Image)
        Me.F8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F8.Location = New System.Drawing.Point(808, 519)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(140, 25)
        Me.F8.TabIndex = 283
        Me.F8.Text = "F8: Excel/PDF"
        UltraToolTipInfo3.ToolTipTextFormatted = "F8: Übergabe aller [oder der markierten] Positionen an Excel oder Anzeige mit PDF" & _
    "."
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo3)
        Me.F8.UseVisualStyleBackColor = True
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 817)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'DD_SUNA
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_SUNA.DisplayLayout.Appearance = Appearance1
        Me.DD_SUNA.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_SUNA.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_SUNA.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_SUNA.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.DD_SUNA.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_SUNA.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.DD_SUNA.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_SUNA.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_SUNA.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_SUNA.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.DD_SUNA.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_SUNA.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.DD_SUNA.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_SUNA.DisplayLayout.Override.CellAppearance = Appearance8
        Me.DD_SUNA.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_SUNA.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_SUNA.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.DD_SUNA.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.DD_SUNA.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_SUNA.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.DD_SUNA.DisplayLayout.Override.RowAppearance = Appearance11
        Me.DD_SUNA.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_SUNA.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.DD_SUNA.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_SUNA.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_SUNA.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_SUNA.iBSMerkmal01 = Nothing
        Me.DD_SUNA.iBSMerkmal02 = Nothing
        Me.DD_SUNA.Location = New System.Drawing.Point(121, 7)
        Me.DD_SUNA.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_SUNA.MaxDropDownItems = 20
        Me.DD_SUNA.Name = "DD_SUNA"
        Me.DD_SUNA.Size = New System.Drawing.Size(500, 25)
        Me.DD_SUNA.TabIndex = 277
        UltraToolTipInfo4.ToolTipTextFormatted = "Suchen nach dem hier eingegebenen Suchbegriff."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_SUNA, UltraToolTipInfo4)
        '
        'SUNA_Label
        '
        Me.SUNA_Label.iBSMerkmal01 = Nothing
        Me.SUNA_Label.iBSMerkmal02 = Nothing
        Me.SUNA_Label.Location = New System.Drawing.Point(8, 7)
        Me.SUNA_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.SUNA_Label.Name = "SUNA_Label"
        Me.SUNA_Label.Size = New System.Drawing.Size(103, 25)
        Me.SUNA_Label.TabIndex = 276
        Me.SUNA_Label.Text = "Suchen nach..."
        Me.SUNA_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.B_TL99)
        Me.Panel1.Controls.Add(Me.UEBERALL)
        Me.Panel1.Controls.Add(Me.B_CALC)
        Me.Panel1.Controls.Add(Me.B_SUCH1)
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Controls.Add(Me.SUNA_Label)
        Me.Panel1.Controls.Add(Me.DD_SUNA)
        Me.Panel1.Location = New System.Drawing.Point(1, 27)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1090, 486)
        Me.Panel1.TabIndex = 280
        '
        'B_TL99
        '
        Me.B_TL99.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_TL99.Image = My.Resources.Resources.del_16
        Me.B_TL99.Location = New System.Drawing.Point(1000, 7)
        Me.B_TL99.Margin = New System.Windows.Forms.Padding(4)
        Me.B_TL99.Name = "B_TL99"
        Me.B_TL99.Size = New System.Drawing.Size(40, 25)
        Me.B_TL99.TabIndex = 300
        UltraToolTipInfo5.ToolTipTextFormatted = "Löschen der Teilleistung <span style=""text-decoration:underline;"">99</span> (=Bie" & _
    "terpreise) bei allen <span style=""text-decoration:underline;"">markierten</span> " & _
    "Positionen!"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_TL99, UltraToolTipInfo5)
        '
        'UEBERALL
        '
        Me.UEBERALL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UEBERALL.AutoSize = False
        Me.UEBERALL.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.UEBERALL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UEBERALL.iBSAutoSelect = True
        Me.UEBERALL.iBSFNr = 0
        Me.UEBERALL.iBSMerkmal01 = Nothing
        Me.UEBERALL.iBSMerkmal02 = Nothing
        Me.UEBERALL.iBSPruefStatus = Nothing
        Me.UEBERALL.iBSSMOD_ok = False
        Me.UEBERALL.Location = New System.Drawing.Point(661, 7)
        Me.UEBERALL.Margin = New System.Windows.Forms.Padding(4)
        Me.UEBERALL.Name = "UEBERALL"
        Me.UEBERALL.Size = New System.Drawing.Size(330, 25)
        Me.UEBERALL.TabIndex = 299
        UltraToolTipInfo6.ToolTipTextFormatted = "Suchen nach diesem Text in den Positionen (Kurz- und Langtext) aller Projekte (En" & _
    "ter=Suchen eingegebenen Text, ESC=Abbruch)."
        UltraToolTipInfo6.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.UEBERALL, UltraToolTipInfo6)
        Me.UEBERALL.Visible = False
        Me.UEBERALL.WordWrap = False
        '
        'B_CALC
        '
        Me.B_CALC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_CALC.Image = My.Resources.Resources.calc_24
        Me.B_CALC.Location = New System.Drawing.Point(1040, 7)
        Me.B_CALC.Margin = New System.Windows.Forms.Padding(4)
        Me.B_CALC.Name = "B_CALC"
        Me.B_CALC.Size = New System.Drawing.Size(40, 25)
        Me.B_CALC.TabIndex = 298
        UltraToolTipInfo7.ToolTipTextFormatted = "Aufruf des Window Rechners."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_CALC, UltraToolTipInfo7)
        '
        'B_SUCH1
        '
        Me.B_SUCH1.Image = My.Resources.Resources.forwd_16
        Me.B_SUCH1.Location = New System.Drawing.Point(621, 7)
        Me.B_SUCH1.Margin = New System.Windows.Forms.Padding(4)
        Me.B_SUCH1.Name = "B_SUCH1"
        Me.B_SUCH1.Size = New System.Drawing.Size(40, 25)
        Me.B_SUCH1.TabIndex = 280
        UltraToolTipInfo8.ToolTipTextFormatted = "&edsp;[Keine Eingabe: Es wird alles eingelesen]"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH1, UltraToolTipInfo8)
        Me.B_SUCH1.UseVisualStyleBackColor = True
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 38)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.OZANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.KURZ)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.LANG)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GESAMT_VA)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GESAMT_DI)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel3)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel2)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel1)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GESAMT_LV)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1086, 447)
        Me.SPLITTER_VER.SplitterDistance = 851
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 255
        '
        'OZANZ
        '
        Me.OZANZ.ContextMenuStrip = Me.cms_M
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance13
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance20
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance23
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.Location = New System.Drawing.Point(0, 0)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(604, 340)
        Me.OZANZ.TabIndex = 4
        '
        'cms_M
        '
        Me.cms_M.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cms_M.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cms_MARK})
        Me.cms_M.Name = "cms"
        Me.cms_M.Size = New System.Drawing.Size(327, 30)
        '
        'cms_MARK
        '
        Me.cms_MARK.Image = My.Resources.Resources.opts_16
        Me.cms_MARK.Name = "cms_MARK"
        Me.cms_MARK.Size = New System.Drawing.Size(326, 26)
        Me.cms_MARK.Text = "Markieren der selektierten Positionen"
        '
        'KURZ
        '
        Me.KURZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance25.BackColor = System.Drawing.Color.White
        Appearance25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.KURZ.Appearance = Appearance25
        Me.KURZ.AutoSize = False
        Me.KURZ.BackColor = System.Drawing.Color.White
        Me.KURZ.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KURZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KURZ.iBSAutoSelect = False
        Me.KURZ.iBSFNr = 0
        Me.KURZ.iBSMerkmal01 = Nothing
        Me.KURZ.iBSMerkmal02 = Nothing
        Me.KURZ.iBSPruefStatus = Nothing
        Me.KURZ.iBSSMOD_ok = False
        Me.KURZ.Location = New System.Drawing.Point(0, 92)
        Me.KURZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KURZ.Multiline = True
        Me.KURZ.Name = "KURZ"
        Me.KURZ.ReadOnly = True
        Me.KURZ.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.KURZ.Size = New System.Drawing.Size(223, 350)
        Me.KURZ.TabIndex = 305
        Me.KURZ.TabStop = False
        '
        'LANG
        '
        Appearance26.BackColor = System.Drawing.Color.White
        Appearance26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LANG.Appearance = Appearance26
        Me.LANG.AutoSize = False
        Me.LANG.BackColor = System.Drawing.Color.White
        Me.LANG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LANG.iBSAutoSelect = False
        Me.LANG.iBSFNr = 0
        Me.LANG.iBSMerkmal01 = Nothing
        Me.LANG.iBSMerkmal02 = Nothing
        Me.LANG.iBSPruefStatus = Nothing
        Me.LANG.iBSSMOD_ok = False
        Me.LANG.Location = New System.Drawing.Point(0, 88)
        Me.LANG.Margin = New System.Windows.Forms.Padding(4)
        Me.LANG.Multiline = True
        Me.LANG.Name = "LANG"
        Me.LANG.Size = New System.Drawing.Size(220, 150)
        Me.LANG.TabIndex = 304
        Me.LANG.TabStop = False
        Me.LANG.Visible = False
        '
        'GESAMT_VA
        '
        Appearance27.TextHAlignAsString = "Right"
        Me.GESAMT_VA.Appearance = Appearance27
        Me.GESAMT_VA.AutoSize = False
        Me.GESAMT_VA.iBSAutoSelect = True
        Me.GESAMT_VA.iBSFNr = 0
        Me.GESAMT_VA.iBSMerkmal01 = Nothing
        Me.GESAMT_VA.iBSMerkmal02 = Nothing
        Me.GESAMT_VA.iBSPruefStatus = Nothing
        Me.GESAMT_VA.iBSSMOD_ok = False
        Me.GESAMT_VA.Location = New System.Drawing.Point(90, 25)
        Me.GESAMT_VA.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_VA.MaxLength = 255
        Me.GESAMT_VA.Name = "GESAMT_VA"
        Me.GESAMT_VA.ReadOnly = True
        Me.GESAMT_VA.Size = New System.Drawing.Size(135, 25)
        Me.GESAMT_VA.TabIndex = 303
        Me.GESAMT_VA.TabStop = False
        Me.GESAMT_VA.WordWrap = False
        '
        'GESAMT_DI
        '
        Appearance28.TextHAlignAsString = "Right"
        Me.GESAMT_DI.Appearance = Appearance28
        Me.GESAMT_DI.AutoSize = False
        Me.GESAMT_DI.iBSAutoSelect = True
        Me.GESAMT_DI.iBSFNr = 0
        Me.GESAMT_DI.iBSMerkmal01 = Nothing
        Me.GESAMT_DI.iBSMerkmal02 = Nothing
        Me.GESAMT_DI.iBSPruefStatus = Nothing
        Me.GESAMT_DI.iBSSMOD_ok = False
        Me.GESAMT_DI.Location = New System.Drawing.Point(90, 50)
        Me.GESAMT_DI.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_DI.MaxLength = 255
        Me.GESAMT_DI.Name = "GESAMT_DI"
        Me.GESAMT_DI.ReadOnly = True
        Me.GESAMT_DI.Size = New System.Drawing.Size(135, 25)
        Me.GESAMT_DI.TabIndex = 302
        Me.GESAMT_DI.TabStop = False
        Me.GESAMT_DI.WordWrap = False
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(0, 25)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel3.TabIndex = 301
        Me.IBSLabel3.Text = "Gesamt VA"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(0, 50)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel2.TabIndex = 300
        Me.IBSLabel2.Text = "Differenz"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(0, 0)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel1.TabIndex = 299
        Me.IBSLabel1.Text = "Gesamt LV"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GESAMT_LV
        '
        Appearance29.TextHAlignAsString = "Right"
        Me.GESAMT_LV.Appearance = Appearance29
        Me.GESAMT_LV.AutoSize = False
        Me.GESAMT_LV.iBSAutoSelect = True
        Me.GESAMT_LV.iBSFNr = 0
        Me.GESAMT_LV.iBSMerkmal01 = Nothing
        Me.GESAMT_LV.iBSMerkmal02 = Nothing
        Me.GESAMT_LV.iBSPruefStatus = Nothing
        Me.GESAMT_LV.iBSSMOD_ok = False
        Me.GESAMT_LV.Location = New System.Drawing.Point(90, 0)
        Me.GESAMT_LV.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_LV.MaxLength = 255
        Me.GESAMT_LV.Name = "GESAMT_LV"
        Me.GESAMT_LV.ReadOnly = True
        Me.GESAMT_LV.Size = New System.Drawing.Size(135, 25)
        Me.GESAMT_LV.TabIndex = 281
        Me.GESAMT_LV.TabStop = False
        Me.GESAMT_LV.WordWrap = False
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Image = My.Resources.Resources.close_16
        Me.F7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F7.Location = New System.Drawing.Point(688, 519)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(120, 25)
        Me.F7.TabIndex = 282
        Me.F7.Text = "F7: Ende"
        UltraToolTipInfo9.ToolTipTextFormatted = "Ende der Anzeige (F7 oder ESC)."
        Me.UTOOLTIP.SetUltraToolTip(Me.F7, UltraToolTipInfo9)
        '
        'mnuPGM
        '
        Me.mnuPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE, Me.tsb_NORM, Me.tscb_PA})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1092, 31)
        Me.mnuPGM.TabIndex = 286
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_PROGRAMME
        '
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator42, Me.tsm_KABPO113, Me.ToolStripSeparator18, Me.tsm_KABSA113, Me.tsm_KABVA220, Me.ToolStripSeparator10, Me.tsm_ENDE, Me.ToolStripSeparator16})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(101, 27)
        Me.tsm_PROGRAMME.Text = "&Programme"
        '
        'ToolStripSeparator42
        '
        Me.ToolStripSeparator42.Name = "ToolStripSeparator42"
        Me.ToolStripSeparator42.Size = New System.Drawing.Size(278, 6)
        '
        'tsm_KABPO113
        '
        Me.tsm_KABPO113.Name = "tsm_KABPO113"
        Me.tsm_KABPO113.Size = New System.Drawing.Size(281, 26)
        Me.tsm_KABPO113.Text = "Positionsverwaltung"
        Me.tsm_KABPO113.ToolTipText = "Verwalten der Positionen"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(278, 6)
        '
        'tsm_KABSA113
        '
        Me.tsm_KABSA113.Name = "tsm_KABSA113"
        Me.tsm_KABSA113.Size = New System.Drawing.Size(281, 26)
        Me.tsm_KABSA113.Text = "Sammeländerung Positionen"
        Me.tsm_KABSA113.ToolTipText = "Tabellarische Änderung verschiedener Positionsdaten"
        '
        'tsm_KABVA220
        '
        Me.tsm_KABVA220.Name = "tsm_KABVA220"
        Me.tsm_KABVA220.Size = New System.Drawing.Size(281, 26)
        Me.tsm_KABVA220.Text = "VA Mengenbearbeitung"
        Me.tsm_KABVA220.ToolTipText = "Verwaltung [VA] bzw. Gegenüberstellung der Umsätze der LV | VA Mengen."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(278, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(281, 26)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(278, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator19, Me.tsm_PRO, Me.ToolStripSeparator12, Me.tsm_STUFE, Me.tsm_STWEG, Me.ToolStripSeparator9, Me.tsm_F, Me.tsm_U, Me.ToolStripSeparator17, Me.tsm_N, Me.ToolStripSeparator58, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_NORM, Me.ToolStripSeparator7})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(95, 27)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(251, 6)
        '
        'tsm_PRO
        '
        Me.tsm_PRO.Image = My.Resources.Resources.ref_32
        Me.tsm_PRO.Name = "tsm_PRO"
        Me.tsm_PRO.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_PRO.Size = New System.Drawing.Size(254, 26)
        Me.tsm_PRO.Text = "Projektwechsel"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(251, 6)
        '
        'tsm_STUFE
        '
        Me.tsm_STUFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tstb_STUFE, Me.ToolStripSeparator14})
        Me.tsm_STUFE.Image = My.Resources.Resources.add_16
        Me.tsm_STUFE.Name = "tsm_STUFE"
        Me.tsm_STUFE.Size = New System.Drawing.Size(254, 26)
        Me.tsm_STUFE.Text = "Stufe einfügen"
        Me.tsm_STUFE.ToolTipText = "Es wird eine zusätzliche Stufe vor der jetztigen höchsten Stufe eingefügt [Stufen" & _
    "nummer im Textfeld]."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(171, 6)
        '
        'tstb_STUFE
        '
        Me.tstb_STUFE.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstb_STUFE.MaxLength = 3
        Me.tstb_STUFE.Name = "tstb_STUFE"
        Me.tstb_STUFE.Size = New System.Drawing.Size(100, 27)
        Me.tstb_STUFE.ToolTipText = "Nummer der Stufe"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_STWEG
        '
        Me.tsm_STWEG.Image = My.Resources.Resources.del_16
        Me.tsm_STWEG.Name = "tsm_STWEG"
        Me.tsm_STWEG.Size = New System.Drawing.Size(254, 26)
        Me.tsm_STWEG.Text = "Stufe entfernen"
        Me.tsm_STWEG.ToolTipText = "Die höchste Stufe wird entfernt."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(251, 6)
        '
        'tsm_F
        '
        Me.tsm_F.Name = "tsm_F"
        Me.tsm_F.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_F.Size = New System.Drawing.Size(254, 26)
        Me.tsm_F.Text = "&Finden"
        Me.tsm_F.ToolTipText = "Einen Suchbegriff dynamisch eingeben, dann mit 'Enter' oder Strg+N navigieren."
        '
        'tsm_U
        '
        Me.tsm_U.CheckOnClick = True
        Me.tsm_U.Name = "tsm_U"
        Me.tsm_U.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.tsm_U.Size = New System.Drawing.Size(254, 26)
        Me.tsm_U.Text = "&Finden (Überall)"
        Me.tsm_U.ToolTipText = "Suchen in allen Projekten: Einen Suchbegriff eingeben, dann mit 'Enter' die Suche" & _
    " starten."
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(251, 6)
        '
        'tsm_N
        '
        Me.tsm_N.Name = "tsm_N"
        Me.tsm_N.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsm_N.Size = New System.Drawing.Size(254, 26)
        Me.tsm_N.Text = "&Navigieren"
        Me.tsm_N.ToolTipText = "Im Positionsexplorer mit der Tastatur navigieren"
        '
        'ToolStripSeparator58
        '
        Me.ToolStripSeparator58.Name = "ToolStripSeparator58"
        Me.ToolStripSeparator58.Size = New System.Drawing.Size(251, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Image = CType(resources.GetObject("tsm_EXCEL.Image"), System.Drawing.Image)
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.Size = New System.Drawing.Size(254, 26)
        Me.tsm_EXCEL.Text = "Export --> Excel/PDF"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(251, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(254, 26)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grösse und Maskenteiler normieren"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(251, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.tsm_MARK, Me.ToolStripSeparator8, Me.tsm_KASU, Me.tsm_KA225B, Me.ToolStripSeparator20, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_LT, Me.ToolStripSeparator11, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator4})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(85, 27)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_MARK
        '
        Me.tsm_MARK.CheckOnClick = True
        Me.tsm_MARK.Name = "tsm_MARK"
        Me.tsm_MARK.Size = New System.Drawing.Size(260, 26)
        Me.tsm_MARK.Text = "Alle Positionen markieren"
        Me.tsm_MARK.ToolTipText = "Aktiviert: Beim Starten des Programmes werden alle Positionen markiert."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_KASU
        '
        Me.tsm_KASU.CheckOnClick = True
        Me.tsm_KASU.Name = "tsm_KASU"
        Me.tsm_KASU.Size = New System.Drawing.Size(260, 26)
        Me.tsm_KASU.Text = "KA mit Stufensummen"
        Me.tsm_KASU.ToolTipText = "Aktiviert: Bei der Suche | Anzeige der Kostenartensummen werden Zwischensummen (=" & _
    "Stufensummen) ermittelt."
        '
        'tsm_KA225B
        '
        Me.tsm_KA225B.CheckOnClick = True
        Me.tsm_KA225B.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_KA225B_FM})
        Me.tsm_KA225B.Name = "tsm_KA225B"
        Me.tsm_KA225B.Size = New System.Drawing.Size(260, 26)
        Me.tsm_KA225B.Text = "KA nach EFB 225B"
        Me.tsm_KA225B.ToolTipText = "Aktiviert: Ausgabe des prozentualen Anteiles am Positions EP (Formblatt EFB 225B)" & _
    "."
        '
        'tsm_KA225B_FM
        '
        Me.tsm_KA225B_FM.CheckOnClick = True
        Me.tsm_KA225B_FM.Name = "tsm_KA225B_FM"
        Me.tsm_KA225B_FM.Size = New System.Drawing.Size(203, 26)
        Me.tsm_KA225B_FM.Text = "Mit Fakturmenge"
        Me.tsm_KA225B_FM.ToolTipText = "Aktiviert: Die Fakturmengen werden ebenfalls ermittelt!"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator15, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator5})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(260, 26)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(234, 6)
        '
        'tsm_EXART_EXCEL
        '
        Me.tsm_EXART_EXCEL.CheckOnClick = True
        Me.tsm_EXART_EXCEL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.tsm_MAKRO, Me.tsm_DRUZ, Me.ToolStripSeparator22})
        Me.tsm_EXART_EXCEL.Name = "tsm_EXART_EXCEL"
        Me.tsm_EXART_EXCEL.Size = New System.Drawing.Size(237, 26)
        Me.tsm_EXART_EXCEL.Text = "Excel"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(241, 6)
        '
        'tsm_MAKRO
        '
        Me.tsm_MAKRO.CheckOnClick = True
        Me.tsm_MAKRO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator23, Me.tstb_KO1, Me.ToolStripSeparator24})
        Me.tsm_MAKRO.Name = "tsm_MAKRO"
        Me.tsm_MAKRO.Size = New System.Drawing.Size(244, 26)
        Me.tsm_MAKRO.Text = "Excelmakro verwenden"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(171, 6)
        '
        'tstb_KO1
        '
        Me.tstb_KO1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tstb_KO1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tstb_KO1.Name = "tstb_KO1"
        Me.tstb_KO1.Size = New System.Drawing.Size(100, 27)
        Me.tstb_KO1.ToolTipText = "Konvertiere Zeichenkette x nach Zeichenkette y (x|y)."
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_DRUZ
        '
        Me.tsm_DRUZ.CheckOnClick = True
        Me.tsm_DRUZ.Name = "tsm_DRUZ"
        Me.tsm_DRUZ.Size = New System.Drawing.Size(244, 26)
        Me.tsm_DRUZ.Text = "Druck OZ verwenden"
        Me.tsm_DRUZ.ToolTipText = "Aktiviert: Statt der Original OZ wird die Druck OZ als Ordnungszahl ausgegeben!"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(241, 6)
        '
        'tsm_EXART_PDF
        '
        Me.tsm_EXART_PDF.CheckOnClick = True
        Me.tsm_EXART_PDF.Name = "tsm_EXART_PDF"
        Me.tsm_EXART_PDF.Size = New System.Drawing.Size(237, 26)
        Me.tsm_EXART_PDF.Text = "PDF"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(234, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(237, 26)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(234, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(260, 26)
        Me.tsm_GRAD.Text = "Schriftgrad [Export]"
        '
        'tsm_08
        '
        Me.tsm_08.CheckOnClick = True
        Me.tsm_08.Name = "tsm_08"
        Me.tsm_08.Size = New System.Drawing.Size(156, 26)
        Me.tsm_08.Text = "8 Punkte"
        '
        'tsm_09
        '
        Me.tsm_09.CheckOnClick = True
        Me.tsm_09.Name = "tsm_09"
        Me.tsm_09.Size = New System.Drawing.Size(156, 26)
        Me.tsm_09.Text = "9 Punkte"
        '
        'tsm_10
        '
        Me.tsm_10.CheckOnClick = True
        Me.tsm_10.Name = "tsm_10"
        Me.tsm_10.Size = New System.Drawing.Size(156, 26)
        Me.tsm_10.Text = "10 Punkte"
        '
        'tsm_11
        '
        Me.tsm_11.CheckOnClick = True
        Me.tsm_11.Name = "tsm_11"
        Me.tsm_11.Size = New System.Drawing.Size(156, 26)
        Me.tsm_11.Text = "11 Punkte"
        '
        'tsm_12
        '
        Me.tsm_12.CheckOnClick = True
        Me.tsm_12.Name = "tsm_12"
        Me.tsm_12.Size = New System.Drawing.Size(156, 26)
        Me.tsm_12.Text = "12 Punkte"
        '
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(260, 26)
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_LT
        '
        Me.tsm_LT.CheckOnClick = True
        Me.tsm_LT.Name = "tsm_LT"
        Me.tsm_LT.Size = New System.Drawing.Size(260, 26)
        Me.tsm_LT.Text = "Mit Langtexten"
        Me.tsm_LT.ToolTipText = "Aktiviert: Die Langtexte der Positionen werden -zusammen mit dem Kurztext- eingele" & _
    "sen und angezeigt."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(260, 26)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(260, 26)
        Me.tsm_TT.Text = "Quicktipps anzeigen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator25, Me.tsm_INFO, Me.tsm_FAVI, Me.ToolStripSeparator26})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(30, 27)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(174, 26)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Image = CType(resources.GetObject("tsm_FAVI.Image"), System.Drawing.Image)
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(174, 26)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(171, 6)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(29, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'tscb_PA
        '
        Me.tscb_PA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tscb_PA.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tscb_PA.Name = "tscb_PA"
        Me.tscb_PA.Size = New System.Drawing.Size(310, 27)
        Me.tscb_PA.ToolTipText = "Positionsarten"
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSAutoSelect = True
        Me.SUEIN.iBSFNr = 0
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.iBSPruefStatus = Nothing
        Me.SUEIN.iBSSMOD_ok = False
        Me.SUEIN.Location = New System.Drawing.Point(5, 519)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(25, 25)
        Me.SUEIN.TabIndex = 296
        UltraToolTipInfo13.ToolTipText = "Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter oder S" & _
    "trg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Sc" & _
    "hema: Beginnt mit..."
        UltraToolTipInfo13.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo13)
        Me.SUEIN.WordWrap = False
        '
        'B_SELECT
        '
        Me.B_SELECT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_SELECT.Image = My.Resources.Resources.skipb_16
        Me.B_SELECT.Location = New System.Drawing.Point(205, 519)
        Me.B_SELECT.Margin = New System.Windows.Forms.Padding(4)
        Me.B_SELECT.Name = "B_SELECT"
        Me.B_SELECT.Size = New System.Drawing.Size(35, 25)
        Me.B_SELECT.TabIndex = 308
        UltraToolTipInfo10.ToolTipTextFormatted = "Markieren aller selektierten Positionen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SELECT, UltraToolTipInfo10)
        Me.B_SELECT.UseVisualStyleBackColor = True
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(263, 519)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(249, 25)
        Me.F2.TabIndex = 297
        Me.F2.Text = "F2: Summen markierter Positionen"
        UltraToolTipInfo11.ToolTipTextFormatted = "Anzeige der Summen der markierten Positionen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo11)
        '
        'B_MARK
        '
        Me.B_MARK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_MARK.Location = New System.Drawing.Point(5, 519)
        Me.B_MARK.Margin = New System.Windows.Forms.Padding(4)
        Me.B_MARK.Name = "B_MARK"
        Me.B_MARK.Size = New System.Drawing.Size(200, 25)
        Me.B_MARK.TabIndex = 298
        Me.B_MARK.Text = "Alle Markieren"
        UltraToolTipInfo12.ToolTipTextFormatted = "Alle Positionen markieren bzw. demarkieren."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_MARK, UltraToolTipInfo12)
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(5, 519)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(50, 25)
        Me.UPB.Step = 1
        Me.UPB.TabIndex = 295
        Me.UPB.Text = "[Formatted]"
        '
        'POSUCH
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1092, 582)
        Me.Controls.Add(Me.B_MARK)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.B_SELECT)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.SUEIN)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.F12)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "POSUCH"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "POSUCH - Positionen"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.SUEIN, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.B_SELECT, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.Controls.SetChildIndex(Me.B_MARK, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_SUNA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.UEBERALL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cms_M.ResumeLayout(False)
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_VA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_DI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_LV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
