<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLBENUTZERRECHTE
    Inherits CYLARIA.ENTW.iBS.iBSForm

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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLBENUTZERRECHTE))
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfeHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfeInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEnde = New Infragistics.Win.Misc.UltraButton()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ugRechte = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.IBSuOptionSet1 = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.ucboBenutzerFirma = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.mnuPGM.SuspendLayout()
        CType(Me.ugRechte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuOptionSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboBenutzerFirma, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(905, 614)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.TabStop = False
        Me.btnOK.Text = "OK"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHilfe})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(992, 24)
        Me.mnuPGM.TabIndex = 19
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiHilfe
        '
        Me.tsmiHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHilfeHilfe, Me.tsmiHilfeInfo})
        Me.tsmiHilfe.Name = "tsmiHilfe"
        Me.tsmiHilfe.Size = New System.Drawing.Size(24, 20)
        Me.tsmiHilfe.Text = "?"
        '
        'tsmiHilfeHilfe
        '
        Me.tsmiHilfeHilfe.Name = "tsmiHilfeHilfe"
        Me.tsmiHilfeHilfe.Size = New System.Drawing.Size(104, 22)
        Me.tsmiHilfeHilfe.Text = "Hilfe"
        '
        'tsmiHilfeInfo
        '
        Me.tsmiHilfeInfo.Name = "tsmiHilfeInfo"
        Me.tsmiHilfeInfo.Size = New System.Drawing.Size(104, 22)
        Me.tsmiHilfeInfo.Text = "Info..."
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(824, 614)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 6
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "Ende"
        '
        'ugRechte
        '
        Me.ugRechte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        UltraGridBand1.Header.TextOrientation = New Infragistics.Win.TextOrientationInfo(0, Infragistics.Win.TextFlowDirection.Horizontal)
        Me.ugRechte.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.ugRechte.Location = New System.Drawing.Point(12, 58)
        Me.ugRechte.Name = "ugRechte"
        Me.ugRechte.Size = New System.Drawing.Size(968, 550)
        Me.ugRechte.TabIndex = 20
        '
        'IBSuOptionSet1
        '
        Me.IBSuOptionSet1.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.IBSuOptionSet1.iBSHilfe_Einsprung = Nothing
        Me.IBSuOptionSet1.iBSMerkmal01 = Nothing
        Me.IBSuOptionSet1.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = "BENUTZER"
        ValueListItem1.DisplayText = "Benutzer"
        ValueListItem2.DataValue = "FIRMA"
        ValueListItem2.DisplayText = "Firma"
        Me.IBSuOptionSet1.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.IBSuOptionSet1.ItemSpacingHorizontal = 10
        Me.IBSuOptionSet1.ItemSpacingVertical = 10
        Me.IBSuOptionSet1.Location = New System.Drawing.Point(12, 27)
        Me.IBSuOptionSet1.Name = "IBSuOptionSet1"
        Me.IBSuOptionSet1.Size = New System.Drawing.Size(165, 25)
        Me.IBSuOptionSet1.TabIndex = 21
        '
        'ucboBenutzerFirma
        '
        Me.ucboBenutzerFirma.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboBenutzerFirma.iBSMerkmal01 = Nothing
        Me.ucboBenutzerFirma.iBSMerkmal02 = Nothing
        Me.ucboBenutzerFirma.Location = New System.Drawing.Point(204, 28)
        Me.ucboBenutzerFirma.Name = "ucboBenutzerFirma"
        Me.ucboBenutzerFirma.Size = New System.Drawing.Size(282, 22)
        Me.ucboBenutzerFirma.TabIndex = 22
        '
        'GLBENUTZERRECHTE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(992, 668)
        Me.Controls.Add(Me.ucboBenutzerFirma)
        Me.Controls.Add(Me.IBSuOptionSet1)
        Me.Controls.Add(Me.ugRechte)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLBENUTZERRECHTE"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benutzerrechte verwalten"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.ugRechte, 0)
        Me.Controls.SetChildIndex(Me.IBSuOptionSet1, 0)
        Me.Controls.SetChildIndex(Me.ucboBenutzerFirma, 0)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.ugRechte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuOptionSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboBenutzerFirma, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEnde As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents ugRechte As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents IBSuOptionSet1 As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents ucboBenutzerFirma As CYLARIA.ENTW.iBS.iBSuCombo
End Class
