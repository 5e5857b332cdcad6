<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZUGFERT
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtKaueferPLZ = New System.Windows.Forms.TextBox()
        Me.txtKaueferOrt = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtKaueferStrasse = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtKaueferName1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtVerkaueferPLZ = New System.Windows.Forms.TextBox()
        Me.txtVerkaueferOrt = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtVerkaueferStrasse = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtVerkaueferName1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnErstellen = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.txtKaueferPLZ)
        Me.GroupBox2.Controls.Add(Me.txtKaueferOrt)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtKaueferStrasse)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtKaueferName1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 129)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(516, 111)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Käufer"
        '
        'txtKaueferPLZ
        '
        Me.txtKaueferPLZ.Location = New System.Drawing.Point(134, 77)
        Me.txtKaueferPLZ.Name = "txtKaueferPLZ"
        Me.txtKaueferPLZ.Size = New System.Drawing.Size(72, 20)
        Me.txtKaueferPLZ.TabIndex = 11
        Me.txtKaueferPLZ.Text = "54321"
        '
        'txtKaueferOrt
        '
        Me.txtKaueferOrt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKaueferOrt.Location = New System.Drawing.Point(212, 77)
        Me.txtKaueferOrt.Name = "txtKaueferOrt"
        Me.txtKaueferOrt.Size = New System.Drawing.Size(286, 20)
        Me.txtKaueferOrt.TabIndex = 10
        Me.txtKaueferOrt.Text = "K-Ort"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(28, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "PLZ Ort"
        '
        'txtKaueferStrasse
        '
        Me.txtKaueferStrasse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKaueferStrasse.Location = New System.Drawing.Point(134, 51)
        Me.txtKaueferStrasse.Name = "txtKaueferStrasse"
        Me.txtKaueferStrasse.Size = New System.Drawing.Size(364, 20)
        Me.txtKaueferStrasse.TabIndex = 8
        Me.txtKaueferStrasse.Text = "K-Straße 9"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(28, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Straße"
        '
        'txtKaueferName1
        '
        Me.txtKaueferName1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKaueferName1.Location = New System.Drawing.Point(134, 25)
        Me.txtKaueferName1.Name = "txtKaueferName1"
        Me.txtKaueferName1.Size = New System.Drawing.Size(364, 20)
        Me.txtKaueferName1.TabIndex = 1
        Me.txtKaueferName1.Text = "Käufer"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Name 1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtVerkaueferPLZ)
        Me.GroupBox1.Controls.Add(Me.txtVerkaueferOrt)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtVerkaueferStrasse)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtVerkaueferName1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(516, 111)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Verkäufer"
        '
        'txtVerkaueferPLZ
        '
        Me.txtVerkaueferPLZ.Location = New System.Drawing.Point(134, 77)
        Me.txtVerkaueferPLZ.Name = "txtVerkaueferPLZ"
        Me.txtVerkaueferPLZ.Size = New System.Drawing.Size(72, 20)
        Me.txtVerkaueferPLZ.TabIndex = 6
        Me.txtVerkaueferPLZ.Text = "12345"
        '
        'txtVerkaueferOrt
        '
        Me.txtVerkaueferOrt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerkaueferOrt.Location = New System.Drawing.Point(212, 77)
        Me.txtVerkaueferOrt.Name = "txtVerkaueferOrt"
        Me.txtVerkaueferOrt.Size = New System.Drawing.Size(286, 20)
        Me.txtVerkaueferOrt.TabIndex = 5
        Me.txtVerkaueferOrt.Text = "V-Ort"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "PLZ Ort"
        '
        'txtVerkaueferStrasse
        '
        Me.txtVerkaueferStrasse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerkaueferStrasse.Location = New System.Drawing.Point(134, 51)
        Me.txtVerkaueferStrasse.Name = "txtVerkaueferStrasse"
        Me.txtVerkaueferStrasse.Size = New System.Drawing.Size(364, 20)
        Me.txtVerkaueferStrasse.TabIndex = 3
        Me.txtVerkaueferStrasse.Text = "V-Straße 1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Straße"
        '
        'txtVerkaueferName1
        '
        Me.txtVerkaueferName1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerkaueferName1.Location = New System.Drawing.Point(134, 25)
        Me.txtVerkaueferName1.Name = "txtVerkaueferName1"
        Me.txtVerkaueferName1.Size = New System.Drawing.Size(364, 20)
        Me.txtVerkaueferName1.TabIndex = 1
        Me.txtVerkaueferName1.Text = "Verkäufer"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name 1"
        '
        'btnErstellen
        '
        Me.btnErstellen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnErstellen.Location = New System.Drawing.Point(12, 548)
        Me.btnErstellen.Name = "btnErstellen"
        Me.btnErstellen.Size = New System.Drawing.Size(516, 23)
        Me.btnErstellen.TabIndex = 7
        Me.btnErstellen.Text = "ZUGFeRD-XML erstellen und einbetten"
        Me.btnErstellen.UseVisualStyleBackColor = True
        '
        'ZUGFERT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(558, 583)
        Me.Controls.Add(Me.btnErstellen)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ZUGFERT"
        Me.Text = "ZUGFERT"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtKaueferPLZ As System.Windows.Forms.TextBox
    Friend WithEvents txtKaueferOrt As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtKaueferStrasse As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtKaueferName1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtVerkaueferPLZ As System.Windows.Forms.TextBox
    Friend WithEvents txtVerkaueferOrt As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtVerkaueferStrasse As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtVerkaueferName1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnErstellen As System.Windows.Forms.Button
End Class
