Partial Class KABOZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABOZ111))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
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
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.OMANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_OZ = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.OZ_S1_STELLEN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OZ_S5_STELLEN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OZ_S2_STELLEN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OZ_S4_STELLEN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OZ_S3_STELLEN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OZ_IX_STELLEN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OZ_PO_STELLEN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel53 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel24 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel51 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel52 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel21 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel22 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel37 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel23 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel38 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel26 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel25 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.OMANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_OZ.SuspendLayout()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZ_S1_STELLEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZ_S5_STELLEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZ_S2_STELLEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZ_S4_STELLEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZ_S3_STELLEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZ_IX_STELLEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZ_PO_STELLEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator3, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1032, 25)
        Me.toolstripPGM.TabIndex = 126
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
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
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFunktion, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1032, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmFunktion
        '
        Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tsm_NORM, Me.ToolStripSeparator4, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsmFunktion.Name = "tsmFunktion"
        Me.tsmFunktion.Size = New System.Drawing.Size(93, 24)
        Me.tsmFunktion.Text = "Funktionen"
        Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(239, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(236, 6)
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
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator5})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(201, 6)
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
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator1, Me.tsm_FAVI, Me.ToolStripSeparator2})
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(157, 6)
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
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(891, 366)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8:  OK"
        UltraToolTipInfo1.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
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
        Me.START_GE.Location = New System.Drawing.Point(344, 665)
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
        Me.F7.Location = New System.Drawing.Point(755, 366)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(133, 25)
        Me.F7.TabIndex = 101
        Me.F7.Text = "F7: Abbruch"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(0, 57)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1028, 302)
        Me.Panel1.TabIndex = 295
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
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.OMANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_OZ)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1028, 302)
        Me.SPLITTER_VER.SplitterDistance = 345
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 0
        '
        'OMANZ
        '
        Me.OMANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OMANZ.DisplayLayout.Appearance = Appearance10
        Me.OMANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OMANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.OMANZ.DisplayLayout.GroupByBox.Appearance = Appearance8
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OMANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance11
        Me.OMANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance2.BackColor2 = System.Drawing.SystemColors.Control
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OMANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance2
        Me.OMANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OMANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OMANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance18
        Appearance3.BackColor = System.Drawing.SystemColors.Highlight
        Appearance3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OMANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance3
        Me.OMANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OMANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Me.OMANZ.DisplayLayout.Override.CardAreaAppearance = Appearance4
        Appearance5.BorderColor = System.Drawing.Color.Silver
        Appearance5.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OMANZ.DisplayLayout.Override.CellAppearance = Appearance5
        Me.OMANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OMANZ.DisplayLayout.Override.CellPadding = 0
        Appearance6.BackColor = System.Drawing.SystemColors.Control
        Appearance6.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance6.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.BorderColor = System.Drawing.SystemColors.Window
        Me.OMANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance6
        Appearance7.TextHAlignAsString = "Left"
        Me.OMANZ.DisplayLayout.Override.HeaderAppearance = Appearance7
        Me.OMANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OMANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.Color.Silver
        Me.OMANZ.DisplayLayout.Override.RowAppearance = Appearance1
        Me.OMANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OMANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance9
        Me.OMANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OMANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OMANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OMANZ.iBSHilfe_Einsprung = Nothing
        Me.OMANZ.iBSMerkmal01 = Nothing
        Me.OMANZ.iBSMerkmal02 = Nothing
        Me.OMANZ.Location = New System.Drawing.Point(0, 0)
        Me.OMANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OMANZ.Name = "OMANZ"
        Me.OMANZ.Size = New System.Drawing.Size(342, 296)
        Me.OMANZ.TabIndex = 7
        '
        'GB_OZ
        '
        Me.GB_OZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_OZ.Controls.Add(Me.IBSuGroupBox3)
        Me.GB_OZ.Controls.Add(Me.OZ_S1_STELLEN)
        Me.GB_OZ.Controls.Add(Me.OZ_S5_STELLEN)
        Me.GB_OZ.Controls.Add(Me.OZ_S2_STELLEN)
        Me.GB_OZ.Controls.Add(Me.OZ_S4_STELLEN)
        Me.GB_OZ.Controls.Add(Me.OZ_S3_STELLEN)
        Me.GB_OZ.Controls.Add(Me.OZ_IX_STELLEN)
        Me.GB_OZ.Controls.Add(Me.OZ_PO_STELLEN)
        Me.GB_OZ.Controls.Add(Me.IBSLabel2)
        Me.GB_OZ.Controls.Add(Me.IBSLabel4)
        Me.GB_OZ.Controls.Add(Me.IBSLabel5)
        Me.GB_OZ.Controls.Add(Me.IBSLabel13)
        Me.GB_OZ.Controls.Add(Me.IBSLabel14)
        Me.GB_OZ.Controls.Add(Me.IBSLabel15)
        Me.GB_OZ.Controls.Add(Me.IBSLabel16)
        Me.GB_OZ.Controls.Add(Me.IBSLabel17)
        Me.GB_OZ.Controls.Add(Me.IBSLabel6)
        Me.GB_OZ.Controls.Add(Me.IBSLabel7)
        Me.GB_OZ.Controls.Add(Me.IBSLabel8)
        Me.GB_OZ.Controls.Add(Me.IBSLabel9)
        Me.GB_OZ.iBSHilfe_Einsprung = Nothing
        Me.GB_OZ.iBSMerkmal01 = Nothing
        Me.GB_OZ.iBSMerkmal02 = Nothing
        Me.GB_OZ.Location = New System.Drawing.Point(0, 0)
        Me.GB_OZ.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_OZ.Name = "GB_OZ"
        Me.GB_OZ.Size = New System.Drawing.Size(662, 288)
        Me.GB_OZ.TabIndex = 309
        Me.GB_OZ.Text = "Aufbau der Ordnungszahl"
        '
        'IBSuGroupBox3
        '
        Me.IBSuGroupBox3.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox3.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox3.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox3.Location = New System.Drawing.Point(19, 65)
        Me.IBSuGroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSuGroupBox3.Name = "IBSuGroupBox3"
        Me.IBSuGroupBox3.Size = New System.Drawing.Size(633, 2)
        Me.IBSuGroupBox3.TabIndex = 327
        '
        'OZ_S1_STELLEN
        '
        Me.OZ_S1_STELLEN.AutoSize = False
        Me.OZ_S1_STELLEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OZ_S1_STELLEN.iBSAutoSelect = False
        Me.OZ_S1_STELLEN.iBSFNr = 0
        Me.OZ_S1_STELLEN.iBSMerkmal01 = Nothing
        Me.OZ_S1_STELLEN.iBSMerkmal02 = Nothing
        Me.OZ_S1_STELLEN.iBSPruefStatus = Nothing
        Me.OZ_S1_STELLEN.iBSSMOD_ok = False
        Me.OZ_S1_STELLEN.Location = New System.Drawing.Point(130, 76)
        Me.OZ_S1_STELLEN.Margin = New System.Windows.Forms.Padding(4)
        Me.OZ_S1_STELLEN.MaxLength = 1
        Me.OZ_S1_STELLEN.Name = "OZ_S1_STELLEN"
        Me.OZ_S1_STELLEN.Size = New System.Drawing.Size(31, 25)
        Me.OZ_S1_STELLEN.TabIndex = 2
        Me.OZ_S1_STELLEN.WordWrap = False
        '
        'OZ_S5_STELLEN
        '
        Me.OZ_S5_STELLEN.AutoSize = False
        Me.OZ_S5_STELLEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OZ_S5_STELLEN.iBSAutoSelect = False
        Me.OZ_S5_STELLEN.iBSFNr = 0
        Me.OZ_S5_STELLEN.iBSMerkmal01 = Nothing
        Me.OZ_S5_STELLEN.iBSMerkmal02 = Nothing
        Me.OZ_S5_STELLEN.iBSPruefStatus = Nothing
        Me.OZ_S5_STELLEN.iBSSMOD_ok = False
        Me.OZ_S5_STELLEN.Location = New System.Drawing.Point(130, 204)
        Me.OZ_S5_STELLEN.Margin = New System.Windows.Forms.Padding(4)
        Me.OZ_S5_STELLEN.MaxLength = 1
        Me.OZ_S5_STELLEN.Name = "OZ_S5_STELLEN"
        Me.OZ_S5_STELLEN.Size = New System.Drawing.Size(31, 25)
        Me.OZ_S5_STELLEN.TabIndex = 6
        Me.OZ_S5_STELLEN.WordWrap = False
        '
        'OZ_S2_STELLEN
        '
        Me.OZ_S2_STELLEN.AutoSize = False
        Me.OZ_S2_STELLEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OZ_S2_STELLEN.iBSAutoSelect = False
        Me.OZ_S2_STELLEN.iBSFNr = 0
        Me.OZ_S2_STELLEN.iBSMerkmal01 = Nothing
        Me.OZ_S2_STELLEN.iBSMerkmal02 = Nothing
        Me.OZ_S2_STELLEN.iBSPruefStatus = Nothing
        Me.OZ_S2_STELLEN.iBSSMOD_ok = False
        Me.OZ_S2_STELLEN.Location = New System.Drawing.Point(130, 108)
        Me.OZ_S2_STELLEN.Margin = New System.Windows.Forms.Padding(4)
        Me.OZ_S2_STELLEN.MaxLength = 1
        Me.OZ_S2_STELLEN.Name = "OZ_S2_STELLEN"
        Me.OZ_S2_STELLEN.Size = New System.Drawing.Size(31, 25)
        Me.OZ_S2_STELLEN.TabIndex = 3
        Me.OZ_S2_STELLEN.WordWrap = False
        '
        'OZ_S4_STELLEN
        '
        Me.OZ_S4_STELLEN.AutoSize = False
        Me.OZ_S4_STELLEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OZ_S4_STELLEN.iBSAutoSelect = False
        Me.OZ_S4_STELLEN.iBSFNr = 0
        Me.OZ_S4_STELLEN.iBSMerkmal01 = Nothing
        Me.OZ_S4_STELLEN.iBSMerkmal02 = Nothing
        Me.OZ_S4_STELLEN.iBSPruefStatus = Nothing
        Me.OZ_S4_STELLEN.iBSSMOD_ok = False
        Me.OZ_S4_STELLEN.Location = New System.Drawing.Point(130, 172)
        Me.OZ_S4_STELLEN.Margin = New System.Windows.Forms.Padding(4)
        Me.OZ_S4_STELLEN.MaxLength = 1
        Me.OZ_S4_STELLEN.Name = "OZ_S4_STELLEN"
        Me.OZ_S4_STELLEN.Size = New System.Drawing.Size(31, 25)
        Me.OZ_S4_STELLEN.TabIndex = 5
        Me.OZ_S4_STELLEN.WordWrap = False
        '
        'OZ_S3_STELLEN
        '
        Me.OZ_S3_STELLEN.AutoSize = False
        Me.OZ_S3_STELLEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OZ_S3_STELLEN.iBSAutoSelect = False
        Me.OZ_S3_STELLEN.iBSFNr = 0
        Me.OZ_S3_STELLEN.iBSMerkmal01 = Nothing
        Me.OZ_S3_STELLEN.iBSMerkmal02 = Nothing
        Me.OZ_S3_STELLEN.iBSPruefStatus = Nothing
        Me.OZ_S3_STELLEN.iBSSMOD_ok = False
        Me.OZ_S3_STELLEN.Location = New System.Drawing.Point(130, 140)
        Me.OZ_S3_STELLEN.Margin = New System.Windows.Forms.Padding(4)
        Me.OZ_S3_STELLEN.MaxLength = 1
        Me.OZ_S3_STELLEN.Name = "OZ_S3_STELLEN"
        Me.OZ_S3_STELLEN.Size = New System.Drawing.Size(31, 25)
        Me.OZ_S3_STELLEN.TabIndex = 4
        Me.OZ_S3_STELLEN.WordWrap = False
        '
        'OZ_IX_STELLEN
        '
        Me.OZ_IX_STELLEN.AutoSize = False
        Me.OZ_IX_STELLEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OZ_IX_STELLEN.iBSAutoSelect = False
        Me.OZ_IX_STELLEN.iBSFNr = 0
        Me.OZ_IX_STELLEN.iBSMerkmal01 = Nothing
        Me.OZ_IX_STELLEN.iBSMerkmal02 = Nothing
        Me.OZ_IX_STELLEN.iBSPruefStatus = Nothing
        Me.OZ_IX_STELLEN.iBSSMOD_ok = False
        Me.OZ_IX_STELLEN.Location = New System.Drawing.Point(161, 28)
        Me.OZ_IX_STELLEN.Margin = New System.Windows.Forms.Padding(4)
        Me.OZ_IX_STELLEN.MaxLength = 1
        Me.OZ_IX_STELLEN.Name = "OZ_IX_STELLEN"
        Me.OZ_IX_STELLEN.Size = New System.Drawing.Size(31, 25)
        Me.OZ_IX_STELLEN.TabIndex = 1
        Me.OZ_IX_STELLEN.WordWrap = False
        '
        'OZ_PO_STELLEN
        '
        Me.OZ_PO_STELLEN.AutoSize = False
        Me.OZ_PO_STELLEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OZ_PO_STELLEN.iBSAutoSelect = False
        Me.OZ_PO_STELLEN.iBSFNr = 0
        Me.OZ_PO_STELLEN.iBSMerkmal01 = Nothing
        Me.OZ_PO_STELLEN.iBSMerkmal02 = Nothing
        Me.OZ_PO_STELLEN.iBSPruefStatus = Nothing
        Me.OZ_PO_STELLEN.iBSSMOD_ok = False
        Me.OZ_PO_STELLEN.Location = New System.Drawing.Point(130, 28)
        Me.OZ_PO_STELLEN.Margin = New System.Windows.Forms.Padding(4)
        Me.OZ_PO_STELLEN.MaxLength = 1
        Me.OZ_PO_STELLEN.Name = "OZ_PO_STELLEN"
        Me.OZ_PO_STELLEN.Size = New System.Drawing.Size(31, 25)
        Me.OZ_PO_STELLEN.TabIndex = 0
        Me.OZ_PO_STELLEN.WordWrap = False
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(17, 108)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel2.TabIndex = 318
        Me.IBSLabel2.Text = "Stufe 2"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(17, 28)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(105, 25)
        Me.IBSLabel4.TabIndex = 312
        Me.IBSLabel4.Text = "Position • Index"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(210, 204)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(451, 50)
        Me.IBSLabel5.TabIndex = 325
        Me.IBSLabel5.Text = "Stellenanzahl: Stufe 5 der Ordnungszahl [0,...,3 Stellen]." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Stufe 5 ist die höchst" & _
            "e Stufe der Ordnungszahl!"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(17, 204)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel13.TabIndex = 324
        Me.IBSLabel13.Text = "Stufe 5"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel14
        '
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(17, 76)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel14.TabIndex = 316
        Me.IBSLabel14.Text = "Stufe 1"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel15
        '
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(210, 28)
        Me.IBSLabel15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(302, 25)
        Me.IBSLabel15.TabIndex = 313
        Me.IBSLabel15.Text = "Position [1,2,...,8 Stellen] • Index [1-3 Stellen]"
        Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel16
        '
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(210, 76)
        Me.IBSLabel16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(451, 25)
        Me.IBSLabel16.TabIndex = 317
        Me.IBSLabel16.Text = "Stellenanzahl: Stufe 1 der Ordnungszahl, z.B. 'Titel' [0,...,3 Stellen]"
        Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel17
        '
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(210, 172)
        Me.IBSLabel17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(451, 25)
        Me.IBSLabel17.TabIndex = 323
        Me.IBSLabel17.Text = "Stellenanzahl: Stufe 4 der Ordnungszahl [0,...,3 Stellen]"
        Me.IBSLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(210, 108)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(451, 25)
        Me.IBSLabel6.TabIndex = 319
        Me.IBSLabel6.Text = "Stellenanzahl: Stufe 2 der Ordnungszahl, z.B. 'Los' [0,...,3 Stellen]"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(17, 172)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel7.TabIndex = 322
        Me.IBSLabel7.Text = "Stufe 4"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(17, 140)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel8.TabIndex = 320
        Me.IBSLabel8.Text = "Stufe 3"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(210, 140)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(451, 25)
        Me.IBSLabel9.TabIndex = 321
        Me.IBSLabel9.Text = "Stellenanzahl: Stufe 3 der Ordnungszahl, z.B. 'BA' [0,...,3 Stellen]"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel53
        '
        Me.IBSLabel53.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel53.ForeColor = System.Drawing.Color.Navy
        Me.IBSLabel53.iBSMerkmal01 = Nothing
        Me.IBSLabel53.iBSMerkmal02 = Nothing
        Me.IBSLabel53.Location = New System.Drawing.Point(7, 252)
        Me.IBSLabel53.Name = "IBSLabel53"
        Me.IBSLabel53.Size = New System.Drawing.Size(647, 116)
        Me.IBSLabel53.TabIndex = 283
        Me.IBSLabel53.Text = resources.GetString("IBSLabel53.Text")
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(7, 232)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(868, 2)
        Me.IBSuGroupBox1.TabIndex = 282
        '
        'IBSLabel24
        '
        Me.IBSLabel24.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel24.iBSMerkmal01 = Nothing
        Me.IBSLabel24.iBSMerkmal02 = Nothing
        Me.IBSLabel24.Location = New System.Drawing.Point(7, 122)
        Me.IBSLabel24.Name = "IBSLabel24"
        Me.IBSLabel24.Size = New System.Drawing.Size(80, 23)
        Me.IBSLabel24.TabIndex = 269
        Me.IBSLabel24.Text = "Stufe 2"
        Me.IBSLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel1
        '
        Me.IBSLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(7, 16)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(92, 23)
        Me.IBSLabel1.TabIndex = 260
        Me.IBSLabel1.Text = "Positionsnummer"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel51
        '
        Me.IBSLabel51.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel51.iBSMerkmal01 = Nothing
        Me.IBSLabel51.iBSMerkmal02 = Nothing
        Me.IBSLabel51.Location = New System.Drawing.Point(148, 191)
        Me.IBSLabel51.Name = "IBSLabel51"
        Me.IBSLabel51.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel51.TabIndex = 279
        Me.IBSLabel51.Text = "Stellenanzahl: Stufe 5 der Position [0,...,3 Stellen]"
        Me.IBSLabel51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(7, 83)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(868, 2)
        Me.IBSuGroupBox2.TabIndex = 281
        '
        'IBSLabel52
        '
        Me.IBSLabel52.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel52.iBSMerkmal01 = Nothing
        Me.IBSLabel52.iBSMerkmal02 = Nothing
        Me.IBSLabel52.Location = New System.Drawing.Point(7, 191)
        Me.IBSLabel52.Name = "IBSLabel52"
        Me.IBSLabel52.Size = New System.Drawing.Size(80, 23)
        Me.IBSLabel52.TabIndex = 278
        Me.IBSLabel52.Text = "Stufe 5"
        Me.IBSLabel52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel21
        '
        Me.IBSLabel21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel21.iBSMerkmal01 = Nothing
        Me.IBSLabel21.iBSMerkmal02 = Nothing
        Me.IBSLabel21.Location = New System.Drawing.Point(7, 99)
        Me.IBSLabel21.Name = "IBSLabel21"
        Me.IBSLabel21.Size = New System.Drawing.Size(80, 23)
        Me.IBSLabel21.TabIndex = 266
        Me.IBSLabel21.Text = "Stufe 1"
        Me.IBSLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel20
        '
        Me.IBSLabel20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel20.iBSMerkmal01 = Nothing
        Me.IBSLabel20.iBSMerkmal02 = Nothing
        Me.IBSLabel20.Location = New System.Drawing.Point(144, 43)
        Me.IBSLabel20.Name = "IBSLabel20"
        Me.IBSLabel20.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel20.TabIndex = 264
        Me.IBSLabel20.Text = "Stellenanzahl: Index der Position [0,...,3 Stellen]"
        Me.IBSLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel18
        '
        Me.IBSLabel18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel18.iBSMerkmal01 = Nothing
        Me.IBSLabel18.iBSMerkmal02 = Nothing
        Me.IBSLabel18.Location = New System.Drawing.Point(143, 18)
        Me.IBSLabel18.Name = "IBSLabel18"
        Me.IBSLabel18.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel18.TabIndex = 261
        Me.IBSLabel18.Text = "Stellenanzahl: Positionsnummer [1,2,...,8 Stellen]"
        Me.IBSLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel22
        '
        Me.IBSLabel22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel22.iBSMerkmal01 = Nothing
        Me.IBSLabel22.iBSMerkmal02 = Nothing
        Me.IBSLabel22.Location = New System.Drawing.Point(148, 99)
        Me.IBSLabel22.Name = "IBSLabel22"
        Me.IBSLabel22.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel22.TabIndex = 267
        Me.IBSLabel22.Text = "Stellenanzahl: Stufe 1 der Position, z.B. 'Titel' [0,...,3 Stellen]"
        Me.IBSLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel37
        '
        Me.IBSLabel37.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel37.iBSMerkmal01 = Nothing
        Me.IBSLabel37.iBSMerkmal02 = Nothing
        Me.IBSLabel37.Location = New System.Drawing.Point(148, 168)
        Me.IBSLabel37.Name = "IBSLabel37"
        Me.IBSLabel37.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel37.TabIndex = 276
        Me.IBSLabel37.Text = "Stellenanzahl: Stufe 4 der Position [0,...,3 Stellen]"
        Me.IBSLabel37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel19
        '
        Me.IBSLabel19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(7, 45)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(81, 23)
        Me.IBSLabel19.TabIndex = 263
        Me.IBSLabel19.Text = "Index"
        Me.IBSLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel23
        '
        Me.IBSLabel23.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel23.iBSMerkmal01 = Nothing
        Me.IBSLabel23.iBSMerkmal02 = Nothing
        Me.IBSLabel23.Location = New System.Drawing.Point(148, 122)
        Me.IBSLabel23.Name = "IBSLabel23"
        Me.IBSLabel23.Size = New System.Drawing.Size(338, 23)
        Me.IBSLabel23.TabIndex = 270
        Me.IBSLabel23.Text = "Stellenanzahl: Stufe 2 der Position, z.B. 'Los' [0,...,3 Stellen]"
        Me.IBSLabel23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel38
        '
        Me.IBSLabel38.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel38.iBSMerkmal01 = Nothing
        Me.IBSLabel38.iBSMerkmal02 = Nothing
        Me.IBSLabel38.Location = New System.Drawing.Point(7, 168)
        Me.IBSLabel38.Name = "IBSLabel38"
        Me.IBSLabel38.Size = New System.Drawing.Size(80, 23)
        Me.IBSLabel38.TabIndex = 275
        Me.IBSLabel38.Text = "Stufe 4"
        Me.IBSLabel38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel26
        '
        Me.IBSLabel26.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel26.iBSMerkmal01 = Nothing
        Me.IBSLabel26.iBSMerkmal02 = Nothing
        Me.IBSLabel26.Location = New System.Drawing.Point(7, 145)
        Me.IBSLabel26.Name = "IBSLabel26"
        Me.IBSLabel26.Size = New System.Drawing.Size(80, 23)
        Me.IBSLabel26.TabIndex = 272
        Me.IBSLabel26.Text = "Stufe 3"
        Me.IBSLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel25
        '
        Me.IBSLabel25.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel25.iBSMerkmal01 = Nothing
        Me.IBSLabel25.iBSMerkmal02 = Nothing
        Me.IBSLabel25.Location = New System.Drawing.Point(148, 145)
        Me.IBSLabel25.Name = "IBSLabel25"
        Me.IBSLabel25.Size = New System.Drawing.Size(439, 23)
        Me.IBSLabel25.TabIndex = 273
        Me.IBSLabel25.Text = "Stellenanzahl: Stufe 3 der Position, z.B. 'Bauabschnitt' [0,...,3 Stellen]"
        Me.IBSLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'KABOZ111
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1032, 430)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KABOZ111"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABOZ111 - OZ Maske"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.OMANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_OZ.ResumeLayout(False)
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZ_S1_STELLEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZ_S5_STELLEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZ_S2_STELLEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZ_S4_STELLEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZ_S3_STELLEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZ_IX_STELLEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZ_PO_STELLEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
