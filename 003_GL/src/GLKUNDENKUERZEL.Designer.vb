<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLKUNDENKUERZEL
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLKUNDENKUERZEL))
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uteKundenKuerzel = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uteVERFLIZKuerzel = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.mnuPGM.SuspendLayout()
        CType(Me.uteKundenKuerzel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteVERFLIZKuerzel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnEnde
        '
        Me.btnEnde.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnEnde.Location = New System.Drawing.Point(164, 90)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(100, 23)
        Me.btnEnde.TabIndex = 2
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(271, 90)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 23)
        Me.btnOK.TabIndex = 1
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
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(394, 24)
        Me.mnuPGM.TabIndex = 140
        Me.mnuPGM.Text = "mnuPGM"
        '
        'tsmiFZ
        '
        Me.tsmiFZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZHilfe})
        Me.tsmiFZ.Name = "tsmiFZ"
        Me.tsmiFZ.Size = New System.Drawing.Size(24, 20)
        Me.tsmiFZ.Text = "?"
        '
        'tsmiFZHilfe
        '
        Me.tsmiFZHilfe.Name = "tsmiFZHilfe"
        Me.tsmiFZHilfe.ShortcutKeyDisplayString = "F1"
        Me.tsmiFZHilfe.Size = New System.Drawing.Size(118, 22)
        Me.tsmiFZHilfe.Text = "Hilfe"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 143
        Me.Label1.Text = "Kundenkürzel"
        '
        'uteKundenKuerzel
        '
        Me.uteKundenKuerzel.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.uteKundenKuerzel.Location = New System.Drawing.Point(165, 27)
        Me.uteKundenKuerzel.MaxLength = 35
        Me.uteKundenKuerzel.Name = "uteKundenKuerzel"
        Me.uteKundenKuerzel.Size = New System.Drawing.Size(207, 21)
        Me.uteKundenKuerzel.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(138, 13)
        Me.Label2.TabIndex = 144
        Me.Label2.Text = "Kürzel für Verfahrenlizenzen"
        '
        'uteVERFLIZKuerzel
        '
        Me.uteVERFLIZKuerzel.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.uteVERFLIZKuerzel.Location = New System.Drawing.Point(165, 56)
        Me.uteVERFLIZKuerzel.MaxLength = 35
        Me.uteVERFLIZKuerzel.Name = "uteVERFLIZKuerzel"
        Me.uteVERFLIZKuerzel.Size = New System.Drawing.Size(207, 21)
        Me.uteVERFLIZKuerzel.TabIndex = 145
        '
        'GLKUNDENKUERZEL
        '
        Me.ClientSize = New System.Drawing.Size(394, 125)
        Me.Controls.Add(Me.uteVERFLIZKuerzel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.uteKundenKuerzel)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "GLKUNDENKUERZEL"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Kundenkürzel verwalten"
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.uteKundenKuerzel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteVERFLIZKuerzel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uteKundenKuerzel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uteVERFLIZKuerzel As Infragistics.Win.UltraWinEditors.UltraTextEditor

End Class
