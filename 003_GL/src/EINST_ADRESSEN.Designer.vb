<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EINST_ADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EINST_ADRESSEN))
    Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
    Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
    Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
    Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
    Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
    Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
    Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
    Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
    Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
    Me.mnuPGM = New System.Windows.Forms.MenuStrip()
    Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiMaskeSuchen = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiMaskeNeuerSatz = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiMaskeSpeichern = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
    Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
    Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
    Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
    Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
    Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
    Me.btnEnde = New CYLARIA.ENTW.iBS.iBSuButton()
    Me.btnSpeichern = New CYLARIA.ENTW.iBS.iBSuButton()
    Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
    Me.uosSortGruppen = New CYLARIA.ENTW.iBS.iBSuOptionSet()
    Me.uosSortUntergruppen = New CYLARIA.ENTW.iBS.iBSuOptionSet()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.uchkGruppenOeffnen = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.uosSortAdressen = New CYLARIA.ENTW.iBS.iBSuOptionSet()
    Me.GroupBox3 = New System.Windows.Forms.GroupBox()
    Me.uchkNur1ADAP = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
    Me.uchkADAPnichtAutomatisch = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
    Me.GroupBox4 = New System.Windows.Forms.GroupBox()
    Me.ucboLKZ = New CYLARIA.ENTW.iBS.iBSuCombo()
    Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.uosPostanschrift = New CYLARIA.ENTW.iBS.iBSuOptionSet()
    Me.mnuPGM.SuspendLayout()
    Me.toolstripPGM.SuspendLayout()
    CType(Me.uosSortGruppen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uosSortUntergruppen, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox1.SuspendLayout()
    CType(Me.uchkGruppenOeffnen, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox2.SuspendLayout()
    CType(Me.uosSortAdressen, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox3.SuspendLayout()
    CType(Me.uchkNur1ADAP, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uchkADAPnichtAutomatisch, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox4.SuspendLayout()
    CType(Me.ucboLKZ, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uosPostanschrift, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'mnuPGM
    '
    Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiFZ})
    Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
    Me.mnuPGM.Name = "mnuPGM"
    Me.mnuPGM.Size = New System.Drawing.Size(728, 24)
    Me.mnuPGM.TabIndex = 0
    Me.mnuPGM.Text = "MenuStrip1"
    '
    'tsmiMaske
    '
    Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeSuchen, Me.tsmiMaskeNeuerSatz, Me.tsmiMaskeSpeichern, Me.tsmiMaskeLoeschen, Me.tsmiMaskeBeenden})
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
    'tsmiMaskeBeenden
    '
    Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
    Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(221, 22)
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
    Me.tsmiFZHilfe.Size = New System.Drawing.Size(118, 22)
    Me.tsmiFZHilfe.Text = "Hilfe"
    '
    'toolstripPGM
    '
    Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
    Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
    Me.toolstripPGM.Name = "toolstripPGM"
    Me.toolstripPGM.Size = New System.Drawing.Size(728, 25)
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
    Me.tsbHardCopy.Text = "Hardcopy"
    '
    'btnEnde
    '
    Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnEnde.iBSHilfe_Einsprung = Nothing
    Me.btnEnde.iBSMerkmal01 = Nothing
    Me.btnEnde.iBSMerkmal02 = Nothing
    Me.btnEnde.Location = New System.Drawing.Point(560, 425)
    Me.btnEnde.Name = "btnEnde"
    Me.btnEnde.Size = New System.Drawing.Size(75, 23)
    Me.btnEnde.TabIndex = 6
    Me.btnEnde.Text = "Ende"
    '
    'btnSpeichern
    '
    Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnSpeichern.iBSHilfe_Einsprung = Nothing
    Me.btnSpeichern.iBSMerkmal01 = Nothing
    Me.btnSpeichern.iBSMerkmal02 = Nothing
    Me.btnSpeichern.Location = New System.Drawing.Point(641, 425)
    Me.btnSpeichern.Name = "btnSpeichern"
    Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
    Me.btnSpeichern.TabIndex = 5
    Me.btnSpeichern.Text = "Speichern"
    '
    'uosSortGruppen
    '
    Me.uosSortGruppen.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
    Me.uosSortGruppen.iBSHilfe_Einsprung = Nothing
    Me.uosSortGruppen.iBSMerkmal01 = Nothing
    Me.uosSortGruppen.iBSMerkmal02 = Nothing
    ValueListItem1.DisplayText = "Sortierung der Gruppen nach der Bezeichnung"
    ValueListItem2.DataValue = "MIT_ZUORDNUNG"
    ValueListItem2.DisplayText = "Zuerst Gruppen mit belegten Untergruppen"
    Me.uosSortGruppen.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
    Me.uosSortGruppen.ItemSpacingVertical = 5
    Me.uosSortGruppen.Location = New System.Drawing.Point(22, 26)
    Me.uosSortGruppen.Name = "uosSortGruppen"
    Me.uosSortGruppen.Size = New System.Drawing.Size(304, 49)
    Me.uosSortGruppen.TabIndex = 0
    '
    'uosSortUntergruppen
    '
    Me.uosSortUntergruppen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.uosSortUntergruppen.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
    Me.uosSortUntergruppen.iBSHilfe_Einsprung = Nothing
    Me.uosSortUntergruppen.iBSMerkmal01 = Nothing
    Me.uosSortUntergruppen.iBSMerkmal02 = Nothing
    ValueListItem3.DisplayText = "Sortierung der Untergruppen nach der Bezeichnung"
    ValueListItem4.DataValue = "IN_KLZW"
    ValueListItem4.DisplayText = "Zuerst zugeordnete Untergruppen"
    Me.uosSortUntergruppen.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
    Me.uosSortUntergruppen.ItemSpacingVertical = 5
    Me.uosSortUntergruppen.Location = New System.Drawing.Point(332, 26)
    Me.uosSortUntergruppen.Name = "uosSortUntergruppen"
    Me.uosSortUntergruppen.Size = New System.Drawing.Size(356, 49)
    Me.uosSortUntergruppen.TabIndex = 2
    '
    'GroupBox1
    '
    Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GroupBox1.Controls.Add(Me.uchkGruppenOeffnen)
    Me.GroupBox1.Controls.Add(Me.uosSortGruppen)
    Me.GroupBox1.Controls.Add(Me.uosSortUntergruppen)
    Me.GroupBox1.Location = New System.Drawing.Point(12, 168)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(704, 116)
    Me.GroupBox1.TabIndex = 4
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Einstellugnen und Sortierung Gruppen und Untergruppen"
    '
    'uchkGruppenOeffnen
    '
    Me.uchkGruppenOeffnen.iBSMerkmal01 = Nothing
    Me.uchkGruppenOeffnen.iBSMerkmal02 = Nothing
    Me.uchkGruppenOeffnen.Location = New System.Drawing.Point(22, 90)
    Me.uchkGruppenOeffnen.Name = "uchkGruppenOeffnen"
    Me.uchkGruppenOeffnen.Size = New System.Drawing.Size(304, 20)
    Me.uchkGruppenOeffnen.TabIndex = 1
    Me.uchkGruppenOeffnen.Text = "Gruppen mit belegten Untergruppen sofort öffnen"
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.uosSortAdressen)
    Me.GroupBox2.Location = New System.Drawing.Point(12, 52)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(326, 110)
    Me.GroupBox2.TabIndex = 2
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Sortierung der Adressen nach"
    '
    'uosSortAdressen
    '
    Me.uosSortAdressen.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
    Me.uosSortAdressen.iBSHilfe_Einsprung = Nothing
    Me.uosSortAdressen.iBSMerkmal01 = Nothing
    Me.uosSortAdressen.iBSMerkmal02 = Nothing
    ValueListItem5.DataValue = "IDENT"
    ValueListItem5.DisplayText = "Adress-Nummer"
    ValueListItem6.DataValue = "NAME1"
    ValueListItem6.DisplayText = "Name 1"
    ValueListItem7.DataValue = "MC"
    ValueListItem7.DisplayText = "Matchcode"
    Me.uosSortAdressen.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6, ValueListItem7})
    Me.uosSortAdressen.ItemSpacingHorizontal = 10
    Me.uosSortAdressen.ItemSpacingVertical = 5
    Me.uosSortAdressen.Location = New System.Drawing.Point(22, 30)
    Me.uosSortAdressen.Name = "uosSortAdressen"
    Me.uosSortAdressen.Size = New System.Drawing.Size(290, 21)
    Me.uosSortAdressen.TabIndex = 0
    '
    'GroupBox3
    '
    Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GroupBox3.Controls.Add(Me.uchkNur1ADAP)
    Me.GroupBox3.Controls.Add(Me.uchkADAPnichtAutomatisch)
    Me.GroupBox3.Location = New System.Drawing.Point(344, 52)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(372, 110)
    Me.GroupBox3.TabIndex = 3
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Anzeige der Ansprechpartner"
    '
    'uchkNur1ADAP
    '
    Me.uchkNur1ADAP.iBSMerkmal01 = Nothing
    Me.uchkNur1ADAP.iBSMerkmal02 = Nothing
    Me.uchkNur1ADAP.Location = New System.Drawing.Point(31, 57)
    Me.uchkNur1ADAP.Name = "uchkNur1ADAP"
    Me.uchkNur1ADAP.Size = New System.Drawing.Size(313, 20)
    Me.uchkNur1ADAP.TabIndex = 1
    Me.uchkNur1ADAP.Text = "nur die Ansprechpartner der aktuellen Adresse anzeigen"
    '
    'uchkADAPnichtAutomatisch
    '
    Me.uchkADAPnichtAutomatisch.iBSMerkmal01 = Nothing
    Me.uchkADAPnichtAutomatisch.iBSMerkmal02 = Nothing
    Me.uchkADAPnichtAutomatisch.Location = New System.Drawing.Point(31, 31)
    Me.uchkADAPnichtAutomatisch.Name = "uchkADAPnichtAutomatisch"
    Me.uchkADAPnichtAutomatisch.Size = New System.Drawing.Size(313, 20)
    Me.uchkADAPnichtAutomatisch.TabIndex = 0
    Me.uchkADAPnichtAutomatisch.Text = "Ansprechpartner nicht automatisch anzeigen"
    '
    'GroupBox4
    '
    Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GroupBox4.Controls.Add(Me.ucboLKZ)
    Me.GroupBox4.Controls.Add(Me.IBSLabel1)
    Me.GroupBox4.Controls.Add(Me.uosPostanschrift)
    Me.GroupBox4.Location = New System.Drawing.Point(12, 290)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Size = New System.Drawing.Size(704, 129)
    Me.GroupBox4.TabIndex = 7
    Me.GroupBox4.TabStop = False
    Me.GroupBox4.Text = "Ermittlung der Postanschrift"
    '
    'ucboLKZ
    '
    Me.ucboLKZ.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
    Me.ucboLKZ.iBSMerkmal01 = Nothing
    Me.ucboLKZ.iBSMerkmal02 = Nothing
    Me.ucboLKZ.iBSSuchFeld = True
    Me.ucboLKZ.Location = New System.Drawing.Point(286, 86)
    Me.ucboLKZ.Name = "ucboLKZ"
    Me.ucboLKZ.Size = New System.Drawing.Size(250, 22)
    Me.ucboLKZ.TabIndex = 7
    '
    'IBSLabel1
    '
    Me.IBSLabel1.AutoSize = True
    Me.IBSLabel1.iBSMerkmal01 = Nothing
    Me.IBSLabel1.iBSMerkmal02 = Nothing
    Me.IBSLabel1.Location = New System.Drawing.Point(19, 91)
    Me.IBSLabel1.Name = "IBSLabel1"
    Me.IBSLabel1.Size = New System.Drawing.Size(251, 13)
    Me.IBSLabel1.TabIndex = 2
    Me.IBSLabel1.Text = "Dieses Land nicht bei der Emittlung berücksichtigen"
    '
    'uosPostanschrift
    '
    Me.uosPostanschrift.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.uosPostanschrift.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
    Me.uosPostanschrift.iBSHilfe_Einsprung = Nothing
    Me.uosPostanschrift.iBSMerkmal01 = Nothing
    Me.uosPostanschrift.iBSMerkmal02 = Nothing
    ValueListItem8.DataValue = "LKZ"
    ValueListItem8.DisplayText = "Länderkennzeichen PLZ Ort"
    ValueListItem9.DataValue = "LAND"
    ValueListItem9.DisplayText = "Land in Großbuchstaben unter PLZ Ort"
    Me.uosPostanschrift.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem8, ValueListItem9})
    Me.uosPostanschrift.ItemSpacingVertical = 5
    Me.uosPostanschrift.Location = New System.Drawing.Point(22, 29)
    Me.uosPostanschrift.Name = "uosPostanschrift"
    Me.uosPostanschrift.Size = New System.Drawing.Size(654, 49)
    Me.uosPostanschrift.TabIndex = 1
    '
    'EINST_ADRESSEN
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.Gainsboro
    Me.ClientSize = New System.Drawing.Size(728, 477)
    Me.Controls.Add(Me.GroupBox4)
    Me.Controls.Add(Me.GroupBox3)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.toolstripPGM)
    Me.Controls.Add(Me.btnEnde)
    Me.Controls.Add(Me.btnSpeichern)
    Me.Controls.Add(Me.mnuPGM)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "EINST_ADRESSEN"
    Me.Text = "Benutzerbezogene Einstellungen"
    Me.Controls.SetChildIndex(Me.mnuPGM, 0)
    Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
    Me.Controls.SetChildIndex(Me.btnEnde, 0)
    Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
    Me.Controls.SetChildIndex(Me.GroupBox1, 0)
    Me.Controls.SetChildIndex(Me.GroupBox2, 0)
    Me.Controls.SetChildIndex(Me.GroupBox3, 0)
    Me.Controls.SetChildIndex(Me.GroupBox4, 0)
    Me.mnuPGM.ResumeLayout(False)
    Me.mnuPGM.PerformLayout()
    Me.toolstripPGM.ResumeLayout(False)
    Me.toolstripPGM.PerformLayout()
    CType(Me.uosSortGruppen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uosSortUntergruppen, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox1.ResumeLayout(False)
    CType(Me.uchkGruppenOeffnen, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox2.ResumeLayout(False)
    CType(Me.uosSortAdressen, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox3.ResumeLayout(False)
    CType(Me.uchkNur1ADAP, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uchkADAPnichtAutomatisch, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox4.ResumeLayout(False)
    Me.GroupBox4.PerformLayout()
    CType(Me.ucboLKZ, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uosPostanschrift, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
  Friend WithEvents tsmiMaske As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmiMaskeSuchen As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmiMaskeNeuerSatz As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmiMaskeSpeichern As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmiMaskeLoeschen As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmiMaskeBeenden As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
  Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
  Friend WithEvents btnEnde As CYLARIA.ENTW.iBS.iBSuButton
  Friend WithEvents btnSpeichern As CYLARIA.ENTW.iBS.iBSuButton
  Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
  Friend WithEvents uosSortGruppen As CYLARIA.ENTW.iBS.iBSuOptionSet
  Friend WithEvents uosSortUntergruppen As CYLARIA.ENTW.iBS.iBSuOptionSet
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents uosSortAdressen As CYLARIA.ENTW.iBS.iBSuOptionSet
  Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
  Friend WithEvents uchkNur1ADAP As CYLARIA.ENTW.iBS.iBSuCheckEditor
  Friend WithEvents uchkADAPnichtAutomatisch As CYLARIA.ENTW.iBS.iBSuCheckEditor
  Friend WithEvents uchkGruppenOeffnen As CYLARIA.ENTW.iBS.iBSuCheckEditor
  Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
  Friend WithEvents uosPostanschrift As CYLARIA.ENTW.iBS.iBSuOptionSet
  Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
  Friend WithEvents ucboLKZ As CYLARIA.ENTW.iBS.iBSuCombo
End Class
