Partial Friend Class KABUM218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABUM218))
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gesamtumlage auf das Projekt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("F11: Der Umlagebetrag wird aus berechneten Fiktivpositionen ermittelt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance207 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Langtext der Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der Umlagebetrag wird gleichmässig auf alle markierten Positionen verteilt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ende, keine Umlagenverteilung", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Umlageverteilung: Erzeugung von TL 268 mit den Umlagekosten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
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
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Löschen der Umlagen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_UML = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.ANZ_OZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuTextEditor3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.UMBE = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.DRANZ_PANEL = New System.Windows.Forms.Panel()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SPLITTER_HOR = New System.Windows.Forms.SplitContainer()
        Me.KAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.NL_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_PROJEKT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.PART = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuTextEditor3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UMBE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        Me.DRANZ_PANEL.SuspendLayout()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HOR.Panel1.SuspendLayout()
        Me.SPLITTER_HOR.Panel2.SuspendLayout()
        Me.SPLITTER_HOR.SuspendLayout()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox1.SuspendLayout()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PROJEKT.SuspendLayout()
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
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator11, Me.tsm_UML, Me.ToolStripSeparator10, Me.tsm_EXCEL, Me.ToolStripSeparator1, Me.tsm_NORM, Me.ToolStripSeparator12, Me.tsm_ENDE, Me.ToolStripSeparator13})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(285, 6)
        '
        'tsm_UML
        '
        Me.tsm_UML.Name = "tsm_UML"
        Me.tsm_UML.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.tsm_UML.Size = New System.Drawing.Size(288, 24)
        Me.tsm_UML.Text = "&Kostenarten"
        Me.tsm_UML.ToolTipText = "Eingabe der Verteilung auf die Kostenarten"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(285, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(288, 24)
        Me.tsm_EXCEL.Text = "Positionen-->Excel/PDF"
        Me.tsm_EXCEL.ToolTipText = "Die Positionen mit den Umlagebeträgen werden nach Excel und/oder in die Bauakte ü" & _
    "bernommen "
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(285, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(288, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(285, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(288, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(285, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator2, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator8})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator15, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator16})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(204, 24)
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
        Me.tsm_GRAD.Size = New System.Drawing.Size(204, 24)
        Me.tsm_GRAD.Text = "Schriftgrad"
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
        Me.tsm_SW.Size = New System.Drawing.Size(204, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(201, 6)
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
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(201, 6)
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
        'ANZ_OZ
        '
        Me.ANZ_OZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANZ_OZ.iBSAutoSelect = False
        Me.ANZ_OZ.iBSFNr = 0
        Me.ANZ_OZ.iBSMerkmal01 = Nothing
        Me.ANZ_OZ.iBSMerkmal02 = Nothing
        Me.ANZ_OZ.iBSPruefStatus = Nothing
        Me.ANZ_OZ.iBSSMOD_ok = False
        Me.ANZ_OZ.Location = New System.Drawing.Point(1872, 14)
        Me.ANZ_OZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_OZ.Name = "ANZ_OZ"
        Me.ANZ_OZ.ReadOnly = True
        Me.ANZ_OZ.Size = New System.Drawing.Size(47, 24)
        Me.ANZ_OZ.TabIndex = 280
        Me.tipFTaste.SetToolTip(Me.ANZ_OZ, "Anzahl aller Positionen des Projektes [Ohne Stufen]")
        '
        'A_PROJEKT
        '
        Me.A_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance79.BackColor = System.Drawing.Color.White
        Appearance79.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.A_PROJEKT.Appearance = Appearance79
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
        Me.A_PROJEKT.Size = New System.Drawing.Size(1244, 25)
        Me.A_PROJEKT.TabIndex = 274
        Me.A_PROJEKT.Text = " "
        Me.tipFTaste.SetToolTip(Me.A_PROJEKT, "Aktuelles Projekt")
        '
        'IBSuTextEditor3
        '
        Me.IBSuTextEditor3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuTextEditor3.iBSAutoSelect = False
        Me.IBSuTextEditor3.iBSFNr = 0
        Me.IBSuTextEditor3.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor3.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor3.iBSPruefStatus = Nothing
        Me.IBSuTextEditor3.iBSSMOD_ok = False
        Me.IBSuTextEditor3.Location = New System.Drawing.Point(1123, 14)
        Me.IBSuTextEditor3.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSuTextEditor3.Name = "IBSuTextEditor3"
        Me.IBSuTextEditor3.ReadOnly = True
        Me.IBSuTextEditor3.Size = New System.Drawing.Size(47, 24)
        Me.IBSuTextEditor3.TabIndex = 280
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor3, "Anzahl aller Positionen des Projektes [Ohne Stufen]")
        '
        'UMBE
        '
        Me.UMBE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UMBE.AutoSize = False
        Me.UMBE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UMBE.iBSAutoSelect = False
        Me.UMBE.iBSFNr = 0
        Me.UMBE.iBSMerkmal01 = Nothing
        Me.UMBE.iBSMerkmal02 = Nothing
        Me.UMBE.iBSPruefStatus = Nothing
        Me.UMBE.iBSSMOD_ok = False
        Me.UMBE.Location = New System.Drawing.Point(350, 11)
        Me.UMBE.Margin = New System.Windows.Forms.Padding(4)
        Me.UMBE.MaskInput = "-nnn,nnn,nnn.nn"
        Me.UMBE.Name = "UMBE"
        Me.UMBE.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.UMBE.Size = New System.Drawing.Size(150, 25)
        Me.UMBE.TabIndex = 0
        Me.UMBE.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo1.ToolTipText = "Gesamtumlage auf das Projekt"
        Me.UTOOLTIP.SetUltraToolTip(Me.UMBE, UltraToolTipInfo1)
        '
        'F11
        '
        Me.F11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(4, 45)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(496, 25)
        Me.F11.TabIndex = 1
        Me.F11.Text = "F11: Gesamtsumme der Fiktivpositionen"
        UltraToolTipInfo2.ToolTipText = "F11: Der Umlagebetrag wird aus berechneten Fiktivpositionen ermittelt"
        Me.UTOOLTIP.SetUltraToolTip(Me.F11, UltraToolTipInfo2)
        '
        'LANG
        '
        Me.LANG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance207.BackColor = System.Drawing.Color.Gainsboro
        Me.LANG.Appearance = Appearance207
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
        Me.LANG.Size = New System.Drawing.Size(516, 164)
        Me.LANG.TabIndex = 305
        UltraToolTipInfo3.ToolTipText = "Langtext der Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.LANG, UltraToolTipInfo3)
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(572, 889)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(244, 25)
        Me.F5.TabIndex = 298
        Me.F5.Text = "F5: Umlageverteilung"
        UltraToolTipInfo4.ToolTipText = "Der Umlagebetrag wird gleichmässig auf alle markierten Positionen verteilt"
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo4)
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(816, 889)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(160, 25)
        Me.F7.TabIndex = 16
        Me.F7.Text = "F7: Abbruch"
        UltraToolTipInfo5.ToolTipText = "Ende, keine Umlagenverteilung"
        Me.UTOOLTIP.SetUltraToolTip(Me.F7, UltraToolTipInfo5)
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(976, 889)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(189, 25)
        Me.F8.TabIndex = 297
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo6.ToolTipText = "Umlageverteilung: Erzeugung von TL 268 mit den Umlagekosten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo6)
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
        Me.START_GE.Location = New System.Drawing.Point(344, 1186)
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
        Me.Panel1.Controls.Add(Me.GB_PROJEKT)
        Me.Panel1.Location = New System.Drawing.Point(0, 52)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1270, 830)
        Me.Panel1.TabIndex = 283
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 55)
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
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.SPLITTER_HOR)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSuGroupBox1)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1267, 771)
        Me.SPLITTER_VER.SplitterDistance = 736
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 287
        '
        'DRANZ_PANEL
        '
        Me.DRANZ_PANEL.Controls.Add(Me.DRANZ)
        Me.DRANZ_PANEL.Location = New System.Drawing.Point(367, 198)
        Me.DRANZ_PANEL.Margin = New System.Windows.Forms.Padding(4)
        Me.DRANZ_PANEL.Name = "DRANZ_PANEL"
        Me.DRANZ_PANEL.Size = New System.Drawing.Size(179, 210)
        Me.DRANZ_PANEL.TabIndex = 4
        Me.DRANZ_PANEL.Visible = False
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance1
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance8
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance11
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(0, 0)
        Me.DRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(179, 217)
        Me.DRANZ.TabIndex = 308
        Me.DRANZ.Visible = False
        '
        'OZANZ
        '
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
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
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
        Me.OZANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OZANZ.Location = New System.Drawing.Point(0, 0)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(359, 547)
        Me.OZANZ.TabIndex = 3
        '
        'SPLITTER_HOR
        '
        Me.SPLITTER_HOR.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_HOR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_HOR.Location = New System.Drawing.Point(0, 95)
        Me.SPLITTER_HOR.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_HOR.Name = "SPLITTER_HOR"
        Me.SPLITTER_HOR.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HOR.Panel1
        '
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.KAANZ)
        '
        'SPLITTER_HOR.Panel2
        '
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.LANG)
        Me.SPLITTER_HOR.Size = New System.Drawing.Size(520, 675)
        Me.SPLITTER_HOR.SplitterDistance = 497
        Me.SPLITTER_HOR.SplitterWidth = 5
        Me.SPLITTER_HOR.TabIndex = 305
        '
        'KAANZ
        '
        Me.KAANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KAANZ.DisplayLayout.Appearance = Appearance25
        Me.KAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.KAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.KAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.KAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance31
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KAANZ.DisplayLayout.Override.CellAppearance = Appearance32
        Me.KAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.KAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Appearance34.TextHAlignAsString = "Left"
        Me.KAANZ.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.KAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.KAANZ.DisplayLayout.Override.RowAppearance = Appearance35
        Me.KAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.KAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KAANZ.iBSHilfe_Einsprung = Nothing
        Me.KAANZ.iBSMerkmal01 = Nothing
        Me.KAANZ.iBSMerkmal02 = Nothing
        Me.KAANZ.Location = New System.Drawing.Point(0, 0)
        Me.KAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KAANZ.Name = "KAANZ"
        Me.KAANZ.Size = New System.Drawing.Size(516, 491)
        Me.KAANZ.TabIndex = 2
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.Controls.Add(Me.UMBE)
        Me.IBSuGroupBox1.Controls.Add(Me.NL_Label)
        Me.IBSuGroupBox1.Controls.Add(Me.F11)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSuTextEditor3)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(4, 6)
        Me.IBSuGroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(515, 80)
        Me.IBSuGroupBox1.TabIndex = 303
        '
        'NL_Label
        '
        Me.NL_Label.iBSMerkmal01 = Nothing
        Me.NL_Label.iBSMerkmal02 = Nothing
        Me.NL_Label.Location = New System.Drawing.Point(4, 11)
        Me.NL_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NL_Label.Name = "NL_Label"
        Me.NL_Label.Size = New System.Drawing.Size(350, 25)
        Me.NL_Label.TabIndex = 304
        Me.NL_Label.Text = "Gesamtsumme der Umlagen"
        Me.NL_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_PROJEKT
        '
        Me.GB_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_PROJEKT.Controls.Add(Me.PART)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_OZ)
        Me.GB_PROJEKT.Controls.Add(Me.A_PROJEKT)
        Me.GB_PROJEKT.iBSHilfe_Einsprung = Nothing
        Me.GB_PROJEKT.iBSMerkmal01 = Nothing
        Me.GB_PROJEKT.iBSMerkmal02 = Nothing
        Me.GB_PROJEKT.Location = New System.Drawing.Point(0, 0)
        Me.GB_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PROJEKT.Name = "GB_PROJEKT"
        Me.GB_PROJEKT.Size = New System.Drawing.Size(1264, 49)
        Me.GB_PROJEKT.TabIndex = 286
        '
        'PART
        '
        Me.PART.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PART.DisplayLayout.Appearance = Appearance37
        Me.PART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.PART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance40.BackColor2 = System.Drawing.SystemColors.Control
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.PromptAppearance = Appearance40
        Me.PART.DisplayLayout.MaxColScrollRegions = 1
        Me.PART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PART.DisplayLayout.Override.ActiveCellAppearance = Appearance41
        Appearance42.BackColor = System.Drawing.SystemColors.Highlight
        Appearance42.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PART.DisplayLayout.Override.ActiveRowAppearance = Appearance42
        Me.PART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.CardAreaAppearance = Appearance43
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Appearance44.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PART.DisplayLayout.Override.CellAppearance = Appearance44
        Me.PART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.PART.DisplayLayout.Override.CellPadding = 0
        Appearance45.BackColor = System.Drawing.SystemColors.Control
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.GroupByRowAppearance = Appearance45
        Appearance46.TextHAlignAsString = "Left"
        Me.PART.DisplayLayout.Override.HeaderAppearance = Appearance46
        Me.PART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Me.PART.DisplayLayout.Override.RowAppearance = Appearance47
        Me.PART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance48
        Me.PART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PART.iBSMerkmal01 = Nothing
        Me.PART.iBSMerkmal02 = Nothing
        Me.PART.Location = New System.Drawing.Point(647, 11)
        Me.PART.Margin = New System.Windows.Forms.Padding(4)
        Me.PART.Name = "PART"
        Me.PART.ReadOnly = True
        Me.PART.Size = New System.Drawing.Size(0, 25)
        Me.PART.TabIndex = 305
        Me.PART.Visible = False
        '
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(2, 889)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(20, 25)
        Me.UPB.TabIndex = 309
        Me.UPB.Text = "[Formatted]"
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(2, 889)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(200, 25)
        Me.F2.TabIndex = 295
        Me.F2.Text = "F2: Alle Markieren"
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.F3.Location = New System.Drawing.Point(202, 889)
        Me.F3.Margin = New System.Windows.Forms.Padding(4)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(200, 25)
        Me.F3.TabIndex = 296
        Me.F3.Text = "F3: Alle Demarkieren"
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F12.Location = New System.Drawing.Point(1165, 889)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(100, 25)
        Me.F12.TabIndex = 299
        Me.F12.Text = "F12:Löschen"
        UltraToolTipInfo7.ToolTipText = "Löschen der Umlagen"
        Me.UTOOLTIP.SetUltraToolTip(Me.F12, UltraToolTipInfo7)
        Me.F12.UseVisualStyleBackColor = False
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(220, 6)
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(220, 6)
        '
        'KABUM218
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 951)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F12)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.Panel1)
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
        Me.Name = "KABUM218"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABUM218 - Umlageverteilung"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UMBE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        Me.DRANZ_PANEL.ResumeLayout(False)
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.ResumeLayout(False)
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox1.ResumeLayout(False)
        Me.IBSuGroupBox1.PerformLayout()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PROJEKT.ResumeLayout(False)
        Me.GB_PROJEKT.PerformLayout()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
