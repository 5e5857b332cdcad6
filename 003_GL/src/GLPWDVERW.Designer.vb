<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLPWDVERW
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLPWDVERW))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnEnde = New System.Windows.Forms.Button
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip
        Me.IBSLabel2 = New System.Windows.Forms.Label
        Me.IBSLabel3 = New System.Windows.Forms.Label
        Me.uteNeu = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.uteAbgleich = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        CType(Me.uteNeu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteAbgleich, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(187, 98)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(70, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(113, 98)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(70, 23)
        Me.btnEnde.TabIndex = 4
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'mnuPGM
        '
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(269, 24)
        Me.mnuPGM.TabIndex = 12
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.Location = New System.Drawing.Point(12, 40)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(82, 13)
        Me.IBSLabel2.TabIndex = 14
        Me.IBSLabel2.Text = "neues Passwort"
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.Location = New System.Drawing.Point(12, 67)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(63, 13)
        Me.IBSLabel3.TabIndex = 15
        Me.IBSLabel3.Text = "Bestätigung"
        '
        'uteNeu
        '
        Me.uteNeu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteNeu.Location = New System.Drawing.Point(113, 36)
        Me.uteNeu.MaxLength = 14
        Me.uteNeu.Name = "uteNeu"
        Me.uteNeu.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.uteNeu.Size = New System.Drawing.Size(144, 21)
        Me.uteNeu.TabIndex = 1
        '
        'uteAbgleich
        '
        Me.uteAbgleich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteAbgleich.Location = New System.Drawing.Point(113, 63)
        Me.uteAbgleich.MaxLength = 14
        Me.uteAbgleich.Name = "uteAbgleich"
        Me.uteAbgleich.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.uteAbgleich.Size = New System.Drawing.Size(144, 21)
        Me.uteAbgleich.TabIndex = 2
        '
        'GLPWDVERW
        '
        Me.ClientSize = New System.Drawing.Size(269, 133)
        Me.Controls.Add(Me.uteAbgleich)
        Me.Controls.Add(Me.uteNeu)
        Me.Controls.Add(Me.IBSLabel3)
        Me.Controls.Add(Me.IBSLabel2)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.mnuPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLPWDVERW"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Passwort ändern [1.1]"
        CType(Me.uteNeu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteAbgleich, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents IBSLabel2 As System.Windows.Forms.Label
    Friend WithEvents IBSLabel3 As System.Windows.Forms.Label
    Friend WithEvents uteNeu As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uteAbgleich As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
