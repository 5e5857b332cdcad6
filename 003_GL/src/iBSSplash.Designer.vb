<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class iBSSplash
   Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(iBSSplash))
        Me.piciBS = New System.Windows.Forms.PictureBox()
        Me.lblText = New CYLARIA.ENTW.iBS.iBSLabel()
        CType(Me.piciBS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'piciBS
        '
        Me.piciBS.Image = CType(resources.GetObject("piciBS.Image"), System.Drawing.Image)
        Me.piciBS.Location = New System.Drawing.Point(0, 0)
        Me.piciBS.Name = "piciBS"
        Me.piciBS.Size = New System.Drawing.Size(470, 159)
        Me.piciBS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.piciBS.TabIndex = 0
        Me.piciBS.TabStop = False
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.iBSMerkmal01 = Nothing
        Me.lblText.iBSMerkmal02 = Nothing
        Me.lblText.Location = New System.Drawing.Point(285, 67)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(0, 13)
        Me.lblText.TabIndex = 1
        '
        'iBSSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(470, 158)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.piciBS)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "iBSSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "i B S"
        CType(Me.piciBS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents piciBS As System.Windows.Forms.PictureBox
    Friend WithEvents lblText As CYLARIA.ENTW.iBS.iBSLabel

#End Region

End Class
