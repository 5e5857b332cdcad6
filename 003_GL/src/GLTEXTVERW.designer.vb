<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLTEXTVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLTEXTVERW))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnEnde = New System.Windows.Forms.Button
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip
        Me.uteText = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        CType(Me.uteText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(619, 226)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(70, 23)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(543, 226)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(70, 23)
        Me.btnEnde.TabIndex = 10
        Me.btnEnde.Text = "Abbrechen"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'mnuPGM
        '
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(701, 24)
        Me.mnuPGM.TabIndex = 12
        '
        'uteText
        '
        Me.uteText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteText.Location = New System.Drawing.Point(12, 36)
        Me.uteText.MaxLength = 2000
        Me.uteText.Multiline = True
        Me.uteText.Name = "uteText"
        Me.uteText.Size = New System.Drawing.Size(677, 184)
        Me.uteText.TabIndex = 32
        '
        'GLTEXTVERW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(701, 284)
        Me.Controls.Add(Me.uteText)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.mnuPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLTEXTVERW"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Text-Verwaltung"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.uteText, 0)
        CType(Me.uteText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents uteText As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
