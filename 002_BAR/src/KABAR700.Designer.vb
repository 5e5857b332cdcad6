Partial Class KABAR700
   Inherits CYLARIA.ENTW.iBS.iBSForm

   'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
   'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
   'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABAR700))
      Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Archivverzeichnis wechseln", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
      Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die markierten Projekte werden in das Archivverzeichnis archiviert", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
      Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
      Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Vorhandene Mengenermittlungsdaten werden ausgelesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
      Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Eine vorhandene Kalkulation/Kostenermittlung wird archiviert.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
      Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Vorhandene Ausschreibungsdaten werden  ausgelesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
      Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die vorhandenen Adressen der Bauherren... werden ausgelesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
      Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Das archivierte Projekt wird nach dem Archivieren gelöscht.", Infragistics.Win.ToolTipImage.Default, "Projekt löschen", Infragistics.Win.DefaultableBoolean.Default)
      Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Archivverzeichnis wechseln", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.Default)
      Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Archivverzeichnis aus den Globaldaten oder lt. eigener Eingabe.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
      Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Stelle wird überlesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
      Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim TextAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
      Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
      Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
      Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
      Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsb_LOE = New System.Windows.Forms.ToolStripButton()
      Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
      Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
      Me.mnuPGM = New System.Windows.Forms.MenuStrip()
      Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
      Me.CB_SHUTDOWN = New System.Windows.Forms.ToolStripMenuItem()
      Me.CB_ZEITSTEMPEL = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator77 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_INFO_I = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator78 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_I_Valnolio = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator79 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_I_Miberen = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_I_Fenrivia = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator80 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_I_Galdavel = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator81 = New System.Windows.Forms.ToolStripSeparator()
      Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
      Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
      Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
      Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
      Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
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
      Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
      Me.OFD = New System.Windows.Forms.OpenFileDialog()
      Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
      Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
      Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
      Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.CB_MAS = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.CB_KAL = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.CB_AUS = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.CB_ADR = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.CB_LOE = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.B_ARCHIV = New CYLARIA.ENTW.iBS.iBSButton()
      Me.ARCHIV = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.Panel1 = New System.Windows.Forms.Panel()
      Me.GB_ART = New CYLARIA.ENTW.iBS.iBSuGroupBox()
      Me.GB_EIN = New CYLARIA.ENTW.iBS.iBSuGroupBox()
      Me.PRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
      Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
      Me.FBD = New System.Windows.Forms.FolderBrowserDialog()
      Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
      Me.toolstripPGM.SuspendLayout()
      Me.mnuPGM.SuspendLayout()
      Me.cmnAnzeige.SuspendLayout()
      CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.cnm218.SuspendLayout()
      CType(Me.ARCHIV, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Panel1.SuspendLayout()
      CType(Me.GB_ART, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.GB_ART.SuspendLayout()
      CType(Me.GB_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.GB_EIN.SuspendLayout()
      CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'toolstripPGM
      '
      Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
      Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator11, Me.tsb_QUICKY, Me.ToolStripSeparator7, Me.tsb_LOE, Me.tsb_NORM, Me.ToolStripSeparator5})
      Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
      Me.toolstripPGM.Name = "toolstripPGM"
      Me.toolstripPGM.Size = New System.Drawing.Size(800, 25)
      Me.toolstripPGM.TabIndex = 126
      '
      'ToolStripSeparator14
      '
      Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
      Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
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
      'ToolStripSeparator11
      '
      Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
      Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
      '
      'tsb_QUICKY
      '
      Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
      Me.tsb_QUICKY.Image = CType(resources.GetObject("tsb_QUICKY.Image"), System.Drawing.Image)
      Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.tsb_QUICKY.Name = "tsb_QUICKY"
      Me.tsb_QUICKY.Size = New System.Drawing.Size(23, 22)
      Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
      '
      'ToolStripSeparator7
      '
      Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
      Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
      '
      'tsb_LOE
      '
      Me.tsb_LOE.AutoSize = False
      Me.tsb_LOE.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
      Me.tsb_LOE.CheckOnClick = True
      Me.tsb_LOE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
      Me.tsb_LOE.Image = CType(resources.GetObject("tsb_LOE.Image"), System.Drawing.Image)
      Me.tsb_LOE.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.tsb_LOE.Name = "tsb_LOE"
      Me.tsb_LOE.Size = New System.Drawing.Size(150, 22)
      Me.tsb_LOE.Text = "Löschliste"
      Me.tsb_LOE.ToolTipText = "Automatisches Markieren aller zum Löschen freigegebenen Projekte"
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
      'ToolStripSeparator5
      '
      Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
      Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
      '
      'mnuPGM
      '
      Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFunktion, Me.tsm_OPTIONEN, Me.tsm_HILFE})
      Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
      Me.mnuPGM.Name = "mnuPGM"
      Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
      Me.mnuPGM.Size = New System.Drawing.Size(800, 28)
      Me.mnuPGM.TabIndex = 9
      Me.mnuPGM.Text = "MenuStrip1"
      '
      'tsmFunktion
      '
      Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsm_QUICKY, Me.ToolStripSeparator29, Me.tsm_NORM, Me.ToolStripSeparator4, Me.tsm_ENDE, Me.ToolStripSeparator10})
      Me.tsmFunktion.Name = "tsmFunktion"
      Me.tsmFunktion.Size = New System.Drawing.Size(93, 24)
      Me.tsmFunktion.Text = "Funktionen"
      Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
      '
      'ToolStripSeparator8
      '
      Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
      Me.ToolStripSeparator8.Size = New System.Drawing.Size(236, 6)
      '
      'tsm_QUICKY
      '
      Me.tsm_QUICKY.Name = "tsm_QUICKY"
      Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
      Me.tsm_QUICKY.Size = New System.Drawing.Size(239, 24)
      Me.tsm_QUICKY.Text = "Programmfavoriten"
      '
      'ToolStripSeparator29
      '
      Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
      Me.ToolStripSeparator29.Size = New System.Drawing.Size(236, 6)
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
      Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CB_SHUTDOWN, Me.CB_ZEITSTEMPEL, Me.ToolStripSeparator12, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator3})
      Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
      Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
      Me.tsm_OPTIONEN.Text = "Optionen"
      '
      'CB_SHUTDOWN
      '
      Me.CB_SHUTDOWN.CheckOnClick = True
      Me.CB_SHUTDOWN.Name = "CB_SHUTDOWN"
      Me.CB_SHUTDOWN.Size = New System.Drawing.Size(314, 24)
      Me.CB_SHUTDOWN.Text = "Nach Autoarchivierung: Ausschalten"
      Me.CB_SHUTDOWN.ToolTipText = "Aktiviert: Nach der Autoarchivierung der markierten Projekte wird der PC ausgesc" &
    "haltet."
      '
      'CB_ZEITSTEMPEL
      '
      Me.CB_ZEITSTEMPEL.CheckOnClick = True
      Me.CB_ZEITSTEMPEL.Name = "CB_ZEITSTEMPEL"
      Me.CB_ZEITSTEMPEL.Size = New System.Drawing.Size(314, 24)
      Me.CB_ZEITSTEMPEL.Text = "Zeitstempel"
      Me.CB_ZEITSTEMPEL.ToolTipText = "Aktiviert: Beim Archivieren von Projekten wird an den 'Archivierungsnamen' ein '" &
    "Zeitstempel' angefügt."
      '
      'ToolStripSeparator12
      '
      Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
      Me.ToolStripSeparator12.Size = New System.Drawing.Size(311, 6)
      '
      'tsm_SCHRIST
      '
      Me.tsm_SCHRIST.CheckOnClick = True
      Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
      Me.tsm_SCHRIST.Size = New System.Drawing.Size(314, 24)
      Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
      Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
      '
      'tsm_TT
      '
      Me.tsm_TT.CheckOnClick = True
      Me.tsm_TT.Name = "tsm_TT"
      Me.tsm_TT.Size = New System.Drawing.Size(314, 24)
      Me.tsm_TT.Text = "Tooltips anzeigen"
      '
      'ToolStripSeparator3
      '
      Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
      Me.ToolStripSeparator3.Size = New System.Drawing.Size(311, 6)
      '
      'tsm_HILFE
      '
      Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_INFO, Me.ToolStripSeparator1, Me.tsm_FAVI, Me.ToolStripSeparator2})
      Me.tsm_HILFE.Name = "tsm_HILFE"
      Me.tsm_HILFE.Size = New System.Drawing.Size(28, 24)
      Me.tsm_HILFE.Text = "?"
      Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
      '
      'ToolStripSeparator13
      '
      Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
      Me.ToolStripSeparator13.Size = New System.Drawing.Size(157, 6)
      '
      'tsm_INFO
      '
      Me.tsm_INFO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator77, Me.tsm_INFO_I, Me.ToolStripSeparator78, Me.tsm_I_Valnolio, Me.ToolStripSeparator79, Me.tsm_I_Miberen, Me.tsm_I_Fenrivia, Me.ToolStripSeparator80, Me.tsm_I_Galdavel, Me.ToolStripSeparator81})
      Me.tsm_INFO.Name = "tsm_INFO"
      Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
      Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
      Me.tsm_INFO.Text = "Info"
      Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
      '
      'ToolStripSeparator77
      '
      Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
      Me.ToolStripSeparator77.Size = New System.Drawing.Size(456, 6)
      '
      'tsm_INFO_I
      '
      Me.tsm_INFO_I.Image = My.Resources.Resources.about_16
      Me.tsm_INFO_I.Name = "tsm_INFO_I"
      Me.tsm_INFO_I.Size = New System.Drawing.Size(459, 24)
      Me.tsm_INFO_I.Text = "Programminformation"
      '
      'ToolStripSeparator78
      '
      Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
      Me.ToolStripSeparator78.Size = New System.Drawing.Size(456, 6)
      '
      'tsm_I_Valnolio
      '
      Me.tsm_I_Valnolio.Image = CType(resources.GetObject("tsm_I_Valnolio.Image"), System.Drawing.Image)
      Me.tsm_I_Valnolio.Name = "tsm_I_Valnolio"
      Me.tsm_I_Valnolio.Size = New System.Drawing.Size(459, 24)
      Me.tsm_I_Valnolio.Text = "Systemhaus Beispiel · 01234 56 789 · www.systemhaus.example/"
      Me.tsm_I_Valnolio.ToolTipText = "System, Datenbanken"
      '
      'ToolStripSeparator79
      '
      Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
      Me.ToolStripSeparator79.Size = New System.Drawing.Size(456, 6)
      '
      'tsm_I_Miberen
      '
      Me.tsm_I_Miberen.Image = CType(resources.GetObject("tsm_I_Miberen.Image"), System.Drawing.Image)
      Me.tsm_I_Miberen.Name = "tsm_I_Miberen"
      Me.tsm_I_Miberen.Size = New System.Drawing.Size(459, 24)
      Me.tsm_I_Miberen.Text = "M. Muster · 01234 567890 · projekt@entwickler.example"
      Me.tsm_I_Miberen.ToolTipText = "Bauauftragsrechnung"
      '
      'tsm_I_Fenrivia
      '
      Me.tsm_I_Fenrivia.Image = CType(resources.GetObject("tsm_I_Fenrivia.Image"), System.Drawing.Image)
      Me.tsm_I_Fenrivia.Name = "tsm_I_Fenrivia"
      Me.tsm_I_Fenrivia.Size = New System.Drawing.Size(459, 24)
      Me.tsm_I_Fenrivia.Text = "A. Beispiel · 01234 56789 · a_beispiel@systemhaus.example"
      Me.tsm_I_Fenrivia.ToolTipText = "Bauauftragsrechnung"
      '
      'ToolStripSeparator80
      '
      Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
      Me.ToolStripSeparator80.Size = New System.Drawing.Size(456, 6)
      '
      'tsm_I_Galdavel
      '
      Me.tsm_I_Galdavel.Image = CType(resources.GetObject("tsm_I_Galdavel.Image"), System.Drawing.Image)
      Me.tsm_I_Galdavel.Name = "tsm_I_Galdavel"
      Me.tsm_I_Galdavel.Size = New System.Drawing.Size(459, 24)
      Me.tsm_I_Galdavel.Text = "B. Beispiel · 01234 5678901 · b_beispiel@systemhaus.example"
      Me.tsm_I_Galdavel.ToolTipText = "System, Datenbanken"
      '
      'ToolStripSeparator81
      '
      Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
      Me.ToolStripSeparator81.Size = New System.Drawing.Size(456, 6)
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
      Me.cnm_COPY.Image = My.Resources.Resources.copy_32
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
      Me.START_GE.Location = New System.Drawing.Point(344, 1061)
      Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
      Me.START_GE.Name = "START_GE"
      Me.START_GE.Size = New System.Drawing.Size(100, 28)
      Me.START_GE.TabIndex = 241
      Me.START_GE.Text = "Gesamt"
      Me.START_GE.UseVisualStyleBackColor = True
      '
      'UltraGridExcelExporter1
      '
      '
      'OFD
      '
      Me.OFD.FileName = "OpenFileDialog1"
      '
      'UTOOLTIP
      '
      Me.UTOOLTIP.ContainingControl = Me
      '
      'F2
      '
      Me.F2.Location = New System.Drawing.Point(2, 762)
      Me.F2.Margin = New System.Windows.Forms.Padding(4)
      Me.F2.Name = "F2"
      Me.F2.Size = New System.Drawing.Size(389, 25)
      Me.F2.TabIndex = 26
      Me.F2.Text = "F2: Alle Markieren"
      UltraToolTipInfo13.ToolTipText = "Archivverzeichnis wechseln"
      Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo13)
      '
      'F8
      '
      Me.F8.BackColor = System.Drawing.SystemColors.Control
      Me.F8.Location = New System.Drawing.Point(595, 762)
      Me.F8.Margin = New System.Windows.Forms.Padding(4)
      Me.F8.Name = "F8"
      Me.F8.Size = New System.Drawing.Size(200, 25)
      Me.F8.TabIndex = 26
      Me.F8.Text = "F8:  OK"
      UltraToolTipInfo22.ToolTipText = "Die markierten Projekte werden in das Archivverzeichnis archiviert"
      Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo22)
      Me.F8.UseVisualStyleBackColor = False
      '
      'IBSLabel2
      '
      Me.IBSLabel2.iBSMerkmal01 = Nothing
      Me.IBSLabel2.iBSMerkmal02 = Nothing
      Me.IBSLabel2.Location = New System.Drawing.Point(11, 18)
      Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.IBSLabel2.Name = "IBSLabel2"
      Me.IBSLabel2.Size = New System.Drawing.Size(120, 25)
      Me.IBSLabel2.TabIndex = 384
      Me.IBSLabel2.Text = "Archivverzeichnis"
      Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      UltraToolTipInfo46.ToolTipText = "Stelle wird überlesen"
      Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel2, UltraToolTipInfo46)
      '
      'CB_MAS
      '
      Me.CB_MAS.iBSMerkmal01 = Nothing
      Me.CB_MAS.iBSMerkmal02 = Nothing
      Me.CB_MAS.Location = New System.Drawing.Point(207, 20)
      Me.CB_MAS.Margin = New System.Windows.Forms.Padding(4)
      Me.CB_MAS.Name = "CB_MAS"
      Me.CB_MAS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
      Me.CB_MAS.Size = New System.Drawing.Size(160, 25)
      Me.CB_MAS.TabIndex = 6
      Me.CB_MAS.Text = "Mengenermittlung"
      Me.CB_MAS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      UltraToolTipInfo5.ToolTipText = "Aktiviert: Vorhandene Mengenermittlungsdaten werden ausgelesen"
      Me.UTOOLTIP.SetUltraToolTip(Me.CB_MAS, UltraToolTipInfo5)
      Me.CB_MAS.UseVisualStyleBackColor = True
      '
      'CB_KAL
      '
      Me.CB_KAL.iBSMerkmal01 = Nothing
      Me.CB_KAL.iBSMerkmal02 = Nothing
      Me.CB_KAL.Location = New System.Drawing.Point(11, 20)
      Me.CB_KAL.Margin = New System.Windows.Forms.Padding(4)
      Me.CB_KAL.Name = "CB_KAL"
      Me.CB_KAL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
      Me.CB_KAL.Size = New System.Drawing.Size(160, 25)
      Me.CB_KAL.TabIndex = 5
      Me.CB_KAL.Text = "Kalkulation"
      Me.CB_KAL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      UltraToolTipInfo7.ToolTipText = "Aktiviert: Eine vorhandene Kalkulation/Kostenermittlung wird archiviert."
      Me.UTOOLTIP.SetUltraToolTip(Me.CB_KAL, UltraToolTipInfo7)
      Me.CB_KAL.UseVisualStyleBackColor = True
      '
      'CB_AUS
      '
      Me.CB_AUS.iBSMerkmal01 = Nothing
      Me.CB_AUS.iBSMerkmal02 = Nothing
      Me.CB_AUS.Location = New System.Drawing.Point(403, 20)
      Me.CB_AUS.Margin = New System.Windows.Forms.Padding(4)
      Me.CB_AUS.Name = "CB_AUS"
      Me.CB_AUS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
      Me.CB_AUS.Size = New System.Drawing.Size(160, 25)
      Me.CB_AUS.TabIndex = 7
      Me.CB_AUS.Text = "Ausschreibung"
      Me.CB_AUS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      UltraToolTipInfo2.ToolTipText = "Aktiviert: Vorhandene Ausschreibungsdaten werden  ausgelesen"
      Me.UTOOLTIP.SetUltraToolTip(Me.CB_AUS, UltraToolTipInfo2)
      Me.CB_AUS.UseVisualStyleBackColor = True
      '
      'CB_ADR
      '
      Me.CB_ADR.iBSMerkmal01 = Nothing
      Me.CB_ADR.iBSMerkmal02 = Nothing
      Me.CB_ADR.Location = New System.Drawing.Point(599, 20)
      Me.CB_ADR.Margin = New System.Windows.Forms.Padding(4)
      Me.CB_ADR.Name = "CB_ADR"
      Me.CB_ADR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
      Me.CB_ADR.Size = New System.Drawing.Size(160, 25)
      Me.CB_ADR.TabIndex = 10
      Me.CB_ADR.Text = "Anschriften"
      Me.CB_ADR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      UltraToolTipInfo6.ToolTipText = "Aktiviert: Die vorhandenen Adressen der Bauherren... werden ausgelesen"
      Me.UTOOLTIP.SetUltraToolTip(Me.CB_ADR, UltraToolTipInfo6)
      Me.CB_ADR.UseVisualStyleBackColor = True
      '
      'CB_LOE
      '
      Me.CB_LOE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.CB_LOE.iBSMerkmal01 = Nothing
      Me.CB_LOE.iBSMerkmal02 = Nothing
      Me.CB_LOE.Location = New System.Drawing.Point(624, 18)
      Me.CB_LOE.Margin = New System.Windows.Forms.Padding(4)
      Me.CB_LOE.Name = "CB_LOE"
      Me.CB_LOE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
      Me.CB_LOE.Size = New System.Drawing.Size(160, 25)
      Me.CB_LOE.TabIndex = 1
      Me.CB_LOE.Text = "Projekt(e) löschen"
      Me.CB_LOE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      UltraToolTipInfo3.ToolTipText = "Aktiviert: Das archivierte Projekt wird nach dem Archivieren gelöscht."
      UltraToolTipInfo3.ToolTipTitle = "Projekt löschen"
      Me.UTOOLTIP.SetUltraToolTip(Me.CB_LOE, UltraToolTipInfo3)
      Me.CB_LOE.UseVisualStyleBackColor = True
      '
      'B_ARCHIV
      '
      Me.B_ARCHIV.Image = My.Resources.Resources.srch_16
      Me.B_ARCHIV.Location = New System.Drawing.Point(571, 18)
      Me.B_ARCHIV.Name = "B_ARCHIV"
      Me.B_ARCHIV.Size = New System.Drawing.Size(27, 25)
      Me.B_ARCHIV.TabIndex = 385
      UltraToolTipInfo1.ToolTipText = "Archivverzeichnis wechseln"
      Me.UTOOLTIP.SetUltraToolTip(Me.B_ARCHIV, UltraToolTipInfo1)
      Me.B_ARCHIV.UseVisualStyleBackColor = True
      '
      'ARCHIV
      '
      Me.ARCHIV.iBSAutoSelect = False
      Me.ARCHIV.iBSFNr = 0
      Me.ARCHIV.iBSMerkmal01 = Nothing
      Me.ARCHIV.iBSMerkmal02 = Nothing
      Me.ARCHIV.iBSPruefStatus = Nothing
      Me.ARCHIV.iBSSMOD_ok = False
      Me.ARCHIV.Location = New System.Drawing.Point(131, 19)
      Me.ARCHIV.Margin = New System.Windows.Forms.Padding(4)
      Me.ARCHIV.MaxLength = 255
      Me.ARCHIV.Name = "ARCHIV"
      Me.ARCHIV.Size = New System.Drawing.Size(440, 24)
      Me.ARCHIV.TabIndex = 2
      UltraToolTipInfo8.ToolTipText = "Archivverzeichnis aus den Globaldaten oder lt. eigener Eingabe."
      Me.UTOOLTIP.SetUltraToolTip(Me.ARCHIV, UltraToolTipInfo8)
      '
      'IBSLabel1
      '
      Me.IBSLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.IBSLabel1.iBSMerkmal01 = Nothing
      Me.IBSLabel1.iBSMerkmal02 = Nothing
      Me.IBSLabel1.Location = New System.Drawing.Point(11, 45)
      Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.IBSLabel1.Name = "IBSLabel1"
      Me.IBSLabel1.Size = New System.Drawing.Size(748, 25)
      Me.IBSLabel1.TabIndex = 385
      Me.IBSLabel1.Text = "[Markieren: Das 1. Kontrollkästchen mit der Maus aktivieren, dann mit der Leertast" &
    "e (de)markieren oder Pfeiltasten]"
      Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      UltraToolTipInfo9.ToolTipText = "Stelle wird überlesen"
      Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel1, UltraToolTipInfo9)
      '
      'Panel1
      '
      Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.Panel1.AutoScroll = True
      Me.Panel1.Controls.Add(Me.GB_ART)
      Me.Panel1.Controls.Add(Me.GB_EIN)
      Me.Panel1.Controls.Add(Me.PRANZ)
      Me.Panel1.Location = New System.Drawing.Point(0, 55)
      Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
      Me.Panel1.Name = "Panel1"
      Me.Panel1.Size = New System.Drawing.Size(800, 699)
      Me.Panel1.TabIndex = 296
      '
      'GB_ART
      '
      Me.GB_ART.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.GB_ART.Controls.Add(Me.IBSLabel1)
      Me.GB_ART.Controls.Add(Me.CB_MAS)
      Me.GB_ART.Controls.Add(Me.CB_KAL)
      Me.GB_ART.Controls.Add(Me.CB_AUS)
      Me.GB_ART.Controls.Add(Me.CB_ADR)
      Me.GB_ART.iBSHilfe_Einsprung = Nothing
      Me.GB_ART.iBSMerkmal01 = Nothing
      Me.GB_ART.iBSMerkmal02 = Nothing
      Me.GB_ART.Location = New System.Drawing.Point(8, 628)
      Me.GB_ART.Margin = New System.Windows.Forms.Padding(4)
      Me.GB_ART.Name = "GB_ART"
      Me.GB_ART.Size = New System.Drawing.Size(786, 65)
      Me.GB_ART.TabIndex = 374
      Me.GB_ART.Text = "Archivieren von..."
      '
      'GB_EIN
      '
      Me.GB_EIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.GB_EIN.Controls.Add(Me.B_ARCHIV)
      Me.GB_EIN.Controls.Add(Me.CB_LOE)
      Me.GB_EIN.Controls.Add(Me.IBSLabel2)
      Me.GB_EIN.Controls.Add(Me.ARCHIV)
      Me.GB_EIN.iBSHilfe_Einsprung = Nothing
      Me.GB_EIN.iBSMerkmal01 = Nothing
      Me.GB_EIN.iBSMerkmal02 = Nothing
      Me.GB_EIN.Location = New System.Drawing.Point(3, 9)
      Me.GB_EIN.Margin = New System.Windows.Forms.Padding(4)
      Me.GB_EIN.Name = "GB_EIN"
      Me.GB_EIN.Size = New System.Drawing.Size(788, 58)
      Me.GB_EIN.TabIndex = 373
      '
      'PRANZ
      '
      Me.PRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Appearance13.BackColor = System.Drawing.SystemColors.Window
      Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
      Me.PRANZ.DisplayLayout.Appearance = Appearance13
      Me.PRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
      Me.PRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
      Appearance20.BackColor = System.Drawing.SystemColors.ActiveBorder
      Appearance20.BackColor2 = System.Drawing.SystemColors.ControlDark
      Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
      Appearance20.BorderColor = System.Drawing.SystemColors.Window
      Me.PRANZ.DisplayLayout.GroupByBox.Appearance = Appearance20
      Appearance21.ForeColor = System.Drawing.SystemColors.GrayText
      Me.PRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance21
      Me.PRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
      Appearance14.BackColor = System.Drawing.SystemColors.ControlLightLight
      Appearance14.BackColor2 = System.Drawing.SystemColors.Control
      Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
      Appearance14.ForeColor = System.Drawing.SystemColors.GrayText
      Me.PRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance14
      Me.PRANZ.DisplayLayout.MaxColScrollRegions = 1
      Me.PRANZ.DisplayLayout.MaxRowScrollRegions = 1
      Appearance15.BackColor = System.Drawing.SystemColors.Window
      Appearance15.ForeColor = System.Drawing.SystemColors.ControlText
      Me.PRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance15
      Appearance16.BackColor = System.Drawing.SystemColors.Highlight
      Appearance16.ForeColor = System.Drawing.SystemColors.HighlightText
      Me.PRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance16
      Me.PRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
      Me.PRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
      Appearance17.BackColor = System.Drawing.SystemColors.Window
      Me.PRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance17
      Appearance18.BorderColor = System.Drawing.Color.Silver
      Appearance18.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
      Me.PRANZ.DisplayLayout.Override.CellAppearance = Appearance18
      Me.PRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
      Me.PRANZ.DisplayLayout.Override.CellPadding = 0
      Appearance22.BackColor = System.Drawing.SystemColors.Control
      Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
      Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
      Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
      Appearance22.BorderColor = System.Drawing.SystemColors.Window
      Me.PRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance22
      Appearance19.TextHAlignAsString = "Left"
      Me.PRANZ.DisplayLayout.Override.HeaderAppearance = Appearance19
      Me.PRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
      Me.PRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
      TextAppearance.BackColor = System.Drawing.SystemColors.Window
      TextAppearance.BorderColor = System.Drawing.Color.Silver
      Me.PRANZ.DisplayLayout.Override.RowAppearance = TextAppearance
      Me.PRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
      Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
      Me.PRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
      Me.PRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
      Me.PRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
      Me.PRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
      Me.PRANZ.iBSHilfe_Einsprung = Nothing
      Me.PRANZ.iBSMerkmal01 = Nothing
      Me.PRANZ.iBSMerkmal02 = Nothing
      Me.PRANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
      Me.PRANZ.Location = New System.Drawing.Point(0, 71)
      Me.PRANZ.Margin = New System.Windows.Forms.Padding(4)
      Me.PRANZ.Name = "PRANZ"
      Me.PRANZ.Size = New System.Drawing.Size(797, 556)
      Me.PRANZ.TabIndex = 0
      '
      'F7
      '
      Me.F7.Location = New System.Drawing.Point(391, 762)
      Me.F7.Margin = New System.Windows.Forms.Padding(4)
      Me.F7.Name = "F7"
      Me.F7.Size = New System.Drawing.Size(204, 25)
      Me.F7.TabIndex = 21
      Me.F7.Text = "F7: Abbruch"
      '
      'UPB
      '
      Me.UPB.Location = New System.Drawing.Point(2, 762)
      Me.UPB.Margin = New System.Windows.Forms.Padding(4)
      Me.UPB.Name = "UPB"
      Me.UPB.Size = New System.Drawing.Size(50, 25)
      Me.UPB.TabIndex = 297
      Me.UPB.Text = "[Formatted]"
      '
      'KABAR700
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
      Me.AutoScroll = True
      Me.ClientSize = New System.Drawing.Size(800, 826)
      Me.Controls.Add(Me.UPB)
      Me.Controls.Add(Me.F8)
      Me.Controls.Add(Me.F7)
      Me.Controls.Add(Me.F2)
      Me.Controls.Add(Me.Panel1)
      Me.Controls.Add(Me.START_GE)
      Me.Controls.Add(Me.toolstripPGM)
      Me.Controls.Add(Me.mnuPGM)
      Me.iBSExakteBreite = 100.0R
      Me.iBSRelease = "01.01"
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.ImeMode = System.Windows.Forms.ImeMode.Off
      Me.MainMenuStrip = Me.mnuPGM
      Me.Margin = New System.Windows.Forms.Padding(5)
      Me.Name = "KABAR700"
      Me.ShowInTaskbar = True
      Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "KABAR700 - Projektarchivierung"
      Me.Controls.SetChildIndex(Me.mnuPGM, 0)
      Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
      Me.Controls.SetChildIndex(Me.START_GE, 0)
      Me.Controls.SetChildIndex(Me.Panel1, 0)
      Me.Controls.SetChildIndex(Me.F2, 0)
      Me.Controls.SetChildIndex(Me.F7, 0)
      Me.Controls.SetChildIndex(Me.F8, 0)
      Me.Controls.SetChildIndex(Me.UPB, 0)
      Me.toolstripPGM.ResumeLayout(False)
      Me.toolstripPGM.PerformLayout()
      Me.mnuPGM.ResumeLayout(False)
      Me.mnuPGM.PerformLayout()
      Me.cmnAnzeige.ResumeLayout(False)
      CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
      Me.cnm218.ResumeLayout(False)
      CType(Me.ARCHIV, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Panel1.ResumeLayout(False)
      CType(Me.GB_ART, System.ComponentModel.ISupportInitialize).EndInit()
      Me.GB_ART.ResumeLayout(False)
      CType(Me.GB_EIN, System.ComponentModel.ISupportInitialize).EndInit()
      Me.GB_EIN.ResumeLayout(False)
      Me.GB_EIN.PerformLayout()
      CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub


End Class
