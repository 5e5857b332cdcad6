<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLPROXYUSER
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLPROXYUSER))
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.utePROXY_PWD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.utePROXY_USER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        CType(Me.utePROXY_PWD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePROXY_USER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnEnde
        '
        Me.btnEnde.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnEnde.Location = New System.Drawing.Point(19, 76)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(100, 23)
        Me.btnEnde.TabIndex = 5
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(127, 76)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.TabStop = False
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(968, 627)
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(16, 43)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(50, 13)
        Me.IBSLabel3.TabIndex = 64
        Me.IBSLabel3.Text = "Passwort"
        '
        'utePROXY_PWD
        '
        Me.utePROXY_PWD.iBSAutoSelect = True
        Me.utePROXY_PWD.iBSFNr = 0
        Me.utePROXY_PWD.iBSMerkmal01 = Nothing
        Me.utePROXY_PWD.iBSMerkmal02 = Nothing
        Me.utePROXY_PWD.iBSPruefStatus = Nothing
        Me.utePROXY_PWD.iBSSMOD_ok = False
        Me.utePROXY_PWD.Location = New System.Drawing.Point(71, 39)
        Me.utePROXY_PWD.MaxLength = 50
        Me.utePROXY_PWD.Name = "utePROXY_PWD"
        Me.utePROXY_PWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.utePROXY_PWD.ShowOverflowIndicator = True
        Me.utePROXY_PWD.Size = New System.Drawing.Size(156, 21)
        Me.utePROXY_PWD.TabIndex = 62
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(16, 16)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(49, 13)
        Me.IBSLabel4.TabIndex = 63
        Me.IBSLabel4.Text = "Benutzer"
        '
        'utePROXY_USER
        '
        Me.utePROXY_USER.iBSAutoSelect = True
        Me.utePROXY_USER.iBSFNr = 0
        Me.utePROXY_USER.iBSMerkmal01 = Nothing
        Me.utePROXY_USER.iBSMerkmal02 = Nothing
        Me.utePROXY_USER.iBSPruefStatus = Nothing
        Me.utePROXY_USER.iBSSMOD_ok = False
        Me.utePROXY_USER.Location = New System.Drawing.Point(71, 12)
        Me.utePROXY_USER.MaxLength = 50
        Me.utePROXY_USER.Name = "utePROXY_USER"
        Me.utePROXY_USER.ShowOverflowIndicator = True
        Me.utePROXY_USER.Size = New System.Drawing.Size(156, 21)
        Me.utePROXY_USER.TabIndex = 61
        '
        'GLPROXYUSER
        '
        Me.ClientSize = New System.Drawing.Size(244, 118)
        Me.Controls.Add(Me.IBSLabel3)
        Me.Controls.Add(Me.utePROXY_PWD)
        Me.Controls.Add(Me.IBSLabel4)
        Me.Controls.Add(Me.utePROXY_USER)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "GLPROXYUSER"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Proxybenutzer"
        CType(Me.utePROXY_PWD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePROXY_USER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utePROXY_PWD As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utePROXY_USER As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
