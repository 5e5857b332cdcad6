<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLSDSCHECK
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLSDSCHECK))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.TELLERIOLabel1 = New System.Windows.Forms.Label()
        Me.TELLERIOLabel2 = New System.Windows.Forms.Label()
        Me.TELLERIOLabel3 = New System.Windows.Forms.Label()
        Me.uteSDSHOSTNAME = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uteSDS_IP = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uteSDS_USER = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.udteLOGIN = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.uteSDSHOSTNAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSDS_IP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSDS_USER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteLOGIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(187, 144)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(70, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.TabStop = False
        Me.btnOK.Text = "Normieren"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(113, 144)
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
        'TELLERIOLabel1
        '
        Me.TELLERIOLabel1.AutoSize = True
        Me.TELLERIOLabel1.Location = New System.Drawing.Point(12, 64)
        Me.TELLERIOLabel1.Name = "TELLERIOLabel1"
        Me.TELLERIOLabel1.Size = New System.Drawing.Size(55, 13)
        Me.TELLERIOLabel1.TabIndex = 13
        Me.TELLERIOLabel1.Text = "Hostname"
        '
        'TELLERIOLabel2
        '
        Me.TELLERIOLabel2.AutoSize = True
        Me.TELLERIOLabel2.Location = New System.Drawing.Point(12, 91)
        Me.TELLERIOLabel2.Name = "TELLERIOLabel2"
        Me.TELLERIOLabel2.Size = New System.Drawing.Size(17, 13)
        Me.TELLERIOLabel2.TabIndex = 14
        Me.TELLERIOLabel2.Text = "IP"
        '
        'TELLERIOLabel3
        '
        Me.TELLERIOLabel3.AutoSize = True
        Me.TELLERIOLabel3.Location = New System.Drawing.Point(12, 118)
        Me.TELLERIOLabel3.Name = "TELLERIOLabel3"
        Me.TELLERIOLabel3.Size = New System.Drawing.Size(49, 13)
        Me.TELLERIOLabel3.TabIndex = 15
        Me.TELLERIOLabel3.Text = "Benutzer"
        '
        'uteSDSHOSTNAME
        '
        Me.uteSDSHOSTNAME.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteSDSHOSTNAME.Location = New System.Drawing.Point(113, 60)
        Me.uteSDSHOSTNAME.Name = "uteSDSHOSTNAME"
        Me.uteSDSHOSTNAME.ReadOnly = True
        Me.uteSDSHOSTNAME.Size = New System.Drawing.Size(144, 21)
        Me.uteSDSHOSTNAME.TabIndex = 0
        Me.uteSDSHOSTNAME.TabStop = False
        '
        'uteSDS_IP
        '
        Me.uteSDS_IP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteSDS_IP.Location = New System.Drawing.Point(113, 87)
        Me.uteSDS_IP.Name = "uteSDS_IP"
        Me.uteSDS_IP.ReadOnly = True
        Me.uteSDS_IP.Size = New System.Drawing.Size(144, 21)
        Me.uteSDS_IP.TabIndex = 1
        Me.uteSDS_IP.TabStop = False
        '
        'uteSDS_USER
        '
        Me.uteSDS_USER.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteSDS_USER.Location = New System.Drawing.Point(113, 114)
        Me.uteSDS_USER.Name = "uteSDS_USER"
        Me.uteSDS_USER.ReadOnly = True
        Me.uteSDS_USER.Size = New System.Drawing.Size(144, 21)
        Me.uteSDS_USER.TabIndex = 2
        Me.uteSDS_USER.TabStop = False
        '
        'udteLOGIN
        '
        Me.udteLOGIN.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.udteLOGIN.FormatString = "dd.MM.yyyy HH:mm:ss"
        Me.udteLOGIN.Location = New System.Drawing.Point(113, 33)
        Me.udteLOGIN.Name = "udteLOGIN"
        Me.udteLOGIN.ReadOnly = True
        Me.udteLOGIN.Size = New System.Drawing.Size(144, 21)
        Me.udteLOGIN.TabIndex = 16
        Me.udteLOGIN.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Logindatum"
        '
        'GLSDSCHECK
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(269, 196)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.udteLOGIN)
        Me.Controls.Add(Me.uteSDS_USER)
        Me.Controls.Add(Me.uteSDS_IP)
        Me.Controls.Add(Me.uteSDSHOSTNAME)
        Me.Controls.Add(Me.TELLERIOLabel3)
        Me.Controls.Add(Me.TELLERIOLabel2)
        Me.Controls.Add(Me.TELLERIOLabel1)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnOK)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLSDSCHECK"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "SDS-Check [1.0]"
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel1, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel2, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel3, 0)
        Me.Controls.SetChildIndex(Me.uteSDSHOSTNAME, 0)
        Me.Controls.SetChildIndex(Me.uteSDS_IP, 0)
        Me.Controls.SetChildIndex(Me.uteSDS_USER, 0)
        Me.Controls.SetChildIndex(Me.udteLOGIN, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        CType(Me.uteSDSHOSTNAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSDS_IP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSDS_USER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteLOGIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents TELLERIOLabel1 As System.Windows.Forms.Label
    Friend WithEvents TELLERIOLabel2 As System.Windows.Forms.Label
    Friend WithEvents TELLERIOLabel3 As System.Windows.Forms.Label
    Friend WithEvents uteSDSHOSTNAME As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uteSDS_IP As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uteSDS_USER As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents udteLOGIN As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
