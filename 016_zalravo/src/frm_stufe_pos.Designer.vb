<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_stufe_pos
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
        Me.components = New System.ComponentModel.Container
        Me.LB_OZ = New System.Windows.Forms.Label
        Me.TB_OZ = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.LB_Menge = New System.Windows.Forms.Label
        Me.TB_ME = New System.Windows.Forms.TextBox
        Me.LB_ME = New System.Windows.Forms.Label
        Me.TB_POSART = New System.Windows.Forms.TextBox
        Me.LB_POSART = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox
        Me.LB_Kurztext = New System.Windows.Forms.Label
        Me.LB_Langtext = New System.Windows.Forms.Label
        Me.bt_zurueck = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LB_OZ
        '
        Me.LB_OZ.AutoSize = True
        Me.LB_OZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_OZ.Location = New System.Drawing.Point(26, 35)
        Me.LB_OZ.Name = "LB_OZ"
        Me.LB_OZ.Size = New System.Drawing.Size(84, 13)
        Me.LB_OZ.TabIndex = 0
        Me.LB_OZ.Text = "Ordnungszahl"
        '
        'TB_OZ
        '
        Me.TB_OZ.Location = New System.Drawing.Point(173, 33)
        Me.TB_OZ.Name = "TB_OZ"
        Me.TB_OZ.Size = New System.Drawing.Size(199, 20)
        Me.TB_OZ.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TB_OZ, "Das ist die Ordnungszahl der Stufe(Titel...) oder Position")
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(173, 70)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(102, 20)
        Me.TextBox2.TabIndex = 3
        '
        'LB_Menge
        '
        Me.LB_Menge.AutoSize = True
        Me.LB_Menge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Menge.Location = New System.Drawing.Point(26, 72)
        Me.LB_Menge.Name = "LB_Menge"
        Me.LB_Menge.Size = New System.Drawing.Size(64, 13)
        Me.LB_Menge.TabIndex = 2
        Me.LB_Menge.Text = "LV-Menge"
        '
        'TB_ME
        '
        Me.TB_ME.Location = New System.Drawing.Point(335, 69)
        Me.TB_ME.Name = "TB_ME"
        Me.TB_ME.Size = New System.Drawing.Size(37, 20)
        Me.TB_ME.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.TB_ME, "Das ist die Mengeneinheit der Position")
        '
        'LB_ME
        '
        Me.LB_ME.AutoSize = True
        Me.LB_ME.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_ME.Location = New System.Drawing.Point(304, 72)
        Me.LB_ME.Name = "LB_ME"
        Me.LB_ME.Size = New System.Drawing.Size(25, 13)
        Me.LB_ME.TabIndex = 4
        Me.LB_ME.Text = "ME"
        '
        'TB_POSART
        '
        Me.TB_POSART.Location = New System.Drawing.Point(468, 69)
        Me.TB_POSART.Name = "TB_POSART"
        Me.TB_POSART.Size = New System.Drawing.Size(52, 20)
        Me.TB_POSART.TabIndex = 7
        '
        'LB_POSART
        '
        Me.LB_POSART.AutoSize = True
        Me.LB_POSART.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_POSART.Location = New System.Drawing.Point(389, 73)
        Me.LB_POSART.Name = "LB_POSART"
        Me.LB_POSART.Size = New System.Drawing.Size(73, 13)
        Me.LB_POSART.TabIndex = 6
        Me.LB_POSART.Text = "Positionsart"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(103, 121)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(539, 153)
        Me.RichTextBox1.TabIndex = 8
        Me.RichTextBox1.Text = ""
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Location = New System.Drawing.Point(103, 293)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.Size = New System.Drawing.Size(539, 274)
        Me.RichTextBox2.TabIndex = 9
        Me.RichTextBox2.Text = ""
        '
        'LB_Kurztext
        '
        Me.LB_Kurztext.AutoSize = True
        Me.LB_Kurztext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Kurztext.Location = New System.Drawing.Point(26, 124)
        Me.LB_Kurztext.Name = "LB_Kurztext"
        Me.LB_Kurztext.Size = New System.Drawing.Size(53, 13)
        Me.LB_Kurztext.TabIndex = 10
        Me.LB_Kurztext.Text = "Kurztext"
        '
        'LB_Langtext
        '
        Me.LB_Langtext.AutoSize = True
        Me.LB_Langtext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Langtext.Location = New System.Drawing.Point(26, 293)
        Me.LB_Langtext.Name = "LB_Langtext"
        Me.LB_Langtext.Size = New System.Drawing.Size(56, 13)
        Me.LB_Langtext.TabIndex = 11
        Me.LB_Langtext.Text = "Langtext"
        '
        'bt_zurueck
        '
        Me.bt_zurueck.Location = New System.Drawing.Point(553, 578)
        Me.bt_zurueck.Name = "bt_zurueck"
        Me.bt_zurueck.Size = New System.Drawing.Size(89, 25)
        Me.bt_zurueck.TabIndex = 12
        Me.bt_zurueck.Text = "Zurück"
        Me.bt_zurueck.UseVisualStyleBackColor = True
        '
        'frm_stufe_pos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(652, 612)
        Me.Controls.Add(Me.bt_zurueck)
        Me.Controls.Add(Me.LB_Langtext)
        Me.Controls.Add(Me.LB_Kurztext)
        Me.Controls.Add(Me.RichTextBox2)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.TB_POSART)
        Me.Controls.Add(Me.LB_POSART)
        Me.Controls.Add(Me.TB_ME)
        Me.Controls.Add(Me.LB_ME)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.LB_Menge)
        Me.Controls.Add(Me.TB_OZ)
        Me.Controls.Add(Me.LB_OZ)
        Me.Name = "frm_stufe_pos"
        Me.Text = "Eingelesene Stufe / Position"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LB_OZ As System.Windows.Forms.Label
    Friend WithEvents TB_OZ As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents LB_Menge As System.Windows.Forms.Label
    Friend WithEvents TB_ME As System.Windows.Forms.TextBox
    Friend WithEvents LB_ME As System.Windows.Forms.Label
    Friend WithEvents TB_POSART As System.Windows.Forms.TextBox
    Friend WithEvents LB_POSART As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents LB_Kurztext As System.Windows.Forms.Label
    Friend WithEvents LB_Langtext As System.Windows.Forms.Label
    Friend WithEvents bt_zurueck As System.Windows.Forms.Button
End Class
