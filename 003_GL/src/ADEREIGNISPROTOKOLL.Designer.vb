<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ADEREIGNISPROTOKOLL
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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ADEREIGNISPROTOKOLL))
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfeHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfeInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEnde = New Infragistics.Win.Misc.UltraButton()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ugPROTOKOLL = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.grpSitzung = New System.Windows.Forms.GroupBox()
        Me.btnArbeitsliste = New System.Windows.Forms.Button()
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.elPGM = New System.Diagnostics.EventLog()
        Me.uosMachineName = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.uteMaschineName = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.mnuPGM.SuspendLayout()
        CType(Me.ugPROTOKOLL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSitzung.SuspendLayout()
        CType(Me.elPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosMachineName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteMaschineName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(975, 677)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(96, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.TabStop = False
        Me.btnOK.Text = "Aktualisieren"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHilfe})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1083, 24)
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
        Me.btnEnde.Location = New System.Drawing.Point(873, 677)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(96, 23)
        Me.btnEnde.TabIndex = 2
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "&Ende"
        '
        'ugPROTOKOLL
        '
        Me.ugPROTOKOLL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugPROTOKOLL.iBSHilfe_Einsprung = Nothing
        Me.ugPROTOKOLL.iBSLayoutVerwalten = True
        Me.ugPROTOKOLL.iBSMerkmal01 = Nothing
        Me.ugPROTOKOLL.iBSMerkmal02 = Nothing
        Me.ugPROTOKOLL.Location = New System.Drawing.Point(12, 93)
        Me.ugPROTOKOLL.Name = "ugPROTOKOLL"
        Me.ugPROTOKOLL.Size = New System.Drawing.Size(1059, 577)
        Me.ugPROTOKOLL.TabIndex = 1
        '
        'grpSitzung
        '
        Me.grpSitzung.Controls.Add(Me.uteMaschineName)
        Me.grpSitzung.Controls.Add(Me.uosMachineName)
        Me.grpSitzung.Location = New System.Drawing.Point(12, 27)
        Me.grpSitzung.Name = "grpSitzung"
        Me.grpSitzung.Size = New System.Drawing.Size(968, 60)
        Me.grpSitzung.TabIndex = 0
        Me.grpSitzung.TabStop = False
        '
        'btnArbeitsliste
        '
        Me.btnArbeitsliste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnArbeitsliste.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnArbeitsliste.Location = New System.Drawing.Point(12, 676)
        Me.btnArbeitsliste.Name = "btnArbeitsliste"
        Me.btnArbeitsliste.Size = New System.Drawing.Size(75, 24)
        Me.btnArbeitsliste.TabIndex = 159
        Me.btnArbeitsliste.Text = "Arbeitsliste"
        Me.btnArbeitsliste.UseVisualStyleBackColor = True
        '
        'elPGM
        '
        Me.elPGM.Log = "iBS-Programme"
        Me.elPGM.SynchronizingObject = Me
        '
        'uosMachineName
        '
        Me.uosMachineName.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosMachineName.iBSHilfe_Einsprung = Nothing
        Me.uosMachineName.iBSMerkmal01 = Nothing
        Me.uosMachineName.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = "EIGEN"
        ValueListItem1.DisplayText = "Eigenes Ereignisprotokoll"
        ValueListItem2.DataValue = "SONST"
        ValueListItem2.DisplayText = "Ereignisprotokoll von Rechner"
        Me.uosMachineName.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.uosMachineName.ItemSpacingHorizontal = 10
        Me.uosMachineName.ItemSpacingVertical = 8
        Me.uosMachineName.Location = New System.Drawing.Point(16, 22)
        Me.uosMachineName.Name = "uosMachineName"
        Me.uosMachineName.Size = New System.Drawing.Size(369, 22)
        Me.uosMachineName.TabIndex = 0
        '
        'uteMaschineName
        '
        Me.uteMaschineName.iBSAutoSelect = True
        Me.uteMaschineName.iBSFNr = 0
        Me.uteMaschineName.iBSMerkmal01 = Nothing
        Me.uteMaschineName.iBSMerkmal02 = Nothing
        Me.uteMaschineName.iBSPruefStatus = Nothing
        Me.uteMaschineName.iBSSMOD_ok = False
        Me.uteMaschineName.Location = New System.Drawing.Point(391, 23)
        Me.uteMaschineName.Name = "uteMaschineName"
        Me.uteMaschineName.ReadOnly = True
        Me.uteMaschineName.Size = New System.Drawing.Size(103, 21)
        Me.uteMaschineName.TabIndex = 1
        Me.uteMaschineName.TabStop = False
        '
        'ADEREIGNISPROTOKOLL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1083, 729)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnArbeitsliste)
        Me.Controls.Add(Me.grpSitzung)
        Me.Controls.Add(Me.ugPROTOKOLL)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.btnEnde)
        Me.iBSRelease = "01.00"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "ADEREIGNISPROTOKOLL"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Ereignisprotokoll"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.ugPROTOKOLL, 0)
        Me.Controls.SetChildIndex(Me.grpSitzung, 0)
        Me.Controls.SetChildIndex(Me.btnArbeitsliste, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.ugPROTOKOLL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSitzung.ResumeLayout(False)
        Me.grpSitzung.PerformLayout()
        CType(Me.elPGM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosMachineName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteMaschineName, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents ugPROTOKOLL As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents grpSitzung As System.Windows.Forms.GroupBox
    Friend WithEvents btnArbeitsliste As System.Windows.Forms.Button
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents elPGM As System.Diagnostics.EventLog
    Friend WithEvents uosMachineName As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents uteMaschineName As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
