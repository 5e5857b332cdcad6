<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class iBSForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        If disposing Then iBS_DropDownsEntsorgen(Me)
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(iBSForm))
        Me.iBS_StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ibs_tsslHinweis = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ibs_tsslAbstand = New System.Windows.Forms.ToolStripStatusLabel()
        Me.iBS_Fortschritt = New System.Windows.Forms.ToolStripProgressBar()
        Me.ibs_tsslF2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.iBS_StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'iBS_StatusStrip
        '
        Me.iBS_StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ibs_tsslHinweis, Me.ibs_tsslAbstand, Me.iBS_Fortschritt, Me.ibs_tsslF2})
        Me.iBS_StatusStrip.Location = New System.Drawing.Point(0, 247)
        Me.iBS_StatusStrip.Name = "iBS_StatusStrip"
        Me.iBS_StatusStrip.Size = New System.Drawing.Size(425, 26)
        Me.iBS_StatusStrip.SizingGrip = False
        Me.iBS_StatusStrip.TabIndex = 1
        '
        'ibs_tsslHinweis
        '
        Me.ibs_tsslHinweis.AutoSize = False
        Me.ibs_tsslHinweis.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ibs_tsslHinweis.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.ibs_tsslHinweis.Name = "ibs_tsslHinweis"
        Me.ibs_tsslHinweis.Size = New System.Drawing.Size(250, 21)
        Me.ibs_tsslHinweis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ibs_tsslAbstand
        '
        Me.ibs_tsslAbstand.AutoSize = False
        Me.ibs_tsslAbstand.Name = "ibs_tsslAbstand"
        Me.ibs_tsslAbstand.Size = New System.Drawing.Size(135, 21)
        Me.ibs_tsslAbstand.Spring = True
        '
        'iBS_Fortschritt
        '
        Me.iBS_Fortschritt.Name = "iBS_Fortschritt"
        Me.iBS_Fortschritt.Size = New System.Drawing.Size(100, 20)
        Me.iBS_Fortschritt.Visible = False
        '
        'ibs_tsslF2
        '
        Me.ibs_tsslF2.AutoSize = False
        Me.ibs_tsslF2.AutoToolTip = True
        Me.ibs_tsslF2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ibs_tsslF2.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.ibs_tsslF2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ibs_tsslF2.Name = "ibs_tsslF2"
        Me.ibs_tsslF2.Size = New System.Drawing.Size(25, 21)
        Me.ibs_tsslF2.ToolTipText = "Funktionstaste 2 aktiv"
        '
        'iBSForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(425, 273)
        Me.Controls.Add(Me.iBS_StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "iBSForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "iBSForm"
        Me.iBS_StatusStrip.ResumeLayout(False)
        Me.iBS_StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents ibs_tsslHinweis As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ibs_tsslAbstand As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents ibs_tsslF2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents iBS_Fortschritt As System.Windows.Forms.ToolStripProgressBar
    Public WithEvents iBS_StatusStrip As System.Windows.Forms.StatusStrip
End Class
