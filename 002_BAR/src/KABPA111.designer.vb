Partial Class KABPA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPA111))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kürzel für diese Positionsart z.B. 'A' für Alternativpositionsart", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Position ist eine NEP Position.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Positionsartenbezeichnung wird in den Listen angedruckt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Auf die als 'In Zuschlagssumme' gekennzeichnete Gesamtsumme der Positionen wird die in dieser Position hinterlegte LV-Menge als Prozentsatz * GP bewertet", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird nur der hier hinterlegte Text der Position gedruckt. Kommentarzeilen...", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Gesamtpreis [GP] dieser Position ist Mehrwertsteuerfrei. Achtung: Nur für die 'Angebotsschreibung' [=250] und 'Rechnungsschreibung' [=350]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Keine Verechnung dieser Positionen in die Umlageermittlung und in das Schlussblatt der Kalkulationsliste [255]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Diese Position wird als Fiktivposition behandelt und nicht gedruckt [Kann auch zur Gemeinkostenermittlung benutzt werden!]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Pauschalpositionsart: Bei der Angebotsschreibung wird weder die 'LV-Menge' noch der 'EP' angedruckt [Nur GP]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dreistelliges Muster für das Ein- und Auslesen nach GAEB, z.B. NNN", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dreistelliges Muster für das Ein- und Auslesen nach ASTRA", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dieser Text wird statt der Gesamtsumme gedruckt. Beispiele: '***NEP', 'Bauseits' oder '(*)' [Gesamtpreis in Klammern '()[]{}']", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übergabe und Anzeige in Excel", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Starten der Suche. Keine Eingabe: Es wird alles angezeigt.", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchbegriff", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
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
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_380 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LOESCHEN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.KURZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_NEP = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRUCKBEZ = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_ZULAGE = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_NURTEXT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_REGIE = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_NICHT_UM = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_FIKTIV = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_PAUSCHAL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.GAEB = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ASTRA = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DRNEP = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_Excel = New CYLARIA.ENTW.iBS.iBSButton()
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
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.PAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_ALG = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_ENTFAELLT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_NACHTRAG = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KOMMENTAR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BEZEICHNUNG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_KA_NR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.H_NUMMER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.UltraGridDocumentExporter1 = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.UltraGridDocumentExporter2 = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GAEB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ASTRA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRNEP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ALG.SuspendLayout()
        CType(Me.KOMMENTAR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEZEICHNUNG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_KA_NR.SuspendLayout()
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator15, Me.tsb_380, Me.ToolStripSeparator16, Me.tsb_CALC, Me.ToolStripSeparator17, Me.tsbHardCopy, Me.ToolStripSeparator8, Me.tsb_LOESCHEN, Me.ToolStripSeparator7, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(992, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_380
        '
        Me.tsb_380.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_380.Image = CType(resources.GetObject("tsb_380.Image"), System.Drawing.Image)
        Me.tsb_380.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_380.Name = "tsb_380"
        Me.tsb_380.Size = New System.Drawing.Size(23, 22)
        Me.tsb_380.Text = "Drucken"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LOESCHEN
        '
        Me.tsb_LOESCHEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOESCHEN.Image = My.Resources.Resources.trash_16
        Me.tsb_LOESCHEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOESCHEN.Name = "tsb_LOESCHEN"
        Me.tsb_LOESCHEN.Size = New System.Drawing.Size(23, 22)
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
        Me.mnuPGM.Size = New System.Drawing.Size(992, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator12, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_NORM, Me.ToolStripSeparator13, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(268, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(271, 24)
        Me.tsm_EXCEL.Text = "Export --> Excel/PDF"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(268, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(271, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(268, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(271, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(268, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator18, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator19})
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(225, 6)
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
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(225, 6)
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
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(585, 646)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 25)
        Me.F8.TabIndex = 50
        Me.F8.Text = "F8:  OK"
        UltraToolTipInfo1.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F8.UseVisualStyleBackColor = False
        '
        'KURZ
        '
        Me.KURZ.AutoSize = False
        Me.KURZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KURZ.iBSAutoSelect = True
        Me.KURZ.iBSFNr = 0
        Me.KURZ.iBSMerkmal01 = Nothing
        Me.KURZ.iBSMerkmal02 = Nothing
        Me.KURZ.iBSPruefStatus = Nothing
        Me.KURZ.iBSSMOD_ok = False
        Me.KURZ.Location = New System.Drawing.Point(141, 309)
        Me.KURZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KURZ.MaxLength = 3
        Me.KURZ.Name = "KURZ"
        Me.KURZ.Size = New System.Drawing.Size(49, 25)
        Me.KURZ.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Kürzel für diese Positionsart z.B. 'A' für Alternativpositionsart"
        Me.UTOOLTIP.SetUltraToolTip(Me.KURZ, UltraToolTipInfo2)
        Me.KURZ.WordWrap = False
        '
        'CB_NEP
        '
        Me.CB_NEP.iBSMerkmal01 = Nothing
        Me.CB_NEP.iBSMerkmal02 = Nothing
        Me.CB_NEP.Location = New System.Drawing.Point(8, 74)
        Me.CB_NEP.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_NEP.Name = "CB_NEP"
        Me.CB_NEP.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_NEP.Size = New System.Drawing.Size(152, 25)
        Me.CB_NEP.TabIndex = 3
        Me.CB_NEP.Text = "NEP Position"
        Me.CB_NEP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo3.ToolTipText = "Aktiviert: Diese Position ist eine NEP Position."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NEP, UltraToolTipInfo3)
        Me.CB_NEP.UseVisualStyleBackColor = True
        '
        'CB_DRUCKBEZ
        '
        Me.CB_DRUCKBEZ.iBSMerkmal01 = Nothing
        Me.CB_DRUCKBEZ.iBSMerkmal02 = Nothing
        Me.CB_DRUCKBEZ.Location = New System.Drawing.Point(9, 49)
        Me.CB_DRUCKBEZ.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_DRUCKBEZ.Name = "CB_DRUCKBEZ"
        Me.CB_DRUCKBEZ.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_DRUCKBEZ.Size = New System.Drawing.Size(151, 25)
        Me.CB_DRUCKBEZ.TabIndex = 2
        Me.CB_DRUCKBEZ.Text = "Druck in Listen"
        Me.CB_DRUCKBEZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo4.ToolTipText = "Aktiviert: Die Positionsartenbezeichnung wird in den Listen angedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRUCKBEZ, UltraToolTipInfo4)
        Me.CB_DRUCKBEZ.UseVisualStyleBackColor = True
        '
        'CB_ZULAGE
        '
        Me.CB_ZULAGE.iBSMerkmal01 = Nothing
        Me.CB_ZULAGE.iBSMerkmal02 = Nothing
        Me.CB_ZULAGE.Location = New System.Drawing.Point(8, 149)
        Me.CB_ZULAGE.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ZULAGE.Name = "CB_ZULAGE"
        Me.CB_ZULAGE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ZULAGE.Size = New System.Drawing.Size(152, 25)
        Me.CB_ZULAGE.TabIndex = 7
        Me.CB_ZULAGE.Text = "Zulagenposition"
        Me.CB_ZULAGE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo5.ToolTipText = "Aktiviert: Auf die als 'In Zuschlagssumme' gekennzeichnete Gesamtsumme der Positi" &
    "onen wird die in dieser Position hinterlegte LV-Menge als Prozentsatz * GP bewer" &
    "tet"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ZULAGE, UltraToolTipInfo5)
        Me.CB_ZULAGE.UseVisualStyleBackColor = True
        '
        'CB_NURTEXT
        '
        Me.CB_NURTEXT.iBSMerkmal01 = Nothing
        Me.CB_NURTEXT.iBSMerkmal02 = Nothing
        Me.CB_NURTEXT.Location = New System.Drawing.Point(8, 174)
        Me.CB_NURTEXT.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_NURTEXT.Name = "CB_NURTEXT"
        Me.CB_NURTEXT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_NURTEXT.Size = New System.Drawing.Size(152, 25)
        Me.CB_NURTEXT.TabIndex = 8
        Me.CB_NURTEXT.Text = "Textposition"
        Me.CB_NURTEXT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo6.ToolTipText = "Aktiviert: Es wird nur der hier hinterlegte Text der Position gedruckt. Kommentar" &
    "zeilen..."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NURTEXT, UltraToolTipInfo6)
        Me.CB_NURTEXT.UseVisualStyleBackColor = True
        '
        'CB_REGIE
        '
        Me.CB_REGIE.iBSMerkmal01 = Nothing
        Me.CB_REGIE.iBSMerkmal02 = Nothing
        Me.CB_REGIE.Location = New System.Drawing.Point(8, 199)
        Me.CB_REGIE.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_REGIE.Name = "CB_REGIE"
        Me.CB_REGIE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_REGIE.Size = New System.Drawing.Size(152, 25)
        Me.CB_REGIE.TabIndex = 9
        Me.CB_REGIE.Text = "Umsatzsteuerfrei"
        Me.CB_REGIE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo7.ToolTipText = "Aktiviert: Der Gesamtpreis [GP] dieser Position ist Mehrwertsteuerfrei. Achtung:" &
    " Nur für die 'Angebotsschreibung' [=250] und 'Rechnungsschreibung' [=350]"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_REGIE, UltraToolTipInfo7)
        Me.CB_REGIE.UseVisualStyleBackColor = True
        '
        'CB_NICHT_UM
        '
        Me.CB_NICHT_UM.iBSMerkmal01 = Nothing
        Me.CB_NICHT_UM.iBSMerkmal02 = Nothing
        Me.CB_NICHT_UM.Location = New System.Drawing.Point(8, 224)
        Me.CB_NICHT_UM.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_NICHT_UM.Name = "CB_NICHT_UM"
        Me.CB_NICHT_UM.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_NICHT_UM.Size = New System.Drawing.Size(152, 25)
        Me.CB_NICHT_UM.TabIndex = 10
        Me.CB_NICHT_UM.Text = "Nicht in Umlage"
        Me.CB_NICHT_UM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo8.ToolTipText = "Aktiviert: Keine Verechnung dieser Positionen in die Umlageermittlung und in das " &
    "Schlussblatt der Kalkulationsliste [255]"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NICHT_UM, UltraToolTipInfo8)
        Me.CB_NICHT_UM.UseVisualStyleBackColor = True
        '
        'CB_FIKTIV
        '
        Me.CB_FIKTIV.iBSMerkmal01 = Nothing
        Me.CB_FIKTIV.iBSMerkmal02 = Nothing
        Me.CB_FIKTIV.Location = New System.Drawing.Point(8, 249)
        Me.CB_FIKTIV.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_FIKTIV.Name = "CB_FIKTIV"
        Me.CB_FIKTIV.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_FIKTIV.Size = New System.Drawing.Size(152, 25)
        Me.CB_FIKTIV.TabIndex = 11
        Me.CB_FIKTIV.Text = "Fiktivposition"
        Me.CB_FIKTIV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo9.ToolTipText = "Aktiviert: Diese Position wird als Fiktivposition behandelt und nicht gedruckt [K" &
    "ann auch zur Gemeinkostenermittlung benutzt werden!]"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_FIKTIV, UltraToolTipInfo9)
        Me.CB_FIKTIV.UseVisualStyleBackColor = True
        '
        'CB_PAUSCHAL
        '
        Me.CB_PAUSCHAL.iBSMerkmal01 = Nothing
        Me.CB_PAUSCHAL.iBSMerkmal02 = Nothing
        Me.CB_PAUSCHAL.Location = New System.Drawing.Point(8, 274)
        Me.CB_PAUSCHAL.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_PAUSCHAL.Name = "CB_PAUSCHAL"
        Me.CB_PAUSCHAL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_PAUSCHAL.Size = New System.Drawing.Size(152, 25)
        Me.CB_PAUSCHAL.TabIndex = 12
        Me.CB_PAUSCHAL.Text = "Pauschalposition"
        Me.CB_PAUSCHAL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo10.ToolTipText = "Aktiviert: Pauschalpositionsart: Bei der Angebotsschreibung wird weder die 'LV-Me" &
    "nge' noch der 'EP' angedruckt [Nur GP]"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PAUSCHAL, UltraToolTipInfo10)
        Me.CB_PAUSCHAL.UseVisualStyleBackColor = True
        '
        'GAEB
        '
        Me.GAEB.AutoSize = False
        Me.GAEB.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GAEB.iBSAutoSelect = True
        Me.GAEB.iBSFNr = 0
        Me.GAEB.iBSMerkmal01 = Nothing
        Me.GAEB.iBSMerkmal02 = Nothing
        Me.GAEB.iBSPruefStatus = Nothing
        Me.GAEB.iBSSMOD_ok = False
        Me.GAEB.Location = New System.Drawing.Point(141, 353)
        Me.GAEB.Margin = New System.Windows.Forms.Padding(4)
        Me.GAEB.MaxLength = 3
        Me.GAEB.Name = "GAEB"
        Me.GAEB.Size = New System.Drawing.Size(49, 25)
        Me.GAEB.TabIndex = 14
        UltraToolTipInfo11.ToolTipText = "Dreistelliges Muster für das Ein- und Auslesen nach GAEB, z.B. NNN"
        Me.UTOOLTIP.SetUltraToolTip(Me.GAEB, UltraToolTipInfo11)
        Me.GAEB.WordWrap = False
        '
        'ASTRA
        '
        Me.ASTRA.AutoSize = False
        Me.ASTRA.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ASTRA.iBSAutoSelect = True
        Me.ASTRA.iBSFNr = 0
        Me.ASTRA.iBSMerkmal01 = Nothing
        Me.ASTRA.iBSMerkmal02 = Nothing
        Me.ASTRA.iBSPruefStatus = Nothing
        Me.ASTRA.iBSSMOD_ok = False
        Me.ASTRA.Location = New System.Drawing.Point(141, 379)
        Me.ASTRA.Margin = New System.Windows.Forms.Padding(4)
        Me.ASTRA.MaxLength = 3
        Me.ASTRA.Name = "ASTRA"
        Me.ASTRA.Size = New System.Drawing.Size(49, 25)
        Me.ASTRA.TabIndex = 15
        UltraToolTipInfo12.ToolTipText = "Dreistelliges Muster für das Ein- und Auslesen nach ASTRA"
        Me.UTOOLTIP.SetUltraToolTip(Me.ASTRA, UltraToolTipInfo12)
        Me.ASTRA.WordWrap = False
        '
        'DRNEP
        '
        Me.DRNEP.AutoSize = False
        Me.DRNEP.iBSAutoSelect = True
        Me.DRNEP.iBSFNr = 0
        Me.DRNEP.iBSMerkmal01 = Nothing
        Me.DRNEP.iBSMerkmal02 = Nothing
        Me.DRNEP.iBSPruefStatus = Nothing
        Me.DRNEP.iBSSMOD_ok = False
        Me.DRNEP.Location = New System.Drawing.Point(181, 73)
        Me.DRNEP.Margin = New System.Windows.Forms.Padding(4)
        Me.DRNEP.MaxLength = 15
        Me.DRNEP.Name = "DRNEP"
        Me.DRNEP.Size = New System.Drawing.Size(133, 25)
        Me.DRNEP.TabIndex = 4
        UltraToolTipInfo13.ToolTipText = "Dieser Text wird statt der Gesamtsumme gedruckt. Beispiele: '***NEP', 'Bauseits' " &
    "oder '(*)' [Gesamtpreis in Klammern '()[]{}']"
        Me.UTOOLTIP.SetUltraToolTip(Me.DRNEP, UltraToolTipInfo13)
        Me.DRNEP.WordWrap = False
        '
        'B_Excel
        '
        Me.B_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Excel.Image = CType(resources.GetObject("B_Excel.Image"), System.Drawing.Image)
        Me.B_Excel.Location = New System.Drawing.Point(244, 548)
        Me.B_Excel.Margin = New System.Windows.Forms.Padding(4)
        Me.B_Excel.Name = "B_Excel"
        Me.B_Excel.Size = New System.Drawing.Size(29, 25)
        Me.B_Excel.TabIndex = 816
        UltraToolTipInfo14.ToolTipText = "Übergabe und Anzeige in Excel"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_Excel, UltraToolTipInfo14)
        Me.B_Excel.UseVisualStyleBackColor = True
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
        Me.START_GE.Location = New System.Drawing.Point(344, 945)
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
        Me.F7.Location = New System.Drawing.Point(452, 646)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(133, 25)
        Me.F7.TabIndex = 51
        Me.F7.Text = "F7: Ende"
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
        Me.Panel1.Size = New System.Drawing.Size(992, 580)
        Me.Panel1.TabIndex = 295
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_VER.Location = New System.Drawing.Point(1, 1)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.B_SUCH)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SUEIN)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.B_Excel)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.PAANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_ALG)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_KA_NR)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(988, 578)
        Me.SPLITTER_VER.SplitterDistance = 277
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = My.Resources.Resources.forwd_16
        Me.B_SUCH.Location = New System.Drawing.Point(215, 548)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(27, 25)
        Me.B_SUCH.TabIndex = 823
        UltraToolTipInfo15.ToolTipText = "Starten der Suche. Keine Eingabe: Es wird alles angezeigt."
        UltraToolTipInfo15.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo15)
        Me.B_SUCH.UseVisualStyleBackColor = True
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.Location = New System.Drawing.Point(3, 548)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(210, 25)
        Me.SUEIN.TabIndex = 822
        UltraToolTipInfo16.ToolTipText = "Suchbegriff"
        UltraToolTipInfo16.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo16)
        '
        'PAANZ
        '
        Me.PAANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PAANZ.DisplayLayout.Appearance = Appearance1
        Me.PAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.PAANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.PAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.PAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.PAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.PAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PAANZ.DisplayLayout.Override.CellAppearance = Appearance8
        Me.PAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.PAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.PAANZ.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.PAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.PAANZ.DisplayLayout.Override.RowAppearance = Appearance11
        Me.PAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.PAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PAANZ.iBSHilfe_Einsprung = Nothing
        Me.PAANZ.iBSMerkmal01 = Nothing
        Me.PAANZ.iBSMerkmal02 = Nothing
        Me.PAANZ.Location = New System.Drawing.Point(0, 0)
        Me.PAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PAANZ.Name = "PAANZ"
        Me.PAANZ.Size = New System.Drawing.Size(273, 545)
        Me.PAANZ.TabIndex = 60
        '
        'GB_ALG
        '
        Me.GB_ALG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ALG.Controls.Add(Me.DRNEP)
        Me.GB_ALG.Controls.Add(Me.ASTRA)
        Me.GB_ALG.Controls.Add(Me.IBSLabel5)
        Me.GB_ALG.Controls.Add(Me.GAEB)
        Me.GB_ALG.Controls.Add(Me.IBSLabel4)
        Me.GB_ALG.Controls.Add(Me.CB_PAUSCHAL)
        Me.GB_ALG.Controls.Add(Me.CB_FIKTIV)
        Me.GB_ALG.Controls.Add(Me.CB_NICHT_UM)
        Me.GB_ALG.Controls.Add(Me.CB_REGIE)
        Me.GB_ALG.Controls.Add(Me.CB_NURTEXT)
        Me.GB_ALG.Controls.Add(Me.CB_ZULAGE)
        Me.GB_ALG.Controls.Add(Me.CB_ENTFAELLT)
        Me.GB_ALG.Controls.Add(Me.CB_NACHTRAG)
        Me.GB_ALG.Controls.Add(Me.IBSLabel19)
        Me.GB_ALG.Controls.Add(Me.KOMMENTAR)
        Me.GB_ALG.Controls.Add(Me.CB_NEP)
        Me.GB_ALG.Controls.Add(Me.CB_DRUCKBEZ)
        Me.GB_ALG.Controls.Add(Me.IBSLabel3)
        Me.GB_ALG.Controls.Add(Me.IBSLabel2)
        Me.GB_ALG.Controls.Add(Me.KURZ)
        Me.GB_ALG.Controls.Add(Me.BEZEICHNUNG)
        Me.GB_ALG.iBSHilfe_Einsprung = Nothing
        Me.GB_ALG.iBSMerkmal01 = Nothing
        Me.GB_ALG.iBSMerkmal02 = Nothing
        Me.GB_ALG.Location = New System.Drawing.Point(4, 69)
        Me.GB_ALG.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ALG.Name = "GB_ALG"
        Me.GB_ALG.Size = New System.Drawing.Size(686, 480)
        Me.GB_ALG.TabIndex = 291
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(11, 379)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(124, 25)
        Me.IBSLabel5.TabIndex = 314
        Me.IBSLabel5.Text = "ASTRA"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(11, 353)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(126, 25)
        Me.IBSLabel4.TabIndex = 312
        Me.IBSLabel4.Text = "GAEB"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_ENTFAELLT
        '
        Me.CB_ENTFAELLT.iBSMerkmal01 = Nothing
        Me.CB_ENTFAELLT.iBSMerkmal02 = Nothing
        Me.CB_ENTFAELLT.Location = New System.Drawing.Point(8, 124)
        Me.CB_ENTFAELLT.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ENTFAELLT.Name = "CB_ENTFAELLT"
        Me.CB_ENTFAELLT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ENTFAELLT.Size = New System.Drawing.Size(152, 25)
        Me.CB_ENTFAELLT.TabIndex = 6
        Me.CB_ENTFAELLT.Text = "Position entfällt"
        Me.CB_ENTFAELLT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_ENTFAELLT.UseVisualStyleBackColor = True
        '
        'CB_NACHTRAG
        '
        Me.CB_NACHTRAG.iBSMerkmal01 = Nothing
        Me.CB_NACHTRAG.iBSMerkmal02 = Nothing
        Me.CB_NACHTRAG.Location = New System.Drawing.Point(8, 99)
        Me.CB_NACHTRAG.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_NACHTRAG.Name = "CB_NACHTRAG"
        Me.CB_NACHTRAG.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_NACHTRAG.Size = New System.Drawing.Size(152, 25)
        Me.CB_NACHTRAG.TabIndex = 5
        Me.CB_NACHTRAG.Text = "Nachtragsposition"
        Me.CB_NACHTRAG.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_NACHTRAG.UseVisualStyleBackColor = True
        '
        'IBSLabel19
        '
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(9, 420)
        Me.IBSLabel19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel19.TabIndex = 303
        Me.IBSLabel19.Text = "Kommentar"
        Me.IBSLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KOMMENTAR
        '
        Me.KOMMENTAR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KOMMENTAR.AutoSize = False
        Me.KOMMENTAR.iBSAutoSelect = True
        Me.KOMMENTAR.iBSFNr = 0
        Me.KOMMENTAR.iBSMerkmal01 = Nothing
        Me.KOMMENTAR.iBSMerkmal02 = Nothing
        Me.KOMMENTAR.iBSPruefStatus = Nothing
        Me.KOMMENTAR.iBSSMOD_ok = False
        Me.KOMMENTAR.Location = New System.Drawing.Point(141, 420)
        Me.KOMMENTAR.Margin = New System.Windows.Forms.Padding(4)
        Me.KOMMENTAR.MaxLength = 255
        Me.KOMMENTAR.Multiline = True
        Me.KOMMENTAR.Name = "KOMMENTAR"
        Me.KOMMENTAR.Size = New System.Drawing.Size(522, 53)
        Me.KOMMENTAR.TabIndex = 16
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(11, 309)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(97, 25)
        Me.IBSLabel3.TabIndex = 295
        Me.IBSLabel3.Text = "Kürzel"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 16)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel2.TabIndex = 294
        Me.IBSLabel2.Text = "Bezeichnung"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BEZEICHNUNG
        '
        Me.BEZEICHNUNG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BEZEICHNUNG.AutoSize = False
        Me.BEZEICHNUNG.iBSAutoSelect = True
        Me.BEZEICHNUNG.iBSFNr = 0
        Me.BEZEICHNUNG.iBSMerkmal01 = Nothing
        Me.BEZEICHNUNG.iBSMerkmal02 = Nothing
        Me.BEZEICHNUNG.iBSPruefStatus = Nothing
        Me.BEZEICHNUNG.iBSSMOD_ok = False
        Me.BEZEICHNUNG.Location = New System.Drawing.Point(141, 16)
        Me.BEZEICHNUNG.Margin = New System.Windows.Forms.Padding(4)
        Me.BEZEICHNUNG.MaxLength = 50
        Me.BEZEICHNUNG.Name = "BEZEICHNUNG"
        Me.BEZEICHNUNG.Size = New System.Drawing.Size(522, 25)
        Me.BEZEICHNUNG.TabIndex = 1
        Me.BEZEICHNUNG.WordWrap = False
        '
        'GB_KA_NR
        '
        Me.GB_KA_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_KA_NR.Controls.Add(Me.H_NUMMER)
        Me.GB_KA_NR.Controls.Add(Me.IBSLabel1)
        Me.GB_KA_NR.iBSHilfe_Einsprung = Nothing
        Me.GB_KA_NR.iBSMerkmal01 = Nothing
        Me.GB_KA_NR.iBSMerkmal02 = Nothing
        Me.GB_KA_NR.Location = New System.Drawing.Point(4, 4)
        Me.GB_KA_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_KA_NR.Name = "GB_KA_NR"
        Me.GB_KA_NR.Size = New System.Drawing.Size(686, 58)
        Me.GB_KA_NR.TabIndex = 290
        '
        'H_NUMMER
        '
        Me.H_NUMMER.AutoSize = False
        Me.H_NUMMER.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_NUMMER.iBSAutoSelect = True
        Me.H_NUMMER.iBSFNr = 0
        Me.H_NUMMER.iBSMerkmal01 = Nothing
        Me.H_NUMMER.iBSMerkmal02 = Nothing
        Me.H_NUMMER.iBSPruefStatus = Nothing
        Me.H_NUMMER.iBSSMOD_ok = False
        Me.H_NUMMER.Location = New System.Drawing.Point(141, 15)
        Me.H_NUMMER.Margin = New System.Windows.Forms.Padding(4)
        Me.H_NUMMER.MaxLength = 3
        Me.H_NUMMER.Name = "H_NUMMER"
        Me.H_NUMMER.Size = New System.Drawing.Size(49, 25)
        Me.H_NUMMER.TabIndex = 295
        Me.H_NUMMER.WordWrap = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(9, 15)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel1.TabIndex = 293
        Me.IBSLabel1.Text = "Nummer"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(718, 646)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(133, 25)
        Me.F11.TabIndex = 54
        Me.F11.Text = "F11: Drucken"
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(186, 646)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(133, 25)
        Me.F5.TabIndex = 53
        Me.F5.Text = "F5: Positionsart -"
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(319, 646)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(133, 25)
        Me.F6.TabIndex = 52
        Me.F6.Text = "F6: Positionsart +"
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(851, 646)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(133, 25)
        Me.F12.TabIndex = 55
        Me.F12.Text = "F12:  Löschen"
        Me.F12.UseVisualStyleBackColor = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(220, 6)
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(220, 6)
        '
        'KABPA111
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(992, 710)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.F12)
        Me.Controls.Add(Me.F6)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KABPA111"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABPA111 - Positionsarten"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.F6, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GAEB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ASTRA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRNEP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALG.ResumeLayout(False)
        CType(Me.KOMMENTAR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEZEICHNUNG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_KA_NR.ResumeLayout(False)
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
