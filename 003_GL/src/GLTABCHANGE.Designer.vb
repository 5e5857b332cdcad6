Imports CYLARIA.ENTW.iBS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLTABCHANGE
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLTABCHANGE))
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ugAnzeige = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.ugDaten = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.splitPGM = New System.Windows.Forms.SplitContainer()
        Me.ucboAuswahl = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TELLERIOLabel1 = New System.Windows.Forms.Label()
        Me.uchkMitInfo = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uchkNurGeaenderte = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TELLERIOLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ucboTabellenFeld = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TELLERIOLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteSuchInhalt = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.btnSuchen = New System.Windows.Forms.Button()
        Me.uchkSuchenGenau = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.cmnAusgabeExcel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiAusgabeExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitPGM.Panel1.SuspendLayout()
        Me.splitPGM.Panel2.SuspendLayout()
        Me.splitPGM.SuspendLayout()
        CType(Me.ucboAuswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboTabellenFeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSuchInhalt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnAusgabeExcel.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1084, 24)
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
        Me.tsmiFZHilfe.Size = New System.Drawing.Size(125, 22)
        Me.tsmiFZHilfe.Text = "Hilfe"
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1084, 25)
        Me.toolstripPGM.TabIndex = 141
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Enabled = False
        Me.tsbNeu.Image = My.Resources.Resources.new_16
        Me.tsbNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNeu.Name = "tsbNeu"
        Me.tsbNeu.Size = New System.Drawing.Size(23, 22)
        Me.tsbNeu.Text = "ToolStripButton1"
        Me.tsbNeu.ToolTipText = "Neu"
        '
        'tsbSpeichern
        '
        Me.tsbSpeichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSpeichern.Enabled = False
        Me.tsbSpeichern.Image = My.Resources.Resources.save_16
        Me.tsbSpeichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSpeichern.Name = "tsbSpeichern"
        Me.tsbSpeichern.Size = New System.Drawing.Size(23, 22)
        Me.tsbSpeichern.Text = "ToolStripButton1"
        Me.tsbSpeichern.ToolTipText = "Speichern"
        '
        'tsbLoeschen
        '
        Me.tsbLoeschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLoeschen.Enabled = False
        Me.tsbLoeschen.Image = My.Resources.Resources.trash_16
        Me.tsbLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoeschen.Name = "tsbLoeschen"
        Me.tsbLoeschen.Size = New System.Drawing.Size(23, 22)
        Me.tsbLoeschen.Text = "Löschen"
        '
        'tsbEnde
        '
        Me.tsbEnde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnde.Image = My.Resources.Resources.close_16
        Me.tsbEnde.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnde.Name = "tsbEnde"
        Me.tsbEnde.Size = New System.Drawing.Size(23, 22)
        Me.tsbEnde.Text = "Ende"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbSuchen
        '
        Me.tsbSuchen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSuchen.Image = My.Resources.Resources.srch_16
        Me.tsbSuchen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSuchen.Name = "tsbSuchen"
        Me.tsbSuchen.Size = New System.Drawing.Size(23, 22)
        Me.tsbSuchen.Text = "Suchen"
        Me.tsbSuchen.ToolTipText = "Neue Suche"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = My.Resources.Resources.camera
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbHardCopy.ToolTipText = "Hardcopy"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(1005, 595)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 24)
        Me.btnEnde.TabIndex = 151
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'ugAnzeige
        '
        Me.ugAnzeige.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugAnzeige.Location = New System.Drawing.Point(0, 31)
        Me.ugAnzeige.Name = "ugAnzeige"
        Me.ugAnzeige.Size = New System.Drawing.Size(486, 469)
        Me.ugAnzeige.TabIndex = 157
        '
        'ugDaten
        '
        Me.ugDaten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugDaten.ContextMenuStrip = Me.cmnAusgabeExcel
        Me.ugDaten.Location = New System.Drawing.Point(0, 31)
        Me.ugDaten.Name = "ugDaten"
        Me.ugDaten.Size = New System.Drawing.Size(583, 469)
        Me.ugDaten.TabIndex = 158
        '
        'splitPGM
        '
        Me.splitPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom)  _
            Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitPGM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitPGM.Location = New System.Drawing.Point(1, 82)
        Me.splitPGM.Name = "splitPGM"
        '
        'splitPGM.Panel1
        '
        Me.splitPGM.Panel1.Controls.Add(Me.ugAnzeige)
        Me.splitPGM.Panel1.Controls.Add(Me.ucboAuswahl)
        Me.splitPGM.Panel1.Controls.Add(Me.TELLERIOLabel1)
        '
        'splitPGM.Panel2
        '
        Me.splitPGM.Panel2.Controls.Add(Me.uchkMitInfo)
        Me.splitPGM.Panel2.Controls.Add(Me.uchkNurGeaenderte)
        Me.splitPGM.Panel2.Controls.Add(Me.ugDaten)
        Me.splitPGM.Size = New System.Drawing.Size(1081, 507)
        Me.splitPGM.SplitterDistance = 490
        Me.splitPGM.TabIndex = 159
        '
        'ucboAuswahl
        '
        Me.ucboAuswahl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucboAuswahl.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.ucboAuswahl.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.ucboAuswahl.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboAuswahl.Location = New System.Drawing.Point(62, 3)
        Me.ucboAuswahl.Name = "ucboAuswahl"
        Me.ucboAuswahl.Size = New System.Drawing.Size(424, 22)
        Me.ucboAuswahl.TabIndex = 160
        '
        'TELLERIOLabel1
        '
        Me.TELLERIOLabel1.AutoSize = True
        Me.TELLERIOLabel1.Location = New System.Drawing.Point(3, 8)
        Me.TELLERIOLabel1.Name = "TELLERIOLabel1"
        Me.TELLERIOLabel1.Size = New System.Drawing.Size(47, 13)
        Me.TELLERIOLabel1.TabIndex = 161
        Me.TELLERIOLabel1.Text = "Auswahl"
        '
        'uchkMitInfo
        '
        Me.uchkMitInfo.Checked = True
        Me.uchkMitInfo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uchkMitInfo.Location = New System.Drawing.Point(228, 5)
        Me.uchkMitInfo.Name = "uchkMitInfo"
        Me.uchkMitInfo.Size = New System.Drawing.Size(219, 20)
        Me.uchkMitInfo.TabIndex = 163
        Me.uchkMitInfo.Text = "Infofelder anzeigen"
        '
        'uchkNurGeaenderte
        '
        Me.uchkNurGeaenderte.Checked = True
        Me.uchkNurGeaenderte.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uchkNurGeaenderte.Location = New System.Drawing.Point(3, 3)
        Me.uchkNurGeaenderte.Name = "uchkNurGeaenderte"
        Me.uchkNurGeaenderte.Size = New System.Drawing.Size(219, 20)
        Me.uchkNurGeaenderte.TabIndex = 162
        Me.uchkNurGeaenderte.Text = "nur geänderte Werte anzeigen"
        '
        'TELLERIOLabel2
        '
        Me.TELLERIOLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TELLERIOLabel2.AutoSize = True
        Me.TELLERIOLabel2.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel2.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel2.Location = New System.Drawing.Point(6, 601)
        Me.TELLERIOLabel2.Name = "TELLERIOLabel2"
        Me.TELLERIOLabel2.Size = New System.Drawing.Size(110, 13)
        Me.TELLERIOLabel2.TabIndex = 160
        Me.TELLERIOLabel2.Text = "Suche in Tabellenfeld"
        '
        'ucboTabellenFeld
        '
        Me.ucboTabellenFeld.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ucboTabellenFeld.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.ucboTabellenFeld.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.ucboTabellenFeld.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboTabellenFeld.Location = New System.Drawing.Point(122, 596)
        Me.ucboTabellenFeld.Name = "ucboTabellenFeld"
        Me.ucboTabellenFeld.Size = New System.Drawing.Size(156, 22)
        Me.ucboTabellenFeld.TabIndex = 161
        '
        'TELLERIOLabel3
        '
        Me.TELLERIOLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TELLERIOLabel3.AutoSize = True
        Me.TELLERIOLabel3.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel3.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel3.Location = New System.Drawing.Point(284, 601)
        Me.TELLERIOLabel3.Name = "TELLERIOLabel3"
        Me.TELLERIOLabel3.Size = New System.Drawing.Size(54, 13)
        Me.TELLERIOLabel3.TabIndex = 162
        Me.TELLERIOLabel3.Text = "den Inhalt"
        '
        'uteSuchInhalt
        '
        Me.uteSuchInhalt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uteSuchInhalt.iBSAutoSelect = False
        Me.uteSuchInhalt.iBSFNr = 0
        Me.uteSuchInhalt.iBSMerkmal01 = Nothing
        Me.uteSuchInhalt.iBSMerkmal02 = Nothing
        Me.uteSuchInhalt.iBSPruefStatus = Nothing
        Me.uteSuchInhalt.iBSSMOD_ok = False
        Me.uteSuchInhalt.Location = New System.Drawing.Point(344, 597)
        Me.uteSuchInhalt.Name = "uteSuchInhalt"
        Me.uteSuchInhalt.Size = New System.Drawing.Size(145, 21)
        Me.uteSuchInhalt.TabIndex = 163
        '
        'btnSuchen
        '
        Me.btnSuchen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSuchen.Location = New System.Drawing.Point(567, 595)
        Me.btnSuchen.Name = "btnSuchen"
        Me.btnSuchen.Size = New System.Drawing.Size(75, 24)
        Me.btnSuchen.TabIndex = 164
        Me.btnSuchen.Text = "Suchen"
        Me.btnSuchen.UseVisualStyleBackColor = True
        '
        'uchkSuchenGenau
        '
        Me.uchkSuchenGenau.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uchkSuchenGenau.iBSMerkmal01 = Nothing
        Me.uchkSuchenGenau.iBSMerkmal02 = Nothing
        Me.uchkSuchenGenau.Location = New System.Drawing.Point(495, 598)
        Me.uchkSuchenGenau.Name = "uchkSuchenGenau"
        Me.uchkSuchenGenau.Size = New System.Drawing.Size(66, 20)
        Me.uchkSuchenGenau.TabIndex = 165
        Me.uchkSuchenGenau.Text = "genau"
        '
        'cmnAusgabeExcel
        '
        Me.cmnAusgabeExcel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAusgabeExcel})
        Me.cmnAusgabeExcel.Name = "cmnAusgabeExcel"
        Me.cmnAusgabeExcel.Size = New System.Drawing.Size(182, 26)
        '
        'tsmiAusgabeExcel
        '
        Me.tsmiAusgabeExcel.Name = "tsmiAusgabeExcel"
        Me.tsmiAusgabeExcel.Size = New System.Drawing.Size(181, 22)
        Me.tsmiAusgabeExcel.Text = "Ausgabe nach Excel"
        '
        'GLTABCHANGE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1084, 648)
        Me.Controls.Add(Me.uchkSuchenGenau)
        Me.Controls.Add(Me.btnSuchen)
        Me.Controls.Add(Me.uteSuchInhalt)
        Me.Controls.Add(Me.TELLERIOLabel3)
        Me.Controls.Add(Me.ucboTabellenFeld)
        Me.Controls.Add(Me.TELLERIOLabel2)
        Me.Controls.Add(Me.splitPGM)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLTABCHANGE"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Tabellenänderungen"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.splitPGM, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel2, 0)
        Me.Controls.SetChildIndex(Me.ucboTabellenFeld, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel3, 0)
        Me.Controls.SetChildIndex(Me.uteSuchInhalt, 0)
        Me.Controls.SetChildIndex(Me.btnSuchen, 0)
        Me.Controls.SetChildIndex(Me.uchkSuchenGenau, 0)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitPGM.Panel1.ResumeLayout(False)
        Me.splitPGM.Panel1.PerformLayout()
        Me.splitPGM.Panel2.ResumeLayout(False)
        Me.splitPGM.ResumeLayout(False)
        CType(Me.ucboAuswahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboTabellenFeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSuchInhalt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnAusgabeExcel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents ugAnzeige As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents ugDaten As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents splitPGM As System.Windows.Forms.SplitContainer
    Friend WithEvents ucboAuswahl As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents TELLERIOLabel1 As System.Windows.Forms.Label
    Friend WithEvents uchkNurGeaenderte As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uchkMitInfo As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents TELLERIOLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ucboTabellenFeld As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents TELLERIOLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSuchInhalt As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents btnSuchen As System.Windows.Forms.Button
    Friend WithEvents uchkSuchenGenau As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents cmnAusgabeExcel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiAusgabeExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
End Class
