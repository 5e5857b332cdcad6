<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FarbAuswahl
    Inherits CYLARIA.ENTW.iBS.iBSForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FarbAuswahl))
        Me.ugFarbe = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnOK = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnOriginal = New CYLARIA.ENTW.iBS.iBSButton()
        CType(Me.ugFarbe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ugFarbe
        '
        Me.ugFarbe.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugFarbe.Location = New System.Drawing.Point(0, 0)
        Me.ugFarbe.Name = "ugFarbe"
        Me.ugFarbe.Size = New System.Drawing.Size(391, 424)
        Me.ugFarbe.TabIndex = 0
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(182, 430)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(120, 23)
        Me.btnEnde.TabIndex = 5
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "Ende ohne Auswahl"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(308, 430)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.TabStop = False
        Me.btnOK.Text = "Auswahl"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnOriginal
        '
        Me.btnOriginal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOriginal.Location = New System.Drawing.Point(8, 430)
        Me.btnOriginal.Name = "btnOriginal"
        Me.btnOriginal.Size = New System.Drawing.Size(120, 23)
        Me.btnOriginal.TabIndex = 6
        Me.btnOriginal.TabStop = False
        Me.btnOriginal.Text = "Farbauswahl löschen"
        Me.btnOriginal.UseVisualStyleBackColor = True
        Me.btnOriginal.Visible = False
        '
        'FarbAuswahl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 482)
        Me.Controls.Add(Me.btnOriginal)
        Me.Controls.Add(Me.ugFarbe)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FarbAuswahl"
        Me.Text = "Farbauswahl"
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.ugFarbe, 0)
        Me.Controls.SetChildIndex(Me.btnOriginal, 0)
        CType(Me.ugFarbe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ugFarbe As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnEnde As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnOK As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnOriginal As CYLARIA.ENTW.iBS.iBSButton
End Class
