Partial Class GLME
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'iBS: Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'iBS: Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'iBS: Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLME))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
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
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbDrucken = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnNeu = New CYLARIA.ENTW.iBS.iBSButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeSuchen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeNeuerSatz = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSpeichern = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton()
        Me.ugrpArtZuord = New Infragistics.Win.Misc.UltraGroupBox()
        Me.ugrpTrenner2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.ucboGRUND_ME_Text = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.uteGRUND_ME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ugrpTrenner1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.lblKATEGORIE = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uosArt = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.ucboKATEGORIE = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.udgAnzeige = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ugrpKalkulation = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.uchkKALK_ME = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uneKALK_AE = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.uneKALK_NK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.lblKALK_AE = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.lblKALK_NK = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ugrpZUORD = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.ubtnZuordnen = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.udgMEZO = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.ugrpKey = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.lblKZ_ME = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneKZ_ME = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.lblME = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.lblTEXT = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteTEXT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ugrpLeer = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.ugrpSynonym = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.udgSynonym = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        CType(Me.ugrpArtZuord, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugrpArtZuord.SuspendLayout()
        CType(Me.ugrpTrenner2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboGRUND_ME_Text, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteGRUND_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugrpTrenner1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboKATEGORIE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udgAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugrpKalkulation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugrpKalkulation.SuspendLayout()
        CType(Me.uneKALK_AE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKALK_NK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugrpZUORD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugrpZUORD.SuspendLayout()
        CType(Me.udgMEZO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugrpKey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugrpKey.SuspendLayout()
        CType(Me.uneKZ_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteTEXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugrpLeer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugrpSynonym, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugrpSynonym.SuspendLayout()
        CType(Me.udgSynonym, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy, Me.ToolStripSeparator1, Me.tsbDrucken, Me.ToolStripSeparator6})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1001, 25)
        Me.toolstripPGM.TabIndex = 1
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
        Me.tsbLoeschen.Enabled = False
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbDrucken
        '
        Me.tsbDrucken.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDrucken.Enabled = False
        Me.tsbDrucken.Image = My.Resources.Resources.print_16
        Me.tsbDrucken.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDrucken.Name = "tsbDrucken"
        Me.tsbDrucken.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'btnNeu
        '
        Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNeu.Enabled = False
        Me.btnNeu.Location = New System.Drawing.Point(12, 528)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 24)
        Me.btnNeu.TabIndex = 11
        Me.btnNeu.Text = "Neuer Satz"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1001, 24)
        Me.mnuPGM.TabIndex = 0
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiMaske
        '
        Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeSuchen, Me.tsmiMaskeNeuerSatz, Me.tsmiMaskeSpeichern, Me.tsmiMaskeLoeschen, Me.tsmiMaskeBeenden})
        Me.tsmiMaske.Name = "tsmiMaske"
        Me.tsmiMaske.Size = New System.Drawing.Size(49, 20)
        Me.tsmiMaske.Text = "&Maske"
        '
        'tsmiMaskeSuchen
        '
        Me.tsmiMaskeSuchen.Image = My.Resources.Resources.srch_16
        Me.tsmiMaskeSuchen.Name = "tsmiMaskeSuchen"
        Me.tsmiMaskeSuchen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiMaskeSuchen.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeSuchen.Text = "Datensätze suchen"
        '
        'tsmiMaskeNeuerSatz
        '
        Me.tsmiMaskeNeuerSatz.Image = My.Resources.Resources.new_16
        Me.tsmiMaskeNeuerSatz.Name = "tsmiMaskeNeuerSatz"
        Me.tsmiMaskeNeuerSatz.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiMaskeNeuerSatz.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeNeuerSatz.Text = "Neuer Datensatz"
        '
        'tsmiMaskeSpeichern
        '
        Me.tsmiMaskeSpeichern.Image = My.Resources.Resources.save_16
        Me.tsmiMaskeSpeichern.Name = "tsmiMaskeSpeichern"
        Me.tsmiMaskeSpeichern.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiMaskeSpeichern.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeSpeichern.Text = "Datensatz speichern"
        '
        'tsmiMaskeLoeschen
        '
        Me.tsmiMaskeLoeschen.Image = My.Resources.Resources.trash_16
        Me.tsmiMaskeLoeschen.Name = "tsmiMaskeLoeschen"
        Me.tsmiMaskeLoeschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmiMaskeLoeschen.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeLoeschen.Text = "Datensatz löschen"
        '
        'tsmiMaskeBeenden
        '
        Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
        Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeBeenden.Text = "&Beenden"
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
        Me.btnSpeichern.Location = New System.Drawing.Point(918, 528)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 24)
        Me.btnSpeichern.TabIndex = 9
        Me.btnSpeichern.Text = " OK"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(837, 528)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 24)
        Me.btnEnde.TabIndex = 10
        Me.btnEnde.Text = "Ende"
        '
        'ugrpArtZuord
        '
        Me.ugrpArtZuord.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugrpArtZuord.Controls.Add(Me.ugrpTrenner2)
        Me.ugrpArtZuord.Controls.Add(Me.ucboGRUND_ME_Text)
        Me.ugrpArtZuord.Controls.Add(Me.uteGRUND_ME)
        Me.ugrpArtZuord.Controls.Add(Me.ugrpTrenner1)
        Me.ugrpArtZuord.Controls.Add(Me.lblKATEGORIE)
        Me.ugrpArtZuord.Controls.Add(Me.uosArt)
        Me.ugrpArtZuord.Controls.Add(Me.ucboKATEGORIE)
        Me.ugrpArtZuord.Location = New System.Drawing.Point(2, 300)
        Me.ugrpArtZuord.Name = "ugrpArtZuord"
        Me.ugrpArtZuord.Size = New System.Drawing.Size(570, 168)
        Me.ugrpArtZuord.TabIndex = 4
        Me.ugrpArtZuord.Text = "Art und Zuordnung der Mengeneinheit zu Anderen"
        '
        'ugrpTrenner2
        '
        Me.ugrpTrenner2.iBSHilfe_Einsprung = Nothing
        Me.ugrpTrenner2.iBSMerkmal01 = Nothing
        Me.ugrpTrenner2.iBSMerkmal02 = Nothing
        Me.ugrpTrenner2.Location = New System.Drawing.Point(229, 116)
        Me.ugrpTrenner2.Name = "ugrpTrenner2"
        Me.ugrpTrenner2.Size = New System.Drawing.Size(337, 5)
        Me.ugrpTrenner2.TabIndex = 6
        '
        'ucboGRUND_ME_Text
        '
        Me.ucboGRUND_ME_Text.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.ucboGRUND_ME_Text.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.ucboGRUND_ME_Text.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboGRUND_ME_Text.iBSMerkmal01 = Nothing
        Me.ucboGRUND_ME_Text.iBSMerkmal02 = Nothing
        Me.ucboGRUND_ME_Text.iBSSuchFeld = True
        Me.ucboGRUND_ME_Text.Location = New System.Drawing.Point(296, 80)
        Me.ucboGRUND_ME_Text.Name = "ucboGRUND_ME_Text"
        Me.ucboGRUND_ME_Text.Size = New System.Drawing.Size(264, 22)
        Me.ucboGRUND_ME_Text.TabIndex = 5
        '
        'uteGRUND_ME
        '
        Me.uteGRUND_ME.AcceptsReturn = True
        Me.uteGRUND_ME.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uteGRUND_ME.iBSAutoSelect = True
        Me.uteGRUND_ME.iBSFNr = 0
        Me.uteGRUND_ME.iBSMerkmal01 = Nothing
        Me.uteGRUND_ME.iBSMerkmal02 = Nothing
        Me.uteGRUND_ME.iBSPruefStatus = Nothing
        Me.uteGRUND_ME.iBSSMOD_ok = False
        Me.uteGRUND_ME.Location = New System.Drawing.Point(229, 81)
        Me.uteGRUND_ME.MaxLength = 4
        Me.uteGRUND_ME.Name = "uteGRUND_ME"
        Me.uteGRUND_ME.ReadOnly = True
        Me.uteGRUND_ME.ShowOverflowIndicator = True
        Me.uteGRUND_ME.Size = New System.Drawing.Size(61, 21)
        Me.uteGRUND_ME.TabIndex = 4
        Me.uteGRUND_ME.TabStop = False
        '
        'ugrpTrenner1
        '
        Me.ugrpTrenner1.iBSHilfe_Einsprung = Nothing
        Me.ugrpTrenner1.iBSMerkmal01 = Nothing
        Me.ugrpTrenner1.iBSMerkmal02 = Nothing
        Me.ugrpTrenner1.Location = New System.Drawing.Point(229, 65)
        Me.ugrpTrenner1.Name = "ugrpTrenner1"
        Me.ugrpTrenner1.Size = New System.Drawing.Size(337, 5)
        Me.ugrpTrenner1.TabIndex = 3
        '
        'lblKATEGORIE
        '
        Me.lblKATEGORIE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblKATEGORIE.AutoSize = True
        Me.lblKATEGORIE.iBSMerkmal01 = Nothing
        Me.lblKATEGORIE.iBSMerkmal02 = Nothing
        Me.lblKATEGORIE.Location = New System.Drawing.Point(226, 40)
        Me.lblKATEGORIE.Name = "lblKATEGORIE"
        Me.lblKATEGORIE.Size = New System.Drawing.Size(52, 13)
        Me.lblKATEGORIE.TabIndex = 1
        Me.lblKATEGORIE.Text = "Kategorie"
        '
        'uosArt
        '
        Me.uosArt.iBSHilfe_Einsprung = Nothing
        Me.uosArt.iBSMerkmal01 = Nothing
        Me.uosArt.iBSMerkmal02 = Nothing
        Me.uosArt.iBSSuchFeld = True
        Me.uosArt.ItemOrigin = New System.Drawing.Point(5, 0)
        ValueListItem1.DataValue = "G"
        ValueListItem1.DisplayText = "Grund - Mengeneinheit"
        ValueListItem2.DataValue = "S"
        ValueListItem2.DisplayText = "Andere Schreibweise (Synonym) für"
        ValueListItem3.DataValue = "L"
        ValueListItem3.DisplayText = "Liefer - ME wie Sack, Rolle, Gebinde"
        Me.uosArt.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.uosArt.ItemSpacingVertical = 30
        Me.uosArt.Location = New System.Drawing.Point(10, 23)
        Me.uosArt.Name = "uosArt"
        Me.uosArt.Size = New System.Drawing.Size(214, 136)
        Me.uosArt.TabIndex = 0
        '
        'ucboKATEGORIE
        '
        Me.ucboKATEGORIE.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.ucboKATEGORIE.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.ucboKATEGORIE.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboKATEGORIE.iBSMerkmal01 = Nothing
        Me.ucboKATEGORIE.iBSMerkmal02 = Nothing
        Me.ucboKATEGORIE.iBSSuchFeld = True
        Me.ucboKATEGORIE.Location = New System.Drawing.Point(296, 36)
        Me.ucboKATEGORIE.Name = "ucboKATEGORIE"
        Me.ucboKATEGORIE.Size = New System.Drawing.Size(264, 22)
        Me.ucboKATEGORIE.TabIndex = 2
        '
        'udgAnzeige
        '
        Me.udgAnzeige.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udgAnzeige.DisplayLayout.MaxColScrollRegions = 1
        Me.udgAnzeige.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1.BackColor = System.Drawing.SystemColors.Highlight
        Appearance1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.udgAnzeige.DisplayLayout.Override.ActiveCellAppearance = Appearance1
        Appearance2.BackColor = System.Drawing.SystemColors.Highlight
        Appearance2.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.udgAnzeige.DisplayLayout.Override.ActiveRowAppearance = Appearance2
        Me.udgAnzeige.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.udgAnzeige.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Me.udgAnzeige.DisplayLayout.Override.CardAreaAppearance = Appearance3
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Appearance4.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.udgAnzeige.DisplayLayout.Override.CellAppearance = Appearance4
        Me.udgAnzeige.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.udgAnzeige.DisplayLayout.Override.CellPadding = 0
        Appearance5.BackColor = System.Drawing.SystemColors.Control
        Appearance5.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance5.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance5.BorderColor = System.Drawing.SystemColors.Window
        Me.udgAnzeige.DisplayLayout.Override.GroupByRowAppearance = Appearance5
        Appearance6.TextHAlignAsString = "Left"
        Me.udgAnzeige.DisplayLayout.Override.HeaderAppearance = Appearance6
        Me.udgAnzeige.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.udgAnzeige.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextVAlignAsString = "Middle"
        Me.udgAnzeige.DisplayLayout.Override.RowAppearance = Appearance7
        Me.udgAnzeige.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.udgAnzeige.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.udgAnzeige.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.udgAnzeige.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Appearance8.BackColor = System.Drawing.SystemColors.ControlLight
        Me.udgAnzeige.DisplayLayout.Override.TemplateAddRowAppearance = Appearance8
        Me.udgAnzeige.iBSHilfe_Einsprung = Nothing
        Me.udgAnzeige.iBSLayoutVerwalten = True
        Me.udgAnzeige.iBSMerkmal01 = Nothing
        Me.udgAnzeige.iBSMerkmal02 = Nothing
        Me.udgAnzeige.Location = New System.Drawing.Point(0, 50)
        Me.udgAnzeige.Name = "udgAnzeige"
        Me.udgAnzeige.Size = New System.Drawing.Size(1001, 210)
        Me.udgAnzeige.TabIndex = 2
        '
        'ugrpKalkulation
        '
        Me.ugrpKalkulation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugrpKalkulation.Controls.Add(Me.uchkKALK_ME)
        Me.ugrpKalkulation.Controls.Add(Me.uneKALK_AE)
        Me.ugrpKalkulation.Controls.Add(Me.uneKALK_NK)
        Me.ugrpKalkulation.Controls.Add(Me.lblKALK_AE)
        Me.ugrpKalkulation.Controls.Add(Me.lblKALK_NK)
        Me.ugrpKalkulation.iBSHilfe_Einsprung = Nothing
        Me.ugrpKalkulation.iBSMerkmal01 = Nothing
        Me.ugrpKalkulation.iBSMerkmal02 = Nothing
        Me.ugrpKalkulation.Location = New System.Drawing.Point(2, 474)
        Me.ugrpKalkulation.Name = "ugrpKalkulation"
        Me.ugrpKalkulation.Size = New System.Drawing.Size(570, 45)
        Me.ugrpKalkulation.TabIndex = 5
        Me.ugrpKalkulation.Text = "zusätzlich   für  K A L K U L A T I O N"
        '
        'uchkKALK_ME
        '
        Me.uchkKALK_ME.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.uchkKALK_ME.iBSMerkmal01 = Nothing
        Me.uchkKALK_ME.iBSMerkmal02 = Nothing
        Me.uchkKALK_ME.Location = New System.Drawing.Point(386, 19)
        Me.uchkKALK_ME.Name = "uchkKALK_ME"
        Me.uchkKALK_ME.Size = New System.Drawing.Size(174, 20)
        Me.uchkKALK_ME.TabIndex = 4
        Me.uchkKALK_ME.Text = "ME nur für Positionen"
        '
        'uneKALK_AE
        '
        Appearance9.TextHAlignAsString = "Center"
        Me.uneKALK_AE.Appearance = Appearance9
        Me.uneKALK_AE.FormatString = "#"
        Me.uneKALK_AE.iBSAutoSelect = True
        Me.uneKALK_AE.iBSFNr = 0
        Me.uneKALK_AE.iBSMerkmal01 = Nothing
        Me.uneKALK_AE.iBSMerkmal02 = Nothing
        Me.uneKALK_AE.iBSPruefStatus = Nothing
        Me.uneKALK_AE.iBSSMOD_ok = False
        Me.uneKALK_AE.iBSSuchFeld = True
        Me.uneKALK_AE.Location = New System.Drawing.Point(304, 17)
        Me.uneKALK_AE.MaskInput = "n"
        Me.uneKALK_AE.MaxValue = 3
        Me.uneKALK_AE.MinValue = 0
        Me.uneKALK_AE.Name = "uneKALK_AE"
        Me.uneKALK_AE.Nullable = True
        Me.uneKALK_AE.Size = New System.Drawing.Size(44, 21)
        Me.uneKALK_AE.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.uneKALK_AE.TabIndex = 3
        Me.uneKALK_AE.TabStop = False
        '
        'uneKALK_NK
        '
        Appearance10.TextHAlignAsString = "Center"
        Me.uneKALK_NK.Appearance = Appearance10
        Me.uneKALK_NK.FormatString = "#"
        Me.uneKALK_NK.iBSAutoSelect = True
        Me.uneKALK_NK.iBSFNr = 0
        Me.uneKALK_NK.iBSMerkmal01 = Nothing
        Me.uneKALK_NK.iBSMerkmal02 = Nothing
        Me.uneKALK_NK.iBSPruefStatus = Nothing
        Me.uneKALK_NK.iBSSMOD_ok = False
        Me.uneKALK_NK.iBSSuchFeld = True
        Me.uneKALK_NK.Location = New System.Drawing.Point(122, 18)
        Me.uneKALK_NK.MaskInput = "n"
        Me.uneKALK_NK.MaxValue = 4
        Me.uneKALK_NK.MinValue = 0
        Me.uneKALK_NK.Name = "uneKALK_NK"
        Me.uneKALK_NK.Nullable = True
        Me.uneKALK_NK.Size = New System.Drawing.Size(44, 21)
        Me.uneKALK_NK.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.uneKALK_NK.TabIndex = 1
        Me.uneKALK_NK.TabStop = False
        '
        'lblKALK_AE
        '
        Me.lblKALK_AE.AutoSize = True
        Me.lblKALK_AE.iBSMerkmal01 = Nothing
        Me.lblKALK_AE.iBSMerkmal02 = Nothing
        Me.lblKALK_AE.Location = New System.Drawing.Point(226, 22)
        Me.lblKALK_AE.Name = "lblKALK_AE"
        Me.lblKALK_AE.Size = New System.Drawing.Size(72, 13)
        Me.lblKALK_AE.TabIndex = 2
        Me.lblKALK_AE.Text = "Eingabewerte"
        '
        'lblKALK_NK
        '
        Me.lblKALK_NK.AutoSize = True
        Me.lblKALK_NK.iBSMerkmal01 = Nothing
        Me.lblKALK_NK.iBSMerkmal02 = Nothing
        Me.lblKALK_NK.Location = New System.Drawing.Point(16, 22)
        Me.lblKALK_NK.Name = "lblKALK_NK"
        Me.lblKALK_NK.Size = New System.Drawing.Size(97, 13)
        Me.lblKALK_NK.TabIndex = 0
        Me.lblKALK_NK.Text = "Nachkommastellen"
        '
        'ugrpZUORD
        '
        Me.ugrpZUORD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugrpZUORD.Controls.Add(Me.ubtnZuordnen)
        Me.ugrpZUORD.Controls.Add(Me.udgMEZO)
        Me.ugrpZUORD.iBSHilfe_Einsprung = Nothing
        Me.ugrpZUORD.iBSMerkmal01 = Nothing
        Me.ugrpZUORD.iBSMerkmal02 = Nothing
        Me.ugrpZUORD.Location = New System.Drawing.Point(578, 300)
        Me.ugrpZUORD.Name = "ugrpZUORD"
        Me.ugrpZUORD.Size = New System.Drawing.Size(208, 219)
        Me.ugrpZUORD.TabIndex = 7
        Me.ugrpZUORD.Text = " Zuordnungen"
        '
        'ubtnZuordnen
        '
        Me.ubtnZuordnen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ubtnZuordnen.Enabled = False
        Me.ubtnZuordnen.iBSHilfe_Einsprung = Nothing
        Me.ubtnZuordnen.iBSMerkmal01 = Nothing
        Me.ubtnZuordnen.iBSMerkmal02 = Nothing
        Me.ubtnZuordnen.Location = New System.Drawing.Point(6, 189)
        Me.ubtnZuordnen.Name = "ubtnZuordnen"
        Me.ubtnZuordnen.Size = New System.Drawing.Size(196, 23)
        Me.ubtnZuordnen.TabIndex = 1
        Me.ubtnZuordnen.Text = " &Zuordnungen"
        '
        'udgMEZO
        '
        Me.udgMEZO.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udgMEZO.DisplayLayout.MaxColScrollRegions = 1
        Me.udgMEZO.DisplayLayout.MaxRowScrollRegions = 1
        Appearance11.BackColor = System.Drawing.SystemColors.Highlight
        Appearance11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.udgMEZO.DisplayLayout.Override.ActiveCellAppearance = Appearance11
        Appearance12.BackColor = System.Drawing.SystemColors.Highlight
        Appearance12.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.udgMEZO.DisplayLayout.Override.ActiveRowAppearance = Appearance12
        Me.udgMEZO.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.udgMEZO.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Me.udgMEZO.DisplayLayout.Override.CardAreaAppearance = Appearance13
        Appearance14.BorderColor = System.Drawing.Color.Silver
        Appearance14.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.udgMEZO.DisplayLayout.Override.CellAppearance = Appearance14
        Me.udgMEZO.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.udgMEZO.DisplayLayout.Override.CellPadding = 0
        Appearance15.BackColor = System.Drawing.SystemColors.Control
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.udgMEZO.DisplayLayout.Override.GroupByRowAppearance = Appearance15
        Appearance16.TextHAlignAsString = "Left"
        Me.udgMEZO.DisplayLayout.Override.HeaderAppearance = Appearance16
        Me.udgMEZO.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.udgMEZO.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.BorderColor = System.Drawing.Color.Silver
        Appearance17.TextVAlignAsString = "Middle"
        Me.udgMEZO.DisplayLayout.Override.RowAppearance = Appearance17
        Me.udgMEZO.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.udgMEZO.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.udgMEZO.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.udgMEZO.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLight
        Me.udgMEZO.DisplayLayout.Override.TemplateAddRowAppearance = Appearance18
        Me.udgMEZO.iBSHilfe_Einsprung = Nothing
        Me.udgMEZO.iBSLayoutVerwalten = True
        Me.udgMEZO.iBSMerkmal01 = Nothing
        Me.udgMEZO.iBSMerkmal02 = Nothing
        Me.udgMEZO.Location = New System.Drawing.Point(6, 19)
        Me.udgMEZO.Name = "udgMEZO"
        Me.udgMEZO.Size = New System.Drawing.Size(196, 153)
        Me.udgMEZO.TabIndex = 0
        '
        'ugrpKey
        '
        Me.ugrpKey.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugrpKey.Controls.Add(Me.lblKZ_ME)
        Me.ugrpKey.Controls.Add(Me.uneKZ_ME)
        Me.ugrpKey.Controls.Add(Me.lblME)
        Me.ugrpKey.Controls.Add(Me.uteME)
        Me.ugrpKey.Controls.Add(Me.lblTEXT)
        Me.ugrpKey.Controls.Add(Me.uteTEXT)
        Me.ugrpKey.iBSHilfe_Einsprung = Nothing
        Me.ugrpKey.iBSMerkmal01 = Nothing
        Me.ugrpKey.iBSMerkmal02 = Nothing
        Me.ugrpKey.Location = New System.Drawing.Point(2, 265)
        Me.ugrpKey.Name = "ugrpKey"
        Me.ugrpKey.Size = New System.Drawing.Size(570, 33)
        Me.ugrpKey.TabIndex = 3
        '
        'lblKZ_ME
        '
        Me.lblKZ_ME.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblKZ_ME.AutoSize = True
        Me.lblKZ_ME.iBSMerkmal01 = Nothing
        Me.lblKZ_ME.iBSMerkmal02 = Nothing
        Me.lblKZ_ME.Location = New System.Drawing.Point(145, 10)
        Me.lblKZ_ME.Name = "lblKZ_ME"
        Me.lblKZ_ME.Size = New System.Drawing.Size(21, 13)
        Me.lblKZ_ME.TabIndex = 2
        Me.lblKZ_ME.Text = "Nr."
        '
        'uneKZ_ME
        '
        Me.uneKZ_ME.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance19.TextHAlignAsString = "Center"
        Me.uneKZ_ME.Appearance = Appearance19
        Me.uneKZ_ME.FormatString = "###"
        Me.uneKZ_ME.iBSAutoSelect = False
        Me.uneKZ_ME.iBSFNr = 0
        Me.uneKZ_ME.iBSMerkmal01 = Nothing
        Me.uneKZ_ME.iBSMerkmal02 = Nothing
        Me.uneKZ_ME.iBSPruefStatus = Nothing
        Me.uneKZ_ME.iBSSMOD_ok = False
        Me.uneKZ_ME.iBSSuchFeld = True
        Me.uneKZ_ME.Location = New System.Drawing.Point(177, 6)
        Me.uneKZ_ME.MaskInput = "nnn"
        Me.uneKZ_ME.MaxValue = 999
        Me.uneKZ_ME.MinValue = 1
        Me.uneKZ_ME.Name = "uneKZ_ME"
        Me.uneKZ_ME.Nullable = True
        Me.uneKZ_ME.Size = New System.Drawing.Size(42, 21)
        Me.uneKZ_ME.TabIndex = 3
        '
        'lblME
        '
        Me.lblME.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblME.AutoSize = True
        Me.lblME.iBSMerkmal01 = Nothing
        Me.lblME.iBSMerkmal02 = Nothing
        Me.lblME.Location = New System.Drawing.Point(10, 10)
        Me.lblME.Name = "lblME"
        Me.lblME.Size = New System.Drawing.Size(36, 13)
        Me.lblME.TabIndex = 0
        Me.lblME.Text = "Kürzel"
        '
        'uteME
        '
        Me.uteME.AcceptsReturn = True
        Me.uteME.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uteME.iBSAutoSelect = True
        Me.uteME.iBSFNr = 0
        Me.uteME.iBSMerkmal01 = Nothing
        Me.uteME.iBSMerkmal02 = Nothing
        Me.uteME.iBSPruefStatus = Nothing
        Me.uteME.iBSSMOD_ok = False
        Me.uteME.iBSSuchFeld = True
        Me.uteME.Location = New System.Drawing.Point(52, 6)
        Me.uteME.MaxLength = 4
        Me.uteME.Name = "uteME"
        Me.uteME.ShowOverflowIndicator = True
        Me.uteME.Size = New System.Drawing.Size(61, 21)
        Me.uteME.TabIndex = 1
        '
        'lblTEXT
        '
        Me.lblTEXT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTEXT.AutoSize = True
        Me.lblTEXT.iBSMerkmal01 = Nothing
        Me.lblTEXT.iBSMerkmal02 = Nothing
        Me.lblTEXT.Location = New System.Drawing.Point(250, 10)
        Me.lblTEXT.Name = "lblTEXT"
        Me.lblTEXT.Size = New System.Drawing.Size(28, 13)
        Me.lblTEXT.TabIndex = 4
        Me.lblTEXT.Text = "Text"
        '
        'uteTEXT
        '
        Me.uteTEXT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uteTEXT.iBSAutoSelect = True
        Me.uteTEXT.iBSFNr = 0
        Me.uteTEXT.iBSMerkmal01 = Nothing
        Me.uteTEXT.iBSMerkmal02 = Nothing
        Me.uteTEXT.iBSPruefStatus = Nothing
        Me.uteTEXT.iBSSMOD_ok = False
        Me.uteTEXT.iBSSuchFeld = True
        Me.uteTEXT.Location = New System.Drawing.Point(296, 6)
        Me.uteTEXT.MaxLength = 35
        Me.uteTEXT.Name = "uteTEXT"
        Me.uteTEXT.ShowOverflowIndicator = True
        Me.uteTEXT.Size = New System.Drawing.Size(264, 21)
        Me.uteTEXT.TabIndex = 5
        '
        'ugrpLeer
        '
        Me.ugrpLeer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugrpLeer.iBSHilfe_Einsprung = Nothing
        Me.ugrpLeer.iBSMerkmal01 = Nothing
        Me.ugrpLeer.iBSMerkmal02 = Nothing
        Me.ugrpLeer.Location = New System.Drawing.Point(584, 265)
        Me.ugrpLeer.Name = "ugrpLeer"
        Me.ugrpLeer.Size = New System.Drawing.Size(409, 33)
        Me.ugrpLeer.TabIndex = 6
        '
        'ugrpSynonym
        '
        Me.ugrpSynonym.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugrpSynonym.Controls.Add(Me.udgSynonym)
        Me.ugrpSynonym.iBSHilfe_Einsprung = Nothing
        Me.ugrpSynonym.iBSMerkmal01 = Nothing
        Me.ugrpSynonym.iBSMerkmal02 = Nothing
        Me.ugrpSynonym.Location = New System.Drawing.Point(786, 300)
        Me.ugrpSynonym.Name = "ugrpSynonym"
        Me.ugrpSynonym.Size = New System.Drawing.Size(208, 219)
        Me.ugrpSynonym.TabIndex = 8
        Me.ugrpSynonym.Text = "Synonyme"
        '
        'udgSynonym
        '
        Me.udgSynonym.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udgSynonym.DisplayLayout.MaxColScrollRegions = 1
        Me.udgSynonym.DisplayLayout.MaxRowScrollRegions = 1
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.udgSynonym.DisplayLayout.Override.ActiveCellAppearance = Appearance20
        Appearance21.BackColor = System.Drawing.SystemColors.Highlight
        Appearance21.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.udgSynonym.DisplayLayout.Override.ActiveRowAppearance = Appearance21
        Me.udgSynonym.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.udgSynonym.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Me.udgSynonym.DisplayLayout.Override.CardAreaAppearance = Appearance22
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Appearance23.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.udgSynonym.DisplayLayout.Override.CellAppearance = Appearance23
        Me.udgSynonym.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.udgSynonym.DisplayLayout.Override.CellPadding = 0
        Appearance24.BackColor = System.Drawing.SystemColors.Control
        Appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance24.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance24.BorderColor = System.Drawing.SystemColors.Window
        Me.udgSynonym.DisplayLayout.Override.GroupByRowAppearance = Appearance24
        Appearance25.TextHAlignAsString = "Left"
        Me.udgSynonym.DisplayLayout.Override.HeaderAppearance = Appearance25
        Me.udgSynonym.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.udgSynonym.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Appearance26.TextVAlignAsString = "Middle"
        Me.udgSynonym.DisplayLayout.Override.RowAppearance = Appearance26
        Me.udgSynonym.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.udgSynonym.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.udgSynonym.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.udgSynonym.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Appearance27.BackColor = System.Drawing.SystemColors.ControlLight
        Me.udgSynonym.DisplayLayout.Override.TemplateAddRowAppearance = Appearance27
        Me.udgSynonym.iBSHilfe_Einsprung = Nothing
        Me.udgSynonym.iBSLayoutVerwalten = True
        Me.udgSynonym.iBSMerkmal01 = Nothing
        Me.udgSynonym.iBSMerkmal02 = Nothing
        Me.udgSynonym.Location = New System.Drawing.Point(6, 19)
        Me.udgSynonym.Name = "udgSynonym"
        Me.udgSynonym.Size = New System.Drawing.Size(196, 190)
        Me.udgSynonym.TabIndex = 0
        '
        'GLME
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1001, 586)
        Me.Controls.Add(Me.ugrpSynonym)
        Me.Controls.Add(Me.ugrpLeer)
        Me.Controls.Add(Me.ugrpKalkulation)
        Me.Controls.Add(Me.ugrpKey)
        Me.Controls.Add(Me.ugrpZUORD)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.ugrpArtZuord)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnNeu)
        Me.Controls.Add(Me.udgAnzeige)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSArtF2Taste = CYLARIA.ENTW.iBS.iBSForm.iBSEnumArtF2Taste.ZOOM
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.00"
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLME"
        Me.ShowInTaskbar = True
        Me.Text = "Verwaltung Mengeneinheiten"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.udgAnzeige, 0)
        Me.Controls.SetChildIndex(Me.btnNeu, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.ugrpArtZuord, 0)
        Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
        Me.Controls.SetChildIndex(Me.ugrpZUORD, 0)
        Me.Controls.SetChildIndex(Me.ugrpKey, 0)
        Me.Controls.SetChildIndex(Me.ugrpKalkulation, 0)
        Me.Controls.SetChildIndex(Me.ugrpLeer, 0)
        Me.Controls.SetChildIndex(Me.ugrpSynonym, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.ugrpArtZuord, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugrpArtZuord.ResumeLayout(False)
        Me.ugrpArtZuord.PerformLayout()
        CType(Me.ugrpTrenner2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboGRUND_ME_Text, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteGRUND_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugrpTrenner1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboKATEGORIE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udgAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugrpKalkulation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugrpKalkulation.ResumeLayout(False)
        Me.ugrpKalkulation.PerformLayout()
        CType(Me.uneKALK_AE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKALK_NK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugrpZUORD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugrpZUORD.ResumeLayout(False)
        CType(Me.udgMEZO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugrpKey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugrpKey.ResumeLayout(False)
        Me.ugrpKey.PerformLayout()
        CType(Me.uneKZ_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteTEXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugrpLeer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugrpSynonym, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugrpSynonym.ResumeLayout(False)
        CType(Me.udgSynonym, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
