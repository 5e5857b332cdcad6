Partial Class KABTA315
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABTA315))
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Initialisierung für das Aufmaßblatt (50, 100, 200...).", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Verwaltung aller Aufmaßblätter inkl. der Blattsummen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Schrittweite (0,1,2...5) für den Index, dann mit 'Enter' weiter.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Initialisierung für das Aufmaßblatt (50, 100, 200...).", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Vorgabesätze anfügen", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Blattsumme in €", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebnen Ansätze in der Datenbank!", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_LV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ADD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_OZANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EXPAND = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_UM = New System.Windows.Forms.ToolStripButton()
        Me.TSDD_KOM = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.MEEIN = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SPLITTER_HOO = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_HO1 = New System.Windows.Forms.SplitContainer()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.VORGABE_XXX = New System.Windows.Forms.NumericUpDown()
        Me.BLANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SPLITTER_HOR = New System.Windows.Forms.SplitContainer()
        Me.KURZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.RTB_LANG = New System.Windows.Forms.RichTextBox()
        Me.LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LL_RTFTexte = New combit.Reporting.ListLabel(Me.components)
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.SCHRITT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.VORGABE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_ADD = New CYLARIA.ENTW.iBS.iBSButton()
        Me.BLATT_SUM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.BLATT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BLATT_T01 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.START_ADR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.MEEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_HOO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HOO.Panel1.SuspendLayout()
        Me.SPLITTER_HOO.Panel2.SuspendLayout()
        Me.SPLITTER_HOO.SuspendLayout()
        CType(Me.SPLITTER_HO1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HO1.Panel1.SuspendLayout()
        Me.SPLITTER_HO1.Panel2.SuspendLayout()
        Me.SPLITTER_HO1.SuspendLayout()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VORGABE_XXX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HOR.Panel1.SuspendLayout()
        Me.SPLITTER_HOR.Panel2.SuspendLayout()
        Me.SPLITTER_HOR.SuspendLayout()
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SCHRITT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VORGABE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BLATT_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BLATT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BLATT_T01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.START_ADR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(7, 60)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(115, 25)
        Me.IBSLabel1.TabIndex = 297
        Me.IBSLabel1.Text = "Aufmaßblatt-Nr.:"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel1, "Aufmaßblattnummer (01...)")
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(732, 60)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.IBSLabel2.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel2.TabIndex = 305
        Me.IBSLabel2.Text = ":Startadresse"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel2, "Startadresse (0001A0...):")
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(912, 60)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.IBSLabel3.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel3.TabIndex = 307
        Me.IBSLabel3.Text = ":Indizierung"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel3, "Startadresse (0001A0...):")
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(1052, 61)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.IBSLabel4.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel4.TabIndex = 311
        Me.IBSLabel4.Text = ":Vorgabesätze"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel4, "Startadresse (0001A0...):")
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 1233)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1262, 28)
        Me.MenuStrip1.TabIndex = 271
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.tsm_LV, Me.ToolStripSeparator3, Me.tsm_ADD, Me.tsm_OZANZ, Me.ToolStripSeparator16, Me.tsm_NORM, Me.ToolStripSeparator10, Me.tsm_ENDE, Me.ToolStripSeparator17})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_LV
        '
        Me.tsm_LV.Name = "tsm_LV"
        Me.tsm_LV.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsm_LV.Size = New System.Drawing.Size(356, 24)
        Me.tsm_LV.Text = "Vorgabesätze = LV"
        Me.tsm_LV.ToolTipText = "Alle Positionen werden als Vorgabe angezeigt."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_ADD
        '
        Me.tsm_ADD.Name = "tsm_ADD"
        Me.tsm_ADD.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_ADD.Size = New System.Drawing.Size(356, 24)
        Me.tsm_ADD.Text = "Vorgabesätze &anfügen"
        Me.tsm_ADD.ToolTipText = "Vorgabesätze anfügen"
        '
        'tsm_OZANZ
        '
        Me.tsm_OZANZ.Name = "tsm_OZANZ"
        Me.tsm_OZANZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsm_OZANZ.Size = New System.Drawing.Size(356, 24)
        Me.tsm_OZANZ.Text = "Im Leistungsverzeichnis aufsetzen"
        Me.tsm_OZANZ.ToolTipText = "Im Leistungsverzeichnis aufsetzen, dann mit den Pfeiltasten... wählen, mit Enter " &
    "übernehmen."
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(356, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grösse und Maskenteiler normieren"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(356, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(353, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator18, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator7})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(204, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(204, 24)
        Me.tsm_TT.Text = "Tooltip anzeigen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsm_INFO, Me.tsm_FAVI, Me.ToolStripSeparator2})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(28, 24)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(157, 6)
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(157, 6)
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator19, Me.tsb_CALC, Me.ToolStripSeparator20, Me.tsb_EDITOR, Me.ToolStripSeparator21, Me.tsbHardCopy, Me.ToolStripSeparator22, Me.tsb_EXPAND, Me.ToolStripSeparator5, Me.tsb_NORM, Me.ToolStripSeparator26, Me.tsb_UM, Me.TSDD_KOM, Me.ToolStripSeparator4})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1262, 27)
        Me.toolstripPGM.TabIndex = 272
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 27)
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
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 27)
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
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 27)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 24)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_EXPAND
        '
        Me.tsb_EXPAND.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EXPAND.Image = CType(resources.GetObject("tsb_EXPAND.Image"), System.Drawing.Image)
        Me.tsb_EXPAND.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EXPAND.Name = "tsb_EXPAND"
        Me.tsb_EXPAND.Size = New System.Drawing.Size(23, 24)
        Me.tsb_EXPAND.ToolTipText = "Aufklappen/Zuklappen aller Stufen."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = CType(resources.GetObject("tsb_NORM.Image"), System.Drawing.Image)
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_UM
        '
        Me.tsb_UM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_UM.CheckOnClick = True
        Me.tsb_UM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_UM.Image = CType(resources.GetObject("tsb_UM.Image"), System.Drawing.Image)
        Me.tsb_UM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_UM.Name = "tsb_UM"
        Me.tsb_UM.Size = New System.Drawing.Size(23, 24)
        Me.tsb_UM.ToolTipText = "Umschalten Mengenermittlung rechts oder links vom Leistungsverzeichnis."
        '
        'TSDD_KOM
        '
        Me.TSDD_KOM.AutoSize = False
        Me.TSDD_KOM.Image = My.Resources.Resources.cart_16
        Me.TSDD_KOM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSDD_KOM.Name = "TSDD_KOM"
        Me.TSDD_KOM.Size = New System.Drawing.Size(130, 24)
        Me.TSDD_KOM.Text = "Kommentare"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 27)
        '
        'UltraGridExcelExporter
        '
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(0, 100)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1260, 795)
        Me.Panel1.TabIndex = 280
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
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.MEEIN)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.SPLITTER_HOO)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1258, 793)
        Me.SPLITTER_VER.SplitterDistance = 1100
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 257
        '
        'MEEIN
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.MEEIN.DisplayLayout.Appearance = Appearance9
        Me.MEEIN.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.MEEIN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.MEEIN.DisplayLayout.GroupByBox.Appearance = Appearance10
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MEEIN.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance11
        Me.MEEIN.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance12.BackColor2 = System.Drawing.SystemColors.Control
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance12.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MEEIN.DisplayLayout.GroupByBox.PromptAppearance = Appearance12
        Me.MEEIN.DisplayLayout.MaxColScrollRegions = 1
        Me.MEEIN.DisplayLayout.MaxRowScrollRegions = 1
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MEEIN.DisplayLayout.Override.ActiveCellAppearance = Appearance13
        Appearance14.BackColor = System.Drawing.SystemColors.Highlight
        Appearance14.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.MEEIN.DisplayLayout.Override.ActiveRowAppearance = Appearance14
        Me.MEEIN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.MEEIN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Me.MEEIN.DisplayLayout.Override.CardAreaAppearance = Appearance15
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Appearance16.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.MEEIN.DisplayLayout.Override.CellAppearance = Appearance16
        Me.MEEIN.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.MEEIN.DisplayLayout.Override.CellPadding = 0
        Appearance17.BackColor = System.Drawing.SystemColors.Control
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.MEEIN.DisplayLayout.Override.GroupByRowAppearance = Appearance17
        Appearance18.TextHAlignAsString = "Left"
        Me.MEEIN.DisplayLayout.Override.HeaderAppearance = Appearance18
        Me.MEEIN.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.MEEIN.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.Color.Silver
        Me.MEEIN.DisplayLayout.Override.RowAppearance = Appearance19
        Me.MEEIN.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance20.BackColor = System.Drawing.SystemColors.ControlLight
        Me.MEEIN.DisplayLayout.Override.TemplateAddRowAppearance = Appearance20
        Me.MEEIN.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.MEEIN.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.MEEIN.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.MEEIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MEEIN.iBSHilfe_Einsprung = Nothing
        Me.MEEIN.iBSMerkmal01 = Nothing
        Me.MEEIN.iBSMerkmal02 = Nothing
        Me.MEEIN.Location = New System.Drawing.Point(0, 0)
        Me.MEEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.MEEIN.Name = "MEEIN"
        Me.MEEIN.Size = New System.Drawing.Size(1098, 791)
        Me.MEEIN.TabIndex = 4
        '
        'SPLITTER_HOO
        '
        Me.SPLITTER_HOO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HOO.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HOO.Name = "SPLITTER_HOO"
        Me.SPLITTER_HOO.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HOO.Panel1
        '
        Me.SPLITTER_HOO.Panel1.Controls.Add(Me.SPLITTER_HO1)
        '
        'SPLITTER_HOO.Panel2
        '
        Me.SPLITTER_HOO.Panel2.Controls.Add(Me.SPLITTER_HOR)
        Me.SPLITTER_HOO.Size = New System.Drawing.Size(151, 791)
        Me.SPLITTER_HOO.SplitterDistance = 600
        Me.SPLITTER_HOO.TabIndex = 821
        '
        'SPLITTER_HO1
        '
        Me.SPLITTER_HO1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HO1.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HO1.Name = "SPLITTER_HO1"
        Me.SPLITTER_HO1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HO1.Panel1
        '
        Me.SPLITTER_HO1.Panel1.Controls.Add(Me.OZANZ)
        Me.SPLITTER_HO1.Panel1.Controls.Add(Me.VORGABE_XXX)
        Me.SPLITTER_HO1.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SPLITTER_HO1.Panel2
        '
        Me.SPLITTER_HO1.Panel2.Controls.Add(Me.BLANZ)
        Me.SPLITTER_HO1.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SPLITTER_HO1.Size = New System.Drawing.Size(151, 600)
        Me.SPLITTER_HO1.SplitterDistance = 300
        Me.SPLITTER_HO1.TabIndex = 821
        Me.SPLITTER_HO1.TabStop = False
        '
        'OZANZ
        '
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance21
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance22.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance22
        Appearance23.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance23
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance24.BackColor2 = System.Drawing.SystemColors.Control
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance24.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance24
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance25
        Appearance1.BackColor = System.Drawing.SystemColors.Highlight
        Appearance1.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance1
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance2
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Appearance3.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance3
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance4.BackColor = System.Drawing.SystemColors.Control
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance4
        Appearance5.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance5
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance6
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance7
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.Location = New System.Drawing.Point(0, 0)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(151, 300)
        Me.OZANZ.TabIndex = 821
        Me.OZANZ.Visible = False
        '
        'VORGABE_XXX
        '
        Me.VORGABE_XXX.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VORGABE_XXX.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.VORGABE_XXX.Location = New System.Drawing.Point(26, 117)
        Me.VORGABE_XXX.Maximum = New Decimal(New Integer() {9000, 0, 0, 0})
        Me.VORGABE_XXX.Name = "VORGABE_XXX"
        Me.VORGABE_XXX.Size = New System.Drawing.Size(60, 22)
        Me.VORGABE_XXX.TabIndex = 5
        UltraToolTipInfo1.ToolTipText = "Initialisierung für das Aufmaßblatt (50, 100, 200...)."
        Me.UTOOLTIP.SetUltraToolTip(Me.VORGABE_XXX, UltraToolTipInfo1)
        '
        'BLANZ
        '
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BLANZ.DisplayLayout.Appearance = Appearance26
        Me.BLANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BLANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.GroupByBox.Appearance = Appearance27
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BLANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance28
        Me.BLANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance29.BackColor2 = System.Drawing.SystemColors.Control
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BLANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance29
        Me.BLANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.BLANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BLANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance30
        Appearance31.BackColor = System.Drawing.SystemColors.Highlight
        Appearance31.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BLANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance31
        Me.BLANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BLANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.Override.CardAreaAppearance = Appearance32
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Appearance33.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BLANZ.DisplayLayout.Override.CellAppearance = Appearance33
        Me.BLANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.BLANZ.DisplayLayout.Override.CellPadding = 0
        Appearance34.BackColor = System.Drawing.SystemColors.Control
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance34
        Appearance35.TextHAlignAsString = "Left"
        Me.BLANZ.DisplayLayout.Override.HeaderAppearance = Appearance35
        Me.BLANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BLANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Me.BLANZ.DisplayLayout.Override.RowAppearance = Appearance36
        Me.BLANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BLANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance37
        Me.BLANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BLANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BLANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BLANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BLANZ.iBSHilfe_Einsprung = Nothing
        Me.BLANZ.iBSMerkmal01 = Nothing
        Me.BLANZ.iBSMerkmal02 = Nothing
        Me.BLANZ.Location = New System.Drawing.Point(0, 0)
        Me.BLANZ.Name = "BLANZ"
        Me.BLANZ.Size = New System.Drawing.Size(151, 296)
        Me.BLANZ.TabIndex = 820
        Me.BLANZ.Visible = False
        '
        'SPLITTER_HOR
        '
        Me.SPLITTER_HOR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_HOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HOR.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HOR.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_HOR.Name = "SPLITTER_HOR"
        Me.SPLITTER_HOR.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HOR.Panel1
        '
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.KURZ)
        '
        'SPLITTER_HOR.Panel2
        '
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.RTB_LANG)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.LANG)
        Me.SPLITTER_HOR.Size = New System.Drawing.Size(151, 187)
        Me.SPLITTER_HOR.SplitterDistance = 30
        Me.SPLITTER_HOR.SplitterWidth = 5
        Me.SPLITTER_HOR.TabIndex = 256
        Me.SPLITTER_HOR.TabStop = False
        '
        'KURZ
        '
        Appearance8.BackColor = System.Drawing.Color.White
        Appearance8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.KURZ.Appearance = Appearance8
        Me.KURZ.AutoSize = False
        Me.KURZ.BackColor = System.Drawing.Color.White
        Me.KURZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KURZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KURZ.iBSAutoSelect = False
        Me.KURZ.iBSFNr = 0
        Me.KURZ.iBSMerkmal01 = Nothing
        Me.KURZ.iBSMerkmal02 = Nothing
        Me.KURZ.iBSPruefStatus = Nothing
        Me.KURZ.iBSSMOD_ok = False
        Me.KURZ.Location = New System.Drawing.Point(0, 0)
        Me.KURZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KURZ.Multiline = True
        Me.KURZ.Name = "KURZ"
        Me.KURZ.ReadOnly = True
        Me.KURZ.Size = New System.Drawing.Size(147, 26)
        Me.KURZ.TabIndex = 255
        Me.KURZ.TabStop = False
        '
        'RTB_LANG
        '
        Me.RTB_LANG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTB_LANG.Location = New System.Drawing.Point(0, 0)
        Me.RTB_LANG.Name = "RTB_LANG"
        Me.RTB_LANG.ReadOnly = True
        Me.RTB_LANG.Size = New System.Drawing.Size(147, 148)
        Me.RTB_LANG.TabIndex = 299
        Me.RTB_LANG.TabStop = False
        Me.RTB_LANG.Text = ""
        '
        'LANG
        '
        Appearance41.BackColor = System.Drawing.Color.White
        Appearance41.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LANG.Appearance = Appearance41
        Me.LANG.AutoSize = False
        Me.LANG.BackColor = System.Drawing.Color.White
        Me.LANG.iBSAutoSelect = False
        Me.LANG.iBSFNr = 0
        Me.LANG.iBSMerkmal01 = Nothing
        Me.LANG.iBSMerkmal02 = Nothing
        Me.LANG.iBSPruefStatus = Nothing
        Me.LANG.iBSSMOD_ok = False
        Me.LANG.Location = New System.Drawing.Point(0, 0)
        Me.LANG.Margin = New System.Windows.Forms.Padding(4)
        Me.LANG.Multiline = True
        Me.LANG.Name = "LANG"
        Me.LANG.ReadOnly = True
        Me.LANG.Size = New System.Drawing.Size(219, 408)
        Me.LANG.TabIndex = 254
        Me.LANG.Visible = False
        '
        'LL_RTFTexte
        '
        Me.LL_RTFTexte.AutoPrinterSettingsStream = Nothing
        Me.LL_RTFTexte.AutoProjectStream = Nothing
        Me.LL_RTFTexte.DrilldownAvailable = True
        Me.LL_RTFTexte.EMFResolution = 100
        Me.LL_RTFTexte.FileRepository = Nothing
        Me.LL_RTFTexte.LockNextChar = ChrW(8288)
        Me.LL_RTFTexte.MaxRTFVersion = 65280
        Me.LL_RTFTexte.PhantomSpace = ChrW(8203)
        Me.LL_RTFTexte.PreviewControl = Nothing
        Me.LL_RTFTexte.Unit = combit.Reporting.LlUnits.Millimeter_1_100
        Me.LL_RTFTexte.UseHardwareCopiesForLabels = False
        Me.LL_RTFTexte.UseTableSchemaForDesignMode = False
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(954, 910)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(150, 25)
        Me.F7.TabIndex = 100
        Me.F7.Text = "F7: Ende"
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(1, 910)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(250, 25)
        Me.UPB.TabIndex = 296
        Me.UPB.Text = "[Formatted]"
        Me.UPB.Visible = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.Location = New System.Drawing.Point(804, 910)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(150, 25)
        Me.F3.TabIndex = 304
        Me.F3.Text = "F3: Blattverwaltung"
        UltraToolTipInfo2.ToolTipText = "Verwaltung aller Aufmaßblätter inkl. der Blattsummen"
        Me.UTOOLTIP.SetUltraToolTip(Me.F3, UltraToolTipInfo2)
        '
        'SCHRITT
        '
        Me.SCHRITT.AutoSize = False
        Me.SCHRITT.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.SCHRITT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SCHRITT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCHRITT.iBSAutoSelect = True
        Me.SCHRITT.iBSFNr = 0
        Me.SCHRITT.iBSMerkmal01 = Nothing
        Me.SCHRITT.iBSMerkmal02 = Nothing
        Me.SCHRITT.iBSPruefStatus = Nothing
        Me.SCHRITT.iBSSMOD_ok = False
        Me.SCHRITT.Location = New System.Drawing.Point(1012, 60)
        Me.SCHRITT.Margin = New System.Windows.Forms.Padding(4)
        Me.SCHRITT.MaxLength = 1
        Me.SCHRITT.Name = "SCHRITT"
        Me.SCHRITT.Size = New System.Drawing.Size(20, 25)
        Me.SCHRITT.TabIndex = 4
        UltraToolTipInfo3.ToolTipText = "Schrittweite (0,1,2...5) für den Index, dann mit 'Enter' weiter."
        Me.UTOOLTIP.SetUltraToolTip(Me.SCHRITT, UltraToolTipInfo3)
        '
        'VORGABE
        '
        Me.VORGABE.AutoSize = False
        Me.VORGABE.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.VORGABE.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.VORGABE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VORGABE.iBSAutoSelect = True
        Me.VORGABE.iBSFNr = 0
        Me.VORGABE.iBSMerkmal01 = Nothing
        Me.VORGABE.iBSMerkmal02 = Nothing
        Me.VORGABE.iBSPruefStatus = Nothing
        Me.VORGABE.iBSSMOD_ok = False
        Me.VORGABE.Location = New System.Drawing.Point(1152, 60)
        Me.VORGABE.Margin = New System.Windows.Forms.Padding(4)
        Me.VORGABE.MaxLength = 4
        Me.VORGABE.Name = "VORGABE"
        Me.VORGABE.Size = New System.Drawing.Size(60, 25)
        Me.VORGABE.TabIndex = 4
        UltraToolTipInfo4.ToolTipText = "Initialisierung für das Aufmaßblatt (50, 100, 200...)."
        Me.UTOOLTIP.SetUltraToolTip(Me.VORGABE, UltraToolTipInfo4)
        '
        'B_ADD
        '
        Me.B_ADD.Image = My.Resources.Resources.add_16
        Me.B_ADD.Location = New System.Drawing.Point(1212, 60)
        Me.B_ADD.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ADD.Name = "B_ADD"
        Me.B_ADD.Size = New System.Drawing.Size(36, 25)
        Me.B_ADD.TabIndex = 328
        UltraToolTipInfo5.ToolTipText = "Vorgabesätze anfügen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ADD, UltraToolTipInfo5)
        Me.B_ADD.UseVisualStyleBackColor = True
        '
        'BLATT_SUM
        '
        Appearance42.TextHAlignAsString = "Right"
        Me.BLATT_SUM.Appearance = Appearance42
        Me.BLATT_SUM.AutoSize = False
        Me.BLATT_SUM.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.BLATT_SUM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BLATT_SUM.iBSAutoSelect = True
        Me.BLATT_SUM.iBSFNr = 0
        Me.BLATT_SUM.iBSMerkmal01 = Nothing
        Me.BLATT_SUM.iBSMerkmal02 = Nothing
        Me.BLATT_SUM.iBSPruefStatus = Nothing
        Me.BLATT_SUM.iBSSMOD_ok = False
        Me.BLATT_SUM.Location = New System.Drawing.Point(622, 60)
        Me.BLATT_SUM.Margin = New System.Windows.Forms.Padding(4)
        Me.BLATT_SUM.MaxLength = 6
        Me.BLATT_SUM.Name = "BLATT_SUM"
        Me.BLATT_SUM.ReadOnly = True
        Me.BLATT_SUM.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.BLATT_SUM.Size = New System.Drawing.Size(110, 25)
        Me.BLATT_SUM.TabIndex = 329
        Me.BLATT_SUM.TabStop = False
        UltraToolTipInfo6.ToolTipText = "Blattsumme in €"
        Me.UTOOLTIP.SetUltraToolTip(Me.BLATT_SUM, UltraToolTipInfo6)
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(1104, 910)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(150, 25)
        Me.F8.TabIndex = 331
        Me.F8.Text = "F8: OK+Speichern"
        UltraToolTipInfo7.ToolTipText = "Speichern der eingegebnen Ansätze in der Datenbank!"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo7)
        Me.F8.UseVisualStyleBackColor = False
        '
        'UltraGridDocumentExporter
        '
        '
        'BLATT
        '
        Me.BLATT.AutoSize = False
        Me.BLATT.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.BLATT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BLATT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BLATT.iBSAutoSelect = True
        Me.BLATT.iBSFNr = 0
        Me.BLATT.iBSMerkmal01 = Nothing
        Me.BLATT.iBSMerkmal02 = Nothing
        Me.BLATT.iBSPruefStatus = Nothing
        Me.BLATT.iBSSMOD_ok = False
        Me.BLATT.Location = New System.Drawing.Point(122, 60)
        Me.BLATT.Margin = New System.Windows.Forms.Padding(4)
        Me.BLATT.MaxLength = 10
        Me.BLATT.Name = "BLATT"
        Me.BLATT.Size = New System.Drawing.Size(100, 25)
        Me.BLATT.TabIndex = 1
        '
        'BLATT_T01
        '
        Me.BLATT_T01.AutoSize = False
        Me.BLATT_T01.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BLATT_T01.iBSAutoSelect = True
        Me.BLATT_T01.iBSFNr = 0
        Me.BLATT_T01.iBSMerkmal01 = Nothing
        Me.BLATT_T01.iBSMerkmal02 = Nothing
        Me.BLATT_T01.iBSPruefStatus = Nothing
        Me.BLATT_T01.iBSSMOD_ok = False
        Me.BLATT_T01.Location = New System.Drawing.Point(222, 60)
        Me.BLATT_T01.Margin = New System.Windows.Forms.Padding(4)
        Me.BLATT_T01.MaxLength = 55
        Me.BLATT_T01.Name = "BLATT_T01"
        Me.BLATT_T01.Size = New System.Drawing.Size(400, 25)
        Me.BLATT_T01.TabIndex = 2
        '
        'START_ADR
        '
        Me.START_ADR.AutoSize = False
        Me.START_ADR.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.START_ADR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.START_ADR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.START_ADR.iBSAutoSelect = True
        Me.START_ADR.iBSFNr = 0
        Me.START_ADR.iBSMerkmal01 = Nothing
        Me.START_ADR.iBSMerkmal02 = Nothing
        Me.START_ADR.iBSPruefStatus = Nothing
        Me.START_ADR.iBSSMOD_ok = False
        Me.START_ADR.Location = New System.Drawing.Point(832, 60)
        Me.START_ADR.Margin = New System.Windows.Forms.Padding(4)
        Me.START_ADR.MaxLength = 6
        Me.START_ADR.Name = "START_ADR"
        Me.START_ADR.Size = New System.Drawing.Size(80, 25)
        Me.START_ADR.TabIndex = 3
        '
        'KABTA315
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1262, 977)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.BLATT_SUM)
        Me.Controls.Add(Me.B_ADD)
        Me.Controls.Add(Me.VORGABE)
        Me.Controls.Add(Me.SCHRITT)
        Me.Controls.Add(Me.IBSLabel4)
        Me.Controls.Add(Me.IBSLabel3)
        Me.Controls.Add(Me.START_ADR)
        Me.Controls.Add(Me.IBSLabel2)
        Me.Controls.Add(Me.BLATT_T01)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.BLATT)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.IBSLabel1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KABTA315"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABTA315 - Tabellarische Aufmaßverwaltung"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel1, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.BLATT, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.Controls.SetChildIndex(Me.BLATT_T01, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel2, 0)
        Me.Controls.SetChildIndex(Me.START_ADR, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel3, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel4, 0)
        Me.Controls.SetChildIndex(Me.SCHRITT, 0)
        Me.Controls.SetChildIndex(Me.VORGABE, 0)
        Me.Controls.SetChildIndex(Me.B_ADD, 0)
        Me.Controls.SetChildIndex(Me.BLATT_SUM, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.MEEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOO.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOO.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HOO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOO.ResumeLayout(False)
        Me.SPLITTER_HO1.Panel1.ResumeLayout(False)
        Me.SPLITTER_HO1.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HO1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HO1.ResumeLayout(False)
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VORGABE_XXX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.ResumeLayout(False)
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SCHRITT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VORGABE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BLATT_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BLATT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BLATT_T01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.START_ADR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
