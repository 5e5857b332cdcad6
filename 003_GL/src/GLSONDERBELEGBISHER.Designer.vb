Imports System.ComponentModel
Imports System.Windows

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLSONDERBELEGBISHER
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLSONDERBELEGBISHER))
        Me.ugBisher = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.cmnuClipboard = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmi2Clipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnF8 = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnArbeitsliste = New System.Windows.Forms.Button()
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.btnManuelle = New System.Windows.Forms.Button()
        CType(Me.ugBisher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuClipboard.SuspendLayout()
        Me.SuspendLayout()
        '
        'ugBisher
        '
        Me.ugBisher.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugBisher.ContextMenuStrip = Me.cmnuClipboard
        Me.ugBisher.iBSHilfe_Einsprung = Nothing
        Me.ugBisher.iBSMerkmal01 = Nothing
        Me.ugBisher.iBSMerkmal02 = Nothing
        Me.ugBisher.Location = New System.Drawing.Point(5, 12)
        Me.ugBisher.Name = "ugBisher"
        Me.ugBisher.Size = New System.Drawing.Size(962, 642)
        Me.ugBisher.TabIndex = 0
        '
        'cmnuClipboard
        '
        Me.cmnuClipboard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmi2Clipboard})
        Me.cmnuClipboard.Name = "cmnuClipboard"
        Me.cmnuClipboard.Size = New System.Drawing.Size(319, 26)
        '
        'tsmi2Clipboard
        '
        Me.tsmi2Clipboard.Name = "tsmi2Clipboard"
        Me.tsmi2Clipboard.Size = New System.Drawing.Size(318, 22)
        Me.tsmi2Clipboard.Text = "Belegnummer in die Zwischenablage kopieren"
        '
        'btnF8
        '
        Me.btnF8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnF8.Enabled = False
        Me.btnF8.Location = New System.Drawing.Point(892, 660)
        Me.btnF8.Name = "btnF8"
        Me.btnF8.Size = New System.Drawing.Size(75, 23)
        Me.btnF8.TabIndex = 13
        Me.btnF8.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(811, 660)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 14
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'fbd
        '
        Me.fbd.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.fbd.ShowNewFolderButton = False
        '
        'btnArbeitsliste
        '
        Me.btnArbeitsliste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnArbeitsliste.Location = New System.Drawing.Point(5, 659)
        Me.btnArbeitsliste.Name = "btnArbeitsliste"
        Me.btnArbeitsliste.Size = New System.Drawing.Size(115, 24)
        Me.btnArbeitsliste.TabIndex = 40
        Me.btnArbeitsliste.Text = "Ausgabe nach Excel"
        '
        'xlsAusgabe
        '
        '
        'btnManuelle
        '
        Me.btnManuelle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnManuelle.Location = New System.Drawing.Point(189, 659)
        Me.btnManuelle.Name = "btnManuelle"
        Me.btnManuelle.Size = New System.Drawing.Size(269, 24)
        Me.btnManuelle.TabIndex = 41
        Me.btnManuelle.Text = "Manuelle Vergabe eines Sonderbelegs"
        '
        'GLSONDERBELEGBISHER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(979, 712)
        Me.Controls.Add(Me.btnManuelle)
        Me.Controls.Add(Me.ugBisher)
        Me.Controls.Add(Me.btnArbeitsliste)
        Me.Controls.Add(Me.btnF8)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLSONDERBELEGBISHER"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bisherige Sonderbelege"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnF8, 0)
        Me.Controls.SetChildIndex(Me.btnArbeitsliste, 0)
        Me.Controls.SetChildIndex(Me.ugBisher, 0)
        Me.Controls.SetChildIndex(Me.btnManuelle, 0)
        CType(Me.ugBisher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuClipboard.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents btnF8 As System.Windows.Forms.Button
    Friend WithEvents ugBisher As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents btnArbeitsliste As System.Windows.Forms.Button
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents btnManuelle As System.Windows.Forms.Button
    Friend WithEvents cmnuClipboard As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmi2Clipboard As System.Windows.Forms.ToolStripMenuItem
End Class
