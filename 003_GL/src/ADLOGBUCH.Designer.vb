<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ADLOGBUCH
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ADLOGBUCH))
        Me.btnAktualisieren = New Infragistics.Win.Misc.UltraButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfeHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfeInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEnde = New Infragistics.Win.Misc.UltraButton()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ugAnzeige = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.cmnuAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ucboSitzung = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.grpSitzung = New System.Windows.Forms.GroupBox()
        Me.btnArbeitsliste = New System.Windows.Forms.Button()
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteVon = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.udteBis = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.mnuPGM.SuspendLayout()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuAnzeige.SuspendLayout()
        CType(Me.ucboSitzung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSitzung.SuspendLayout()
        CType(Me.udteVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteBis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAktualisieren
        '
        Me.btnAktualisieren.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAktualisieren.Location = New System.Drawing.Point(857, 23)
        Me.btnAktualisieren.Name = "btnAktualisieren"
        Me.btnAktualisieren.Size = New System.Drawing.Size(96, 23)
        Me.btnAktualisieren.TabIndex = 1
        Me.btnAktualisieren.TabStop = False
        Me.btnAktualisieren.Text = "Aktualisieren"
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
        Me.tsmiHilfeHilfe.Size = New System.Drawing.Size(117, 22)
        Me.tsmiHilfeHilfe.Text = "Hilfe"
        '
        'tsmiHilfeInfo
        '
        Me.tsmiHilfeInfo.Name = "tsmiHilfeInfo"
        Me.tsmiHilfeInfo.Size = New System.Drawing.Size(117, 22)
        Me.tsmiHilfeInfo.Text = "Info..."
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(884, 616)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(96, 23)
        Me.btnEnde.TabIndex = 2
        Me.btnEnde.TabStop = False
        Me.btnEnde.Text = "&Ende"
        '
        'ugAnzeige
        '
        Me.ugAnzeige.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
        Or System.Windows.Forms.AnchorStyles.Left) _
        Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ugAnzeige.ContextMenuStrip = Me.cmnuAnzeige
        Me.ugAnzeige.Location = New System.Drawing.Point(12, 93)
        Me.ugAnzeige.Name = "ugAnzeige"
        Me.ugAnzeige.Size = New System.Drawing.Size(968, 516)
        Me.ugAnzeige.TabIndex = 1
        '
        'cmnuAnzeige
        '
        Me.cmnuAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiClipboard})
        Me.cmnuAnzeige.Name = "cmnuAnzeige"
        Me.cmnuAnzeige.Size = New System.Drawing.Size(304, 26)
        '
        'tsmiClipboard
        '
        Me.tsmiClipboard.Name = "tsmiClipboard"
        Me.tsmiClipboard.Size = New System.Drawing.Size(303, 22)
        Me.tsmiClipboard.Text = "Zusatzhinweis in die Zwischenablage kopieren"
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(19, 23)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(42, 13)
        Me.IBSLabel1.TabIndex = 21
        Me.IBSLabel1.Text = "Sitzung"
        '
        'ucboSitzung
        '
        Me.ucboSitzung.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.ucboSitzung.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Default
        Me.ucboSitzung.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboSitzung.iBSMerkmal01 = Nothing
        Me.ucboSitzung.iBSMerkmal02 = Nothing
        Me.ucboSitzung.Location = New System.Drawing.Point(67, 19)
        Me.ucboSitzung.Name = "ucboSitzung"
        Me.ucboSitzung.Size = New System.Drawing.Size(227, 22)
        Me.ucboSitzung.TabIndex = 0
        '
        'grpSitzung
        '
        Me.grpSitzung.Controls.Add(Me.udteBis)
        Me.grpSitzung.Controls.Add(Me.IBSLabel3)
        Me.grpSitzung.Controls.Add(Me.udteVon)
        Me.grpSitzung.Controls.Add(Me.IBSLabel2)
        Me.grpSitzung.Controls.Add(Me.ucboSitzung)
        Me.grpSitzung.Controls.Add(Me.IBSLabel1)
        Me.grpSitzung.Controls.Add(Me.btnAktualisieren)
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
        Me.btnArbeitsliste.Location = New System.Drawing.Point(12, 615)
        Me.btnArbeitsliste.Name = "btnArbeitsliste"
        Me.btnArbeitsliste.Size = New System.Drawing.Size(75, 24)
        Me.btnArbeitsliste.TabIndex = 159
        Me.btnArbeitsliste.Text = "Arbeitsliste"
        Me.btnArbeitsliste.UseVisualStyleBackColor = True
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(334, 23)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(25, 13)
        Me.IBSLabel2.TabIndex = 22
        Me.IBSLabel2.Text = "von"
        '
        'udteVon
        '
        Me.udteVon.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.udteVon.FormatString = "dd.MM.yyyy"
        Me.udteVon.iBSAutoSelect = True
        Me.udteVon.iBSFNr = 0
        Me.udteVon.iBSMerkmal01 = Nothing
        Me.udteVon.iBSMerkmal02 = Nothing
        Me.udteVon.iBSPruefStatus = Nothing
        Me.udteVon.iBSSMOD_ok = False
        Me.udteVon.Location = New System.Drawing.Point(365, 20)
        Me.udteVon.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteVon.Name = "udteVon"
        Me.udteVon.Nullable = False
        Me.udteVon.Size = New System.Drawing.Size(86, 21)
        Me.udteVon.TabIndex = 23
        '
        'udteBis
        '
        Me.udteBis.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.udteBis.FormatString = "dd.MM.yyyy"
        Me.udteBis.iBSAutoSelect = True
        Me.udteBis.iBSFNr = 0
        Me.udteBis.iBSMerkmal01 = Nothing
        Me.udteBis.iBSMerkmal02 = Nothing
        Me.udteBis.iBSPruefStatus = Nothing
        Me.udteBis.iBSSMOD_ok = False
        Me.udteBis.Location = New System.Drawing.Point(483, 19)
        Me.udteBis.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteBis.Name = "udteBis"
        Me.udteBis.Nullable = False
        Me.udteBis.Size = New System.Drawing.Size(86, 21)
        Me.udteBis.TabIndex = 25
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(457, 23)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(20, 13)
        Me.IBSLabel3.TabIndex = 24
        Me.IBSLabel3.Text = "bis"
        '
        'ADLOGBUCH
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(992, 668)
        Me.Controls.Add(Me.btnArbeitsliste)
        Me.Controls.Add(Me.grpSitzung)
        Me.Controls.Add(Me.ugAnzeige)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.btnEnde)
        Me.iBSRelease = "01.00"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "ADLOGBUCH"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Logbuch"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.ugAnzeige, 0)
        Me.Controls.SetChildIndex(Me.grpSitzung, 0)
        Me.Controls.SetChildIndex(Me.btnArbeitsliste, 0)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuAnzeige.ResumeLayout(False)
        CType(Me.ucboSitzung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSitzung.ResumeLayout(False)
        Me.grpSitzung.PerformLayout()
        CType(Me.udteVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteBis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAktualisieren As Infragistics.Win.Misc.UltraButton
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEnde As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents ugAnzeige As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ucboSitzung As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents grpSitzung As System.Windows.Forms.GroupBox
    Friend WithEvents btnArbeitsliste As System.Windows.Forms.Button
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents cmnuAnzeige As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents udteBis As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteVon As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
End Class
