<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class iZALLELIN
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(iZALLELIN))
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.cmnuLogo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiKundenKuerzel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiLizenzenVerwalten = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ugAnzeige = New CYLARIA.ENTW.iBS.iBSuGrid()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuLogo.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LogoPictureBox.ContextMenuStrip = Me.cmnuLogo
        Me.LogoPictureBox.Image = CType(resources.GetObject("LogoPictureBox.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(12, 12)
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.Size = New System.Drawing.Size(270, 270)
        Me.LogoPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.LogoPictureBox.TabIndex = 2
        Me.LogoPictureBox.TabStop = False
        '
        'cmnuLogo
        '
        Me.cmnuLogo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiKundenKuerzel, Me.tsmiLizenzenVerwalten})
        Me.cmnuLogo.Name = "cmnuLogo"
        Me.cmnuLogo.Size = New System.Drawing.Size(201, 70)
        '
        'tsmiKundenKuerzel
        '
        Me.tsmiKundenKuerzel.Name = "tsmiKundenKuerzel"
        Me.tsmiKundenKuerzel.Size = New System.Drawing.Size(200, 22)
        Me.tsmiKundenKuerzel.Text = "Kundenkürzel verwalten"
        '
        'tsmiLizenzenVerwalten
        '
        Me.tsmiLizenzenVerwalten.Name = "tsmiLizenzenVerwalten"
        Me.tsmiLizenzenVerwalten.Size = New System.Drawing.Size(200, 22)
        Me.tsmiLizenzenVerwalten.Text = "Lizenzen verwalten"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(12, 355)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(270, 101)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 288)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(270, 61)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'ugAnzeige
        '
        Me.ugAnzeige.iBSHilfe_Einsprung = Nothing
        Me.ugAnzeige.iBSMerkmal01 = Nothing
        Me.ugAnzeige.iBSMerkmal02 = Nothing
        Me.ugAnzeige.Location = New System.Drawing.Point(299, 12)
        Me.ugAnzeige.Name = "ugAnzeige"
        Me.ugAnzeige.Size = New System.Drawing.Size(603, 444)
        Me.ugAnzeige.TabIndex = 9
        '
        'iZALLELIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(914, 470)
        Me.Controls.Add(Me.ugAnzeige)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.iBSMitStatusStrip = False
        Me.iBSRelease = "01.00"
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "iZALLELIN"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.Text = "iBS - Geräteabrechnung"
        Me.Controls.SetChildIndex(Me.LogoPictureBox, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.ugAnzeige, 0)
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuLogo.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents ugAnzeige As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents cmnuLogo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiKundenKuerzel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiLizenzenVerwalten As System.Windows.Forms.ToolStripMenuItem

End Class
