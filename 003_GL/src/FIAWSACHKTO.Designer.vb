<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FIAWSACHKTO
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FIAWSACHKTO))
        Me.lblSuche = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.txtSuchtext = New CYLARIA.ENTW.iBS.iBSTextBox()
        Me.btnOk = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnAbbruch = New CYLARIA.ENTW.iBS.iBSButton()
        Me.statusstripBottom = New System.Windows.Forms.StatusStrip()
        Me.tsslHinweis = New System.Windows.Forms.ToolStripStatusLabel()
        Me.udgFISACH = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.statusstripBottom.SuspendLayout()
        CType(Me.udgFISACH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSuche
        '
        Me.lblSuche.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSuche.AutoSize = True
        Me.lblSuche.iBSMerkmal01 = Nothing
        Me.lblSuche.iBSMerkmal02 = Nothing
        Me.lblSuche.Location = New System.Drawing.Point(12, 386)
        Me.lblSuche.Name = "lblSuche"
        Me.lblSuche.Size = New System.Drawing.Size(55, 13)
        Me.lblSuche.TabIndex = 0
        Me.lblSuche.Text = "Suchtext: "
        '
        'txtSuchtext
        '
        Me.txtSuchtext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSuchtext.iBSAutoSelect = False
        Me.txtSuchtext.iBSDisplayFormat = Nothing
        Me.txtSuchtext.iBSFeldTyp = CYLARIA.ENTW.iBS.iBSTextBox.iBSEnumFeldTyp.Text
        Me.txtSuchtext.iBSFNr = 0
        Me.txtSuchtext.iBSMerkmal01 = Nothing
        Me.txtSuchtext.iBSMerkmal02 = Nothing
        Me.txtSuchtext.iBSPruefStatus = Nothing
        Me.txtSuchtext.iBSSMOD_ok = False
        Me.txtSuchtext.Location = New System.Drawing.Point(73, 383)
        Me.txtSuchtext.Name = "txtSuchtext"
        Me.txtSuchtext.Size = New System.Drawing.Size(189, 20)
        Me.txtSuchtext.TabIndex = 1
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(664, 381)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnAbbruch
        '
        Me.btnAbbruch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbbruch.Location = New System.Drawing.Point(583, 381)
        Me.btnAbbruch.Name = "btnAbbruch"
        Me.btnAbbruch.Size = New System.Drawing.Size(75, 23)
        Me.btnAbbruch.TabIndex = 3
        Me.btnAbbruch.Text = "Abbruch"
        Me.btnAbbruch.UseVisualStyleBackColor = True
        '
        'statusstripBottom
        '
        Me.statusstripBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslHinweis})
        Me.statusstripBottom.Location = New System.Drawing.Point(0, 422)
        Me.statusstripBottom.Name = "statusstripBottom"
        Me.statusstripBottom.Size = New System.Drawing.Size(751, 22)
        Me.statusstripBottom.SizingGrip = False
        Me.statusstripBottom.TabIndex = 133
        '
        'tsslHinweis
        '
        Me.tsslHinweis.AutoSize = False
        Me.tsslHinweis.BackColor = System.Drawing.SystemColors.Control
        Me.tsslHinweis.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.tsslHinweis.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.tsslHinweis.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsslHinweis.Name = "tsslHinweis"
        Me.tsslHinweis.Size = New System.Drawing.Size(736, 17)
        Me.tsslHinweis.Spring = True
        Me.tsslHinweis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'udgFISACH
        '
        Me.udgFISACH.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udgFISACH.iBSHilfe_Einsprung = Nothing
        Me.udgFISACH.iBSMerkmal01 = Nothing
        Me.udgFISACH.iBSMerkmal02 = Nothing
        Me.udgFISACH.Location = New System.Drawing.Point(0, -1)
        Me.udgFISACH.Name = "udgFISACH"
        Me.udgFISACH.Size = New System.Drawing.Size(751, 367)
        Me.udgFISACH.TabIndex = 136
        '
        'FIAWSACHKTO
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(751, 444)
        Me.Controls.Add(Me.udgFISACH)
        Me.Controls.Add(Me.statusstripBottom)
        Me.Controls.Add(Me.btnAbbruch)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.txtSuchtext)
        Me.Controls.Add(Me.lblSuche)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FIAWSACHKTO"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Auswahl Konto"
        Me.statusstripBottom.ResumeLayout(False)
        Me.statusstripBottom.PerformLayout()
        CType(Me.udgFISACH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSuche As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents txtSuchtext As CYLARIA.ENTW.iBS.iBSTextBox
    Friend WithEvents btnOk As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnAbbruch As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents statusstripBottom As StatusStrip
    Friend WithEvents tsslHinweis As ToolStripStatusLabel
    Friend WithEvents udgFISACH As CYLARIA.ENTW.iBS.iBSuGrid
End Class
