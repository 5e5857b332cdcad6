<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_posart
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_posart))
        Me.dgv_pos_art = New System.Windows.Forms.DataGridView
        Me.tb_x_posart = New System.Windows.Forms.TextBox
        Me.tb_firma = New System.Windows.Forms.TextBox
        Me.lb_firma = New System.Windows.Forms.Label
        Me.tb_projekt_nummer = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tb_S5 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.tb_s4 = New System.Windows.Forms.TextBox
        Me.tb_s1 = New System.Windows.Forms.TextBox
        Me.tb_s2 = New System.Windows.Forms.TextBox
        Me.tb_s3 = New System.Windows.Forms.TextBox
        Me.tb_position = New System.Windows.Forms.TextBox
        Me.tb_index = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.tb_lv_menge = New System.Windows.Forms.TextBox
        Me.tb_me = New System.Windows.Forms.TextBox
        Me.tb_kurz = New System.Windows.Forms.TextBox
        Me.bt_kurz = New System.Windows.Forms.Label
        Me.tb_lang = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.bt_x_posart = New System.Windows.Forms.Button
        Me.bt_ende = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.tb_proj_bez = New System.Windows.Forms.TextBox
        CType(Me.dgv_pos_art, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgv_pos_art
        '
        Me.dgv_pos_art.AllowUserToAddRows = False
        Me.dgv_pos_art.AllowUserToDeleteRows = False
        Me.dgv_pos_art.AllowUserToOrderColumns = True
        Me.dgv_pos_art.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgv_pos_art.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_pos_art.Location = New System.Drawing.Point(100, 267)
        Me.dgv_pos_art.Name = "dgv_pos_art"
        Me.dgv_pos_art.Size = New System.Drawing.Size(624, 381)
        Me.dgv_pos_art.TabIndex = 0
        '
        'tb_x_posart
        '
        Me.tb_x_posart.BackColor = System.Drawing.Color.Cyan
        Me.tb_x_posart.Enabled = False
        Me.tb_x_posart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_x_posart.Location = New System.Drawing.Point(739, 431)
        Me.tb_x_posart.Name = "tb_x_posart"
        Me.tb_x_posart.Size = New System.Drawing.Size(99, 20)
        Me.tb_x_posart.TabIndex = 1
        '
        'tb_firma
        '
        Me.tb_firma.Enabled = False
        Me.tb_firma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_firma.Location = New System.Drawing.Point(100, 12)
        Me.tb_firma.Name = "tb_firma"
        Me.tb_firma.Size = New System.Drawing.Size(31, 20)
        Me.tb_firma.TabIndex = 9
        '
        'lb_firma
        '
        Me.lb_firma.AutoSize = True
        Me.lb_firma.Location = New System.Drawing.Point(50, 15)
        Me.lb_firma.Name = "lb_firma"
        Me.lb_firma.Size = New System.Drawing.Size(47, 13)
        Me.lb_firma.TabIndex = 8
        Me.lb_firma.Text = "Firma    :"
        '
        'tb_projekt_nummer
        '
        Me.tb_projekt_nummer.Enabled = False
        Me.tb_projekt_nummer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_projekt_nummer.Location = New System.Drawing.Point(192, 12)
        Me.tb_projekt_nummer.Name = "tb_projekt_nummer"
        Me.tb_projekt_nummer.Size = New System.Drawing.Size(83, 20)
        Me.tb_projekt_nummer.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(140, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Projekt :"
        '
        'tb_S5
        '
        Me.tb_S5.Enabled = False
        Me.tb_S5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_S5.Location = New System.Drawing.Point(100, 47)
        Me.tb_S5.Name = "tb_S5"
        Me.tb_S5.Size = New System.Drawing.Size(31, 20)
        Me.tb_S5.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Ordnungszahl   :"
        '
        'tb_s4
        '
        Me.tb_s4.Enabled = False
        Me.tb_s4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_s4.Location = New System.Drawing.Point(136, 47)
        Me.tb_s4.Name = "tb_s4"
        Me.tb_s4.Size = New System.Drawing.Size(31, 20)
        Me.tb_s4.TabIndex = 13
        '
        'tb_s1
        '
        Me.tb_s1.Enabled = False
        Me.tb_s1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_s1.Location = New System.Drawing.Point(244, 47)
        Me.tb_s1.Name = "tb_s1"
        Me.tb_s1.Size = New System.Drawing.Size(31, 20)
        Me.tb_s1.TabIndex = 14
        '
        'tb_s2
        '
        Me.tb_s2.Enabled = False
        Me.tb_s2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_s2.Location = New System.Drawing.Point(208, 47)
        Me.tb_s2.Name = "tb_s2"
        Me.tb_s2.Size = New System.Drawing.Size(31, 20)
        Me.tb_s2.TabIndex = 15
        '
        'tb_s3
        '
        Me.tb_s3.Enabled = False
        Me.tb_s3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_s3.Location = New System.Drawing.Point(172, 47)
        Me.tb_s3.Name = "tb_s3"
        Me.tb_s3.Size = New System.Drawing.Size(31, 20)
        Me.tb_s3.TabIndex = 16
        '
        'tb_position
        '
        Me.tb_position.Enabled = False
        Me.tb_position.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_position.Location = New System.Drawing.Point(280, 47)
        Me.tb_position.Name = "tb_position"
        Me.tb_position.Size = New System.Drawing.Size(53, 20)
        Me.tb_position.TabIndex = 17
        '
        'tb_index
        '
        Me.tb_index.Enabled = False
        Me.tb_index.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_index.Location = New System.Drawing.Point(338, 47)
        Me.tb_index.Name = "tb_index"
        Me.tb_index.Size = New System.Drawing.Size(20, 20)
        Me.tb_index.TabIndex = 18
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(377, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = " LV Menge   :"
        '
        'tb_lv_menge
        '
        Me.tb_lv_menge.Enabled = False
        Me.tb_lv_menge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_lv_menge.Location = New System.Drawing.Point(451, 47)
        Me.tb_lv_menge.Name = "tb_lv_menge"
        Me.tb_lv_menge.Size = New System.Drawing.Size(103, 20)
        Me.tb_lv_menge.TabIndex = 20
        '
        'tb_me
        '
        Me.tb_me.Enabled = False
        Me.tb_me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_me.Location = New System.Drawing.Point(559, 47)
        Me.tb_me.Name = "tb_me"
        Me.tb_me.Size = New System.Drawing.Size(31, 20)
        Me.tb_me.TabIndex = 21
        '
        'tb_kurz
        '
        Me.tb_kurz.Enabled = False
        Me.tb_kurz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_kurz.Location = New System.Drawing.Point(100, 73)
        Me.tb_kurz.Multiline = True
        Me.tb_kurz.Name = "tb_kurz"
        Me.tb_kurz.Size = New System.Drawing.Size(782, 62)
        Me.tb_kurz.TabIndex = 23
        '
        'bt_kurz
        '
        Me.bt_kurz.AutoSize = True
        Me.bt_kurz.Location = New System.Drawing.Point(40, 73)
        Me.bt_kurz.Name = "bt_kurz"
        Me.bt_kurz.Size = New System.Drawing.Size(57, 13)
        Me.bt_kurz.TabIndex = 22
        Me.bt_kurz.Text = "Kurztext   :"
        '
        'tb_lang
        '
        Me.tb_lang.Enabled = False
        Me.tb_lang.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_lang.Location = New System.Drawing.Point(100, 141)
        Me.tb_lang.Multiline = True
        Me.tb_lang.Name = "tb_lang"
        Me.tb_lang.Size = New System.Drawing.Size(782, 120)
        Me.tb_lang.TabIndex = 25
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(37, 172)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Langtext   :"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Location = New System.Drawing.Point(739, 267)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(132, 158)
        Me.TextBox1.TabIndex = 28
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'bt_x_posart
        '
        Me.bt_x_posart.Enabled = False
        Me.bt_x_posart.Image = CType(resources.GetObject("bt_x_posart.Image"), System.Drawing.Image)
        Me.bt_x_posart.Location = New System.Drawing.Point(739, 464)
        Me.bt_x_posart.Name = "bt_x_posart"
        Me.bt_x_posart.Size = New System.Drawing.Size(99, 54)
        Me.bt_x_posart.TabIndex = 29
        Me.bt_x_posart.UseVisualStyleBackColor = True
        '
        'bt_ende
        '
        Me.bt_ende.Image = CType(resources.GetObject("bt_ende.Image"), System.Drawing.Image)
        Me.bt_ende.Location = New System.Drawing.Point(739, 595)
        Me.bt_ende.Name = "bt_ende"
        Me.bt_ende.Size = New System.Drawing.Size(99, 53)
        Me.bt_ende.TabIndex = 77
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Location = New System.Drawing.Point(739, 528)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(142, 61)
        Me.TextBox2.TabIndex = 78
        Me.TextBox2.Text = "Fehlt die Positionsart, so können Sie hier abbrechen um die Positionsart im Proje" & _
            "kt nachzuerfassen."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 279)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 79
        Me.Label2.Text = "Positionsarten   :"
        '
        'tb_proj_bez
        '
        Me.tb_proj_bez.Enabled = False
        Me.tb_proj_bez.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_proj_bez.Location = New System.Drawing.Point(281, 12)
        Me.tb_proj_bez.Name = "tb_proj_bez"
        Me.tb_proj_bez.Size = New System.Drawing.Size(309, 20)
        Me.tb_proj_bez.TabIndex = 80
        '
        'frm_posart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(899, 655)
        Me.Controls.Add(Me.tb_proj_bez)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.bt_ende)
        Me.Controls.Add(Me.bt_x_posart)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.tb_lang)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tb_kurz)
        Me.Controls.Add(Me.bt_kurz)
        Me.Controls.Add(Me.tb_me)
        Me.Controls.Add(Me.tb_lv_menge)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tb_index)
        Me.Controls.Add(Me.tb_position)
        Me.Controls.Add(Me.tb_s3)
        Me.Controls.Add(Me.tb_s2)
        Me.Controls.Add(Me.tb_s1)
        Me.Controls.Add(Me.tb_s4)
        Me.Controls.Add(Me.tb_S5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tb_firma)
        Me.Controls.Add(Me.lb_firma)
        Me.Controls.Add(Me.tb_projekt_nummer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tb_x_posart)
        Me.Controls.Add(Me.dgv_pos_art)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_posart"
        Me.ShowInTaskbar = False
        Me.Text = "Positionsarten in das Projekt übernehmen"
        CType(Me.dgv_pos_art, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgv_pos_art As System.Windows.Forms.DataGridView
    Friend WithEvents tb_x_posart As System.Windows.Forms.TextBox
    Friend WithEvents tb_firma As System.Windows.Forms.TextBox
    Friend WithEvents lb_firma As System.Windows.Forms.Label
    Friend WithEvents tb_projekt_nummer As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tb_S5 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tb_s4 As System.Windows.Forms.TextBox
    Friend WithEvents tb_s1 As System.Windows.Forms.TextBox
    Friend WithEvents tb_s2 As System.Windows.Forms.TextBox
    Friend WithEvents tb_s3 As System.Windows.Forms.TextBox
    Friend WithEvents tb_position As System.Windows.Forms.TextBox
    Friend WithEvents tb_index As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tb_lv_menge As System.Windows.Forms.TextBox
    Friend WithEvents tb_me As System.Windows.Forms.TextBox
    Friend WithEvents tb_kurz As System.Windows.Forms.TextBox
    Friend WithEvents bt_kurz As System.Windows.Forms.Label
    Friend WithEvents tb_lang As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents bt_x_posart As System.Windows.Forms.Button
    Friend WithEvents bt_ende As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tb_proj_bez As System.Windows.Forms.TextBox
End Class
