<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLSDSDIVERS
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
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLSDSDIVERS))
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnArbeitsliste = New CYLARIA.ENTW.iBS.iBSButton()
        Me.ucbeVorsatz = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ugZuordnung = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.cmnuFilter01 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiFilter01Cell = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ug02Anzeige = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ute02DokumentenName = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.ucbeVorsatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugZuordnung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuFilter01.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.ug02Anzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ute02DokumentenName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.btnArbeitsliste)
        Me.UltraTabPageControl1.Controls.Add(Me.ucbeVorsatz)
        Me.UltraTabPageControl1.Controls.Add(Me.Label1)
        Me.UltraTabPageControl1.Controls.Add(Me.ugZuordnung)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(936, 554)
        '
        'btnArbeitsliste
        '
        Me.btnArbeitsliste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnArbeitsliste.Location = New System.Drawing.Point(11, 528)
        Me.btnArbeitsliste.Name = "btnArbeitsliste"
        Me.btnArbeitsliste.Size = New System.Drawing.Size(115, 23)
        Me.btnArbeitsliste.TabIndex = 217
        Me.btnArbeitsliste.Text = "Ausgabe nach Excel"
        Me.btnArbeitsliste.UseVisualStyleBackColor = True
        '
        'ucbeVorsatz
        '
        ValueListItem1.DataValue = ""
        ValueListItem1.DisplayText = "<alle>"
        ValueListItem2.DataValue = "IBS"
        ValueListItem2.DisplayText = "IBS"
        ValueListItem3.DataValue = "IBS-RNG"
        ValueListItem3.DisplayText = "IBS-RNG"
        ValueListItem4.DataValue = "IBS-BV"
        ValueListItem4.DisplayText = "IBS-BV"
        Me.ucbeVorsatz.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.ucbeVorsatz.Location = New System.Drawing.Point(139, 5)
        Me.ucbeVorsatz.Name = "ucbeVorsatz"
        Me.ucbeVorsatz.Size = New System.Drawing.Size(114, 21)
        Me.ucbeVorsatz.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Verknüpfung beginnt mit"
        '
        'ugZuordnung
        '
        Me.ugZuordnung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugZuordnung.ContextMenuStrip = Me.cmnuFilter01
        Me.ugZuordnung.Location = New System.Drawing.Point(11, 35)
        Me.ugZuordnung.Name = "ugZuordnung"
        Me.ugZuordnung.Size = New System.Drawing.Size(916, 487)
        Me.ugZuordnung.TabIndex = 5
        '
        'cmnuFilter01
        '
        Me.cmnuFilter01.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFilter01Cell})
        Me.cmnuFilter01.Name = "cmnuFilter01"
        Me.cmnuFilter01.Size = New System.Drawing.Size(267, 26)
        '
        'tsmiFilter01Cell
        '
        Me.tsmiFilter01Cell.Name = "tsmiFilter01Cell"
        Me.tsmiFilter01Cell.Size = New System.Drawing.Size(266, 22)
        Me.tsmiFilter01Cell.Text = "Filter für den Wert dieser Zelle setzen"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.ug02Anzeige)
        Me.UltraTabPageControl2.Controls.Add(Me.IBSLabel2)
        Me.UltraTabPageControl2.Controls.Add(Me.ute02DokumentenName)
        Me.UltraTabPageControl2.Controls.Add(Me.IBSLabel1)
        Me.UltraTabPageControl2.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl2.Controls.Add(Me.btnOK)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(936, 554)
        '
        'ug02Anzeige
        '
        Me.ug02Anzeige.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ug02Anzeige.ContextMenuStrip = Me.cmnuFilter01
        Me.ug02Anzeige.Location = New System.Drawing.Point(11, 35)
        Me.ug02Anzeige.Name = "ug02Anzeige"
        Me.ug02Anzeige.Size = New System.Drawing.Size(916, 487)
        Me.ug02Anzeige.TabIndex = 8
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(351, 12)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(291, 13)
        Me.IBSLabel2.TabIndex = 7
        Me.IBSLabel2.Text = "Groß- und Kleinschrift wird nicht unterschieden, *=Platzhalter"
        '
        'ute02DokumentenName
        '
        Me.ute02DokumentenName.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.ute02DokumentenName.iBSAutoSelect = False
        Me.ute02DokumentenName.iBSFNr = 0
        Me.ute02DokumentenName.iBSMerkmal01 = Nothing
        Me.ute02DokumentenName.iBSMerkmal02 = Nothing
        Me.ute02DokumentenName.iBSPruefStatus = Nothing
        Me.ute02DokumentenName.iBSSMOD_ok = False
        Me.ute02DokumentenName.Location = New System.Drawing.Point(111, 8)
        Me.ute02DokumentenName.Name = "ute02DokumentenName"
        Me.ute02DokumentenName.Size = New System.Drawing.Size(220, 21)
        Me.ute02DokumentenName.TabIndex = 6
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(11, 12)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(94, 13)
        Me.IBSLabel1.TabIndex = 5
        Me.IBSLabel1.Text = "Dokumentenname"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(781, 528)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(70, 23)
        Me.btnEnde.TabIndex = 4
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(857, 528)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(70, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.TabStop = False
        Me.btnOK.Text = "Anzeigen"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'mnuPGM
        '
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(940, 24)
        Me.mnuPGM.TabIndex = 12
        '
        'utcPGM
        '
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl2)
        Me.utcPGM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.utcPGM.Location = New System.Drawing.Point(0, 24)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnEnde, Me.btnOK})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(940, 580)
        Me.utcPGM.TabIndex = 13
        UltraTab1.Key = "01"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Verbundene Dokumente"
        UltraTab2.Key = "02"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Dokument suchen"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnOK)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(936, 554)
        '
        'GLSDSDIVERS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(940, 630)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLSDSDIVERS"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Archiv - Diverse Funktionen [1.0]"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.ucbeVorsatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugZuordnung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuFilter01.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.ug02Anzeige, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ute02DokumentenName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugZuordnung As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents ucbeVorsatz As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmnuFilter01 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiFilter01Cell As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnArbeitsliste As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ute02DokumentenName As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ug02Anzeige As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
