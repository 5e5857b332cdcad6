<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLVERFAHRENHISTORIE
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLVERFAHRENHISTORIE))
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfeHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfeInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEnde = New Infragistics.Win.Misc.UltraButton()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ugAnzeige = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.cmnuAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnArbeitsliste = New System.Windows.Forms.Button()
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.mnuPGM.SuspendLayout()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuAnzeige.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHilfe})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(653, 24)
        Me.mnuPGM.TabIndex = 19
        Me.mnuPGM.Text = "MenuStrip1"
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
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnEnde.Location = New System.Drawing.Point(566, 293)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 2
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "Ende"
        '
        'ugAnzeige
        '
        Me.ugAnzeige.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ugAnzeige.ContextMenuStrip = Me.cmnuAnzeige
        Me.ugAnzeige.Location = New System.Drawing.Point(12, 27)
        Me.ugAnzeige.Name = "ugAnzeige"
        Me.ugAnzeige.Size = New System.Drawing.Size(629, 259)
        Me.ugAnzeige.TabIndex = 1
        '
        'cmnuAnzeige
        '
        Me.cmnuAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiClipboard})
        Me.cmnuAnzeige.Name = "cmnuAnzeige"
        Me.cmnuAnzeige.Size = New System.Drawing.Size(304, 26)
        '
        'tsmiClipboard
        '
        Me.tsmiClipboard.Name = "tsmiClipboard"
        Me.tsmiClipboard.Size = New System.Drawing.Size(303, 22)
        Me.tsmiClipboard.Text = "Zusatzhinweis in die Zwischenablage kopieren"
        '
        'btnArbeitsliste
        '
        Me.btnArbeitsliste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnArbeitsliste.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnArbeitsliste.Location = New System.Drawing.Point(12, 292)
        Me.btnArbeitsliste.Name = "btnArbeitsliste"
        Me.btnArbeitsliste.Size = New System.Drawing.Size(75, 24)
        Me.btnArbeitsliste.TabIndex = 159
        Me.btnArbeitsliste.Text = "Arbeitsliste"
        Me.btnArbeitsliste.UseVisualStyleBackColor = True
        '
        'GLVERFAHRENHISTORIE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(653, 345)
        Me.Controls.Add(Me.btnArbeitsliste)
        Me.Controls.Add(Me.ugAnzeige)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.btnEnde)
        Me.iBSRelease = "01.00"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLVERFAHRENHISTORIE"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Verfahrenhistorie"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.ugAnzeige, 0)
        Me.Controls.SetChildIndex(Me.btnArbeitsliste, 0)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuAnzeige.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEnde As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents ugAnzeige As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnArbeitsliste As System.Windows.Forms.Button
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents cmnuAnzeige As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiClipboard As System.Windows.Forms.ToolStripMenuItem
End Class
