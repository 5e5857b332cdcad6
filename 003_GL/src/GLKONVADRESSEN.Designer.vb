<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLKONVADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container
        Dim Tab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLKONVADRESSEN))
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.btnBANKVERB = New CYLARIA.ENTW.iBS.iBSButton
        Me.ugBANKVERB = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.ugFREISTELLUNG = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.btnFREISTELLUNG = New CYLARIA.ENTW.iBS.iBSButton
        Me.btnEnde = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.mnuPGM = New System.Windows.Forms.MenuStrip
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.btnArbeitsliste = New CYLARIA.ENTW.iBS.iBSButton
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.ugBANKVERB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.ugFREISTELLUNG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.btnBANKVERB)
        Me.UltraTabPageControl1.Controls.Add(Me.ugBANKVERB)
        Me.UltraTabPageControl1.Controls.Add(Me.btnArbeitsliste)
        Me.UltraTabPageControl1.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl1.Controls.Add(Me.btnOK)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(988, 561)
        '
        'btnBANKVERB
        '
        Me.btnBANKVERB.Location = New System.Drawing.Point(3, 3)
        Me.btnBANKVERB.Name = "btnBANKVERB"
        Me.btnBANKVERB.Size = New System.Drawing.Size(194, 23)
        Me.btnBANKVERB.TabIndex = 10
        Me.btnBANKVERB.Text = "Bankverbindungen ermitteln"
        Me.btnBANKVERB.UseVisualStyleBackColor = True
        '
        'ugBANKVERB
        '
        Me.ugBANKVERB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ugBANKVERB.iBSHilfe_Einsprung = Nothing
        Me.ugBANKVERB.iBSMerkmal01 = Nothing
        Me.ugBANKVERB.iBSMerkmal02 = Nothing
        Me.ugBANKVERB.Location = New System.Drawing.Point(3, 32)
        Me.ugBANKVERB.Name = "ugBANKVERB"
        Me.ugBANKVERB.Size = New System.Drawing.Size(982, 497)
        Me.ugBANKVERB.TabIndex = 9
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.ugFREISTELLUNG)
        Me.UltraTabPageControl3.Controls.Add(Me.btnFREISTELLUNG)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(988, 561)
        '
        'ugFREISTELLUNG
        '
        Me.ugFREISTELLUNG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ugFREISTELLUNG.iBSHilfe_Einsprung = Nothing
        Me.ugFREISTELLUNG.iBSMerkmal01 = Nothing
        Me.ugFREISTELLUNG.iBSMerkmal02 = Nothing
        Me.ugFREISTELLUNG.Location = New System.Drawing.Point(3, 32)
        Me.ugFREISTELLUNG.Name = "ugFREISTELLUNG"
        Me.ugFREISTELLUNG.Size = New System.Drawing.Size(982, 497)
        Me.ugFREISTELLUNG.TabIndex = 12
        '
        'btnFREISTELLUNG
        '
        Me.btnFREISTELLUNG.Location = New System.Drawing.Point(3, 3)
        Me.btnFREISTELLUNG.Name = "btnFREISTELLUNG"
        Me.btnFREISTELLUNG.Size = New System.Drawing.Size(194, 23)
        Me.btnFREISTELLUNG.TabIndex = 11
        Me.btnFREISTELLUNG.Text = "Bauabzugsteuerdaten ermitteln"
        Me.btnFREISTELLUNG.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnEnde.Location = New System.Drawing.Point(819, 535)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(80, 23)
        Me.btnEnde.TabIndex = 10
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(905, 535)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 23)
        Me.btnOK.TabIndex = 9
        Me.btnOK.TabStop = False
        Me.btnOK.Text = "Schreiben"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(968, 627)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(992, 24)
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
        Me.toolstripPGM.Size = New System.Drawing.Size(992, 25)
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
        Me.tsbNeu.Text = "Neues Symbol"
        Me.tsbNeu.ToolTipText = "Neues Archivierung"
        '
        'tsbSpeichern
        '
        Me.tsbSpeichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSpeichern.Enabled = False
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
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl3)
        Me.utcPGM.Location = New System.Drawing.Point(0, 52)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnArbeitsliste, Me.btnEnde, Me.btnOK})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(992, 587)
        Me.utcPGM.TabIndex = 0
        Tab1.Key = "BANKVERB"
        Tab1.TabPage = Me.UltraTabPageControl1
        Tab1.Text = "Bankverbindungen"
        Tab2.Key = "FREISTELLUNG"
        Tab2.TabPage = Me.UltraTabPageControl3
        Tab2.Text = "Bauabzugsteuer"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab1, Tab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnArbeitsliste)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnOK)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(988, 561)
        '
        'btnArbeitsliste
        '
        Me.btnArbeitsliste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnArbeitsliste.Location = New System.Drawing.Point(3, 535)
        Me.btnArbeitsliste.Name = "btnArbeitsliste"
        Me.btnArbeitsliste.Size = New System.Drawing.Size(75, 23)
        Me.btnArbeitsliste.TabIndex = 11
        Me.btnArbeitsliste.Text = "Arbeitsliste"
        Me.btnArbeitsliste.UseVisualStyleBackColor = True
        '
        'GLKONVADRESSEN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(992, 666)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "GLKONVADRESSEN"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Konvertierungen für die Adressen"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.ugBANKVERB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.ugFREISTELLUNG, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnBANKVERB As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ugBANKVERB As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugFREISTELLUNG As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents btnFREISTELLUNG As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnArbeitsliste As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
End Class
