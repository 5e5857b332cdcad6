<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLSDSADRESSEN
    Inherits System.Windows.Forms.Form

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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLSDSADRESSEN))
		Me.btnEnde = New System.Windows.Forms.Button()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.ugAdressen = New Infragistics.Win.UltraWinGrid.UltraGrid()
		Me.mnuPGM = New System.Windows.Forms.MenuStrip()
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
		Me.uteSuchen = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
		Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
		CType(Me.ugAdressen, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.mnuPGM.SuspendLayout()
		Me.toolstripPGM.SuspendLayout()
		CType(Me.fswPGM, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.uteSuchen, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'btnEnde
		'
		Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnEnde.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnEnde.Location = New System.Drawing.Point(804, 677)
		Me.btnEnde.Name = "btnEnde"
		Me.btnEnde.Size = New System.Drawing.Size(76, 23)
		Me.btnEnde.TabIndex = 2
		Me.btnEnde.TabStop = False
		Me.btnEnde.Text = "Ende"
		Me.btnEnde.UseVisualStyleBackColor = True
		'
		'btnOK
		'
		Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnOK.Location = New System.Drawing.Point(885, 677)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(75, 23)
		Me.btnOK.TabIndex = 1
		Me.btnOK.TabStop = False
		Me.btnOK.Text = "OK"
		Me.btnOK.UseVisualStyleBackColor = True
		'
		'ugAdressen
		'
		Me.ugAdressen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ugAdressen.Location = New System.Drawing.Point(0, 51)
		Me.ugAdressen.Name = "ugAdressen"
		Me.ugAdressen.Size = New System.Drawing.Size(972, 616)
		Me.ugAdressen.TabIndex = 148
		'
		'mnuPGM
		'
		Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZ})
		Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
		Me.mnuPGM.Name = "mnuPGM"
		Me.mnuPGM.Size = New System.Drawing.Size(972, 24)
		Me.mnuPGM.TabIndex = 140
		Me.mnuPGM.Text = "mnuPGM"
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
		Me.tsbNeu.Enabled = False
		Me.tsbNeu.Image = Global.GL.My.Resources.Resources.new_16
		Me.tsbNeu.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbNeu.Name = "tsbNeu"
		Me.tsbNeu.Size = New System.Drawing.Size(23, 22)
		Me.tsbNeu.Text = "Neues Symbol"
		Me.tsbNeu.ToolTipText = "Neues Archivierung"
		'
		'tsbSpeichern
		'
		Me.tsbSpeichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbSpeichern.Enabled = False
		Me.tsbSpeichern.Image = Global.GL.My.Resources.Resources.save_16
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
		Me.tsbLoeschen.Image = Global.GL.My.Resources.Resources.trash_16
		Me.tsbLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbLoeschen.Name = "tsbLoeschen"
		Me.tsbLoeschen.Size = New System.Drawing.Size(23, 22)
		Me.tsbLoeschen.Text = "Löschen"
		'
		'tsbEnde
		'
		Me.tsbEnde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbEnde.Image = Global.GL.My.Resources.Resources.close_16
		Me.tsbEnde.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbEnde.Name = "tsbEnde"
		Me.tsbEnde.Size = New System.Drawing.Size(23, 22)
		Me.tsbEnde.Text = "Ende"
		'
		'tsbSuchen
		'
		Me.tsbSuchen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbSuchen.Enabled = False
		Me.tsbSuchen.Image = Global.GL.My.Resources.Resources.srch_16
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
		Me.tsbHardCopy.Image = Global.GL.My.Resources.Resources.camera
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
		'uteSuchen
		'
		Me.uteSuchen.Location = New System.Drawing.Point(83, 677)
		Me.uteSuchen.Name = "uteSuchen"
		Me.uteSuchen.Size = New System.Drawing.Size(205, 21)
		Me.uteSuchen.TabIndex = 152
		'
		'UltraLabel1
		'
		Me.UltraLabel1.AutoSize = True
		Me.UltraLabel1.Location = New System.Drawing.Point(5, 680)
		Me.UltraLabel1.Name = "UltraLabel1"
		Me.UltraLabel1.Size = New System.Drawing.Size(72, 14)
		Me.UltraLabel1.TabIndex = 151
		Me.UltraLabel1.Text = "Volltextsuche"
		'
		'GLSDSADRESSEN
		'
		Me.ClientSize = New System.Drawing.Size(972, 708)
		Me.Controls.Add(Me.uteSuchen)
		Me.Controls.Add(Me.UltraLabel1)
		Me.Controls.Add(Me.btnEnde)
		Me.Controls.Add(Me.ugAdressen)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.toolstripPGM)
		Me.Controls.Add(Me.mnuPGM)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "GLSDSADRESSEN"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Adressen"
		CType(Me.ugAdressen, System.ComponentModel.ISupportInitialize).EndInit()
		Me.mnuPGM.ResumeLayout(False)
		Me.mnuPGM.PerformLayout()
		Me.toolstripPGM.ResumeLayout(False)
		Me.toolstripPGM.PerformLayout()
		CType(Me.fswPGM, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.uteSuchen, System.ComponentModel.ISupportInitialize).EndInit()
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
	Friend WithEvents btnOK As Button
	Friend WithEvents btnEnde As Button
	Friend WithEvents tsbLoeschen As ToolStripButton
	Friend WithEvents tsmiFZ As ToolStripMenuItem
	Friend WithEvents tsmiFZHilfe As ToolStripMenuItem
	Friend WithEvents tipFTaste As ToolTip
	Friend WithEvents fswPGM As IO.FileSystemWatcher
	Friend WithEvents ugAdressen As Infragistics.Win.UltraWinGrid.UltraGrid
	Friend WithEvents uteSuchen As Infragistics.Win.UltraWinEditors.UltraTextEditor
	Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
End Class
