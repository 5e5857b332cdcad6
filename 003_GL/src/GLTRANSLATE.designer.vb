Partial Class GLTRANSLATE
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLTRANSLATE))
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
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsbMenu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.btnNeu = New CYLARIA.ENTW.iBS.iBSButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeSuchen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeNeuerSatz = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeDrucken = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFunktionen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFktEinlesen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFktEinlesenStdXML = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFktEinlesenUFXML = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFktAusgeben = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSpeichern = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.panHauptBereich = New System.Windows.Forms.Panel()
        Me.grpSuche = New System.Windows.Forms.GroupBox()
        Me.txtSuchtext = New CYLARIA.ENTW.iBS.iBSTextBox()
        Me.lblSuche = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ucboProgramm = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.ulblArt = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ucboArt = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.uteWert = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.lblWert = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.lblEbene = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ucboEbene = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.uteID = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.lblID = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.lblSprache = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ucboSprache = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.uteProgBez = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.lblBez1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.lblProgramm = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udgAnzeige = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSpeichernNext = New CYLARIA.ENTW.iBS.iBSButton()
        Me.tsmiFktEinlesenXLS_F = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        Me.panHauptBereich.SuspendLayout()
        Me.grpSuche.SuspendLayout()
        CType(Me.ucboProgramm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteWert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboEbene, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboSprache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteProgBez, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udgAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMenu, Me.ToolStripSeparator1, Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1081, 25)
        Me.toolstripPGM.TabIndex = 1
        '
        'tsbMenu
        '
        Me.tsbMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMenu.Image = CType(resources.GetObject("tsbMenu.Image"), System.Drawing.Image)
        Me.tsbMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMenu.Name = "tsbMenu"
        Me.tsbMenu.Size = New System.Drawing.Size(23, 22)
        Me.tsbMenu.Text = "Menü"
        Me.tsbMenu.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Image = CType(resources.GetObject("tsbNeu.Image"), System.Drawing.Image)
        Me.tsbNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNeu.Name = "tsbNeu"
        Me.tsbNeu.Size = New System.Drawing.Size(23, 22)
        Me.tsbNeu.Text = "ToolStripButton1"
        Me.tsbNeu.ToolTipText = "Neuer Datensatz"
        '
        'tsbSpeichern
        '
        Me.tsbSpeichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSpeichern.Image = CType(resources.GetObject("tsbSpeichern.Image"), System.Drawing.Image)
        Me.tsbSpeichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSpeichern.Name = "tsbSpeichern"
        Me.tsbSpeichern.Size = New System.Drawing.Size(23, 22)
        Me.tsbSpeichern.Text = "ToolStripButton1"
        Me.tsbSpeichern.ToolTipText = "Speichern"
        '
        'tsbLoeschen
        '
        Me.tsbLoeschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLoeschen.Image = CType(resources.GetObject("tsbLoeschen.Image"), System.Drawing.Image)
        Me.tsbLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoeschen.Name = "tsbLoeschen"
        Me.tsbLoeschen.Size = New System.Drawing.Size(23, 22)
        Me.tsbLoeschen.Text = "Löschen"
        '
        'tsbEnde
        '
        Me.tsbEnde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnde.Image = CType(resources.GetObject("tsbEnde.Image"), System.Drawing.Image)
        Me.tsbEnde.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnde.Name = "tsbEnde"
        Me.tsbEnde.Size = New System.Drawing.Size(23, 22)
        Me.tsbEnde.Text = "Ende"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbSuchen
        '
        Me.tsbSuchen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSuchen.Image = CType(resources.GetObject("tsbSuchen.Image"), System.Drawing.Image)
        Me.tsbSuchen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSuchen.Name = "tsbSuchen"
        Me.tsbSuchen.Size = New System.Drawing.Size(23, 22)
        Me.tsbSuchen.Text = "Suchen"
        Me.tsbSuchen.ToolTipText = "Neue Suche"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        '
        'btnNeu
        '
        Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNeu.Enabled = False
        Me.btnNeu.Location = New System.Drawing.Point(12, 530)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 24)
        Me.btnNeu.TabIndex = 7
        Me.btnNeu.Text = "Neuer Satz"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiFunktionen, Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1081, 24)
        Me.mnuPGM.TabIndex = 0
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiMaske
        '
        Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeSuchen, Me.tsmiMaskeNeuerSatz, Me.tsmiMaskeSpeichern, Me.tsmiMaskeLoeschen, Me.tsmiMaskeDrucken, Me.tsmiMaskeBeenden})
        Me.tsmiMaske.Name = "tsmiMaske"
        Me.tsmiMaske.Size = New System.Drawing.Size(53, 20)
        Me.tsmiMaske.Text = "&Maske"
        '
        'tsmiMaskeSuchen
        '
        Me.tsmiMaskeSuchen.Name = "tsmiMaskeSuchen"
        Me.tsmiMaskeSuchen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiMaskeSuchen.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeSuchen.Text = "Datensätze suchen"
        '
        'tsmiMaskeNeuerSatz
        '
        Me.tsmiMaskeNeuerSatz.Name = "tsmiMaskeNeuerSatz"
        Me.tsmiMaskeNeuerSatz.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiMaskeNeuerSatz.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeNeuerSatz.Text = "Neuer Datensatz"
        '
        'tsmiMaskeSpeichern
        '
        Me.tsmiMaskeSpeichern.Name = "tsmiMaskeSpeichern"
        Me.tsmiMaskeSpeichern.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiMaskeSpeichern.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeSpeichern.Text = "Datensatz speichern"
        '
        'tsmiMaskeLoeschen
        '
        Me.tsmiMaskeLoeschen.Name = "tsmiMaskeLoeschen"
        Me.tsmiMaskeLoeschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmiMaskeLoeschen.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeLoeschen.Text = "Datensatz löschen"
        '
        'tsmiMaskeDrucken
        '
        Me.tsmiMaskeDrucken.Name = "tsmiMaskeDrucken"
        Me.tsmiMaskeDrucken.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsmiMaskeDrucken.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeDrucken.Text = "&Drucken"
        '
        'tsmiMaskeBeenden
        '
        Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
        Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeBeenden.Text = "&Beenden"
        '
        'tsmiFunktionen
        '
        Me.tsmiFunktionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFktEinlesen, Me.tsmiFktAusgeben})
        Me.tsmiFunktionen.Name = "tsmiFunktionen"
        Me.tsmiFunktionen.Size = New System.Drawing.Size(79, 20)
        Me.tsmiFunktionen.Text = "&Funktionen"
        '
        'tsmiFktEinlesen
        '
        Me.tsmiFktEinlesen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFktEinlesenStdXML, Me.tsmiFktEinlesenUFXML, Me.tsmiFktEinlesenXLS_F})
        Me.tsmiFktEinlesen.Name = "tsmiFktEinlesen"
        Me.tsmiFktEinlesen.Size = New System.Drawing.Size(207, 22)
        Me.tsmiFktEinlesen.Text = "Übersetzungen einlesen"
        '
        'tsmiFktEinlesenStdXML
        '
        Me.tsmiFktEinlesenStdXML.Name = "tsmiFktEinlesenStdXML"
        Me.tsmiFktEinlesenStdXML.Size = New System.Drawing.Size(207, 22)
        Me.tsmiFktEinlesenStdXML.Text = "Standard XML-Format"
        '
        'tsmiFktEinlesenUFXML
        '
        Me.tsmiFktEinlesenUFXML.Name = "tsmiFktEinlesenUFXML"
        Me.tsmiFktEinlesenUFXML.Size = New System.Drawing.Size(207, 22)
        Me.tsmiFktEinlesenUFXML.Text = "Uniface XML-Format"
        '
        'tsmiFktAusgeben
        '
        Me.tsmiFktAusgeben.Name = "tsmiFktAusgeben"
        Me.tsmiFktAusgeben.Size = New System.Drawing.Size(207, 22)
        Me.tsmiFktAusgeben.Text = "Übersetzungen ausgeben"
        '
        'tsmiFZ
        '
        Me.tsmiFZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZHilfe})
        Me.tsmiFZ.Name = "tsmiFZ"
        Me.tsmiFZ.Size = New System.Drawing.Size(24, 20)
        Me.tsmiFZ.Text = "?"
        '
        'tsmiFZHilfe
        '
        Me.tsmiFZHilfe.Name = "tsmiFZHilfe"
        Me.tsmiFZHilfe.ShortcutKeyDisplayString = "F1"
        Me.tsmiFZHilfe.Size = New System.Drawing.Size(118, 22)
        Me.tsmiFZHilfe.Text = "Hilfe"
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Enabled = False
        Me.btnSpeichern.Location = New System.Drawing.Point(913, 530)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 24)
        Me.btnSpeichern.TabIndex = 4
        Me.btnSpeichern.Text = "Speichern"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(832, 530)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 24)
        Me.btnEnde.TabIndex = 6
        Me.btnEnde.Text = "Ende"
        '
        'cmnAnzeige
        '
        Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.cmnAnzeige.Name = "cmnAnzeige"
        Me.cmnAnzeige.Size = New System.Drawing.Size(140, 26)
        '
        'tsmiLoeschen
        '
        Me.tsmiLoeschen.Name = "tsmiLoeschen"
        Me.tsmiLoeschen.Size = New System.Drawing.Size(139, 22)
        Me.tsmiLoeschen.Text = "Satz löschen"
        '
        'panHauptBereich
        '
        Me.panHauptBereich.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panHauptBereich.BackColor = System.Drawing.Color.Gainsboro
        Me.panHauptBereich.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panHauptBereich.Controls.Add(Me.grpSuche)
        Me.panHauptBereich.Controls.Add(Me.ucboProgramm)
        Me.panHauptBereich.Controls.Add(Me.ulblArt)
        Me.panHauptBereich.Controls.Add(Me.ucboArt)
        Me.panHauptBereich.Controls.Add(Me.uteWert)
        Me.panHauptBereich.Controls.Add(Me.lblWert)
        Me.panHauptBereich.Controls.Add(Me.lblEbene)
        Me.panHauptBereich.Controls.Add(Me.ucboEbene)
        Me.panHauptBereich.Controls.Add(Me.uteID)
        Me.panHauptBereich.Controls.Add(Me.lblID)
        Me.panHauptBereich.Controls.Add(Me.lblSprache)
        Me.panHauptBereich.Controls.Add(Me.ucboSprache)
        Me.panHauptBereich.Controls.Add(Me.uteProgBez)
        Me.panHauptBereich.Controls.Add(Me.lblBez1)
        Me.panHauptBereich.Controls.Add(Me.lblProgramm)
        Me.panHauptBereich.Location = New System.Drawing.Point(0, 52)
        Me.panHauptBereich.Name = "panHauptBereich"
        Me.panHauptBereich.Size = New System.Drawing.Size(1081, 472)
        Me.panHauptBereich.TabIndex = 2
        '
        'grpSuche
        '
        Me.grpSuche.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSuche.Controls.Add(Me.txtSuchtext)
        Me.grpSuche.Controls.Add(Me.lblSuche)
        Me.grpSuche.Location = New System.Drawing.Point(626, 379)
        Me.grpSuche.Name = "grpSuche"
        Me.grpSuche.Size = New System.Drawing.Size(448, 38)
        Me.grpSuche.TabIndex = 2
        Me.grpSuche.TabStop = False
        '
        'txtSuchtext
        '
        Me.txtSuchtext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSuchtext.iBSAutoSelect = False
        Me.txtSuchtext.iBSDisplayFormat = Nothing
        Me.txtSuchtext.iBSFNr = 0
        Me.txtSuchtext.iBSMerkmal01 = Nothing
        Me.txtSuchtext.iBSMerkmal02 = Nothing
        Me.txtSuchtext.iBSPruefStatus = Nothing
        Me.txtSuchtext.iBSSMOD_ok = False
        Me.txtSuchtext.Location = New System.Drawing.Point(78, 11)
        Me.txtSuchtext.Name = "txtSuchtext"
        Me.txtSuchtext.Size = New System.Drawing.Size(363, 20)
        Me.txtSuchtext.TabIndex = 1
        '
        'lblSuche
        '
        Me.lblSuche.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSuche.AutoSize = True
        Me.lblSuche.iBSMerkmal01 = Nothing
        Me.lblSuche.iBSMerkmal02 = Nothing
        Me.lblSuche.Location = New System.Drawing.Point(8, 16)
        Me.lblSuche.Name = "lblSuche"
        Me.lblSuche.Size = New System.Drawing.Size(55, 13)
        Me.lblSuche.TabIndex = 0
        Me.lblSuche.Text = "Suchtext: "
        '
        'ucboProgramm
        '
        Me.ucboProgramm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ucboProgramm.DisplayLayout.Appearance = Appearance1
        Me.ucboProgramm.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ucboProgramm.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.ucboProgramm.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ucboProgramm.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.ucboProgramm.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ucboProgramm.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.ucboProgramm.DisplayLayout.MaxColScrollRegions = 1
        Me.ucboProgramm.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ucboProgramm.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ucboProgramm.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.ucboProgramm.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ucboProgramm.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.ucboProgramm.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ucboProgramm.DisplayLayout.Override.CellAppearance = Appearance8
        Me.ucboProgramm.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ucboProgramm.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.ucboProgramm.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.ucboProgramm.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.ucboProgramm.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ucboProgramm.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.ucboProgramm.DisplayLayout.Override.RowAppearance = Appearance11
        Me.ucboProgramm.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ucboProgramm.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.ucboProgramm.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ucboProgramm.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ucboProgramm.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ucboProgramm.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboProgramm.iBSMerkmal01 = Nothing
        Me.ucboProgramm.iBSMerkmal02 = Nothing
        Me.ucboProgramm.iBSSuchFeld = True
        Me.ucboProgramm.Location = New System.Drawing.Point(10, 435)
        Me.ucboProgramm.Name = "ucboProgramm"
        Me.ucboProgramm.Size = New System.Drawing.Size(121, 22)
        Me.ucboProgramm.TabIndex = 4
        '
        'ulblArt
        '
        Me.ulblArt.iBSMerkmal01 = Nothing
        Me.ulblArt.iBSMerkmal02 = Nothing
        Me.ulblArt.Location = New System.Drawing.Point(10, 3)
        Me.ulblArt.Name = "ulblArt"
        Me.ulblArt.Size = New System.Drawing.Size(54, 22)
        Me.ulblArt.TabIndex = 0
        Me.ulblArt.Text = "Art"
        Me.ulblArt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ucboArt
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ucboArt.DisplayLayout.Appearance = Appearance13
        Me.ucboArt.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ucboArt.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.ucboArt.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ucboArt.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.ucboArt.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ucboArt.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.ucboArt.DisplayLayout.MaxColScrollRegions = 1
        Me.ucboArt.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ucboArt.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ucboArt.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.ucboArt.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ucboArt.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.ucboArt.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ucboArt.DisplayLayout.Override.CellAppearance = Appearance20
        Me.ucboArt.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ucboArt.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.ucboArt.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.ucboArt.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.ucboArt.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ucboArt.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.ucboArt.DisplayLayout.Override.RowAppearance = Appearance23
        Me.ucboArt.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ucboArt.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.ucboArt.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ucboArt.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ucboArt.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ucboArt.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboArt.iBSMerkmal01 = Nothing
        Me.ucboArt.iBSMerkmal02 = Nothing
        Me.ucboArt.iBSSuchFeld = True
        Me.ucboArt.Location = New System.Drawing.Point(70, 3)
        Me.ucboArt.Name = "ucboArt"
        Me.ucboArt.Size = New System.Drawing.Size(114, 22)
        Me.ucboArt.TabIndex = 1
        '
        'uteWert
        '
        Me.uteWert.AcceptsReturn = True
        Me.uteWert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uteWert.iBSAutoSelect = False
        Me.uteWert.iBSFNr = 0
        Me.uteWert.iBSMerkmal01 = Nothing
        Me.uteWert.iBSMerkmal02 = Nothing
        Me.uteWert.iBSPruefStatus = Nothing
        Me.uteWert.iBSSMOD_ok = False
        Me.uteWert.iBSSuchFeld = True
        Me.uteWert.Location = New System.Drawing.Point(704, 437)
        Me.uteWert.MaxLength = 240
        Me.uteWert.Name = "uteWert"
        Me.uteWert.ShowOverflowIndicator = True
        Me.uteWert.Size = New System.Drawing.Size(363, 21)
        Me.uteWert.TabIndex = 14
        '
        'lblWert
        '
        Me.lblWert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblWert.iBSMerkmal01 = Nothing
        Me.lblWert.iBSMerkmal02 = Nothing
        Me.lblWert.Location = New System.Drawing.Point(701, 420)
        Me.lblWert.Name = "lblWert"
        Me.lblWert.Size = New System.Drawing.Size(248, 13)
        Me.lblWert.TabIndex = 13
        Me.lblWert.Text = "Wert"
        '
        'lblEbene
        '
        Me.lblEbene.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblEbene.iBSMerkmal01 = Nothing
        Me.lblEbene.iBSMerkmal02 = Nothing
        Me.lblEbene.Location = New System.Drawing.Point(634, 419)
        Me.lblEbene.Name = "lblEbene"
        Me.lblEbene.Size = New System.Drawing.Size(61, 13)
        Me.lblEbene.TabIndex = 11
        Me.lblEbene.Text = "Ebene"
        '
        'ucboEbene
        '
        Me.ucboEbene.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ucboEbene.DisplayLayout.Appearance = Appearance25
        Me.ucboEbene.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ucboEbene.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.ucboEbene.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ucboEbene.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.ucboEbene.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ucboEbene.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.ucboEbene.DisplayLayout.MaxColScrollRegions = 1
        Me.ucboEbene.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ucboEbene.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ucboEbene.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.ucboEbene.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ucboEbene.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Me.ucboEbene.DisplayLayout.Override.CardAreaAppearance = Appearance31
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ucboEbene.DisplayLayout.Override.CellAppearance = Appearance32
        Me.ucboEbene.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ucboEbene.DisplayLayout.Override.CellPadding = 0
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.ucboEbene.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Appearance34.TextHAlignAsString = "Left"
        Me.ucboEbene.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.ucboEbene.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ucboEbene.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.ucboEbene.DisplayLayout.Override.RowAppearance = Appearance35
        Me.ucboEbene.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ucboEbene.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.ucboEbene.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ucboEbene.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ucboEbene.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ucboEbene.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboEbene.iBSMerkmal01 = Nothing
        Me.ucboEbene.iBSMerkmal02 = Nothing
        Me.ucboEbene.iBSSuchFeld = True
        Me.ucboEbene.Location = New System.Drawing.Point(637, 436)
        Me.ucboEbene.Name = "ucboEbene"
        Me.ucboEbene.Size = New System.Drawing.Size(61, 22)
        Me.ucboEbene.TabIndex = 12
        '
        'uteID
        '
        Me.uteID.AcceptsReturn = True
        Me.uteID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uteID.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.uteID.iBSAutoSelect = False
        Me.uteID.iBSFNr = 0
        Me.uteID.iBSMerkmal01 = Nothing
        Me.uteID.iBSMerkmal02 = Nothing
        Me.uteID.iBSPruefStatus = Nothing
        Me.uteID.iBSSMOD_ok = False
        Me.uteID.iBSSuchFeld = True
        Me.uteID.Location = New System.Drawing.Point(323, 436)
        Me.uteID.MaxLength = 60
        Me.uteID.Name = "uteID"
        Me.uteID.ShowOverflowIndicator = True
        Me.uteID.Size = New System.Drawing.Size(209, 21)
        Me.uteID.TabIndex = 8
        '
        'lblID
        '
        Me.lblID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblID.iBSMerkmal01 = Nothing
        Me.lblID.iBSMerkmal02 = Nothing
        Me.lblID.Location = New System.Drawing.Point(320, 419)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(29, 13)
        Me.lblID.TabIndex = 7
        Me.lblID.Text = "ID"
        '
        'lblSprache
        '
        Me.lblSprache.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSprache.iBSMerkmal01 = Nothing
        Me.lblSprache.iBSMerkmal02 = Nothing
        Me.lblSprache.Location = New System.Drawing.Point(535, 419)
        Me.lblSprache.Name = "lblSprache"
        Me.lblSprache.Size = New System.Drawing.Size(96, 13)
        Me.lblSprache.TabIndex = 9
        Me.lblSprache.Text = "Sprache"
        '
        'ucboSprache
        '
        Me.ucboSprache.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ucboSprache.DisplayLayout.Appearance = Appearance37
        Me.ucboSprache.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ucboSprache.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.ucboSprache.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ucboSprache.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.ucboSprache.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance40.BackColor2 = System.Drawing.SystemColors.Control
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ucboSprache.DisplayLayout.GroupByBox.PromptAppearance = Appearance40
        Me.ucboSprache.DisplayLayout.MaxColScrollRegions = 1
        Me.ucboSprache.DisplayLayout.MaxRowScrollRegions = 1
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ucboSprache.DisplayLayout.Override.ActiveCellAppearance = Appearance41
        Appearance42.BackColor = System.Drawing.SystemColors.Highlight
        Appearance42.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ucboSprache.DisplayLayout.Override.ActiveRowAppearance = Appearance42
        Me.ucboSprache.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ucboSprache.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Me.ucboSprache.DisplayLayout.Override.CardAreaAppearance = Appearance46
        Appearance43.BorderColor = System.Drawing.Color.Silver
        Appearance43.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ucboSprache.DisplayLayout.Override.CellAppearance = Appearance43
        Me.ucboSprache.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ucboSprache.DisplayLayout.Override.CellPadding = 0
        Appearance44.BackColor = System.Drawing.SystemColors.Control
        Appearance44.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance44.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance44.BorderColor = System.Drawing.SystemColors.Window
        Me.ucboSprache.DisplayLayout.Override.GroupByRowAppearance = Appearance44
        Appearance45.TextHAlignAsString = "Left"
        Me.ucboSprache.DisplayLayout.Override.HeaderAppearance = Appearance45
        Me.ucboSprache.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ucboSprache.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Me.ucboSprache.DisplayLayout.Override.RowAppearance = Appearance47
        Me.ucboSprache.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ucboSprache.DisplayLayout.Override.TemplateAddRowAppearance = Appearance48
        Me.ucboSprache.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ucboSprache.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ucboSprache.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ucboSprache.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboSprache.iBSMerkmal01 = Nothing
        Me.ucboSprache.iBSMerkmal02 = Nothing
        Me.ucboSprache.iBSSuchFeld = True
        Me.ucboSprache.Location = New System.Drawing.Point(538, 436)
        Me.ucboSprache.Name = "ucboSprache"
        Me.ucboSprache.Size = New System.Drawing.Size(93, 22)
        Me.ucboSprache.TabIndex = 10
        '
        'uteProgBez
        '
        Me.uteProgBez.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uteProgBez.iBSAutoSelect = False
        Me.uteProgBez.iBSFNr = 0
        Me.uteProgBez.iBSMerkmal01 = Nothing
        Me.uteProgBez.iBSMerkmal02 = Nothing
        Me.uteProgBez.iBSPruefStatus = Nothing
        Me.uteProgBez.iBSSMOD_ok = False
        Me.uteProgBez.Location = New System.Drawing.Point(137, 436)
        Me.uteProgBez.MaxLength = 35
        Me.uteProgBez.Name = "uteProgBez"
        Me.uteProgBez.ReadOnly = True
        Me.uteProgBez.Size = New System.Drawing.Size(180, 21)
        Me.uteProgBez.TabIndex = 6
        Me.uteProgBez.TabStop = False
        '
        'lblBez1
        '
        Me.lblBez1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBez1.iBSMerkmal01 = Nothing
        Me.lblBez1.iBSMerkmal02 = Nothing
        Me.lblBez1.Location = New System.Drawing.Point(134, 419)
        Me.lblBez1.Name = "lblBez1"
        Me.lblBez1.Size = New System.Drawing.Size(70, 13)
        Me.lblBez1.TabIndex = 5
        Me.lblBez1.Text = "Bezeichnung"
        '
        'lblProgramm
        '
        Me.lblProgramm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblProgramm.iBSMerkmal01 = Nothing
        Me.lblProgramm.iBSMerkmal02 = Nothing
        Me.lblProgramm.Location = New System.Drawing.Point(7, 419)
        Me.lblProgramm.Name = "lblProgramm"
        Me.lblProgramm.Size = New System.Drawing.Size(66, 13)
        Me.lblProgramm.TabIndex = 3
        Me.lblProgramm.Text = "Programm"
        '
        'udgAnzeige
        '
        Me.udgAnzeige.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.udgAnzeige.DisplayLayout.Appearance = Appearance49
        UltraGridBand1.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridBand1.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.udgAnzeige.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.udgAnzeige.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.udgAnzeige.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.udgAnzeige.DisplayLayout.EmptyRowSettings.ShowEmptyRows = True
        Appearance50.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance50.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance50.BorderColor = System.Drawing.SystemColors.Window
        Me.udgAnzeige.DisplayLayout.GroupByBox.Appearance = Appearance50
        Appearance51.ForeColor = System.Drawing.SystemColors.GrayText
        Me.udgAnzeige.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance51
        Me.udgAnzeige.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance52.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance52.BackColor2 = System.Drawing.SystemColors.Control
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.udgAnzeige.DisplayLayout.GroupByBox.PromptAppearance = Appearance52
        Me.udgAnzeige.DisplayLayout.MaxColScrollRegions = 1
        Me.udgAnzeige.DisplayLayout.MaxRowScrollRegions = 1
        Appearance53.BackColor = System.Drawing.SystemColors.Highlight
        Appearance53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.udgAnzeige.DisplayLayout.Override.ActiveCellAppearance = Appearance53
        Appearance54.BackColor = System.Drawing.SystemColors.Highlight
        Appearance54.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.udgAnzeige.DisplayLayout.Override.ActiveRowAppearance = Appearance54
        Me.udgAnzeige.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.udgAnzeige.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Me.udgAnzeige.DisplayLayout.Override.CardAreaAppearance = Appearance55
        Appearance56.BorderColor = System.Drawing.Color.Silver
        Appearance56.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.udgAnzeige.DisplayLayout.Override.CellAppearance = Appearance56
        Me.udgAnzeige.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.udgAnzeige.DisplayLayout.Override.CellPadding = 0
        Appearance57.BackColor = System.Drawing.SystemColors.Control
        Appearance57.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance57.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance57.BorderColor = System.Drawing.SystemColors.Window
        Me.udgAnzeige.DisplayLayout.Override.GroupByRowAppearance = Appearance57
        Appearance58.TextHAlignAsString = "Left"
        Me.udgAnzeige.DisplayLayout.Override.HeaderAppearance = Appearance58
        Me.udgAnzeige.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.udgAnzeige.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.BorderColor = System.Drawing.Color.Silver
        Appearance59.TextVAlignAsString = "Middle"
        Me.udgAnzeige.DisplayLayout.Override.RowAppearance = Appearance59
        Me.udgAnzeige.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.udgAnzeige.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.udgAnzeige.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.udgAnzeige.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Appearance60.BackColor = System.Drawing.SystemColors.ControlLight
        Me.udgAnzeige.DisplayLayout.Override.TemplateAddRowAppearance = Appearance60
        Me.udgAnzeige.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.udgAnzeige.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.udgAnzeige.iBSHilfe_Einsprung = Nothing
        Me.udgAnzeige.iBSLayoutVerwalten = True
        Me.udgAnzeige.iBSMerkmal01 = Nothing
        Me.udgAnzeige.iBSMerkmal02 = Nothing
        Me.udgAnzeige.Location = New System.Drawing.Point(0, 85)
        Me.udgAnzeige.Name = "udgAnzeige"
        Me.udgAnzeige.Size = New System.Drawing.Size(1081, 342)
        Me.udgAnzeige.TabIndex = 3
        '
        'btnSpeichernNext
        '
        Me.btnSpeichernNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichernNext.Enabled = False
        Me.btnSpeichernNext.Location = New System.Drawing.Point(994, 530)
        Me.btnSpeichernNext.Name = "btnSpeichernNext"
        Me.btnSpeichernNext.Size = New System.Drawing.Size(75, 24)
        Me.btnSpeichernNext.TabIndex = 5
        Me.btnSpeichernNext.Text = "Speich. +"
        '
        'tsmiFktEinlesenXLS_F
        '
        Me.tsmiFktEinlesenXLS_F.Name = "tsmiFktEinlesenXLS_F"
        Me.tsmiFktEinlesenXLS_F.Size = New System.Drawing.Size(207, 22)
        Me.tsmiFktEinlesenXLS_F.Text = "Excelformat (französisch)"
        '
        'GLTRANSLATE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1081, 585)
        Me.Controls.Add(Me.btnSpeichernNext)
        Me.Controls.Add(Me.udgAnzeige)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.panHauptBereich)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.btnNeu)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnSpeichern)
        Me.iBSExakteBreite = 800.0R
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLTRANSLATE"
        Me.Text = "Übersetzungen"
        Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnNeu, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.panHauptBereich, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.udgAnzeige, 0)
        Me.Controls.SetChildIndex(Me.btnSpeichernNext, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        Me.panHauptBereich.ResumeLayout(False)
        Me.panHauptBereich.PerformLayout()
        Me.grpSuche.ResumeLayout(False)
        Me.grpSuche.PerformLayout()
        CType(Me.ucboProgramm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteWert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboEbene, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboSprache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteProgBez, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udgAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
