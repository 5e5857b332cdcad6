<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLBGWAKTI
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLBGWAKTI))
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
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
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ugAnzeige = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.btnArbeitsliste = New System.Windows.Forms.Button()
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(994, 24)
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
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(994, 25)
        Me.toolstripPGM.TabIndex = 141
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Enabled = False
        Me.tsbNeu.Image = My.Resources.Resources.new_16
        Me.tsbNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNeu.Name = "tsbNeu"
        Me.tsbNeu.Size = New System.Drawing.Size(23, 22)
        Me.tsbNeu.Text = "ToolStripButton1"
        Me.tsbNeu.ToolTipText = "Neu"
        '
        'tsbSpeichern
        '
        Me.tsbSpeichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSpeichern.Enabled = False
        Me.tsbSpeichern.Image = My.Resources.Resources.save_16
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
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
        Me.tsbHardCopy.ToolTipText = "Hardcopy"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnEnde.Location = New System.Drawing.Point(913, 501)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 24)
        Me.btnEnde.TabIndex = 151
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'ugAnzeige
        '
        Me.ugAnzeige.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugAnzeige.Location = New System.Drawing.Point(2, 52)
        Me.ugAnzeige.Name = "ugAnzeige"
        Me.ugAnzeige.Size = New System.Drawing.Size(986, 443)
        Me.ugAnzeige.TabIndex = 157
        '
        'btnArbeitsliste
        '
        Me.btnArbeitsliste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnArbeitsliste.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnArbeitsliste.Location = New System.Drawing.Point(2, 501)
        Me.btnArbeitsliste.Name = "btnArbeitsliste"
        Me.btnArbeitsliste.Size = New System.Drawing.Size(75, 24)
        Me.btnArbeitsliste.TabIndex = 158
        Me.btnArbeitsliste.Text = "Arbeitsliste"
        Me.btnArbeitsliste.UseVisualStyleBackColor = True
        '
        'GLBGWAKTI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(994, 554)
        Me.Controls.Add(Me.btnArbeitsliste)
        Me.Controls.Add(Me.ugAnzeige)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.mnuPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLBGWAKTI"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Hintergrundaktivitäten"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.ugAnzeige, 0)
        Me.Controls.SetChildIndex(Me.btnArbeitsliste, 0)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents ugAnzeige As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnArbeitsliste As System.Windows.Forms.Button
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
End Class
