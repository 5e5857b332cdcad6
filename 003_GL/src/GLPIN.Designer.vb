<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLPIN
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLPIN))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.IBSLabel2 = New System.Windows.Forms.Label()
        Me.utePIN = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uchkPINklar = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        CType(Me.utePIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(159, 98)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(70, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(85, 98)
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
        Me.mnuPGM.Size = New System.Drawing.Size(241, 24)
        Me.mnuPGM.TabIndex = 12
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.Location = New System.Drawing.Point(12, 40)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(67, 13)
        Me.IBSLabel2.TabIndex = 14
        Me.IBSLabel2.Text = "PIN-Eingabe"
        '
        'utePIN
        '
        Me.utePIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utePIN.Location = New System.Drawing.Point(85, 36)
        Me.utePIN.Name = "utePIN"
        Me.utePIN.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.utePIN.Size = New System.Drawing.Size(144, 21)
        Me.utePIN.TabIndex = 1
        '
        'uchkPINklar
        '
        Me.uchkPINklar.iBSMerkmal01 = Nothing
        Me.uchkPINklar.iBSMerkmal02 = Nothing
        Me.uchkPINklar.Location = New System.Drawing.Point(85, 63)
        Me.uchkPINklar.Name = "uchkPINklar"
        Me.uchkPINklar.Size = New System.Drawing.Size(144, 29)
        Me.uchkPINklar.TabIndex = 15
        Me.uchkPINklar.Text = "PIN im Klartext anzeigen"
        '
        'GLPIN
        '
        Me.ClientSize = New System.Drawing.Size(241, 133)
        Me.Controls.Add(Me.uchkPINklar)
        Me.Controls.Add(Me.utePIN)
        Me.Controls.Add(Me.IBSLabel2)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.mnuPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLPIN"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "PIN eingeben"
        CType(Me.utePIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents IBSLabel2 As System.Windows.Forms.Label
    Friend WithEvents utePIN As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uchkPINklar As CYLARIA.ENTW.iBS.iBSuCheckEditor
End Class
