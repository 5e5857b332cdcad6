<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_image
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PB_Projekt_bilder = New System.Windows.Forms.PictureBox()
        Me.bt_show_image = New System.Windows.Forms.Button()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tb_ZEILEN_NR = New System.Windows.Forms.TextBox()
        Me.bt_ns = New System.Windows.Forms.Button()
        Me.bt_as = New System.Windows.Forms.Button()
        Me.bt_db = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.bt_no_show = New System.Windows.Forms.Button()
        CType(Me.PB_Projekt_bilder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'PB_Projekt_bilder
        '
        Me.PB_Projekt_bilder.Location = New System.Drawing.Point(7, 12)
        Me.PB_Projekt_bilder.Name = "PB_Projekt_bilder"
        Me.PB_Projekt_bilder.Size = New System.Drawing.Size(604, 349)
        Me.PB_Projekt_bilder.TabIndex = 0
        Me.PB_Projekt_bilder.TabStop = False
        '
        'bt_show_image
        '
        Me.bt_show_image.Location = New System.Drawing.Point(7, 9)
        Me.bt_show_image.Name = "bt_show_image"
        Me.bt_show_image.Size = New System.Drawing.Size(147, 41)
        Me.bt_show_image.TabIndex = 1
        Me.bt_show_image.Text = "Bilder des Projekt"
        Me.bt_show_image.UseVisualStyleBackColor = True
        '
        'Timer
        '
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(628, 324)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(147, 37)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Speichern"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(631, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Zeile-Nr:"
        '
        'tb_ZEILEN_NR
        '
        Me.tb_ZEILEN_NR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tb_ZEILEN_NR.Location = New System.Drawing.Point(684, 12)
        Me.tb_ZEILEN_NR.Name = "tb_ZEILEN_NR"
        Me.tb_ZEILEN_NR.Size = New System.Drawing.Size(91, 13)
        Me.tb_ZEILEN_NR.TabIndex = 4
        '
        'bt_ns
        '
        Me.bt_ns.Location = New System.Drawing.Point(7, 169)
        Me.bt_ns.Name = "bt_ns"
        Me.bt_ns.Size = New System.Drawing.Size(147, 37)
        Me.bt_ns.TabIndex = 5
        Me.bt_ns.Text = "nichts speichern"
        Me.bt_ns.UseVisualStyleBackColor = True
        '
        'bt_as
        '
        Me.bt_as.Location = New System.Drawing.Point(7, 117)
        Me.bt_as.Name = "bt_as"
        Me.bt_as.Size = New System.Drawing.Size(147, 37)
        Me.bt_as.TabIndex = 6
        Me.bt_as.Text = "alle Bilder speichern"
        Me.bt_as.UseVisualStyleBackColor = True
        '
        'bt_db
        '
        Me.bt_db.Location = New System.Drawing.Point(7, 65)
        Me.bt_db.Name = "bt_db"
        Me.bt_db.Size = New System.Drawing.Size(147, 37)
        Me.bt_db.TabIndex = 7
        Me.bt_db.Text = "in Datenbank speichern"
        Me.bt_db.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.bt_show_image)
        Me.Panel1.Controls.Add(Me.bt_ns)
        Me.Panel1.Controls.Add(Me.bt_as)
        Me.Panel1.Controls.Add(Me.bt_db)
        Me.Panel1.Location = New System.Drawing.Point(617, 55)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(164, 221)
        Me.Panel1.TabIndex = 8
        '
        'bt_no_show
        '
        Me.bt_no_show.Location = New System.Drawing.Point(628, 281)
        Me.bt_no_show.Name = "bt_no_show"
        Me.bt_no_show.Size = New System.Drawing.Size(147, 37)
        Me.bt_no_show.TabIndex = 9
        Me.bt_no_show.Text = "Speichern / nicht mehr zeigen"
        Me.bt_no_show.UseVisualStyleBackColor = True
        '
        'frm_image
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(787, 378)
        Me.Controls.Add(Me.bt_no_show)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tb_ZEILEN_NR)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PB_Projekt_bilder)
        Me.Name = "frm_image"
        Me.Text = "Gaeb 2000 - Projektbilder"
        CType(Me.PB_Projekt_bilder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PB_Projekt_bilder As System.Windows.Forms.PictureBox
    Friend WithEvents bt_show_image As System.Windows.Forms.Button
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tb_ZEILEN_NR As System.Windows.Forms.TextBox
    Friend WithEvents bt_ns As System.Windows.Forms.Button
    Friend WithEvents bt_as As System.Windows.Forms.Button
    Friend WithEvents bt_db As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents bt_no_show As System.Windows.Forms.Button
End Class
