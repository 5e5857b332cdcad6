<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLELOSUCHE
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLELOSUCHE))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ucboELO_MASKID = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ugMaskenFelder = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.cmnAusgabeExcel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiAusgabeExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSuchen = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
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
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.ucboELO_MASKID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugMaskenFelder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnAusgabeExcel.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.ucboELO_MASKID)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel1)
        Me.UltraTabPageControl1.Controls.Add(Me.ugMaskenFelder)
        Me.UltraTabPageControl1.Controls.Add(Me.btnSuchen)
        Me.UltraTabPageControl1.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(734, 478)
        '
        'ucboELO_MASKID
        '
        Me.ucboELO_MASKID.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.ucboELO_MASKID.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.ucboELO_MASKID.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboELO_MASKID.iBSMerkmal01 = Nothing
        Me.ucboELO_MASKID.iBSMerkmal02 = Nothing
        Me.ucboELO_MASKID.Location = New System.Drawing.Point(137, 7)
        Me.ucboELO_MASKID.Name = "ucboELO_MASKID"
        Me.ucboELO_MASKID.Size = New System.Drawing.Size(224, 22)
        Me.ucboELO_MASKID.TabIndex = 43
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(3, 12)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(128, 13)
        Me.IBSLabel1.TabIndex = 3
        Me.IBSLabel1.Text = "Verschlagwortungsmaske"
        '
        'ugMaskenFelder
        '
        Me.ugMaskenFelder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugMaskenFelder.ContextMenuStrip = Me.cmnAusgabeExcel
        Me.ugMaskenFelder.iBSHilfe_Einsprung = Nothing
        Me.ugMaskenFelder.iBSMerkmal01 = Nothing
        Me.ugMaskenFelder.iBSMerkmal02 = Nothing
        Me.ugMaskenFelder.Location = New System.Drawing.Point(3, 35)
        Me.ugMaskenFelder.Name = "ugMaskenFelder"
        Me.ugMaskenFelder.Size = New System.Drawing.Size(728, 410)
        Me.ugMaskenFelder.TabIndex = 0
        '
        'cmnAusgabeExcel
        '
        Me.cmnAusgabeExcel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAusgabeExcel})
        Me.cmnAusgabeExcel.Name = "cmnAusgabeExcel"
        Me.cmnAusgabeExcel.Size = New System.Drawing.Size(182, 26)
        '
        'tsmiAusgabeExcel
        '
        Me.tsmiAusgabeExcel.Name = "tsmiAusgabeExcel"
        Me.tsmiAusgabeExcel.Size = New System.Drawing.Size(181, 22)
        Me.tsmiAusgabeExcel.Text = "Ausgabe nach Excel"
        '
        'btnSuchen
        '
        Me.btnSuchen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSuchen.Location = New System.Drawing.Point(645, 451)
        Me.btnSuchen.Name = "btnSuchen"
        Me.btnSuchen.Size = New System.Drawing.Size(80, 24)
        Me.btnSuchen.TabIndex = 1
        Me.btnSuchen.Text = "Suchen"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(559, 451)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(80, 24)
        Me.btnEnde.TabIndex = 2
        Me.btnEnde.Text = "Ende"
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
        Me.mnuPGM.Size = New System.Drawing.Size(740, 24)
        Me.mnuPGM.TabIndex = 31
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiMaske
        '
        Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeSuchen, Me.tsmiMaskeNeuerSatz, Me.tsmiMaskeSpeichern, Me.tsmiMaskeLoeschen, Me.ToolStripMenuItem3, Me.tsmiMaskeMaskeNeueSuche, Me.ToolStripMenuItem1, Me.tsmiMaskeBeenden})
        Me.tsmiMaske.Name = "tsmiMaske"
        Me.tsmiMaske.Size = New System.Drawing.Size(49, 20)
        Me.tsmiMaske.Text = "&Maske"
        '
        'tsmiMaskeSuchen
        '
        Me.tsmiMaskeSuchen.Enabled = False
        Me.tsmiMaskeSuchen.Image = My.Resources.Resources.srch_16
        Me.tsmiMaskeSuchen.Name = "tsmiMaskeSuchen"
        Me.tsmiMaskeSuchen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiMaskeSuchen.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeSuchen.Text = "Datensätze suchen"
        '
        'tsmiMaskeNeuerSatz
        '
        Me.tsmiMaskeNeuerSatz.Enabled = False
        Me.tsmiMaskeNeuerSatz.Image = My.Resources.Resources.new_16
        Me.tsmiMaskeNeuerSatz.Name = "tsmiMaskeNeuerSatz"
        Me.tsmiMaskeNeuerSatz.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiMaskeNeuerSatz.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeNeuerSatz.Text = "Neuer Datensatz"
        '
        'tsmiMaskeSpeichern
        '
        Me.tsmiMaskeSpeichern.Enabled = False
        Me.tsmiMaskeSpeichern.Image = My.Resources.Resources.save_16
        Me.tsmiMaskeSpeichern.Name = "tsmiMaskeSpeichern"
        Me.tsmiMaskeSpeichern.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiMaskeSpeichern.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeSpeichern.Text = "Datensatz speichern"
        '
        'tsmiMaskeLoeschen
        '
        Me.tsmiMaskeLoeschen.Enabled = False
        Me.tsmiMaskeLoeschen.Image = My.Resources.Resources.trash_16
        Me.tsmiMaskeLoeschen.Name = "tsmiMaskeLoeschen"
        Me.tsmiMaskeLoeschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmiMaskeLoeschen.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeLoeschen.Text = "Datensatz löschen"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Enabled = False
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(224, 22)
        Me.ToolStripMenuItem3.Text = "----------------------------"
        '
        'tsmiMaskeMaskeNeueSuche
        '
        Me.tsmiMaskeMaskeNeueSuche.Enabled = False
        Me.tsmiMaskeMaskeNeueSuche.Name = "tsmiMaskeMaskeNeueSuche"
        Me.tsmiMaskeMaskeNeueSuche.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.tsmiMaskeMaskeNeueSuche.Size = New System.Drawing.Size(224, 22)
        Me.tsmiMaskeMaskeNeueSuche.Text = "Neue Suche"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Enabled = False
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(224, 22)
        Me.ToolStripMenuItem1.Text = "----------------------------"
        '
        'tsmiMaskeBeenden
        '
        Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
        Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(224, 22)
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
        Me.tsmiHilfeHilfe.Size = New System.Drawing.Size(117, 22)
        Me.tsmiHilfeHilfe.Text = "Hilfe"
        '
        'tsmiHilfeInfo
        '
        Me.tsmiHilfeInfo.Name = "tsmiHilfeInfo"
        Me.tsmiHilfeInfo.Size = New System.Drawing.Size(117, 22)
        Me.tsmiHilfeInfo.Text = "Info..."
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(740, 25)
        Me.toolstripPGM.TabIndex = 34
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Enabled = False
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
        Me.tsbSpeichern.Enabled = False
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
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Location = New System.Drawing.Point(2, 52)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnSuchen, Me.btnEnde})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(738, 504)
        Me.utcPGM.TabIndex = 35
        UltraTab1.Key = "SUCHE-VS"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "über Verschlagwortung"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnSuchen)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(734, 478)
        '
        'GLELOSUCHE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(740, 585)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSRelease = "01.00"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLELOSUCHE"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "ELO - Suche"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.ucboELO_MASKID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugMaskenFelder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnAusgabeExcel.ResumeLayout(False)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents mnuPGM As MenuStrip
    Friend WithEvents tsmiHilfe As ToolStripMenuItem
    Friend WithEvents tsmiHilfeInfo As ToolStripMenuItem
    Friend WithEvents tsmiHilfeHilfe As ToolStripMenuItem
    Friend WithEvents tipFTaste As ToolTip
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugMaskenFelder As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents btnEnde As Button
    Friend WithEvents btnSuchen As Button
    Friend WithEvents toolstripPGM As ToolStrip
    Friend WithEvents tsbNeu As ToolStripButton
    Friend WithEvents tsbSpeichern As ToolStripButton
    Friend WithEvents tsbLoeschen As ToolStripButton
    Friend WithEvents tsbEnde As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsbSuchen As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tsbHardCopy As ToolStripButton
    Friend WithEvents tsmiMaske As ToolStripMenuItem
    Friend WithEvents tsmiMaskeSuchen As ToolStripMenuItem
    Friend WithEvents tsmiMaskeNeuerSatz As ToolStripMenuItem
    Friend WithEvents tsmiMaskeSpeichern As ToolStripMenuItem
    Friend WithEvents tsmiMaskeLoeschen As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents tsmiMaskeBeenden As ToolStripMenuItem
    Friend WithEvents cmnAusgabeExcel As ContextMenuStrip
    Friend WithEvents tsmiAusgabeExcel As ToolStripMenuItem
    Friend WithEvents tsmiMaskeMaskeNeueSuche As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ucboELO_MASKID As CYLARIA.ENTW.iBS.iBSuCombo
End Class
