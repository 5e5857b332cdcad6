<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLMEZO
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLMEZO))
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSpeichern = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.panHauptBereich = New System.Windows.Forms.Panel()
        Me.ulblUmkehrsatzNeu = New CYLARIA.ENTW.iBS.iBSuLabel()
        Me.IBSuLabel5 = New CYLARIA.ENTW.iBS.iBSuLabel()
        Me.IBSuLabel6 = New CYLARIA.ENTW.iBS.iBSuLabel()
        Me.IBSuLabel3 = New CYLARIA.ENTW.iBS.iBSuLabel()
        Me.IBSuLabel2 = New CYLARIA.ENTW.iBS.iBSuLabel()
        Me.uteKategorie = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ugrpUmkehrWerte = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.ugrpEingabeWerte = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.ute_uQuell_ME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.une_uFAKTOR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ucbo_uZIEL_ME_Text = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.ute_uZIEL_ME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ucboZIEL_ME_Text = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.uteZIEL_ME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uneFAKTOR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.uteQuell_ME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ulblKategorie = New CYLARIA.ENTW.iBS.iBSuLabel()
        Me.ulblME = New CYLARIA.ENTW.iBS.iBSuLabel()
        Me.uteME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteTEXT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.udgAnzeige = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        Me.panHauptBereich.SuspendLayout()
        CType(Me.uteKategorie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugrpUmkehrWerte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugrpEingabeWerte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ute_uQuell_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.une_uFAKTOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucbo_uZIEL_ME_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ute_uZIEL_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboZIEL_ME_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteZIEL_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFAKTOR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteQuell_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteTEXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udgAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMenu, Me.ToolStripSeparator1, Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(614, 25)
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
        Me.tsbSuchen.Enabled = False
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
        Me.tsbHardCopy.Enabled = False
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        '
        'btnNeu
        '
        Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNeu.Enabled = False
        Me.btnNeu.Location = New System.Drawing.Point(12, 392)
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
        Me.mnuPGM.Size = New System.Drawing.Size(614, 24)
        Me.mnuPGM.TabIndex = 0
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiMaske
        '
        Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeSuchen, Me.tsmiMaskeNeuerSatz, Me.tsmiMaskeSpeichern, Me.tsmiMaskeLoeschen, Me.tsmiMaskeDrucken, Me.tsmiMaskeBeenden})
        Me.tsmiMaske.Name = "tsmiMaske"
        Me.tsmiMaske.Size = New System.Drawing.Size(49, 20)
        Me.tsmiMaske.Text = "&Maske"
        '
        'tsmiMaskeSuchen
        '
        Me.tsmiMaskeSuchen.Enabled = False
        Me.tsmiMaskeSuchen.Name = "tsmiMaskeSuchen"
        Me.tsmiMaskeSuchen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiMaskeSuchen.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeSuchen.Text = "Datensätze suchen"
        '
        'tsmiMaskeNeuerSatz
        '
        Me.tsmiMaskeNeuerSatz.Name = "tsmiMaskeNeuerSatz"
        Me.tsmiMaskeNeuerSatz.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiMaskeNeuerSatz.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeNeuerSatz.Text = "Neuer Datensatz"
        '
        'tsmiMaskeSpeichern
        '
        Me.tsmiMaskeSpeichern.Name = "tsmiMaskeSpeichern"
        Me.tsmiMaskeSpeichern.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiMaskeSpeichern.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeSpeichern.Text = "Datensatz speichern"
        '
        'tsmiMaskeLoeschen
        '
        Me.tsmiMaskeLoeschen.Name = "tsmiMaskeLoeschen"
        Me.tsmiMaskeLoeschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmiMaskeLoeschen.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeLoeschen.Text = "Datensatz löschen"
        '
        'tsmiMaskeDrucken
        '
        Me.tsmiMaskeDrucken.Name = "tsmiMaskeDrucken"
        Me.tsmiMaskeDrucken.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsmiMaskeDrucken.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeDrucken.Text = "&Drucken"
        '
        'tsmiMaskeBeenden
        '
        Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
        Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeBeenden.Text = "&Beenden"
        '
        'tsmiFunktionen
        '
        Me.tsmiFunktionen.Name = "tsmiFunktionen"
        Me.tsmiFunktionen.Size = New System.Drawing.Size(72, 20)
        Me.tsmiFunktionen.Text = "&Funktionen"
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
        Me.tsmiFZHilfe.Size = New System.Drawing.Size(125, 22)
        Me.tsmiFZHilfe.Text = "Hilfe"
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Enabled = False
        Me.btnSpeichern.Location = New System.Drawing.Point(527, 392)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 24)
        Me.btnSpeichern.TabIndex = 4
        Me.btnSpeichern.Text = "Speichern"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(446, 392)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 24)
        Me.btnEnde.TabIndex = 6
        Me.btnEnde.Text = "Ende"
        '
        'cmnAnzeige
        '
        Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.cmnAnzeige.Name = "cmnAnzeige"
        Me.cmnAnzeige.Size = New System.Drawing.Size(146, 26)
        '
        'tsmiLoeschen
        '
        Me.tsmiLoeschen.Name = "tsmiLoeschen"
        Me.tsmiLoeschen.Size = New System.Drawing.Size(145, 22)
        Me.tsmiLoeschen.Text = "Satz löschen"
        '
        'panHauptBereich
        '
        Me.panHauptBereich.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panHauptBereich.BackColor = System.Drawing.Color.Gainsboro
        Me.panHauptBereich.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panHauptBereich.Controls.Add(Me.ulblUmkehrsatzNeu)
        Me.panHauptBereich.Controls.Add(Me.IBSuLabel5)
        Me.panHauptBereich.Controls.Add(Me.IBSuLabel6)
        Me.panHauptBereich.Controls.Add(Me.IBSuLabel3)
        Me.panHauptBereich.Controls.Add(Me.IBSuLabel2)
        Me.panHauptBereich.Controls.Add(Me.uteKategorie)
        Me.panHauptBereich.Controls.Add(Me.ugrpUmkehrWerte)
        Me.panHauptBereich.Controls.Add(Me.ugrpEingabeWerte)
        Me.panHauptBereich.Controls.Add(Me.ute_uQuell_ME)
        Me.panHauptBereich.Controls.Add(Me.une_uFAKTOR)
        Me.panHauptBereich.Controls.Add(Me.ucbo_uZIEL_ME_Text)
        Me.panHauptBereich.Controls.Add(Me.ute_uZIEL_ME)
        Me.panHauptBereich.Controls.Add(Me.ucboZIEL_ME_Text)
        Me.panHauptBereich.Controls.Add(Me.uteZIEL_ME)
        Me.panHauptBereich.Controls.Add(Me.uneFAKTOR)
        Me.panHauptBereich.Controls.Add(Me.uteQuell_ME)
        Me.panHauptBereich.Controls.Add(Me.ulblKategorie)
        Me.panHauptBereich.Controls.Add(Me.ulblME)
        Me.panHauptBereich.Controls.Add(Me.uteME)
        Me.panHauptBereich.Controls.Add(Me.uteTEXT)
        Me.panHauptBereich.Location = New System.Drawing.Point(0, 52)
        Me.panHauptBereich.Name = "panHauptBereich"
        Me.panHauptBereich.Size = New System.Drawing.Size(614, 334)
        Me.panHauptBereich.TabIndex = 2
        '
        'ulblUmkehrsatzNeu
        '
        Me.ulblUmkehrsatzNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance13.ForeColor = System.Drawing.Color.Red
        Appearance13.TextHAlignAsString = "Center"
        Appearance13.TextVAlignAsString = "Middle"
        Me.ulblUmkehrsatzNeu.Appearance = Appearance13
        Me.ulblUmkehrsatzNeu.Location = New System.Drawing.Point(596, 300)
        Me.ulblUmkehrsatzNeu.Name = "ulblUmkehrsatzNeu"
        Me.ulblUmkehrsatzNeu.Size = New System.Drawing.Size(10, 23)
        Me.ulblUmkehrsatzNeu.TabIndex = 19
        Me.ulblUmkehrsatzNeu.Text = "<"
        Me.ulblUmkehrsatzNeu.Visible = False
        '
        'IBSuLabel5
        '
        Me.IBSuLabel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance15.TextHAlignAsString = "Center"
        Appearance15.TextVAlignAsString = "Middle"
        Me.IBSuLabel5.Appearance = Appearance15
        Me.IBSuLabel5.Location = New System.Drawing.Point(509, 301)
        Me.IBSuLabel5.Name = "IBSuLabel5"
        Me.IBSuLabel5.Size = New System.Drawing.Size(17, 23)
        Me.IBSuLabel5.TabIndex = 17
        Me.IBSuLabel5.Text = "1"
        '
        'IBSuLabel6
        '
        Me.IBSuLabel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance16.TextHAlignAsString = "Center"
        Appearance16.TextVAlignAsString = "Middle"
        Me.IBSuLabel6.Appearance = Appearance16
        Me.IBSuLabel6.Location = New System.Drawing.Point(486, 301)
        Me.IBSuLabel6.Name = "IBSuLabel6"
        Me.IBSuLabel6.Size = New System.Drawing.Size(17, 23)
        Me.IBSuLabel6.TabIndex = 16
        Me.IBSuLabel6.Text = "="
        '
        'IBSuLabel3
        '
        Me.IBSuLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance17.TextHAlignAsString = "Center"
        Appearance17.TextVAlignAsString = "Middle"
        Me.IBSuLabel3.Appearance = Appearance17
        Me.IBSuLabel3.Location = New System.Drawing.Point(36, 255)
        Me.IBSuLabel3.Name = "IBSuLabel3"
        Me.IBSuLabel3.Size = New System.Drawing.Size(17, 23)
        Me.IBSuLabel3.TabIndex = 6
        Me.IBSuLabel3.Text = "1"
        '
        'IBSuLabel2
        '
        Me.IBSuLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance18.TextHAlignAsString = "Center"
        Appearance18.TextVAlignAsString = "Middle"
        Me.IBSuLabel2.Appearance = Appearance18
        Me.IBSuLabel2.Location = New System.Drawing.Point(401, 252)
        Me.IBSuLabel2.Name = "IBSuLabel2"
        Me.IBSuLabel2.Size = New System.Drawing.Size(17, 23)
        Me.IBSuLabel2.TabIndex = 9
        Me.IBSuLabel2.Text = "="
        '
        'uteKategorie
        '
        Me.uteKategorie.AcceptsReturn = True
        Me.uteKategorie.iBSAutoSelect = True
        Me.uteKategorie.iBSFNr = 0
        Me.uteKategorie.iBSMerkmal01 = Nothing
        Me.uteKategorie.iBSMerkmal02 = Nothing
        Me.uteKategorie.iBSPruefStatus = Nothing
        Me.uteKategorie.iBSSMOD_ok = False
        Me.uteKategorie.iBSSuchFeld = True
        Me.uteKategorie.Location = New System.Drawing.Point(216, 39)
        Me.uteKategorie.MaxLength = 4
        Me.uteKategorie.Name = "uteKategorie"
        Me.uteKategorie.ReadOnly = True
        Me.uteKategorie.ShowOverflowIndicator = True
        Me.uteKategorie.Size = New System.Drawing.Size(331, 21)
        Me.uteKategorie.TabIndex = 4
        Me.uteKategorie.TabStop = False
        '
        'ugrpUmkehrWerte
        '
        Me.ugrpUmkehrWerte.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugrpUmkehrWerte.iBSHilfe_Einsprung = Nothing
        Me.ugrpUmkehrWerte.iBSMerkmal01 = Nothing
        Me.ugrpUmkehrWerte.iBSMerkmal02 = Nothing
        Me.ugrpUmkehrWerte.Location = New System.Drawing.Point(15, 281)
        Me.ugrpUmkehrWerte.Name = "ugrpUmkehrWerte"
        Me.ugrpUmkehrWerte.Size = New System.Drawing.Size(583, 10)
        Me.ugrpUmkehrWerte.TabIndex = 12
        Me.ugrpUmkehrWerte.Text = "Umkehrwerte"
        '
        'ugrpEingabeWerte
        '
        Me.ugrpEingabeWerte.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugrpEingabeWerte.iBSHilfe_Einsprung = Nothing
        Me.ugrpEingabeWerte.iBSMerkmal01 = Nothing
        Me.ugrpEingabeWerte.iBSMerkmal02 = Nothing
        Me.ugrpEingabeWerte.Location = New System.Drawing.Point(10, 235)
        Me.ugrpEingabeWerte.Name = "ugrpEingabeWerte"
        Me.ugrpEingabeWerte.Size = New System.Drawing.Size(583, 10)
        Me.ugrpEingabeWerte.TabIndex = 5
        Me.ugrpEingabeWerte.Text = "Eingabewerte"
        '
        'ute_uQuell_ME
        '
        Me.ute_uQuell_ME.AcceptsReturn = True
        Me.ute_uQuell_ME.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ute_uQuell_ME.Appearance = Appearance1
        Me.ute_uQuell_ME.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ute_uQuell_ME.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ute_uQuell_ME.iBSAutoSelect = True
        Me.ute_uQuell_ME.iBSFNr = 0
        Me.ute_uQuell_ME.iBSMerkmal01 = Nothing
        Me.ute_uQuell_ME.iBSMerkmal02 = Nothing
        Me.ute_uQuell_ME.iBSPruefStatus = Nothing
        Me.ute_uQuell_ME.iBSSMOD_ok = False
        Me.ute_uQuell_ME.iBSSuchFeld = True
        Me.ute_uQuell_ME.Location = New System.Drawing.Point(532, 301)
        Me.ute_uQuell_ME.MaxLength = 4
        Me.ute_uQuell_ME.Name = "ute_uQuell_ME"
        Me.ute_uQuell_ME.ReadOnly = True
        Me.ute_uQuell_ME.ShowOverflowIndicator = True
        Me.ute_uQuell_ME.Size = New System.Drawing.Size(61, 21)
        Me.ute_uQuell_ME.TabIndex = 18
        Me.ute_uQuell_ME.TabStop = False
        '
        'une_uFAKTOR
        '
        Me.une_uFAKTOR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance4.FontData.BoldAsString = "True"
        Me.une_uFAKTOR.Appearance = Appearance4
        Me.une_uFAKTOR.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.une_uFAKTOR.iBSAutoSelect = False
        Me.une_uFAKTOR.iBSFNr = 0
        Me.une_uFAKTOR.iBSMerkmal01 = Nothing
        Me.une_uFAKTOR.iBSMerkmal02 = Nothing
        Me.une_uFAKTOR.iBSPruefStatus = Nothing
        Me.une_uFAKTOR.iBSSMOD_ok = False
        Me.une_uFAKTOR.iBSSuchFeld = True
        Me.une_uFAKTOR.Location = New System.Drawing.Point(36, 300)
        Me.une_uFAKTOR.MaskInput = "nnnnn.nnnnnn"
        Me.une_uFAKTOR.MinValue = 0
        Me.une_uFAKTOR.Name = "une_uFAKTOR"
        Me.une_uFAKTOR.Nullable = True
        Me.une_uFAKTOR.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.une_uFAKTOR.ReadOnly = True
        Me.une_uFAKTOR.Size = New System.Drawing.Size(95, 21)
        Me.une_uFAKTOR.TabIndex = 13
        Me.une_uFAKTOR.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.une_uFAKTOR.TabStop = False
        '
        'ucbo_uZIEL_ME_Text
        '
        Me.ucbo_uZIEL_ME_Text.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ucbo_uZIEL_ME_Text.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.ucbo_uZIEL_ME_Text.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.ucbo_uZIEL_ME_Text.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucbo_uZIEL_ME_Text.iBSMerkmal01 = Nothing
        Me.ucbo_uZIEL_ME_Text.iBSMerkmal02 = Nothing
        Me.ucbo_uZIEL_ME_Text.iBSSuchFeld = True
        Me.ucbo_uZIEL_ME_Text.Location = New System.Drawing.Point(219, 300)
        Me.ucbo_uZIEL_ME_Text.Name = "ucbo_uZIEL_ME_Text"
        Me.ucbo_uZIEL_ME_Text.ReadOnly = True
        Me.ucbo_uZIEL_ME_Text.Size = New System.Drawing.Size(264, 22)
        Me.ucbo_uZIEL_ME_Text.TabIndex = 15
        Me.ucbo_uZIEL_ME_Text.TabStop = False
        '
        'ute_uZIEL_ME
        '
        Me.ute_uZIEL_ME.AcceptsReturn = True
        Me.ute_uZIEL_ME.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ute_uZIEL_ME.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ute_uZIEL_ME.iBSAutoSelect = True
        Me.ute_uZIEL_ME.iBSFNr = 0
        Me.ute_uZIEL_ME.iBSMerkmal01 = Nothing
        Me.ute_uZIEL_ME.iBSMerkmal02 = Nothing
        Me.ute_uZIEL_ME.iBSPruefStatus = Nothing
        Me.ute_uZIEL_ME.iBSSMOD_ok = False
        Me.ute_uZIEL_ME.iBSSuchFeld = True
        Me.ute_uZIEL_ME.Location = New System.Drawing.Point(152, 301)
        Me.ute_uZIEL_ME.MaxLength = 4
        Me.ute_uZIEL_ME.Name = "ute_uZIEL_ME"
        Me.ute_uZIEL_ME.ReadOnly = True
        Me.ute_uZIEL_ME.ShowOverflowIndicator = True
        Me.ute_uZIEL_ME.Size = New System.Drawing.Size(61, 21)
        Me.ute_uZIEL_ME.TabIndex = 14
        Me.ute_uZIEL_ME.TabStop = False
        '
        'ucboZIEL_ME_Text
        '
        Me.ucboZIEL_ME_Text.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ucboZIEL_ME_Text.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.ucboZIEL_ME_Text.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.ucboZIEL_ME_Text.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboZIEL_ME_Text.iBSMerkmal01 = Nothing
        Me.ucboZIEL_ME_Text.iBSMerkmal02 = Nothing
        Me.ucboZIEL_ME_Text.iBSSuchFeld = True
        Me.ucboZIEL_ME_Text.Location = New System.Drawing.Point(131, 254)
        Me.ucboZIEL_ME_Text.Name = "ucboZIEL_ME_Text"
        Me.ucboZIEL_ME_Text.Size = New System.Drawing.Size(264, 22)
        Me.ucboZIEL_ME_Text.TabIndex = 8
        '
        'uteZIEL_ME
        '
        Me.uteZIEL_ME.AcceptsReturn = True
        Me.uteZIEL_ME.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uteZIEL_ME.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uteZIEL_ME.iBSAutoSelect = True
        Me.uteZIEL_ME.iBSFNr = 0
        Me.uteZIEL_ME.iBSMerkmal01 = Nothing
        Me.uteZIEL_ME.iBSMerkmal02 = Nothing
        Me.uteZIEL_ME.iBSPruefStatus = Nothing
        Me.uteZIEL_ME.iBSSMOD_ok = False
        Me.uteZIEL_ME.iBSSuchFeld = True
        Me.uteZIEL_ME.Location = New System.Drawing.Point(59, 255)
        Me.uteZIEL_ME.MaxLength = 4
        Me.uteZIEL_ME.Name = "uteZIEL_ME"
        Me.uteZIEL_ME.ReadOnly = True
        Me.uteZIEL_ME.ShowOverflowIndicator = True
        Me.uteZIEL_ME.Size = New System.Drawing.Size(61, 21)
        Me.uteZIEL_ME.TabIndex = 7
        Me.uteZIEL_ME.TabStop = False
        '
        'uneFAKTOR
        '
        Me.uneFAKTOR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance5.BackColorDisabled = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance5.FontData.BoldAsString = "True"
        Me.uneFAKTOR.Appearance = Appearance5
        Me.uneFAKTOR.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.uneFAKTOR.iBSAutoSelect = False
        Me.uneFAKTOR.iBSFNr = 0
        Me.uneFAKTOR.iBSMerkmal01 = Nothing
        Me.uneFAKTOR.iBSMerkmal02 = Nothing
        Me.uneFAKTOR.iBSPruefStatus = Nothing
        Me.uneFAKTOR.iBSSMOD_ok = False
        Me.uneFAKTOR.iBSSuchFeld = True
        Me.uneFAKTOR.Location = New System.Drawing.Point(424, 255)
        Me.uneFAKTOR.MaskInput = "nnnnn.nnnnnn"
        Me.uneFAKTOR.MinValue = 0
        Me.uneFAKTOR.Name = "uneFAKTOR"
        Me.uneFAKTOR.Nullable = True
        Me.uneFAKTOR.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneFAKTOR.Size = New System.Drawing.Size(95, 21)
        Me.uneFAKTOR.TabIndex = 10
        Me.uneFAKTOR.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uteQuell_ME
        '
        Me.uteQuell_ME.AcceptsReturn = True
        Me.uteQuell_ME.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.uteQuell_ME.Appearance = Appearance6
        Me.uteQuell_ME.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.uteQuell_ME.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uteQuell_ME.iBSAutoSelect = True
        Me.uteQuell_ME.iBSFNr = 0
        Me.uteQuell_ME.iBSMerkmal01 = Nothing
        Me.uteQuell_ME.iBSMerkmal02 = Nothing
        Me.uteQuell_ME.iBSPruefStatus = Nothing
        Me.uteQuell_ME.iBSSMOD_ok = False
        Me.uteQuell_ME.iBSSuchFeld = True
        Me.uteQuell_ME.Location = New System.Drawing.Point(532, 255)
        Me.uteQuell_ME.MaxLength = 4
        Me.uteQuell_ME.Name = "uteQuell_ME"
        Me.uteQuell_ME.ReadOnly = True
        Me.uteQuell_ME.ShowOverflowIndicator = True
        Me.uteQuell_ME.Size = New System.Drawing.Size(61, 21)
        Me.uteQuell_ME.TabIndex = 11
        Me.uteQuell_ME.TabStop = False
        '
        'ulblKategorie
        '
        Appearance7.TextVAlignAsString = "Middle"
        Me.ulblKategorie.Appearance = Appearance7
        Me.ulblKategorie.Location = New System.Drawing.Point(36, 37)
        Me.ulblKategorie.Name = "ulblKategorie"
        Me.ulblKategorie.Size = New System.Drawing.Size(94, 23)
        Me.ulblKategorie.TabIndex = 3
        Me.ulblKategorie.Text = "Kategorie"
        '
        'ulblME
        '
        Appearance8.TextVAlignAsString = "Middle"
        Me.ulblME.Appearance = Appearance8
        Me.ulblME.Location = New System.Drawing.Point(36, 9)
        Me.ulblME.Name = "ulblME"
        Me.ulblME.Size = New System.Drawing.Size(84, 23)
        Me.ulblME.TabIndex = 0
        Me.ulblME.Text = "Mengeneinheit"
        '
        'uteME
        '
        Me.uteME.AcceptsReturn = True
        Appearance2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.uteME.Appearance = Appearance2
        Me.uteME.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.uteME.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.uteME.iBSAutoSelect = True
        Me.uteME.iBSFNr = 0
        Me.uteME.iBSMerkmal01 = Nothing
        Me.uteME.iBSMerkmal02 = Nothing
        Me.uteME.iBSPruefStatus = Nothing
        Me.uteME.iBSSMOD_ok = False
        Me.uteME.iBSSuchFeld = True
        Me.uteME.Location = New System.Drawing.Point(149, 9)
        Me.uteME.MaxLength = 4
        Me.uteME.Name = "uteME"
        Me.uteME.ReadOnly = True
        Me.uteME.ShowOverflowIndicator = True
        Me.uteME.Size = New System.Drawing.Size(61, 21)
        Me.uteME.TabIndex = 1
        Me.uteME.TabStop = False
        '
        'uteTEXT
        '
        Me.uteTEXT.iBSAutoSelect = True
        Me.uteTEXT.iBSFNr = 0
        Me.uteTEXT.iBSMerkmal01 = Nothing
        Me.uteTEXT.iBSMerkmal02 = Nothing
        Me.uteTEXT.iBSPruefStatus = Nothing
        Me.uteTEXT.iBSSMOD_ok = False
        Me.uteTEXT.iBSSuchFeld = True
        Me.uteTEXT.Location = New System.Drawing.Point(216, 9)
        Me.uteTEXT.MaxLength = 35
        Me.uteTEXT.Name = "uteTEXT"
        Me.uteTEXT.ReadOnly = True
        Me.uteTEXT.ShowOverflowIndicator = True
        Me.uteTEXT.Size = New System.Drawing.Size(331, 21)
        Me.uteTEXT.TabIndex = 2
        Me.uteTEXT.TabStop = False
        '
        'udgAnzeige
        '
        Me.udgAnzeige.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.udgAnzeige.DisplayLayout.Appearance = Appearance9
        UltraGridBand1.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridBand1.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        Me.udgAnzeige.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.udgAnzeige.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.udgAnzeige.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.udgAnzeige.DisplayLayout.EmptyRowSettings.ShowEmptyRows = True
        Appearance19.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance19.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance19.BorderColor = System.Drawing.SystemColors.Window
        Me.udgAnzeige.DisplayLayout.GroupByBox.Appearance = Appearance19
        Appearance20.ForeColor = System.Drawing.SystemColors.GrayText
        Me.udgAnzeige.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance20
        Me.udgAnzeige.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance21.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance21.BackColor2 = System.Drawing.SystemColors.Control
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.ForeColor = System.Drawing.SystemColors.GrayText
        Me.udgAnzeige.DisplayLayout.GroupByBox.PromptAppearance = Appearance21
        Me.udgAnzeige.DisplayLayout.MaxColScrollRegions = 1
        Me.udgAnzeige.DisplayLayout.MaxRowScrollRegions = 1
        Appearance22.BackColor = System.Drawing.SystemColors.Highlight
        Appearance22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.udgAnzeige.DisplayLayout.Override.ActiveCellAppearance = Appearance22
        Appearance23.BackColor = System.Drawing.SystemColors.Highlight
        Appearance23.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.udgAnzeige.DisplayLayout.Override.ActiveRowAppearance = Appearance23
        Me.udgAnzeige.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.udgAnzeige.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Me.udgAnzeige.DisplayLayout.Override.CardAreaAppearance = Appearance24
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Appearance25.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.udgAnzeige.DisplayLayout.Override.CellAppearance = Appearance25
        Me.udgAnzeige.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.udgAnzeige.DisplayLayout.Override.CellPadding = 0
        Appearance26.BackColor = System.Drawing.SystemColors.Control
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.udgAnzeige.DisplayLayout.Override.GroupByRowAppearance = Appearance26
        Appearance27.TextHAlignAsString = "Left"
        Me.udgAnzeige.DisplayLayout.Override.HeaderAppearance = Appearance27
        Me.udgAnzeige.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.udgAnzeige.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.BorderColor = System.Drawing.Color.Silver
        Appearance29.TextVAlignAsString = "Middle"
        Me.udgAnzeige.DisplayLayout.Override.RowAppearance = Appearance29
        Me.udgAnzeige.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.udgAnzeige.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.udgAnzeige.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.udgAnzeige.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLight
        Me.udgAnzeige.DisplayLayout.Override.TemplateAddRowAppearance = Appearance28
        Me.udgAnzeige.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.udgAnzeige.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.udgAnzeige.iBSHilfe_Einsprung = Nothing
        Me.udgAnzeige.iBSMerkmal01 = Nothing
        Me.udgAnzeige.iBSMerkmal02 = Nothing
        Me.udgAnzeige.Location = New System.Drawing.Point(0, 120)
        Me.udgAnzeige.Name = "udgAnzeige"
        Me.udgAnzeige.Size = New System.Drawing.Size(614, 163)
        Me.udgAnzeige.TabIndex = 3
        '
        'GLMEZO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(614, 447)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.btnNeu)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.udgAnzeige)
        Me.Controls.Add(Me.panHauptBereich)
        Me.iBSExakteBreite = 800.0R
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLMEZO"
        Me.Text = "Mengenzuordnungen"
        Me.Controls.SetChildIndex(Me.panHauptBereich, 0)
        Me.Controls.SetChildIndex(Me.udgAnzeige, 0)
        Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnNeu, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        Me.panHauptBereich.ResumeLayout(False)
        Me.panHauptBereich.PerformLayout()
        CType(Me.uteKategorie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugrpUmkehrWerte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugrpEingabeWerte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ute_uQuell_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.une_uFAKTOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucbo_uZIEL_ME_Text, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ute_uZIEL_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboZIEL_ME_Text, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteZIEL_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFAKTOR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteQuell_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteTEXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udgAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnNeu As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents btnSpeichern As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnEnde As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsmiMaske As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeBeenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents panHauptBereich As System.Windows.Forms.Panel
    Friend WithEvents cmnAnzeige As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeNeuerSatz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeSuchen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeSpeichern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents tsmiMaskeDrucken As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFunktionen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uteME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteTEXT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ulblME As CYLARIA.ENTW.iBS.iBSuLabel
    Friend WithEvents ulblKategorie As CYLARIA.ENTW.iBS.iBSuLabel
    Friend WithEvents uteQuell_ME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uneFAKTOR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ucboZIEL_ME_Text As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents uteZIEL_ME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents une_uFAKTOR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ucbo_uZIEL_ME_Text As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents ute_uZIEL_ME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ute_uQuell_ME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteKategorie As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents udgAnzeige As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ugrpUmkehrWerte As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ugrpEingabeWerte As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents IBSuLabel3 As CYLARIA.ENTW.iBS.iBSuLabel
    Friend WithEvents IBSuLabel2 As CYLARIA.ENTW.iBS.iBSuLabel
    Friend WithEvents IBSuLabel5 As CYLARIA.ENTW.iBS.iBSuLabel
    Friend WithEvents IBSuLabel6 As CYLARIA.ENTW.iBS.iBSuLabel
    Friend WithEvents ulblUmkehrsatzNeu As CYLARIA.ENTW.iBS.iBSuLabel
End Class
