<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FISteuerschluesselKopieren
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FISteuerschluesselKopieren))
        Me.btnOk = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton()
        Me.statusstripBottom = New System.Windows.Forms.StatusStrip()
        Me.tsslHinweis = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ugSL_UST = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.ugZiel = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.statusstripBottom.SuspendLayout()
        CType(Me.ugSL_UST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugZiel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Enabled = False
        Me.btnOk.Location = New System.Drawing.Point(710, 455)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "Kopieren"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(629, 455)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 3
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'statusstripBottom
        '
        Me.statusstripBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslHinweis})
        Me.statusstripBottom.Location = New System.Drawing.Point(0, 481)
        Me.statusstripBottom.Name = "statusstripBottom"
        Me.statusstripBottom.Size = New System.Drawing.Size(793, 22)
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
        Me.tsslHinweis.Size = New System.Drawing.Size(778, 17)
        Me.tsslHinweis.Spring = True
        Me.tsslHinweis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ugSL_UST
        '
        Me.ugSL_UST.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugSL_UST.iBSHilfe_Einsprung = Nothing
        Me.ugSL_UST.iBSMerkmal01 = Nothing
        Me.ugSL_UST.iBSMerkmal02 = Nothing
        Me.ugSL_UST.Location = New System.Drawing.Point(12, 12)
        Me.ugSL_UST.Name = "ugSL_UST"
        Me.ugSL_UST.Size = New System.Drawing.Size(352, 424)
        Me.ugSL_UST.TabIndex = 137
        '
        'ugZiel
        '
        Me.ugZiel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.FontData.BoldAsString = "True"
        Appearance1.TextHAlignAsString = "Left"
        Me.ugZiel.DisplayLayout.CaptionAppearance = Appearance1
        Me.ugZiel.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Me.ugZiel.iBSHilfe_Einsprung = Nothing
        Me.ugZiel.iBSMerkmal01 = Nothing
        Me.ugZiel.iBSMerkmal02 = Nothing
        Me.ugZiel.Location = New System.Drawing.Point(391, 12)
        Me.ugZiel.Name = "ugZiel"
        Me.ugZiel.Size = New System.Drawing.Size(394, 424)
        Me.ugZiel.TabIndex = 138
        Me.ugZiel.Text = "Kopiere in"
        '
        'IBSLabel1
        '
        Me.IBSLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(12, 439)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(217, 13)
        Me.IBSLabel1.TabIndex = 139
        Me.IBSLabel1.Text = "hier Steuerschlüssel zum Kopieren markieren"
        '
        'IBSLabel2
        '
        Me.IBSLabel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(388, 439)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(168, 13)
        Me.IBSLabel2.TabIndex = 140
        Me.IBSLabel2.Text = "hier Ziel-Steuerschlüssel eintragen"
        '
        'FISteuerschluesselKopieren
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(793, 503)
        Me.Controls.Add(Me.IBSLabel2)
        Me.Controls.Add(Me.IBSLabel1)
        Me.Controls.Add(Me.ugZiel)
        Me.Controls.Add(Me.ugSL_UST)
        Me.Controls.Add(Me.statusstripBottom)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnOk)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FISteuerschluesselKopieren"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Steuerschlüssel in andere Firmen/Gruppen kopieren"
        Me.statusstripBottom.ResumeLayout(False)
        Me.statusstripBottom.PerformLayout()
        CType(Me.ugSL_UST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugZiel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOk As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnEnde As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents statusstripBottom As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslHinweis As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ugSL_UST As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ugZiel As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
End Class
