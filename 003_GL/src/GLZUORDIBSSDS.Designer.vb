<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLZUORDIBSSDS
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLZUORDIBSSDS))
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.splitPGM = New System.Windows.Forms.SplitContainer()
        Me.ugIBS = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.cmnSonderFunktionen = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiSFKT_FibuKonten = New System.Windows.Forms.ToolStripMenuItem()
        Me.ugSDS = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.uosAbgleichFeld = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uchkMitInaktiv = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.btnArbeitsliste = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnListeAnzeigen = New System.Windows.Forms.Button()
        Me.ugListe = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.cmnuGSJ = New System.Windows.Forms.ContextMenu()
        Me.cmnuGSJ_ALLE = New System.Windows.Forms.MenuItem()
        Me.cmnuGSJ_KEINE = New System.Windows.Forms.MenuItem()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHilfeHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.splitPGM.Panel1.SuspendLayout()
        Me.splitPGM.Panel2.SuspendLayout()
        Me.splitPGM.SuspendLayout()
        CType(Me.ugIBS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnSonderFunktionen.SuspendLayout()
        CType(Me.ugSDS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosAbgleichFeld, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.ugListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.splitPGM)
        Me.UltraTabPageControl1.Controls.Add(Me.uosAbgleichFeld)
        Me.UltraTabPageControl1.Controls.Add(Me.btnOK)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1166, 672)
        '
        'splitPGM
        '
        Me.splitPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitPGM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitPGM.Location = New System.Drawing.Point(11, 14)
        Me.splitPGM.Name = "splitPGM"
        Me.splitPGM.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitPGM.Panel1
        '
        Me.splitPGM.Panel1.Controls.Add(Me.ugIBS)
        '
        'splitPGM.Panel2
        '
        Me.splitPGM.Panel2.Controls.Add(Me.ugSDS)
        Me.splitPGM.Size = New System.Drawing.Size(1151, 625)
        Me.splitPGM.SplitterDistance = 298
        Me.splitPGM.TabIndex = 32
        '
        'ugIBS
        '
        Me.ugIBS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugIBS.ContextMenuStrip = Me.cmnSonderFunktionen
        Appearance1.FontData.BoldAsString = "True"
        Appearance1.TextHAlignAsString = "Left"
        Me.ugIBS.DisplayLayout.CaptionAppearance = Appearance1
        Me.ugIBS.iBSHilfe_Einsprung = Nothing
        Me.ugIBS.iBSMerkmal01 = Nothing
        Me.ugIBS.iBSMerkmal02 = Nothing
        Me.ugIBS.Location = New System.Drawing.Point(3, 3)
        Me.ugIBS.Name = "ugIBS"
        Me.ugIBS.Size = New System.Drawing.Size(1141, 288)
        Me.ugIBS.TabIndex = 0
        Me.ugIBS.Text = "Adresse in iBS : Zuordnung in Personenkonto, nicht mit SDS-Adresse verbunden"
        '
        'cmnSonderFunktionen
        '
        Me.cmnSonderFunktionen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSFKT_FibuKonten})
        Me.cmnSonderFunktionen.Name = "cmnSonderFunktionen"
        Me.cmnSonderFunktionen.Size = New System.Drawing.Size(279, 26)
        '
        'tsmiSFKT_FibuKonten
        '
        Me.tsmiSFKT_FibuKonten.Name = "tsmiSFKT_FibuKonten"
        Me.tsmiSFKT_FibuKonten.Size = New System.Drawing.Size(278, 22)
        Me.tsmiSFKT_FibuKonten.Text = "alle zugeordneten Fibu-Konten anzeigen"
        '
        'ugSDS
        '
        Me.ugSDS.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.FontData.BoldAsString = "True"
        Appearance2.TextHAlignAsString = "Left"
        Me.ugSDS.DisplayLayout.CaptionAppearance = Appearance2
        Me.ugSDS.iBSHilfe_Einsprung = Nothing
        Me.ugSDS.iBSMerkmal01 = Nothing
        Me.ugSDS.iBSMerkmal02 = Nothing
        Me.ugSDS.Location = New System.Drawing.Point(3, 3)
        Me.ugSDS.Name = "ugSDS"
        Me.ugSDS.Size = New System.Drawing.Size(1141, 313)
        Me.ugSDS.TabIndex = 1
        Me.ugSDS.Text = "Adresse in SDS : nicht mit iBS-Adresse verbunden"
        '
        'uosAbgleichFeld
        '
        Me.uosAbgleichFeld.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uosAbgleichFeld.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosAbgleichFeld.iBSHilfe_Einsprung = Nothing
        Me.uosAbgleichFeld.iBSMerkmal01 = Nothing
        Me.uosAbgleichFeld.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = "KEIN"
        ValueListItem1.DisplayText = "keines"
        ValueListItem2.DataValue = "NAME1"
        ValueListItem2.DisplayText = "Name 1"
        ValueListItem3.DataValue = "TEL"
        ValueListItem3.DisplayText = "Telefon"
        Me.uosAbgleichFeld.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.uosAbgleichFeld.ItemSpacingHorizontal = 5
        Me.uosAbgleichFeld.ItemSpacingVertical = 5
        Me.uosAbgleichFeld.Location = New System.Drawing.Point(151, 649)
        Me.uosAbgleichFeld.Name = "uosAbgleichFeld"
        Me.uosAbgleichFeld.Size = New System.Drawing.Size(423, 20)
        Me.uosAbgleichFeld.TabIndex = 34
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(1082, 645)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "Zuordnen"
        '
        'IBSLabel1
        '
        Me.IBSLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(13, 651)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(132, 13)
        Me.IBSLabel1.TabIndex = 33
        Me.IBSLabel1.Text = "Bevorzugtes Abgleichsfeld"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.uchkMitInaktiv)
        Me.UltraTabPageControl2.Controls.Add(Me.btnArbeitsliste)
        Me.UltraTabPageControl2.Controls.Add(Me.btnListeAnzeigen)
        Me.UltraTabPageControl2.Controls.Add(Me.ugListe)
        Me.UltraTabPageControl2.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1166, 672)
        '
        'uchkMitInaktiv
        '
        Me.uchkMitInaktiv.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uchkMitInaktiv.iBSMerkmal01 = Nothing
        Me.uchkMitInaktiv.iBSMerkmal02 = Nothing
        Me.uchkMitInaktiv.Location = New System.Drawing.Point(708, 648)
        Me.uchkMitInaktiv.Name = "uchkMitInaktiv"
        Me.uchkMitInaktiv.Size = New System.Drawing.Size(207, 20)
        Me.uchkMitInaktiv.TabIndex = 217
        Me.uchkMitInaktiv.Text = "auch inaktive Adressen listen"
        '
        'btnArbeitsliste
        '
        Me.btnArbeitsliste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnArbeitsliste.Location = New System.Drawing.Point(11, 646)
        Me.btnArbeitsliste.Name = "btnArbeitsliste"
        Me.btnArbeitsliste.Size = New System.Drawing.Size(115, 23)
        Me.btnArbeitsliste.TabIndex = 216
        Me.btnArbeitsliste.Text = "Ausgabe nach Excel"
        Me.btnArbeitsliste.UseVisualStyleBackColor = True
        '
        'btnListeAnzeigen
        '
        Me.btnListeAnzeigen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnListeAnzeigen.Location = New System.Drawing.Point(1082, 645)
        Me.btnListeAnzeigen.Name = "btnListeAnzeigen"
        Me.btnListeAnzeigen.Size = New System.Drawing.Size(75, 24)
        Me.btnListeAnzeigen.TabIndex = 8
        Me.btnListeAnzeigen.Text = "Anzeigen"
        '
        'ugListe
        '
        Me.ugListe.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugListe.iBSHilfe_Einsprung = Nothing
        Me.ugListe.iBSMerkmal01 = Nothing
        Me.ugListe.iBSMerkmal02 = Nothing
        Me.ugListe.Location = New System.Drawing.Point(11, 14)
        Me.ugListe.Name = "ugListe"
        Me.ugListe.Size = New System.Drawing.Size(1146, 625)
        Me.ugListe.TabIndex = 7
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(1001, 645)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 24)
        Me.btnEnde.TabIndex = 6
        Me.btnEnde.Text = "Ende"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(882, 526)
        '
        'fbd
        '
        Me.fbd.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'cmnuGSJ
        '
        Me.cmnuGSJ.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuGSJ_ALLE, Me.cmnuGSJ_KEINE})
        '
        'cmnuGSJ_ALLE
        '
        Me.cmnuGSJ_ALLE.Index = 0
        Me.cmnuGSJ_ALLE.Text = "alle GSJ markieren"
        '
        'cmnuGSJ_KEINE
        '
        Me.cmnuGSJ_KEINE.Index = 1
        Me.cmnuGSJ_KEINE.Text = "alle GSJ demarkieren"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHilfe})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1170, 24)
        Me.mnuPGM.TabIndex = 31
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiHilfe
        '
        Me.tsmiHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHilfeHilfe})
        Me.tsmiHilfe.Name = "tsmiHilfe"
        Me.tsmiHilfe.Size = New System.Drawing.Size(24, 20)
        Me.tsmiHilfe.Text = "?"
        '
        'tsmiHilfeHilfe
        '
        Me.tsmiHilfeHilfe.Name = "tsmiHilfeHilfe"
        Me.tsmiHilfeHilfe.Size = New System.Drawing.Size(106, 22)
        Me.tsmiHilfeHilfe.Text = "Hilfe"
        '
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl2)
        Me.utcPGM.Location = New System.Drawing.Point(0, 27)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnEnde})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(1170, 698)
        Me.utcPGM.TabIndex = 35
        UltraTab1.Key = "ZUORD"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Zuordnung"
        UltraTab2.Key = "LISTE"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Liste"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1166, 672)
        '
        'GLZUORDIBSSDS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1170, 754)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSRelease = "01.00"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLZUORDIBSSDS"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Zuordnen Adressen iBS zu SDS"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        Me.splitPGM.Panel1.ResumeLayout(False)
        Me.splitPGM.Panel2.ResumeLayout(False)
        Me.splitPGM.ResumeLayout(False)
        CType(Me.ugIBS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnSonderFunktionen.ResumeLayout(False)
        CType(Me.ugSDS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosAbgleichFeld, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.ugListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmnuGSJ As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuGSJ_ALLE As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuGSJ_KEINE As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents splitPGM As System.Windows.Forms.SplitContainer
    Friend WithEvents ugIBS As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ugSDS As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents cmnSonderFunktionen As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiSFKT_FibuKonten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiHilfeHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uosAbgleichFeld As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugListe As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents btnListeAnzeigen As System.Windows.Forms.Button
    Friend WithEvents btnArbeitsliste As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents uchkMitInaktiv As CYLARIA.ENTW.iBS.iBSuCheckEditor
End Class
