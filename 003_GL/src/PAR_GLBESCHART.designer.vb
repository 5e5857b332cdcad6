Imports GL.GLModule
Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PAR_GLBESCHART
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PAR_GLBESCHART))
    Me.btnNeu = New System.Windows.Forms.Button()
    Me.uteBEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.TELLERIOLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.ugAnzeige = New CYLARIA.ENTW.iBS.iBSuGrid()
    Me.cmnAusgabeExcel = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.tsmiAusgabeExcel = New System.Windows.Forms.ToolStripMenuItem()
    Me.btnEnde = New System.Windows.Forms.Button()
    Me.btnSpeichern = New System.Windows.Forms.Button()
    Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
    Me.mnuPGM = New System.Windows.Forms.MenuStrip()
    Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiMaskeSuchen = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiMaskeNeuerSatz = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiMaskeSpeichern = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiMaskeMaskeNeueSuche = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiHilfe = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiHilfeHilfe = New System.Windows.Forms.ToolStripMenuItem()
    Me.tsmiHilfeInfo = New System.Windows.Forms.ToolStripMenuItem()
    Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
    Me.grpZB = New System.Windows.Forms.GroupBox()
    Me.uneSDS_ID_ZUSATZ = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
    Me.lblSDS_ID_ZUSATZ = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.TELLERIOLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
    Me.uteART = New CYLARIA.ENTW.iBS.iBSuTextEditor()
    Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
    Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
    Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
    Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
    Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
    Me.panHauptBereich = New System.Windows.Forms.Panel()
    Me.ugFIRMA = New CYLARIA.ENTW.iBS.iBSuGrid()
    Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
    CType(Me.uteBEZ, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.cmnAusgabeExcel.SuspendLayout()
    Me.mnuPGM.SuspendLayout()
    Me.grpZB.SuspendLayout()
    CType(Me.uneSDS_ID_ZUSATZ, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uteART, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.toolstripPGM.SuspendLayout()
    Me.panHauptBereich.SuspendLayout()
    CType(Me.ugFIRMA, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'btnNeu
    '
    Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.btnNeu.Location = New System.Drawing.Point(3, 626)
    Me.btnNeu.Name = "btnNeu"
    Me.btnNeu.Size = New System.Drawing.Size(80, 24)
    Me.btnNeu.TabIndex = 3
    Me.btnNeu.Text = "Neu"
    '
    'uteBEZ
    '
    Me.uteBEZ.iBSAutoSelect = True
    Me.uteBEZ.iBSFNr = 0
    Me.uteBEZ.iBSMerkmal01 = Nothing
    Me.uteBEZ.iBSMerkmal02 = Nothing
    Me.uteBEZ.iBSPruefStatus = Nothing
    Me.uteBEZ.iBSSMOD_ok = False
    Me.uteBEZ.iBSSuchFeld = True
    Me.uteBEZ.Location = New System.Drawing.Point(117, 46)
    Me.uteBEZ.MaxLength = 35
    Me.uteBEZ.Name = "uteBEZ"
    Me.uteBEZ.ShowOverflowIndicator = True
    Me.uteBEZ.Size = New System.Drawing.Size(285, 21)
    Me.uteBEZ.TabIndex = 1
    '
    'TELLERIOLabel4
    '
    Me.TELLERIOLabel4.AutoSize = True
    Me.TELLERIOLabel4.iBSMerkmal01 = Nothing
    Me.TELLERIOLabel4.iBSMerkmal02 = Nothing
    Me.TELLERIOLabel4.Location = New System.Drawing.Point(8, 23)
    Me.TELLERIOLabel4.Name = "TELLERIOLabel4"
    Me.TELLERIOLabel4.Size = New System.Drawing.Size(94, 13)
    Me.TELLERIOLabel4.TabIndex = 10
    Me.TELLERIOLabel4.Text = "Bescheinigungsart"
    '
    'ugAnzeige
    '
    Me.ugAnzeige.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ugAnzeige.ContextMenuStrip = Me.cmnAusgabeExcel
    Me.ugAnzeige.iBSHilfe_Einsprung = Nothing
    Me.ugAnzeige.iBSMerkmal01 = Nothing
    Me.ugAnzeige.iBSMerkmal02 = Nothing
    Me.ugAnzeige.Location = New System.Drawing.Point(4, 52)
    Me.ugAnzeige.Name = "ugAnzeige"
    Me.ugAnzeige.Size = New System.Drawing.Size(463, 197)
    Me.ugAnzeige.TabIndex = 0
    '
    'cmnAusgabeExcel
    '
    Me.cmnAusgabeExcel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAusgabeExcel})
    Me.cmnAusgabeExcel.Name = "cmnAusgabeExcel"
    Me.cmnAusgabeExcel.Size = New System.Drawing.Size(180, 26)
    '
    'tsmiAusgabeExcel
    '
    Me.tsmiAusgabeExcel.Name = "tsmiAusgabeExcel"
    Me.tsmiAusgabeExcel.Size = New System.Drawing.Size(179, 22)
    Me.tsmiAusgabeExcel.Text = "Ausgabe nach Excel"
    '
    'btnEnde
    '
    Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnEnde.Location = New System.Drawing.Point(299, 626)
    Me.btnEnde.Name = "btnEnde"
    Me.btnEnde.Size = New System.Drawing.Size(80, 24)
    Me.btnEnde.TabIndex = 2
    Me.btnEnde.Text = "Ende"
    '
    'btnSpeichern
    '
    Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnSpeichern.Location = New System.Drawing.Point(385, 626)
    Me.btnSpeichern.Name = "btnSpeichern"
    Me.btnSpeichern.Size = New System.Drawing.Size(80, 24)
    Me.btnSpeichern.TabIndex = 1
    Me.btnSpeichern.Text = "Speichern"
    '
    'UltraTabPageControl3
    '
    Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
    Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
    Me.UltraTabPageControl3.Size = New System.Drawing.Size(882, 526)
    '
    'mnuPGM
    '
    Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiHilfe})
    Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
    Me.mnuPGM.Name = "mnuPGM"
    Me.mnuPGM.Size = New System.Drawing.Size(471, 24)
    Me.mnuPGM.TabIndex = 31
    Me.mnuPGM.Text = "MenuStrip1"
    '
    'tsmiMaske
    '
    Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeSuchen, Me.tsmiMaskeNeuerSatz, Me.tsmiMaskeSpeichern, Me.tsmiMaskeLoeschen, Me.ToolStripMenuItem3, Me.tsmiMaskeMaskeNeueSuche, Me.ToolStripMenuItem1, Me.tsmiMaskeBeenden})
    Me.tsmiMaske.Name = "tsmiMaske"
    Me.tsmiMaske.Size = New System.Drawing.Size(53, 20)
    Me.tsmiMaske.Text = "&Maske"
    '
    'tsmiMaskeSuchen
    '
    Me.tsmiMaskeSuchen.Image = My.Resources.Resources.srch_16
    Me.tsmiMaskeSuchen.Name = "tsmiMaskeSuchen"
    Me.tsmiMaskeSuchen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
    Me.tsmiMaskeSuchen.Size = New System.Drawing.Size(221, 22)
    Me.tsmiMaskeSuchen.Text = "Datensätze suchen"
    '
    'tsmiMaskeNeuerSatz
    '
    Me.tsmiMaskeNeuerSatz.Image = My.Resources.Resources.new_16
    Me.tsmiMaskeNeuerSatz.Name = "tsmiMaskeNeuerSatz"
    Me.tsmiMaskeNeuerSatz.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
    Me.tsmiMaskeNeuerSatz.Size = New System.Drawing.Size(221, 22)
    Me.tsmiMaskeNeuerSatz.Text = "Neuer Datensatz"
    '
    'tsmiMaskeSpeichern
    '
    Me.tsmiMaskeSpeichern.Image = My.Resources.Resources.save_16
    Me.tsmiMaskeSpeichern.Name = "tsmiMaskeSpeichern"
    Me.tsmiMaskeSpeichern.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
    Me.tsmiMaskeSpeichern.Size = New System.Drawing.Size(221, 22)
    Me.tsmiMaskeSpeichern.Text = "Datensatz speichern"
    '
    'tsmiMaskeLoeschen
    '
    Me.tsmiMaskeLoeschen.Enabled = False
    Me.tsmiMaskeLoeschen.Image = My.Resources.Resources.trash_16
    Me.tsmiMaskeLoeschen.Name = "tsmiMaskeLoeschen"
    Me.tsmiMaskeLoeschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
    Me.tsmiMaskeLoeschen.Size = New System.Drawing.Size(221, 22)
    Me.tsmiMaskeLoeschen.Text = "Datensatz löschen"
    '
    'ToolStripMenuItem3
    '
    Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
    Me.ToolStripMenuItem3.Size = New System.Drawing.Size(221, 22)
    Me.ToolStripMenuItem3.Text = "----------------------------"
    '
    'tsmiMaskeMaskeNeueSuche
    '
    Me.tsmiMaskeMaskeNeueSuche.Name = "tsmiMaskeMaskeNeueSuche"
    Me.tsmiMaskeMaskeNeueSuche.ShortcutKeys = System.Windows.Forms.Keys.F3
    Me.tsmiMaskeMaskeNeueSuche.Size = New System.Drawing.Size(221, 22)
    Me.tsmiMaskeMaskeNeueSuche.Text = "Neue Suche"
    '
    'ToolStripMenuItem1
    '
    Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
    Me.ToolStripMenuItem1.Size = New System.Drawing.Size(221, 22)
    Me.ToolStripMenuItem1.Text = "----------------------------"
    '
    'tsmiMaskeBeenden
    '
    Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
    Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(221, 22)
    Me.tsmiMaskeBeenden.Text = "&Beenden"
    '
    'tsmiHilfe
    '
    Me.tsmiHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHilfeHilfe, Me.tsmiHilfeInfo})
    Me.tsmiHilfe.Name = "tsmiHilfe"
    Me.tsmiHilfe.Size = New System.Drawing.Size(24, 20)
    Me.tsmiHilfe.Text = "?"
    '
    'tsmiHilfeHilfe
    '
    Me.tsmiHilfeHilfe.Name = "tsmiHilfeHilfe"
    Me.tsmiHilfeHilfe.Size = New System.Drawing.Size(104, 22)
    Me.tsmiHilfeHilfe.Text = "Hilfe"
    '
    'tsmiHilfeInfo
    '
    Me.tsmiHilfeInfo.Name = "tsmiHilfeInfo"
    Me.tsmiHilfeInfo.Size = New System.Drawing.Size(104, 22)
    Me.tsmiHilfeInfo.Text = "Info..."
    '
    'grpZB
    '
    Me.grpZB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.grpZB.Controls.Add(Me.uneSDS_ID_ZUSATZ)
    Me.grpZB.Controls.Add(Me.lblSDS_ID_ZUSATZ)
    Me.grpZB.Controls.Add(Me.TELLERIOLabel1)
    Me.grpZB.Controls.Add(Me.uteART)
    Me.grpZB.Controls.Add(Me.TELLERIOLabel4)
    Me.grpZB.Controls.Add(Me.uteBEZ)
    Me.grpZB.Location = New System.Drawing.Point(3, 3)
    Me.grpZB.Name = "grpZB"
    Me.grpZB.Size = New System.Drawing.Size(457, 112)
    Me.grpZB.TabIndex = 0
    Me.grpZB.TabStop = False
    '
    'uneSDS_ID_ZUSATZ
    '
    Me.uneSDS_ID_ZUSATZ.FormatString = "0"
    Me.uneSDS_ID_ZUSATZ.iBSAutoSelect = True
    Me.uneSDS_ID_ZUSATZ.iBSFNr = 0
    Me.uneSDS_ID_ZUSATZ.iBSMerkmal01 = Nothing
    Me.uneSDS_ID_ZUSATZ.iBSMerkmal02 = Nothing
    Me.uneSDS_ID_ZUSATZ.iBSPruefStatus = Nothing
    Me.uneSDS_ID_ZUSATZ.iBSSMOD_ok = False
    Me.uneSDS_ID_ZUSATZ.Location = New System.Drawing.Point(117, 73)
    Me.uneSDS_ID_ZUSATZ.MaskInput = "nnn"
    Me.uneSDS_ID_ZUSATZ.MaxValue = 750
    Me.uneSDS_ID_ZUSATZ.MinValue = 0
    Me.uneSDS_ID_ZUSATZ.Name = "uneSDS_ID_ZUSATZ"
    Me.uneSDS_ID_ZUSATZ.Nullable = True
    Me.uneSDS_ID_ZUSATZ.Size = New System.Drawing.Size(43, 21)
    Me.uneSDS_ID_ZUSATZ.TabIndex = 13
    Me.uneSDS_ID_ZUSATZ.Visible = False
    '
    'lblSDS_ID_ZUSATZ
    '
    Me.lblSDS_ID_ZUSATZ.AutoSize = True
    Me.lblSDS_ID_ZUSATZ.iBSMerkmal01 = Nothing
    Me.lblSDS_ID_ZUSATZ.iBSMerkmal02 = Nothing
    Me.lblSDS_ID_ZUSATZ.Location = New System.Drawing.Point(8, 77)
    Me.lblSDS_ID_ZUSATZ.Name = "lblSDS_ID_ZUSATZ"
    Me.lblSDS_ID_ZUSATZ.Size = New System.Drawing.Size(93, 13)
    Me.lblSDS_ID_ZUSATZ.TabIndex = 12
    Me.lblSDS_ID_ZUSATZ.Text = "SDS-Id Zusatzfeld"
    Me.lblSDS_ID_ZUSATZ.Visible = False
    '
    'TELLERIOLabel1
    '
    Me.TELLERIOLabel1.AutoSize = True
    Me.TELLERIOLabel1.iBSMerkmal01 = Nothing
    Me.TELLERIOLabel1.iBSMerkmal02 = Nothing
    Me.TELLERIOLabel1.Location = New System.Drawing.Point(8, 50)
    Me.TELLERIOLabel1.Name = "TELLERIOLabel1"
    Me.TELLERIOLabel1.Size = New System.Drawing.Size(69, 13)
    Me.TELLERIOLabel1.TabIndex = 11
    Me.TELLERIOLabel1.Text = "Bezeichnung"
    '
    'uteART
    '
    Me.uteART.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.uteART.iBSAutoSelect = True
    Me.uteART.iBSFNr = 0
    Me.uteART.iBSMerkmal01 = Nothing
    Me.uteART.iBSMerkmal02 = Nothing
    Me.uteART.iBSPruefStatus = Nothing
    Me.uteART.iBSSMOD_ok = False
    Me.uteART.Location = New System.Drawing.Point(117, 19)
    Me.uteART.MaxLength = 10
    Me.uteART.Name = "uteART"
    Me.uteART.Size = New System.Drawing.Size(100, 21)
    Me.uteART.TabIndex = 0
    '
    'toolstripPGM
    '
    Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
    Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
    Me.toolstripPGM.Name = "toolstripPGM"
    Me.toolstripPGM.Size = New System.Drawing.Size(471, 25)
    Me.toolstripPGM.TabIndex = 34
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
    Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
    Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbHardCopy.Name = "tsbHardCopy"
    Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
    '
    'panHauptBereich
    '
    Me.panHauptBereich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.panHauptBereich.Controls.Add(Me.ugFIRMA)
    Me.panHauptBereich.Controls.Add(Me.grpZB)
    Me.panHauptBereich.Location = New System.Drawing.Point(4, 255)
    Me.panHauptBereich.Name = "panHauptBereich"
    Me.panHauptBereich.Size = New System.Drawing.Size(463, 365)
    Me.panHauptBereich.TabIndex = 0
    '
    'ugFIRMA
    '
    Me.ugFIRMA.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ugFIRMA.ContextMenuStrip = Me.cmnAusgabeExcel
    Me.ugFIRMA.iBSHilfe_Einsprung = Nothing
    Me.ugFIRMA.iBSMerkmal01 = Nothing
    Me.ugFIRMA.iBSMerkmal02 = Nothing
    Me.ugFIRMA.Location = New System.Drawing.Point(8, 121)
    Me.ugFIRMA.Name = "ugFIRMA"
    Me.ugFIRMA.Size = New System.Drawing.Size(447, 241)
    Me.ugFIRMA.TabIndex = 1
    '
    'PAR_GLBESCHART
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(471, 679)
    Me.Controls.Add(Me.panHauptBereich)
    Me.Controls.Add(Me.toolstripPGM)
    Me.Controls.Add(Me.btnNeu)
    Me.Controls.Add(Me.mnuPGM)
    Me.Controls.Add(Me.btnEnde)
    Me.Controls.Add(Me.ugAnzeige)
    Me.Controls.Add(Me.btnSpeichern)
    Me.iBSRelease = "01.00"
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MainMenuStrip = Me.mnuPGM
    Me.Name = "PAR_GLBESCHART"
    Me.ShowInTaskbar = True
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
    Me.Text = "Verwaltung Bescheinigungsarten"
    Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
    Me.Controls.SetChildIndex(Me.ugAnzeige, 0)
    Me.Controls.SetChildIndex(Me.btnEnde, 0)
    Me.Controls.SetChildIndex(Me.mnuPGM, 0)
    Me.Controls.SetChildIndex(Me.btnNeu, 0)
    Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
    Me.Controls.SetChildIndex(Me.panHauptBereich, 0)
    CType(Me.uteBEZ, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
    Me.cmnAusgabeExcel.ResumeLayout(False)
    Me.mnuPGM.ResumeLayout(False)
    Me.mnuPGM.PerformLayout()
    Me.grpZB.ResumeLayout(False)
    Me.grpZB.PerformLayout()
    CType(Me.uneSDS_ID_ZUSATZ, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uteART, System.ComponentModel.ISupportInitialize).EndInit()
    Me.toolstripPGM.ResumeLayout(False)
    Me.toolstripPGM.PerformLayout()
    Me.panHauptBereich.ResumeLayout(False)
    CType(Me.ugFIRMA, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugAnzeige As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents TELLERIOLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents btnNeu As System.Windows.Forms.Button
    Friend WithEvents grpZB As System.Windows.Forms.GroupBox
    Friend WithEvents uteBEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiMaske As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeSuchen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeNeuerSatz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeSpeichern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeBeenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panHauptBereich As System.Windows.Forms.Panel
    Friend WithEvents cmnAusgabeExcel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiAusgabeExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents tsmiMaskeMaskeNeueSuche As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uteART As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TELLERIOLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ugFIRMA As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents uneSDS_ID_ZUSATZ As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents lblSDS_ID_ZUSATZ As CYLARIA.ENTW.iBS.iBSLabel

End Class
