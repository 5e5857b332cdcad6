Imports GL
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLARCHIVIEREN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLARCHIVIEREN))
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.splitPGM = New System.Windows.Forms.SplitContainer()
        Me.ugBenutzer = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ugKennwort = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.IBSuLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.uteKommentar = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uchkEinzeln = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uchkLoeschen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uchkVerzeichnis = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.ugDokumente = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.btnDokumente = New System.Windows.Forms.Button()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uteSuchen = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.ugAdressen = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.btnNeu = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiFunktionen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiGLBARCODE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.fswPGM = New System.IO.FileSystemWatcher()
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.splitPGM.Panel1.SuspendLayout()
        Me.splitPGM.Panel2.SuspendLayout()
        Me.splitPGM.SuspendLayout()
        CType(Me.ugBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugKennwort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteKommentar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugDokumente, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.uteSuchen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugAdressen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.fswPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.splitPGM)
        Me.UltraTabPageControl1.Controls.Add(Me.btnNeu)
        Me.UltraTabPageControl1.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl1.Controls.Add(Me.btnSpeichern)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(968, 610)
        '
        'splitPGM
        '
        Me.splitPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitPGM.Location = New System.Drawing.Point(3, 3)
        Me.splitPGM.Name = "splitPGM"
        Me.splitPGM.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitPGM.Panel1
        '
        Me.splitPGM.Panel1.Controls.Add(Me.ugBenutzer)
        Me.splitPGM.Panel1.Controls.Add(Me.ugKennwort)
        Me.splitPGM.Panel1.Controls.Add(Me.IBSuLabel1)
        Me.splitPGM.Panel1.Controls.Add(Me.uteKommentar)
        '
        'splitPGM.Panel2
        '
        Me.splitPGM.Panel2.Controls.Add(Me.uchkEinzeln)
        Me.splitPGM.Panel2.Controls.Add(Me.uchkLoeschen)
        Me.splitPGM.Panel2.Controls.Add(Me.uchkVerzeichnis)
        Me.splitPGM.Panel2.Controls.Add(Me.ugDokumente)
        Me.splitPGM.Panel2.Controls.Add(Me.btnDokumente)
        Me.splitPGM.Size = New System.Drawing.Size(962, 575)
        Me.splitPGM.SplitterDistance = 246
        Me.splitPGM.TabIndex = 148
        '
        'ugBenutzer
        '
        Me.ugBenutzer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugBenutzer.Location = New System.Drawing.Point(487, 30)
        Me.ugBenutzer.Name = "ugBenutzer"
        Me.ugBenutzer.Size = New System.Drawing.Size(470, 205)
        Me.ugBenutzer.TabIndex = 145
        Me.ugBenutzer.Text = "Benutzer"
        '
        'ugKennwort
        '
        Me.ugKennwort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugKennwort.Location = New System.Drawing.Point(3, 30)
        Me.ugKennwort.Name = "ugKennwort"
        Me.ugKennwort.Size = New System.Drawing.Size(478, 205)
        Me.ugKennwort.TabIndex = 144
        Me.ugKennwort.Text = "Kennworte"
        '
        'IBSuLabel1
        '
        Appearance1.TextVAlignAsString = "Middle"
        Me.IBSuLabel1.Appearance = Appearance1
        Me.IBSuLabel1.AutoSize = True
        Me.IBSuLabel1.Location = New System.Drawing.Point(3, 7)
        Me.IBSuLabel1.Name = "IBSuLabel1"
        Me.IBSuLabel1.Size = New System.Drawing.Size(63, 14)
        Me.IBSuLabel1.TabIndex = 142
        Me.IBSuLabel1.Text = "Kommentar"
        '
        'uteKommentar
        '
        Me.uteKommentar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteKommentar.Location = New System.Drawing.Point(72, 3)
        Me.uteKommentar.MaxLength = 40
        Me.uteKommentar.Name = "uteKommentar"
        Me.uteKommentar.ShowOverflowIndicator = True
        Me.uteKommentar.Size = New System.Drawing.Size(885, 21)
        Me.uteKommentar.TabIndex = 143
        '
        'uchkEinzeln
        '
        Me.uchkEinzeln.Location = New System.Drawing.Point(160, 4)
        Me.uchkEinzeln.Name = "uchkEinzeln"
        Me.uchkEinzeln.Size = New System.Drawing.Size(311, 20)
        Me.uchkEinzeln.TabIndex = 149
        Me.uchkEinzeln.Text = "jede Datei einzeln archivieren (Kommentar = Dateiname)"
        '
        'uchkLoeschen
        '
        Me.uchkLoeschen.Enabled = False
        Me.uchkLoeschen.Location = New System.Drawing.Point(477, 4)
        Me.uchkLoeschen.Name = "uchkLoeschen"
        Me.uchkLoeschen.Size = New System.Drawing.Size(209, 20)
        Me.uchkLoeschen.TabIndex = 148
        Me.uchkLoeschen.Text = "Datei nach dem Archivieren löschen"
        '
        'uchkVerzeichnis
        '
        Me.uchkVerzeichnis.Location = New System.Drawing.Point(3, 4)
        Me.uchkVerzeichnis.Name = "uchkVerzeichnis"
        Me.uchkVerzeichnis.Size = New System.Drawing.Size(151, 20)
        Me.uchkVerzeichnis.TabIndex = 147
        Me.uchkVerzeichnis.Text = "Verzeichnis überwachen"
        '
        'ugDokumente
        '
        Me.ugDokumente.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugDokumente.Location = New System.Drawing.Point(3, 32)
        Me.ugDokumente.Name = "ugDokumente"
        Me.ugDokumente.Size = New System.Drawing.Size(954, 280)
        Me.ugDokumente.TabIndex = 145
        Me.ugDokumente.Text = "Dokumente"
        '
        'btnDokumente
        '
        Me.btnDokumente.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDokumente.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnDokumente.Location = New System.Drawing.Point(692, 3)
        Me.btnDokumente.Name = "btnDokumente"
        Me.btnDokumente.Size = New System.Drawing.Size(265, 23)
        Me.btnDokumente.TabIndex = 146
        Me.btnDokumente.TabStop = False
        Me.btnDokumente.Text = "Dokumente auswählen"
        Me.btnDokumente.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.uteSuchen)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl2.Controls.Add(Me.ugAdressen)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(968, 610)
        '
        'uteSuchen
        '
        Me.uteSuchen.Location = New System.Drawing.Point(83, 553)
        Me.uteSuchen.Name = "uteSuchen"
        Me.uteSuchen.Size = New System.Drawing.Size(205, 21)
        Me.uteSuchen.TabIndex = 150
        '
        'UltraLabel1
        '
        Me.UltraLabel1.AutoSize = True
        Me.UltraLabel1.Location = New System.Drawing.Point(5, 556)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(72, 14)
        Me.UltraLabel1.TabIndex = 149
        Me.UltraLabel1.Text = "Volltextsuche"
        '
        'ugAdressen
        '
        Me.ugAdressen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugAdressen.Location = New System.Drawing.Point(2, 3)
        Me.ugAdressen.Name = "ugAdressen"
        Me.ugAdressen.Size = New System.Drawing.Size(963, 544)
        Me.ugAdressen.TabIndex = 148
        Me.ugAdressen.Text = "Adressen"
        '
        'btnNeu
        '
        Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNeu.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnNeu.Location = New System.Drawing.Point(6, 584)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu.TabIndex = 147
        Me.btnNeu.TabStop = False
        Me.btnNeu.Text = "Neu"
        Me.btnNeu.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnEnde.Location = New System.Drawing.Point(804, 584)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 2
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(885, 584)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 1
        Me.btnSpeichern.TabStop = False
        Me.btnSpeichern.Text = "OK"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFunktionen, Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(972, 24)
        Me.mnuPGM.TabIndex = 140
        Me.mnuPGM.Text = "mnuPGM"
        '
        'tsmiFunktionen
        '
        Me.tsmiFunktionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiGLBARCODE})
        Me.tsmiFunktionen.Name = "tsmiFunktionen"
        Me.tsmiFunktionen.Size = New System.Drawing.Size(72, 20)
        Me.tsmiFunktionen.Text = "Funktionen"
        '
        'tsmiGLBARCODE
        '
        Me.tsmiGLBARCODE.Name = "tsmiGLBARCODE"
        Me.tsmiGLBARCODE.Size = New System.Drawing.Size(218, 22)
        Me.tsmiGLBARCODE.Text = "Barcode-Aufkleber erstellen"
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
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(972, 25)
        Me.toolstripPGM.TabIndex = 141
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Image = My.Resources.Resources.new_16
        Me.tsbNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNeu.Name = "tsbNeu"
        Me.tsbNeu.Size = New System.Drawing.Size(23, 22)
        Me.tsbNeu.Text = "Neues Symbol"
        Me.tsbNeu.ToolTipText = "Neues Archivierung"
        '
        'tsbSpeichern
        '
        Me.tsbSpeichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSpeichern.Image = My.Resources.Resources.save_16
        Me.tsbSpeichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSpeichern.Name = "tsbSpeichern"
        Me.tsbSpeichern.Size = New System.Drawing.Size(23, 22)
        Me.tsbSpeichern.Text = "Speichern"
        Me.tsbSpeichern.ToolTipText = "Speichern"
        '
        'tsbLoeschen
        '
        Me.tsbLoeschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLoeschen.Enabled = False
        Me.tsbLoeschen.Image = My.Resources.Resources.trash_16
        Me.tsbLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoeschen.Name = "tsbLoeschen"
        Me.tsbLoeschen.Size = New System.Drawing.Size(23, 22)
        Me.tsbLoeschen.Text = "Löschen"
        '
        'tsbEnde
        '
        Me.tsbEnde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnde.Image = My.Resources.Resources.close_16
        Me.tsbEnde.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnde.Name = "tsbEnde"
        Me.tsbEnde.Size = New System.Drawing.Size(23, 22)
        Me.tsbEnde.Text = "Ende"
        '
        'tsbSuchen
        '
        Me.tsbSuchen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSuchen.Enabled = False
        Me.tsbSuchen.Image = My.Resources.Resources.srch_16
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
        Me.tsbHardCopy.Image = My.Resources.Resources.camera
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        '
        'fswPGM
        '
        Me.fswPGM.EnableRaisingEvents = True
        Me.fswPGM.NotifyFilter = System.IO.NotifyFilters.FileName
        Me.fswPGM.SynchronizingObject = Me
        '
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl2)
        Me.utcPGM.Location = New System.Drawing.Point(0, 52)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnNeu, Me.btnEnde, Me.btnSpeichern})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(972, 636)
        Me.utcPGM.TabIndex = 149
        UltraTab1.Key = "HAUPT"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Hauptdaten"
        UltraTab2.Key = "ADRESSEN"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Adressen"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnNeu)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnSpeichern)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(968, 610)
        '
        'GLARCHIVIEREN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(972, 715)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLARCHIVIEREN"
        Me.Text = "Dokumente archivieren"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.splitPGM.Panel1.ResumeLayout(False)
        Me.splitPGM.Panel1.PerformLayout()
        Me.splitPGM.Panel2.ResumeLayout(False)
        Me.splitPGM.ResumeLayout(False)
        CType(Me.ugBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugKennwort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteKommentar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugDokumente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.uteSuchen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugAdressen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        CType(Me.fswPGM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents IBSuLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uteKommentar As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ugKennwort As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents ugDokumente As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnDokumente As System.Windows.Forms.Button
    Friend WithEvents btnNeu As System.Windows.Forms.Button
    Friend WithEvents splitPGM As System.Windows.Forms.SplitContainer
    Friend WithEvents uchkVerzeichnis As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents fswPGM As System.IO.FileSystemWatcher
    Friend WithEvents uchkLoeschen As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugBenutzer As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugAdressen As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents uteSuchen As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents uchkEinzeln As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents tsmiFunktionen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiGLBARCODE As System.Windows.Forms.ToolStripMenuItem
End Class
