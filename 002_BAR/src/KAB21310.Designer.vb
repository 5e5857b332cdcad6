Partial Class KAB21310
  Inherits CYLARIA.ENTW.iBS.iBSForm

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAB21310))
    Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Rechnen und Speichern der Eingaben", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abbruch", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kennzeichen der Rechenzeile: Keine Eingabe=Normale Rechenzeile, *=Kommentar, H=Hilfsrechnung, Z" & "=Zwischensumme", Infragistics.Win.ToolTipImage.[Default], "Kennzeichen:", Infragistics.Win.DefaultableBoolean.[Default])
    Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kurzkommentar [9 Stellen]", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
    Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Faktor für den Rechenansatz. Bei der Formel '23' kann der hier eingegebene Faktor in alle Z" & "eilen übernommen werden.", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
    Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kennzeichen: H=Hilfsrechnung, Z=Zwischensumme", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
    Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nummer des Aufmaßblattes oder z.B. Abschlagsnummer", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo61 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nur Berechnung der Fläche/Masse, es wird nichts gespeichert", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim UltraToolTipInfo62 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Adresse zum Einfügen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
    Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
    Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
    Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
    Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
    Me.START_ADRESSE = New System.Windows.Forms.ToolStripTextBox()
    Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsb_GRAFIK = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsb_EIN = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuPGM = New System.Windows.Forms.MenuStrip()
    Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsm_GRAFIK = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsm_KTR = New System.Windows.Forms.ToolStripMenuItem()
    Me.tscb_KTR = New System.Windows.Forms.ToolStripComboBox()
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
    Me.tsm_Fernwartung = New System.Windows.Forms.ToolStripMenuItem()
    Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
    Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
    Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
    Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
    Me.KZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.B_KOM_9 = New Infragistics.Win.Misc.UltraButton()
    Me.B_FAKTOR = New Infragistics.Win.Misc.UltraButton()
    Me.B_KZ = New Infragistics.Win.Misc.UltraButton()
    Me.B_BLATT = New Infragistics.Win.Misc.UltraButton()
    Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
    Me.ADRESSE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.B_D = New Infragistics.Win.Misc.UltraButton()
    Me.PANEL_FOR = New System.Windows.Forms.Panel()
    Me.SPLITTER_HOR = New System.Windows.Forms.SplitContainer()
    Me.D = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.KOM_9 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.KURZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.BLATT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.FAKTOR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.UDT_BDA = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
    Me.FOEIN = New CYLARIA.ENTW.iBS.iBSuGrid()
    Me.toolstripPGM.SuspendLayout()
    Me.mnuPGM.SuspendLayout()
    Me.cmnAnzeige.SuspendLayout()
    CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.cnm218.SuspendLayout()
    CType(Me.KZ, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ADRESSE, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.PANEL_FOR.SuspendLayout()
    CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SPLITTER_HOR.Panel1.SuspendLayout()
    Me.SPLITTER_HOR.Panel2.SuspendLayout()
    Me.SPLITTER_HOR.SuspendLayout()
    CType(Me.D, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.KOM_9, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.KURZ, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.BLATT, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.FAKTOR, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.UDT_BDA, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.FOEIN, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'toolstripPGM
    '
    Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.ToolStripSeparator2, Me.ToolStripSeparator26, Me.tsb_NORM, Me.ToolStripSeparator24, Me.START_ADRESSE, Me.ToolStripSeparator12, Me.tsb_GRAFIK, Me.ToolStripSeparator15, Me.tsb_EIN, Me.ToolStripSeparator13})
    Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
    Me.toolstripPGM.Name = "toolstripPGM"
    Me.toolstripPGM.Size = New System.Drawing.Size(732, 27)
    Me.toolstripPGM.TabIndex = 126
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_CALC
    '
    Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_CALC.Image = My.Resources.Resources.calc_24
    Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_CALC.Name = "tsb_CALC"
    Me.tsb_CALC.Size = New System.Drawing.Size(23, 24)
    Me.tsb_CALC.Text = "Rechner"
    '
    'tsb_EDITOR
    '
    Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_EDITOR.Image = My.Resources.Resources.edit_16
    Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_EDITOR.Name = "tsb_EDITOR"
    Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 24)
    Me.tsb_EDITOR.Text = "Editor"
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
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
    '
    'ToolStripSeparator26
    '
    Me.ToolStripSeparator26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
    Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_NORM
    '
    Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_NORM.Image = My.Resources.Resources.opts_16
    Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_NORM.Name = "tsb_NORM"
    Me.tsb_NORM.Size = New System.Drawing.Size(23, 24)
    Me.tsb_NORM.ToolTipText = "Maske normieren (Alt+X)"
    '
    'ToolStripSeparator24
    '
    Me.ToolStripSeparator24.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
    Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 27)
    '
    'START_ADRESSE
    '
    Me.START_ADRESSE.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.START_ADRESSE.BackColor = System.Drawing.Color.LightGreen
    Me.START_ADRESSE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.START_ADRESSE.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.START_ADRESSE.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.START_ADRESSE.MaxLength = 6
    Me.START_ADRESSE.Name = "START_ADRESSE"
    Me.START_ADRESSE.Size = New System.Drawing.Size(100, 27)
    Me.START_ADRESSE.ToolTipText = "Startadresse für die Aufmaßzeilen stellengerecht z.B. '4711A0' eingeben, dann mit" & " 'Enter' auslösen."
    '
    'ToolStripSeparator12
    '
    Me.ToolStripSeparator12.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
    Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_GRAFIK
    '
    Me.tsb_GRAFIK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_GRAFIK.Image = My.Resources.Resources.about_16
    Me.tsb_GRAFIK.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_GRAFIK.Name = "tsb_GRAFIK"
    Me.tsb_GRAFIK.Size = New System.Drawing.Size(23, 24)
    Me.tsb_GRAFIK.Text = "Grafik"
    Me.tsb_GRAFIK.ToolTipText = "Grafikanzeige der Formel 22"
    '
    'ToolStripSeparator15
    '
    Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
    Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 27)
    '
    'tsb_EIN
    '
    Me.tsb_EIN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsb_EIN.Image = My.Resources.Resources.add_16
    Me.tsb_EIN.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsb_EIN.Name = "tsb_EIN"
    Me.tsb_EIN.Size = New System.Drawing.Size(23, 24)
    Me.tsb_EIN.Text = "ToolStripButton1"
    Me.tsb_EIN.ToolTipText = "Zeile einfügen (Einfügen vor der aktuell eingestellten Zeile!)."
    '
    'ToolStripSeparator13
    '
    Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
    Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 27)
    '
    'mnuPGM
    '
    Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFunktion, Me.tsm_OPTIONEN, Me.tsm_HILFE, Me.tsm_KTR})
    Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
    Me.mnuPGM.Name = "mnuPGM"
    Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
    Me.mnuPGM.Size = New System.Drawing.Size(732, 28)
    Me.mnuPGM.TabIndex = 9
    Me.mnuPGM.Text = "MenuStrip1"
    '
    'tsmFunktion
    '
    Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_GRAFIK, Me.ToolStripSeparator5, Me.tsm_NORM, Me.ToolStripSeparator3, Me.tsm_ENDE, Me.ToolStripSeparator4})
    Me.tsmFunktion.Name = "tsmFunktion"
    Me.tsmFunktion.Size = New System.Drawing.Size(93, 24)
    Me.tsmFunktion.Text = "Funktionen"
    Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
    '
    'ToolStripSeparator14
    '
    Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
    Me.ToolStripSeparator14.Size = New System.Drawing.Size(302, 6)
    '
    'tsm_GRAFIK
    '
    Me.tsm_GRAFIK.Name = "tsm_GRAFIK"
    Me.tsm_GRAFIK.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
    Me.tsm_GRAFIK.Size = New System.Drawing.Size(305, 24)
    Me.tsm_GRAFIK.Text = "Grafikanzeige (Formel 22)"
    Me.tsm_GRAFIK.ToolTipText = "Grafische Anzeige der Formel 22"
    '
    'ToolStripSeparator5
    '
    Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
    Me.ToolStripSeparator5.Size = New System.Drawing.Size(302, 6)
    '
    'tsm_NORM
    '
    Me.tsm_NORM.Name = "tsm_NORM"
    Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
    Me.tsm_NORM.Size = New System.Drawing.Size(305, 24)
    Me.tsm_NORM.Text = "Maske normieren"
    Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
    '
    'ToolStripSeparator3
    '
    Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
    Me.ToolStripSeparator3.Size = New System.Drawing.Size(302, 6)
    '
    'tsm_ENDE
    '
    Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
    Me.tsm_ENDE.Name = "tsm_ENDE"
    Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
    Me.tsm_ENDE.Size = New System.Drawing.Size(305, 24)
    Me.tsm_ENDE.Text = "&Beenden (ESC)"
    Me.tsm_ENDE.ToolTipText = "Programmende"
    '
    'ToolStripSeparator4
    '
    Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
    Me.ToolStripSeparator4.Size = New System.Drawing.Size(302, 6)
    '
    'tsm_OPTIONEN
    '
    Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator11})
    Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
    Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
    Me.tsm_OPTIONEN.Text = "Optionen"
    '
    'ToolStripSeparator7
    '
    Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
    Me.ToolStripSeparator7.Size = New System.Drawing.Size(201, 6)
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
    Me.tsm_TT.CheckOnClick = True
    Me.tsm_TT.Name = "tsm_TT"
    Me.tsm_TT.Size = New System.Drawing.Size(204, 24)
    Me.tsm_TT.Text = "Tooltips anzeigen"
    '
    'ToolStripSeparator11
    '
    Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
    Me.ToolStripSeparator11.Size = New System.Drawing.Size(201, 6)
    '
    'tsm_HILFE
    '
    Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator8, Me.tsm_FAVI, Me.ToolStripSeparator10})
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
    'tsm_KTR
    '
    Me.tsm_KTR.AutoSize = False
    Me.tsm_KTR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscb_KTR})
    Me.tsm_KTR.Image = My.Resources.Resources.about_16
    Me.tsm_KTR.Name = "tsm_KTR"
    Me.tsm_KTR.Size = New System.Drawing.Size(200, 22)
    Me.tsm_KTR.Text = "Kostenträger"
    '
    'tscb_KTR
    '
    Me.tscb_KTR.Name = "tscb_KTR"
    Me.tscb_KTR.Size = New System.Drawing.Size(200, 28)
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
    Me.F8.BackColor = System.Drawing.SystemColors.Control
    Me.F8.Location = New System.Drawing.Point(576, 790)
    Me.F8.Margin = New System.Windows.Forms.Padding(4)
    Me.F8.Name = "F8"
    Me.F8.Size = New System.Drawing.Size(150, 25)
    Me.F8.TabIndex = 10
    Me.F8.Text = "F8: OK"
    UltraToolTipInfo15.ToolTipText = "Rechnen und Speichern der Eingaben"
    Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo15)
    Me.F8.UseVisualStyleBackColor = False
    '
    'cnm218
    '
    Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsm_Fernwartung})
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
    'tsm_Fernwartung
    '
    Me.tsm_Fernwartung.Name = "tsm_Fernwartung"
    Me.tsm_Fernwartung.Size = New System.Drawing.Size(168, 24)
    Me.tsm_Fernwartung.Text = "Fernwartung"
    '
    'START_GE
    '
    Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.START_GE.Location = New System.Drawing.Point(344, 1088)
    Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
    Me.START_GE.Name = "START_GE"
    Me.START_GE.Size = New System.Drawing.Size(100, 28)
    Me.START_GE.TabIndex = 241
    Me.START_GE.Text = "Gesamt"
    Me.START_GE.UseVisualStyleBackColor = True
    '
    'F7
    '
    Me.F7.Location = New System.Drawing.Point(426, 790)
    Me.F7.Margin = New System.Windows.Forms.Padding(4)
    Me.F7.Name = "F7"
    Me.F7.Size = New System.Drawing.Size(150, 25)
    Me.F7.TabIndex = 11
    Me.F7.Text = "F7: Abbruch"
    UltraToolTipInfo26.ToolTipText = "Abbruch"
    Me.UTOOLTIP.SetUltraToolTip(Me.F7, UltraToolTipInfo26)
    '
    'UTOOLTIP
    '
    Me.UTOOLTIP.ContainingControl = Me
    '
    'KZ
    '
    Me.KZ.AutoSize = False
    Me.KZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.KZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.KZ.iBSAutoSelect = True
    Me.KZ.iBSFNr = 0
    Me.KZ.iBSMerkmal01 = Nothing
    Me.KZ.iBSMerkmal02 = Nothing
    Me.KZ.iBSPruefStatus = Nothing
    Me.KZ.iBSSMOD_ok = False
    Me.KZ.Location = New System.Drawing.Point(92, 28)
    Me.KZ.Margin = New System.Windows.Forms.Padding(4)
    Me.KZ.MaxLength = 1
    Me.KZ.Name = "KZ"
    Me.KZ.Size = New System.Drawing.Size(40, 25)
    Me.KZ.TabIndex = 1
    UltraToolTipInfo34.ToolTipText = "Kennzeichen der Rechenzeile: Keine Eingabe=Normale Rechenzeile, *=Kommentar, H=Hi" & "lfsrechnung, Z=Zwischensumme"
    UltraToolTipInfo34.ToolTipTitle = "Kennzeichen:"
    Me.UTOOLTIP.SetUltraToolTip(Me.KZ, UltraToolTipInfo34)
    '
    'B_KOM_9
    '
    Appearance11.TextHAlignAsString = "Center"
    Me.B_KOM_9.Appearance = Appearance11
    Me.B_KOM_9.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
    Me.B_KOM_9.Location = New System.Drawing.Point(132, 3)
    Me.B_KOM_9.Name = "B_KOM_9"
    Me.B_KOM_9.Size = New System.Drawing.Size(120, 25)
    Me.B_KOM_9.TabIndex = 913
    Me.B_KOM_9.TabStop = False
    Me.B_KOM_9.Text = "Kommentar"
    UltraToolTipInfo28.ToolTipText = "Kurzkommentar [9 Stellen]"
    Me.UTOOLTIP.SetUltraToolTip(Me.B_KOM_9, UltraToolTipInfo28)
    '
    'B_FAKTOR
    '
    Appearance12.TextHAlignAsString = "Center"
    Me.B_FAKTOR.Appearance = Appearance12
    Me.B_FAKTOR.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
    Me.B_FAKTOR.Location = New System.Drawing.Point(252, 3)
    Me.B_FAKTOR.Name = "B_FAKTOR"
    Me.B_FAKTOR.Size = New System.Drawing.Size(80, 25)
    Me.B_FAKTOR.TabIndex = 912
    Me.B_FAKTOR.TabStop = False
    Me.B_FAKTOR.Text = "Faktor"
    UltraToolTipInfo45.ToolTipText = "Faktor für den Rechenansatz. Bei der Formel '23' kann der hier eingegebene Faktor" & " in alle Zeilen übernommen werden."
    Me.UTOOLTIP.SetUltraToolTip(Me.B_FAKTOR, UltraToolTipInfo45)
    '
    'B_KZ
    '
    Appearance15.TextHAlignAsString = "Center"
    Me.B_KZ.Appearance = Appearance15
    Me.B_KZ.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
    Me.B_KZ.Location = New System.Drawing.Point(92, 3)
    Me.B_KZ.Name = "B_KZ"
    Me.B_KZ.Size = New System.Drawing.Size(40, 25)
    Me.B_KZ.TabIndex = 911
    Me.B_KZ.TabStop = False
    Me.B_KZ.Text = "Kz"
    UltraToolTipInfo52.ToolTipText = "Kennzeichen: H=Hilfsrechnung, Z=Zwischensumme"
    Me.UTOOLTIP.SetUltraToolTip(Me.B_KZ, UltraToolTipInfo52)
    '
    'B_BLATT
    '
    Appearance9.TextHAlignAsString = "Center"
    Me.B_BLATT.Appearance = Appearance9
    Me.B_BLATT.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
    Me.B_BLATT.Location = New System.Drawing.Point(12, 3)
    Me.B_BLATT.Name = "B_BLATT"
    Me.B_BLATT.Size = New System.Drawing.Size(80, 25)
    Me.B_BLATT.TabIndex = 917
    Me.B_BLATT.Text = "Blatt"
    UltraToolTipInfo60.ToolTipText = "Nummer des Aufmaßblattes oder z.B. Abschlagsnummer"
    Me.UTOOLTIP.SetUltraToolTip(Me.B_BLATT, UltraToolTipInfo60)
    '
    'F5
    '
    Me.F5.Location = New System.Drawing.Point(5, 790)
    Me.F5.Margin = New System.Windows.Forms.Padding(4)
    Me.F5.Name = "F5"
    Me.F5.Size = New System.Drawing.Size(413, 25)
    Me.F5.TabIndex = 825
    Me.F5.Text = "F5: Rechnen"
    UltraToolTipInfo61.ToolTipText = "Nur Berechnung der Fläche/Masse, es wird nichts gespeichert"
    Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo61)
    '
    'ADRESSE
    '
    Me.ADRESSE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.ADRESSE.AutoSize = False
    Me.ADRESSE.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.ADRESSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ADRESSE.iBSAutoSelect = True
    Me.ADRESSE.iBSFNr = 0
    Me.ADRESSE.iBSMerkmal01 = Nothing
    Me.ADRESSE.iBSMerkmal02 = Nothing
    Me.ADRESSE.iBSPruefStatus = Nothing
    Me.ADRESSE.iBSSMOD_ok = False
    Me.ADRESSE.Location = New System.Drawing.Point(5, 788)
    Me.ADRESSE.Margin = New System.Windows.Forms.Padding(4)
    Me.ADRESSE.MaxLength = 6
    Me.ADRESSE.Name = "ADRESSE"
    Me.ADRESSE.Size = New System.Drawing.Size(80, 25)
    Me.ADRESSE.TabIndex = 824
    UltraToolTipInfo62.ToolTipText = "Adresse zum Einfügen"
    Me.UTOOLTIP.SetUltraToolTip(Me.ADRESSE, UltraToolTipInfo62)
    Me.ADRESSE.Visible = False
    '
    'B_D
    '
    Appearance13.TextHAlignAsString = "Center"
    Me.B_D.Appearance = Appearance13
    Me.B_D.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
    Me.B_D.Location = New System.Drawing.Point(332, 3)
    Me.B_D.Name = "B_D"
    Me.B_D.Size = New System.Drawing.Size(80, 25)
    Me.B_D.TabIndex = 921
    Me.B_D.TabStop = False
    Me.B_D.Text = "D"
    '
    'PANEL_FOR
    '
    Me.PANEL_FOR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PANEL_FOR.AutoScroll = True
    Me.PANEL_FOR.Controls.Add(Me.SPLITTER_HOR)
    Me.PANEL_FOR.Location = New System.Drawing.Point(0, 57)
    Me.PANEL_FOR.Margin = New System.Windows.Forms.Padding(4)
    Me.PANEL_FOR.Name = "PANEL_FOR"
    Me.PANEL_FOR.Size = New System.Drawing.Size(732, 727)
    Me.PANEL_FOR.TabIndex = 822
    Me.PANEL_FOR.Visible = False
    '
    'SPLITTER_HOR
    '
    Me.SPLITTER_HOR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.SPLITTER_HOR.Dock = System.Windows.Forms.DockStyle.Fill
    Me.SPLITTER_HOR.Location = New System.Drawing.Point(0, 0)
    Me.SPLITTER_HOR.Name = "SPLITTER_HOR"
    Me.SPLITTER_HOR.Orientation = System.Windows.Forms.Orientation.Horizontal
    '
    'SPLITTER_HOR.Panel1
    '
    Me.SPLITTER_HOR.Panel1.Controls.Add(Me.B_D)
    Me.SPLITTER_HOR.Panel1.Controls.Add(Me.D)
    Me.SPLITTER_HOR.Panel1.Controls.Add(Me.KOM_9)
    Me.SPLITTER_HOR.Panel1.Controls.Add(Me.KURZ)
    Me.SPLITTER_HOR.Panel1.Controls.Add(Me.B_KOM_9)
    Me.SPLITTER_HOR.Panel1.Controls.Add(Me.B_BLATT)
    Me.SPLITTER_HOR.Panel1.Controls.Add(Me.BLATT)
    Me.SPLITTER_HOR.Panel1.Controls.Add(Me.B_FAKTOR)
    Me.SPLITTER_HOR.Panel1.Controls.Add(Me.B_KZ)
    Me.SPLITTER_HOR.Panel1.Controls.Add(Me.FAKTOR)
    Me.SPLITTER_HOR.Panel1.Controls.Add(Me.KZ)
    '
    'SPLITTER_HOR.Panel2
    '
    Me.SPLITTER_HOR.Panel2.Controls.Add(Me.UDT_BDA)
    Me.SPLITTER_HOR.Panel2.Controls.Add(Me.FOEIN)
    Me.SPLITTER_HOR.Size = New System.Drawing.Size(732, 727)
    Me.SPLITTER_HOR.SplitterDistance = 60
    Me.SPLITTER_HOR.TabIndex = 302
    '
    'D
    '
    Appearance1.TextHAlignAsString = "Right"
    Me.D.Appearance = Appearance1
    Me.D.AutoSize = False
    Me.D.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.D.iBSAutoSelect = True
    Me.D.iBSFNr = 0
    Me.D.iBSMerkmal01 = Nothing
    Me.D.iBSMerkmal02 = Nothing
    Me.D.iBSPruefStatus = Nothing
    Me.D.iBSSMOD_ok = False
    Me.D.Location = New System.Drawing.Point(332, 28)
    Me.D.Margin = New System.Windows.Forms.Padding(4)
    Me.D.MaxLength = 8
    Me.D.Name = "D"
    Me.D.Size = New System.Drawing.Size(80, 25)
    Me.D.TabIndex = 4
    Me.D.WordWrap = False
    '
    'KOM_9
    '
    Me.KOM_9.AutoSize = False
    Me.KOM_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.KOM_9.iBSAutoSelect = True
    Me.KOM_9.iBSFNr = 0
    Me.KOM_9.iBSMerkmal01 = Nothing
    Me.KOM_9.iBSMerkmal02 = Nothing
    Me.KOM_9.iBSPruefStatus = Nothing
    Me.KOM_9.iBSSMOD_ok = False
    Me.KOM_9.Location = New System.Drawing.Point(132, 28)
    Me.KOM_9.Margin = New System.Windows.Forms.Padding(4)
    Me.KOM_9.MaxLength = 9
    Me.KOM_9.Name = "KOM_9"
    Me.KOM_9.Size = New System.Drawing.Size(120, 25)
    Me.KOM_9.TabIndex = 2
    '
    'KURZ
    '
    Me.KURZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Appearance2.BackColor = System.Drawing.Color.White
    Appearance2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
    Me.KURZ.Appearance = Appearance2
    Me.KURZ.AutoSize = False
    Me.KURZ.BackColor = System.Drawing.Color.White
    Me.KURZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.KURZ.iBSAutoSelect = False
    Me.KURZ.iBSFNr = 0
    Me.KURZ.iBSMerkmal01 = Nothing
    Me.KURZ.iBSMerkmal02 = Nothing
    Me.KURZ.iBSPruefStatus = Nothing
    Me.KURZ.iBSSMOD_ok = False
    Me.KURZ.Location = New System.Drawing.Point(430, 0)
    Me.KURZ.Margin = New System.Windows.Forms.Padding(4)
    Me.KURZ.Multiline = True
    Me.KURZ.Name = "KURZ"
    Me.KURZ.ReadOnly = True
    Me.KURZ.Size = New System.Drawing.Size(300, 53)
    Me.KURZ.TabIndex = 918
    Me.KURZ.TabStop = False
    '
    'BLATT
    '
    Me.BLATT.AutoSize = False
    Me.BLATT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.BLATT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.BLATT.iBSAutoSelect = True
    Me.BLATT.iBSFNr = 0
    Me.BLATT.iBSMerkmal01 = Nothing
    Me.BLATT.iBSMerkmal02 = Nothing
    Me.BLATT.iBSPruefStatus = Nothing
    Me.BLATT.iBSSMOD_ok = False
    Me.BLATT.Location = New System.Drawing.Point(12, 28)
    Me.BLATT.Margin = New System.Windows.Forms.Padding(4)
    Me.BLATT.MaxLength = 10
    Me.BLATT.Name = "BLATT"
    Me.BLATT.Size = New System.Drawing.Size(80, 25)
    Me.BLATT.TabIndex = 0
    '
    'FAKTOR
    '
    Appearance5.TextHAlignAsString = "Right"
    Me.FAKTOR.Appearance = Appearance5
    Me.FAKTOR.AutoSize = False
    Me.FAKTOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FAKTOR.iBSAutoSelect = True
    Me.FAKTOR.iBSFNr = 0
    Me.FAKTOR.iBSMerkmal01 = Nothing
    Me.FAKTOR.iBSMerkmal02 = Nothing
    Me.FAKTOR.iBSPruefStatus = Nothing
    Me.FAKTOR.iBSSMOD_ok = False
    Me.FAKTOR.Location = New System.Drawing.Point(252, 28)
    Me.FAKTOR.Margin = New System.Windows.Forms.Padding(4)
    Me.FAKTOR.MaxLength = 8
    Me.FAKTOR.Name = "FAKTOR"
    Me.FAKTOR.Size = New System.Drawing.Size(80, 25)
    Me.FAKTOR.TabIndex = 3
    Me.FAKTOR.WordWrap = False
    '
    'UDT_BDA
    '
    Me.UDT_BDA.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
    Me.UDT_BDA.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
    Me.UDT_BDA.Location = New System.Drawing.Point(540, 110)
    Me.UDT_BDA.Margin = New System.Windows.Forms.Padding(4)
    Me.UDT_BDA.Name = "UDT_BDA"
    Me.UDT_BDA.Size = New System.Drawing.Size(112, 24)
    Me.UDT_BDA.TabIndex = 6
    Me.UDT_BDA.Value = Nothing
    Me.UDT_BDA.Visible = False
    '
    'FOEIN
    '
    Appearance17.BackColor = System.Drawing.SystemColors.Window
    Appearance17.BorderColor = System.Drawing.SystemColors.InactiveCaption
    Me.FOEIN.DisplayLayout.Appearance = Appearance17
    Me.FOEIN.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    Me.FOEIN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
    Appearance18.BackColor = System.Drawing.SystemColors.ActiveBorder
    Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
    Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Appearance18.BorderColor = System.Drawing.SystemColors.Window
    Me.FOEIN.DisplayLayout.GroupByBox.Appearance = Appearance18
    Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
    Me.FOEIN.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance10
    Me.FOEIN.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    Appearance6.BackColor = System.Drawing.SystemColors.ControlLightLight
    Appearance6.BackColor2 = System.Drawing.SystemColors.Control
    Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
    Me.FOEIN.DisplayLayout.GroupByBox.PromptAppearance = Appearance6
    Me.FOEIN.DisplayLayout.MaxColScrollRegions = 1
    Me.FOEIN.DisplayLayout.MaxRowScrollRegions = 1
    Appearance7.BackColor = System.Drawing.SystemColors.Window
    Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
    Me.FOEIN.DisplayLayout.Override.ActiveCellAppearance = Appearance7
    Appearance8.BackColor = System.Drawing.SystemColors.Highlight
    Appearance8.ForeColor = System.Drawing.SystemColors.HighlightText
    Me.FOEIN.DisplayLayout.Override.ActiveRowAppearance = Appearance8
    Me.FOEIN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
    Me.FOEIN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
    Appearance4.BackColor = System.Drawing.SystemColors.Window
    Me.FOEIN.DisplayLayout.Override.CardAreaAppearance = Appearance4
    Appearance19.BorderColor = System.Drawing.Color.Silver
    Appearance19.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
    Me.FOEIN.DisplayLayout.Override.CellAppearance = Appearance19
    Me.FOEIN.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
    Me.FOEIN.DisplayLayout.Override.CellPadding = 0
    Appearance14.BackColor = System.Drawing.SystemColors.Control
    Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
    Appearance14.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
    Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
    Appearance14.BorderColor = System.Drawing.SystemColors.Window
    Me.FOEIN.DisplayLayout.Override.GroupByRowAppearance = Appearance14
    Appearance20.TextHAlignAsString = "Left"
    Me.FOEIN.DisplayLayout.Override.HeaderAppearance = Appearance20
    Me.FOEIN.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
    Me.FOEIN.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
    Appearance21.BackColor = System.Drawing.SystemColors.Window
    Appearance21.BorderColor = System.Drawing.Color.Silver
    Me.FOEIN.DisplayLayout.Override.RowAppearance = Appearance21
    Me.FOEIN.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
    Appearance3.BackColor = System.Drawing.SystemColors.ControlLight
    Me.FOEIN.DisplayLayout.Override.TemplateAddRowAppearance = Appearance3
    Me.FOEIN.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
    Me.FOEIN.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
    Me.FOEIN.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
    Me.FOEIN.iBSHilfe_Einsprung = Nothing
    Me.FOEIN.iBSMerkmal01 = Nothing
    Me.FOEIN.iBSMerkmal02 = Nothing
    Me.FOEIN.Location = New System.Drawing.Point(0, 0)
    Me.FOEIN.Margin = New System.Windows.Forms.Padding(4)
    Me.FOEIN.Name = "FOEIN"
    Me.FOEIN.Size = New System.Drawing.Size(522, 378)
    Me.FOEIN.TabIndex = 5
    '
    'KAB21310
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.AutoScroll = True
    Me.ClientSize = New System.Drawing.Size(732, 853)
    Me.Controls.Add(Me.F5)
    Me.Controls.Add(Me.ADRESSE)
    Me.Controls.Add(Me.PANEL_FOR)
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
    Me.Name = "KAB21310"
    Me.ShowInTaskbar = True
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Formel: 21+22..."
    Me.Controls.SetChildIndex(Me.mnuPGM, 0)
    Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
    Me.Controls.SetChildIndex(Me.START_GE, 0)
    Me.Controls.SetChildIndex(Me.F7, 0)
    Me.Controls.SetChildIndex(Me.F8, 0)
    Me.Controls.SetChildIndex(Me.PANEL_FOR, 0)
    Me.Controls.SetChildIndex(Me.ADRESSE, 0)
    Me.Controls.SetChildIndex(Me.F5, 0)
    Me.toolstripPGM.ResumeLayout(False)
    Me.toolstripPGM.PerformLayout()
    Me.mnuPGM.ResumeLayout(False)
    Me.mnuPGM.PerformLayout()
    Me.cmnAnzeige.ResumeLayout(False)
    CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
    Me.cnm218.ResumeLayout(False)
    CType(Me.KZ, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ADRESSE, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PANEL_FOR.ResumeLayout(False)
    Me.SPLITTER_HOR.Panel1.ResumeLayout(False)
    Me.SPLITTER_HOR.Panel2.ResumeLayout(False)
    Me.SPLITTER_HOR.Panel2.PerformLayout()
    CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SPLITTER_HOR.ResumeLayout(False)
    CType(Me.D, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.KOM_9, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.KURZ, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.BLATT, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.FAKTOR, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.UDT_BDA, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.FOEIN, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
