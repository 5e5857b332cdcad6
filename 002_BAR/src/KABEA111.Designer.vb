Partial Class KABEA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABEA111))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Stundenansatz wird je Position bei der Angebotsschreibung ausgewiesen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Aufteillung erfolgt nur bei markierten EFB Positionen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Ausgabe erfolgt auch dann, wenn der Ansatz = 0,00 ist", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.KUBEZ1_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_EPAUF_STD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EFB = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KA0 = New CYLARIA.ENTW.iBS.iBSCheckBox()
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
        Me.KAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.IBSuGroupBox3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.EPAUF_VER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EPAUF_KA6 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EPAUF_KA5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EPAUF_KA4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EPAUF_KA3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EPAUF_KA2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EPAUF_KA1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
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
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EPAUF_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EPAUF_KA6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EPAUF_KA5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EPAUF_KA4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EPAUF_KA3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EPAUF_KA2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EPAUF_KA1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator11, Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator5, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(897, 25)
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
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
        Me.mnuPGM.Size = New System.Drawing.Size(897, 28)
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
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator3})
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(201, 6)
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
        'KUBEZ1_Label
        '
        Me.KUBEZ1_Label.iBSMerkmal01 = Nothing
        Me.KUBEZ1_Label.iBSMerkmal02 = Nothing
        Me.KUBEZ1_Label.Location = New System.Drawing.Point(111, 0)
        Me.KUBEZ1_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.KUBEZ1_Label.Name = "KUBEZ1_Label"
        Me.KUBEZ1_Label.Size = New System.Drawing.Size(84, 28)
        Me.KUBEZ1_Label.TabIndex = 294
        Me.KUBEZ1_Label.Text = "Kostenart"
        Me.KUBEZ1_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.KUBEZ1_Label, "Nachlaß, Sicherheitseingehalt...")
        '
        'TELLERIOLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(4, 34)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "TELLERIOLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(84, 25)
        Me.IBSLabel1.TabIndex = 296
        Me.IBSLabel1.Text = "Ausgabe 1"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel1, "Nachlaß, Sicherheitseingehalt...")
        '
        'TELLERIOLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(4, 204)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "TELLERIOLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(84, 25)
        Me.IBSLabel2.TabIndex = 297
        Me.IBSLabel2.Text = "Ausgabe 6"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel2, "Nachlaß, Sicherheitseingehalt...")
        '
        'TELLERIOLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(4, 68)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "TELLERIOLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(84, 25)
        Me.IBSLabel3.TabIndex = 298
        Me.IBSLabel3.Text = "Ausgabe 2"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel3, "Nachlaß, Sicherheitseingehalt...")
        '
        'TELLERIOLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(4, 102)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "TELLERIOLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(84, 25)
        Me.IBSLabel4.TabIndex = 299
        Me.IBSLabel4.Text = "Ausgabe 3"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel4, "Nachlaß, Sicherheitseingehalt...")
        '
        'TELLERIOLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(4, 136)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "TELLERIOLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(84, 25)
        Me.IBSLabel5.TabIndex = 300
        Me.IBSLabel5.Text = "Ausgabe 4"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel5, "Nachlaß, Sicherheitseingehalt...")
        '
        'TELLERIOLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(4, 170)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "TELLERIOLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(84, 25)
        Me.IBSLabel6.TabIndex = 301
        Me.IBSLabel6.Text = "Ausgabe 5"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel6, "Nachlaß, Sicherheitseingehalt...")
        '
        'TELLERIOLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(195, 246)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "TELLERIOLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(367, 50)
        Me.IBSLabel7.TabIndex = 311
        Me.IBSLabel7.Text = "Auf diese Kostenart werden die nicht angegebenen Kostenarten verrechnet!"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel7, "Nachlaß, Sicherheitseingehalt...")
        '
        'TELLERIOLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(4, 259)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "TELLERIOLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(84, 25)
        Me.IBSLabel8.TabIndex = 840
        Me.IBSLabel8.Text = "Rest-KA"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel8, "Nachlaß, Sicherheitseingehalt...")
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(756, 380)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8:  OK"
        UltraToolTipInfo1.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F8.UseVisualStyleBackColor = False
        '
        'CB_EPAUF_STD
        '
        Me.CB_EPAUF_STD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EPAUF_STD.iBSMerkmal01 = Nothing
        Me.CB_EPAUF_STD.iBSMerkmal02 = Nothing
        Me.CB_EPAUF_STD.Location = New System.Drawing.Point(434, 35)
        Me.CB_EPAUF_STD.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EPAUF_STD.Name = "CB_EPAUF_STD"
        Me.CB_EPAUF_STD.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EPAUF_STD.Size = New System.Drawing.Size(176, 25)
        Me.CB_EPAUF_STD.TabIndex = 10
        Me.CB_EPAUF_STD.Text = "Stundenausgabe"
        Me.CB_EPAUF_STD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2.ToolTipText = "Aktiviert: Der Stundenansatz wird je Position bei der Angebotsschreibung ausgewie" &
    "sen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EPAUF_STD, UltraToolTipInfo2)
        Me.CB_EPAUF_STD.UseVisualStyleBackColor = True
        '
        'CB_EFB
        '
        Me.CB_EFB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EFB.iBSMerkmal01 = Nothing
        Me.CB_EFB.iBSMerkmal02 = Nothing
        Me.CB_EFB.Location = New System.Drawing.Point(434, 69)
        Me.CB_EFB.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EFB.Name = "CB_EFB"
        Me.CB_EFB.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EFB.Size = New System.Drawing.Size(176, 25)
        Me.CB_EFB.TabIndex = 11
        Me.CB_EFB.Text = "Nur EFB Positionen"
        Me.CB_EFB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo3.ToolTipText = "Aktiviert: Die Aufteillung erfolgt nur bei markierten EFB Positionen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EFB, UltraToolTipInfo3)
        Me.CB_EFB.UseVisualStyleBackColor = True
        Me.CB_EFB.Visible = False
        '
        'CB_KA0
        '
        Me.CB_KA0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_KA0.iBSMerkmal01 = Nothing
        Me.CB_KA0.iBSMerkmal02 = Nothing
        Me.CB_KA0.Location = New System.Drawing.Point(431, 103)
        Me.CB_KA0.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KA0.Name = "CB_KA0"
        Me.CB_KA0.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KA0.Size = New System.Drawing.Size(179, 25)
        Me.CB_KA0.TabIndex = 12
        Me.CB_KA0.Text = "Auch Drucken wenn 0"
        Me.CB_KA0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo4.ToolTipText = "Aktiviert: Die Ausgabe erfolgt auch dann, wenn der Ansatz = 0,00 ist"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KA0, UltraToolTipInfo4)
        Me.CB_KA0.UseVisualStyleBackColor = True
        Me.CB_KA0.Visible = False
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
        Me.START_GE.Location = New System.Drawing.Point(344, 679)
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
        Me.F7.Location = New System.Drawing.Point(623, 380)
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
        Me.Panel1.Size = New System.Drawing.Size(897, 316)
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
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.KAANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel8)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSuGroupBox3)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.EPAUF_VER)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel7)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.CB_KA0)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.CB_EFB)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.CB_EPAUF_STD)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.EPAUF_KA6)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.EPAUF_KA5)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.EPAUF_KA4)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.EPAUF_KA3)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.EPAUF_KA2)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel6)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel5)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel4)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel3)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel2)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel1)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.EPAUF_KA1)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.KUBEZ1_Label)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(894, 313)
        Me.SPLITTER_VER.SplitterDistance = 251
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'KAANZ
        '
        Me.KAANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KAANZ.DisplayLayout.Appearance = Appearance20
        Me.KAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance81.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance81.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance81.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance81.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.GroupByBox.Appearance = Appearance81
        Appearance34.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance34
        Me.KAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance35.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance35.BackColor2 = System.Drawing.SystemColors.Control
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance35.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance35
        Me.KAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.KAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance43
        Appearance44.BackColor = System.Drawing.SystemColors.Highlight
        Appearance44.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance44
        Me.KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance45
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Appearance36.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KAANZ.DisplayLayout.Override.CellAppearance = Appearance36
        Me.KAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance37.BackColor = System.Drawing.SystemColors.Control
        Appearance37.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance37.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance37.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance37
        Appearance38.TextHAlignAsString = "Left"
        Me.KAANZ.DisplayLayout.Override.HeaderAppearance = Appearance38
        Me.KAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BorderColor = System.Drawing.Color.Silver
        Me.KAANZ.DisplayLayout.Override.RowAppearance = Appearance39
        Me.KAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance40
        Me.KAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KAANZ.iBSHilfe_Einsprung = Nothing
        Me.KAANZ.iBSMerkmal01 = Nothing
        Me.KAANZ.iBSMerkmal02 = Nothing
        Me.KAANZ.Location = New System.Drawing.Point(0, 0)
        Me.KAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KAANZ.Name = "KAANZ"
        Me.KAANZ.Size = New System.Drawing.Size(252, 306)
        Me.KAANZ.TabIndex = 200
        Me.KAANZ.Text = "IBSuGrid1"
        '
        'IBSuGroupBox3
        '
        Me.IBSuGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox3.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox3.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox3.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox3.Location = New System.Drawing.Point(4, 241)
        Me.IBSuGroupBox3.Name = "IBSuGroupBox3"
        Me.IBSuGroupBox3.Size = New System.Drawing.Size(617, 2)
        Me.IBSuGroupBox3.TabIndex = 839
        '
        'EPAUF_VER
        '
        Me.EPAUF_VER.AutoSize = False
        Me.EPAUF_VER.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EPAUF_VER.iBSAutoSelect = True
        Me.EPAUF_VER.iBSFNr = 0
        Me.EPAUF_VER.iBSMerkmal01 = Nothing
        Me.EPAUF_VER.iBSMerkmal02 = Nothing
        Me.EPAUF_VER.iBSPruefStatus = Nothing
        Me.EPAUF_VER.iBSSMOD_ok = False
        Me.EPAUF_VER.Location = New System.Drawing.Point(108, 259)
        Me.EPAUF_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.EPAUF_VER.MaxLength = 10
        Me.EPAUF_VER.Name = "EPAUF_VER"
        Me.EPAUF_VER.Size = New System.Drawing.Size(79, 25)
        Me.EPAUF_VER.TabIndex = 7
        Me.EPAUF_VER.WordWrap = False
        '
        'EPAUF_KA6
        '
        Me.EPAUF_KA6.AutoSize = False
        Me.EPAUF_KA6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EPAUF_KA6.iBSAutoSelect = True
        Me.EPAUF_KA6.iBSFNr = 0
        Me.EPAUF_KA6.iBSMerkmal01 = Nothing
        Me.EPAUF_KA6.iBSMerkmal02 = Nothing
        Me.EPAUF_KA6.iBSPruefStatus = Nothing
        Me.EPAUF_KA6.iBSSMOD_ok = False
        Me.EPAUF_KA6.Location = New System.Drawing.Point(108, 199)
        Me.EPAUF_KA6.Margin = New System.Windows.Forms.Padding(4)
        Me.EPAUF_KA6.MaxLength = 10
        Me.EPAUF_KA6.Name = "EPAUF_KA6"
        Me.EPAUF_KA6.Size = New System.Drawing.Size(79, 25)
        Me.EPAUF_KA6.TabIndex = 6
        Me.EPAUF_KA6.WordWrap = False
        '
        'EPAUF_KA5
        '
        Me.EPAUF_KA5.AutoSize = False
        Me.EPAUF_KA5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EPAUF_KA5.iBSAutoSelect = True
        Me.EPAUF_KA5.iBSFNr = 0
        Me.EPAUF_KA5.iBSMerkmal01 = Nothing
        Me.EPAUF_KA5.iBSMerkmal02 = Nothing
        Me.EPAUF_KA5.iBSPruefStatus = Nothing
        Me.EPAUF_KA5.iBSSMOD_ok = False
        Me.EPAUF_KA5.Location = New System.Drawing.Point(108, 166)
        Me.EPAUF_KA5.Margin = New System.Windows.Forms.Padding(4)
        Me.EPAUF_KA5.MaxLength = 10
        Me.EPAUF_KA5.Name = "EPAUF_KA5"
        Me.EPAUF_KA5.Size = New System.Drawing.Size(79, 25)
        Me.EPAUF_KA5.TabIndex = 5
        Me.EPAUF_KA5.WordWrap = False
        '
        'EPAUF_KA4
        '
        Me.EPAUF_KA4.AutoSize = False
        Me.EPAUF_KA4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EPAUF_KA4.iBSAutoSelect = True
        Me.EPAUF_KA4.iBSFNr = 0
        Me.EPAUF_KA4.iBSMerkmal01 = Nothing
        Me.EPAUF_KA4.iBSMerkmal02 = Nothing
        Me.EPAUF_KA4.iBSPruefStatus = Nothing
        Me.EPAUF_KA4.iBSSMOD_ok = False
        Me.EPAUF_KA4.Location = New System.Drawing.Point(108, 133)
        Me.EPAUF_KA4.Margin = New System.Windows.Forms.Padding(4)
        Me.EPAUF_KA4.MaxLength = 10
        Me.EPAUF_KA4.Name = "EPAUF_KA4"
        Me.EPAUF_KA4.Size = New System.Drawing.Size(79, 25)
        Me.EPAUF_KA4.TabIndex = 4
        Me.EPAUF_KA4.WordWrap = False
        '
        'EPAUF_KA3
        '
        Me.EPAUF_KA3.AutoSize = False
        Me.EPAUF_KA3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EPAUF_KA3.iBSAutoSelect = True
        Me.EPAUF_KA3.iBSFNr = 0
        Me.EPAUF_KA3.iBSMerkmal01 = Nothing
        Me.EPAUF_KA3.iBSMerkmal02 = Nothing
        Me.EPAUF_KA3.iBSPruefStatus = Nothing
        Me.EPAUF_KA3.iBSSMOD_ok = False
        Me.EPAUF_KA3.Location = New System.Drawing.Point(108, 100)
        Me.EPAUF_KA3.Margin = New System.Windows.Forms.Padding(4)
        Me.EPAUF_KA3.MaxLength = 10
        Me.EPAUF_KA3.Name = "EPAUF_KA3"
        Me.EPAUF_KA3.Size = New System.Drawing.Size(79, 25)
        Me.EPAUF_KA3.TabIndex = 3
        Me.EPAUF_KA3.WordWrap = False
        '
        'EPAUF_KA2
        '
        Me.EPAUF_KA2.AutoSize = False
        Me.EPAUF_KA2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EPAUF_KA2.iBSAutoSelect = True
        Me.EPAUF_KA2.iBSFNr = 0
        Me.EPAUF_KA2.iBSMerkmal01 = Nothing
        Me.EPAUF_KA2.iBSMerkmal02 = Nothing
        Me.EPAUF_KA2.iBSPruefStatus = Nothing
        Me.EPAUF_KA2.iBSSMOD_ok = False
        Me.EPAUF_KA2.Location = New System.Drawing.Point(108, 67)
        Me.EPAUF_KA2.Margin = New System.Windows.Forms.Padding(4)
        Me.EPAUF_KA2.MaxLength = 10
        Me.EPAUF_KA2.Name = "EPAUF_KA2"
        Me.EPAUF_KA2.Size = New System.Drawing.Size(79, 25)
        Me.EPAUF_KA2.TabIndex = 2
        Me.EPAUF_KA2.WordWrap = False
        '
        'EPAUF_KA1
        '
        Me.EPAUF_KA1.AutoSize = False
        Me.EPAUF_KA1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EPAUF_KA1.iBSAutoSelect = True
        Me.EPAUF_KA1.iBSFNr = 0
        Me.EPAUF_KA1.iBSMerkmal01 = Nothing
        Me.EPAUF_KA1.iBSMerkmal02 = Nothing
        Me.EPAUF_KA1.iBSPruefStatus = Nothing
        Me.EPAUF_KA1.iBSSMOD_ok = False
        Me.EPAUF_KA1.Location = New System.Drawing.Point(108, 34)
        Me.EPAUF_KA1.Margin = New System.Windows.Forms.Padding(4)
        Me.EPAUF_KA1.MaxLength = 10
        Me.EPAUF_KA1.Name = "EPAUF_KA1"
        Me.EPAUF_KA1.Size = New System.Drawing.Size(79, 25)
        Me.EPAUF_KA1.TabIndex = 1
        Me.EPAUF_KA1.WordWrap = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'KABEA111
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(897, 443)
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
        Me.Name = "KABEA111"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABEA111 - EP Aufteilung"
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
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPAUF_VER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPAUF_KA6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPAUF_KA5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPAUF_KA4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPAUF_KA3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPAUF_KA2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPAUF_KA1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
