Partial Class KABPU220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wichtig für den Windows Form-Designer.
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich. Das
    'Bearbeiten ist mit dem Windows Form-Designer möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPU220))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ende, keine Umlagenverteilung", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Abgabebeträge werden gespeichert, die Ziel-EP's auf Null gesetzt und die Umlagen" &
                        "verteilung aufgerufen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Schrift vergrössern/verkleinern", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gesamtstunden der Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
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
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.B_FONT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GES_AB = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.DRANZ_PANEL = New System.Windows.Forms.Panel()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_PROJEKT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.EPZI_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.PART = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        CType(Me.GES_AB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        Me.DRANZ_PANEL.SuspendLayout()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PROJEKT.SuspendLayout()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator7, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = CType(resources.GetObject("tsb_CALC.Image"), System.Drawing.Image)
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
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
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1272, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator10, Me.tsm_EXCEL, Me.ToolStripSeparator1, Me.tsm_NORM, Me.ToolStripSeparator11, Me.tsm_ENDE, Me.ToolStripSeparator12})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(253, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(256, 24)
        Me.tsm_EXCEL.Text = "Positionen-->Excel"
        Me.tsm_EXCEL.ToolTipText = "Die Positionen mit den Umlagebeträgen werden nach Excel und/oder in die Bauakte ü" &
    "bernommen "
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(253, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(256, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(253, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(256, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(253, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator2, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator8})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator15})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(228, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'tsm_EXART_EXCEL
        '
        Me.tsm_EXART_EXCEL.CheckOnClick = True
        Me.tsm_EXART_EXCEL.Name = "tsm_EXART_EXCEL"
        Me.tsm_EXART_EXCEL.Size = New System.Drawing.Size(223, 24)
        Me.tsm_EXART_EXCEL.Text = "Excel"
        '
        'tsm_EXART_PDF
        '
        Me.tsm_EXART_PDF.CheckOnClick = True
        Me.tsm_EXART_PDF.Name = "tsm_EXART_PDF"
        Me.tsm_EXART_PDF.Size = New System.Drawing.Size(223, 24)
        Me.tsm_EXART_PDF.Text = "PDF"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(223, 24)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(228, 24)
        Me.tsm_GRAD.Text = "Schriftgrad [Export]"
        '
        'tsm_08
        '
        Me.tsm_08.CheckOnClick = True
        Me.tsm_08.Name = "tsm_08"
        Me.tsm_08.Size = New System.Drawing.Size(142, 24)
        Me.tsm_08.Text = "8 Punkte"
        '
        'tsm_09
        '
        Me.tsm_09.CheckOnClick = True
        Me.tsm_09.Name = "tsm_09"
        Me.tsm_09.Size = New System.Drawing.Size(142, 24)
        Me.tsm_09.Text = "9 Punkte"
        '
        'tsm_10
        '
        Me.tsm_10.CheckOnClick = True
        Me.tsm_10.Name = "tsm_10"
        Me.tsm_10.Size = New System.Drawing.Size(142, 24)
        Me.tsm_10.Text = "10 Punkte"
        '
        'tsm_11
        '
        Me.tsm_11.CheckOnClick = True
        Me.tsm_11.Name = "tsm_11"
        Me.tsm_11.Size = New System.Drawing.Size(142, 24)
        Me.tsm_11.Text = "11 Punkte"
        '
        'tsm_12
        '
        Me.tsm_12.CheckOnClick = True
        Me.tsm_12.Name = "tsm_12"
        Me.tsm_12.Size = New System.Drawing.Size(142, 24)
        Me.tsm_12.Text = "12 Punkte"
        '
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(228, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(228, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(228, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(225, 6)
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
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(888, 888)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(145, 25)
        Me.F7.TabIndex = 16
        Me.F7.Text = "F7: Abbruch"
        UltraToolTipInfo1.ToolTipText = "Ende, keine Umlagenverteilung"
        Me.UTOOLTIP.SetUltraToolTip(Me.F7, UltraToolTipInfo1)
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(1033, 888)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(235, 25)
        Me.F8.TabIndex = 297
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo2.ToolTipText = "Die Abgabebeträge werden gespeichert, die Ziel-EP's auf Null gesetzt und die Umla" &
    "genverteilung aufgerufen"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo2)
        '
        'cnm218
        '
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(169, 160)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = CType(resources.GetObject("cnm218_Rechner.Image"), System.Drawing.Image)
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
        Me.cnm_CUT.Image = CType(resources.GetObject("cnm_CUT.Image"), System.Drawing.Image)
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(168, 24)
        Me.cnm_CUT.Text = "Ausschneiden"
        '
        'cnm_COPY
        '
        Me.cnm_COPY.Image = CType(resources.GetObject("cnm_COPY.Image"), System.Drawing.Image)
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(168, 24)
        Me.cnm_COPY.Text = "Kopieren"
        '
        'cnm_PASTE
        '
        Me.cnm_PASTE.Image = CType(resources.GetObject("cnm_PASTE.Image"), System.Drawing.Image)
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
        Me.START_GE.Location = New System.Drawing.Point(344, 1186)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'B_FONT
        '
        Me.B_FONT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_FONT.Location = New System.Drawing.Point(9, 888)
        Me.B_FONT.Margin = New System.Windows.Forms.Padding(4)
        Me.B_FONT.Name = "B_FONT"
        Me.B_FONT.Size = New System.Drawing.Size(127, 25)
        Me.B_FONT.TabIndex = 300
        Me.B_FONT.Text = "Font 10"
        UltraToolTipInfo3.ToolTipText = "Schrift vergrössern/verkleinern"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_FONT, UltraToolTipInfo3)
        '
        'GES_AB
        '
        Me.GES_AB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.White
        Appearance1.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance1.TextHAlignAsString = "Right"
        Me.GES_AB.Appearance = Appearance1
        Me.GES_AB.AutoSize = False
        Me.GES_AB.BackColor = System.Drawing.Color.White
        Me.GES_AB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GES_AB.iBSAutoSelect = False
        Me.GES_AB.iBSFNr = 0
        Me.GES_AB.iBSMerkmal01 = Nothing
        Me.GES_AB.iBSMerkmal02 = Nothing
        Me.GES_AB.iBSPruefStatus = Nothing
        Me.GES_AB.iBSSMOD_ok = False
        Me.GES_AB.Location = New System.Drawing.Point(1094, 12)
        Me.GES_AB.Margin = New System.Windows.Forms.Padding(4)
        Me.GES_AB.Name = "GES_AB"
        Me.GES_AB.ReadOnly = True
        Me.GES_AB.Size = New System.Drawing.Size(157, 25)
        Me.GES_AB.TabIndex = 307
        UltraToolTipInfo4.ToolTipText = "Gesamtstunden der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.GES_AB, UltraToolTipInfo4)
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Controls.Add(Me.GB_PROJEKT)
        Me.Panel1.Location = New System.Drawing.Point(0, 52)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1272, 829)
        Me.Panel1.TabIndex = 298
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 52)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.DRANZ_PANEL)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.OZANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.LANG)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1269, 770)
        Me.SPLITTER_VER.SplitterDistance = 954
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 287
        '
        'DRANZ_PANEL
        '
        Me.DRANZ_PANEL.Controls.Add(Me.DRANZ)
        Me.DRANZ_PANEL.Location = New System.Drawing.Point(383, 126)
        Me.DRANZ_PANEL.Margin = New System.Windows.Forms.Padding(4)
        Me.DRANZ_PANEL.Name = "DRANZ_PANEL"
        Me.DRANZ_PANEL.Size = New System.Drawing.Size(205, 314)
        Me.DRANZ_PANEL.TabIndex = 293
        Me.DRANZ_PANEL.Visible = False
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance2
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance9
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance12
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(0, 0)
        Me.DRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(205, 320)
        Me.DRANZ.TabIndex = 308
        Me.DRANZ.Visible = False
        '
        'OZANZ
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance14
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance15
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance16
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance17.BackColor2 = System.Drawing.SystemColors.Control
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance17
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance18
        Appearance19.BackColor = System.Drawing.SystemColors.Highlight
        Appearance19.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance19
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance20
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance21
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance23.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance23
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance24
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OZANZ.Location = New System.Drawing.Point(0, 0)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(375, 571)
        Me.OZANZ.TabIndex = 4
        '
        'LANG
        '
        Me.LANG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance26.BackColor = System.Drawing.Color.Gainsboro
        Me.LANG.Appearance = Appearance26
        Me.LANG.AutoSize = False
        Me.LANG.BackColor = System.Drawing.Color.Gainsboro
        Me.LANG.iBSAutoSelect = True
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
        Me.LANG.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.LANG.Size = New System.Drawing.Size(305, 765)
        Me.LANG.TabIndex = 305
        '
        'GB_PROJEKT
        '
        Me.GB_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_PROJEKT.Controls.Add(Me.GES_AB)
        Me.GB_PROJEKT.Controls.Add(Me.EPZI_Label)
        Me.GB_PROJEKT.Controls.Add(Me.A_PROJEKT)
        Me.GB_PROJEKT.iBSHilfe_Einsprung = Nothing
        Me.GB_PROJEKT.iBSMerkmal01 = Nothing
        Me.GB_PROJEKT.iBSMerkmal02 = Nothing
        Me.GB_PROJEKT.Location = New System.Drawing.Point(0, 0)
        Me.GB_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PROJEKT.Name = "GB_PROJEKT"
        Me.GB_PROJEKT.Size = New System.Drawing.Size(1266, 49)
        Me.GB_PROJEKT.TabIndex = 286
        '
        'EPZI_Label
        '
        Me.EPZI_Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EPZI_Label.iBSMerkmal01 = Nothing
        Me.EPZI_Label.iBSMerkmal02 = Nothing
        Me.EPZI_Label.Location = New System.Drawing.Point(896, 12)
        Me.EPZI_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EPZI_Label.Name = "EPZI_Label"
        Me.EPZI_Label.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EPZI_Label.Size = New System.Drawing.Size(190, 25)
        Me.EPZI_Label.TabIndex = 306
        Me.EPZI_Label.Text = "Abgabengesamtsumme"
        Me.EPZI_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'A_PROJEKT
        '
        Me.A_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance27.BackColor = System.Drawing.Color.White
        Appearance27.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.A_PROJEKT.Appearance = Appearance27
        Me.A_PROJEKT.AutoSize = False
        Me.A_PROJEKT.BackColor = System.Drawing.Color.White
        Me.A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.A_PROJEKT.iBSAutoSelect = False
        Me.A_PROJEKT.iBSFNr = 0
        Me.A_PROJEKT.iBSMerkmal01 = Nothing
        Me.A_PROJEKT.iBSMerkmal02 = Nothing
        Me.A_PROJEKT.iBSPruefStatus = Nothing
        Me.A_PROJEKT.iBSSMOD_ok = False
        Me.A_PROJEKT.Location = New System.Drawing.Point(9, 12)
        Me.A_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.A_PROJEKT.Name = "A_PROJEKT"
        Me.A_PROJEKT.ReadOnly = True
        Me.A_PROJEKT.Size = New System.Drawing.Size(869, 25)
        Me.A_PROJEKT.TabIndex = 274
        Me.A_PROJEKT.Text = " "
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(144, 888)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(118, 25)
        Me.UPB.TabIndex = 299
        Me.UPB.Text = "[Formatted]"
        '
        'PART
        '
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PART.DisplayLayout.Appearance = Appearance28
        Me.PART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.GroupByBox.Appearance = Appearance29
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance30
        Me.PART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance31.BackColor2 = System.Drawing.SystemColors.Control
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.PromptAppearance = Appearance31
        Me.PART.DisplayLayout.MaxColScrollRegions = 1
        Me.PART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PART.DisplayLayout.Override.ActiveCellAppearance = Appearance32
        Appearance33.BackColor = System.Drawing.SystemColors.Highlight
        Appearance33.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PART.DisplayLayout.Override.ActiveRowAppearance = Appearance33
        Me.PART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.CardAreaAppearance = Appearance34
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Appearance35.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PART.DisplayLayout.Override.CellAppearance = Appearance35
        Me.PART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PART.DisplayLayout.Override.CellPadding = 0
        Appearance36.BackColor = System.Drawing.SystemColors.Control
        Appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance36.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance36.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.GroupByRowAppearance = Appearance36
        Appearance37.TextHAlignAsString = "Left"
        Me.PART.DisplayLayout.Override.HeaderAppearance = Appearance37
        Me.PART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.Color.Silver
        Me.PART.DisplayLayout.Override.RowAppearance = Appearance38
        Me.PART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance39
        Me.PART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PART.iBSMerkmal01 = Nothing
        Me.PART.iBSMerkmal02 = Nothing
        Me.PART.Location = New System.Drawing.Point(459, 888)
        Me.PART.Name = "PART"
        Me.PART.Size = New System.Drawing.Size(190, 25)
        Me.PART.TabIndex = 301
        Me.PART.Visible = False
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(220, 6)
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(220, 6)
        '
        'KABPU220
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 951)
        Me.Controls.Add(Me.PART)
        Me.Controls.Add(Me.B_FONT)
        Me.Controls.Add(Me.UPB)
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
        Me.MinimizeBox = False
        Me.Name = "KABPU220"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABPU220 - Positionsumsatzabgaben"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.B_FONT, 0)
        Me.Controls.SetChildIndex(Me.PART, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        CType(Me.GES_AB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        Me.DRANZ_PANEL.ResumeLayout(False)
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PROJEKT.ResumeLayout(False)
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
