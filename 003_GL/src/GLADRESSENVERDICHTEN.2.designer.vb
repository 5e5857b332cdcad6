Partial Class GLADRESSENVERDICHTEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLADRESSENVERDICHTEN))
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uchkMitGLBESCHEINIGUNG = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkMitGLFREISTELLUNG = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uchkMitGLADAP = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.splitPGM = New System.Windows.Forms.SplitContainer()
        Me.ugAdressen = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.cmnSonderFunktionen = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiSFKT_FibuKonten = New System.Windows.Forms.ToolStripMenuItem()
        Me.ugVerdichten = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ulblHinweisKA = New CYLARIA.ENTW.iBS.iBSuLabel()
        Me.ulblHinweisGE = New CYLARIA.ENTW.iBS.iBSuLabel()
        Me.ulblHinweisBV = New CYLARIA.ENTW.iBS.iBSuLabel()
        Me.ugVerfahren = New CYLARIA.ENTW.iBS.iBSuGrid()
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
        CType(Me.uchkMitGLBESCHEINIGUNG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkMitGLFREISTELLUNG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkMitGLADAP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splitPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitPGM.Panel1.SuspendLayout()
        Me.splitPGM.Panel2.SuspendLayout()
        Me.splitPGM.SuspendLayout()
        CType(Me.ugAdressen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnSonderFunktionen.SuspendLayout()
        CType(Me.ugVerdichten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.ugVerfahren, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.uchkMitGLBESCHEINIGUNG)
        Me.UltraTabPageControl1.Controls.Add(Me.uchkMitGLFREISTELLUNG)
        Me.UltraTabPageControl1.Controls.Add(Me.uchkMitGLADAP)
        Me.UltraTabPageControl1.Controls.Add(Me.splitPGM)
        Me.UltraTabPageControl1.Controls.Add(Me.btnOK)
        Me.UltraTabPageControl1.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1164, 672)
        '
        'uchkMitGLBESCHEINIGUNG
        '
        Me.uchkMitGLBESCHEINIGUNG.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uchkMitGLBESCHEINIGUNG.iBSMerkmal01 = Nothing
        Me.uchkMitGLBESCHEINIGUNG.iBSMerkmal02 = Nothing
        Me.uchkMitGLBESCHEINIGUNG.Location = New System.Drawing.Point(546, 647)
        Me.uchkMitGLBESCHEINIGUNG.Name = "uchkMitGLBESCHEINIGUNG"
        Me.uchkMitGLBESCHEINIGUNG.Size = New System.Drawing.Size(263, 20)
        Me.uchkMitGLBESCHEINIGUNG.TabIndex = 35
        Me.uchkMitGLBESCHEINIGUNG.TabStop = False
        Me.uchkMitGLBESCHEINIGUNG.Text = "alle Bescheinigungen in Hauptadresse kopieren"
        '
        'uchkMitGLFREISTELLUNG
        '
        Me.uchkMitGLFREISTELLUNG.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uchkMitGLFREISTELLUNG.iBSMerkmal01 = Nothing
        Me.uchkMitGLFREISTELLUNG.iBSMerkmal02 = Nothing
        Me.uchkMitGLFREISTELLUNG.Location = New System.Drawing.Point(277, 647)
        Me.uchkMitGLFREISTELLUNG.Name = "uchkMitGLFREISTELLUNG"
        Me.uchkMitGLFREISTELLUNG.Size = New System.Drawing.Size(263, 20)
        Me.uchkMitGLFREISTELLUNG.TabIndex = 34
        Me.uchkMitGLFREISTELLUNG.TabStop = False
        Me.uchkMitGLFREISTELLUNG.Text = "alle Freistellungen in Hauptadresse kopieren"
        '
        'uchkMitGLADAP
        '
        Me.uchkMitGLADAP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uchkMitGLADAP.iBSMerkmal01 = Nothing
        Me.uchkMitGLADAP.iBSMerkmal02 = Nothing
        Me.uchkMitGLADAP.Location = New System.Drawing.Point(8, 647)
        Me.uchkMitGLADAP.Name = "uchkMitGLADAP"
        Me.uchkMitGLADAP.Size = New System.Drawing.Size(263, 20)
        Me.uchkMitGLADAP.TabIndex = 33
        Me.uchkMitGLADAP.TabStop = False
        Me.uchkMitGLADAP.Text = "alle Ansprechpartner in Hauptadresse kopieren"
        '
        'splitPGM
        '
        Me.splitPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitPGM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splitPGM.Location = New System.Drawing.Point(3, 3)
        Me.splitPGM.Name = "splitPGM"
        Me.splitPGM.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitPGM.Panel1
        '
        Me.splitPGM.Panel1.Controls.Add(Me.ugAdressen)
        '
        'splitPGM.Panel2
        '
        Me.splitPGM.Panel2.Controls.Add(Me.ugVerdichten)
        Me.splitPGM.Size = New System.Drawing.Size(1158, 634)
        Me.splitPGM.SplitterDistance = 347
        Me.splitPGM.TabIndex = 32
        '
        'ugAdressen
        '
        Me.ugAdressen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugAdressen.ContextMenuStrip = Me.cmnSonderFunktionen
        Appearance1.TextHAlignAsString = "Left"
        Me.ugAdressen.DisplayLayout.CaptionAppearance = Appearance1
        Me.ugAdressen.iBSHilfe_Einsprung = Nothing
        Me.ugAdressen.iBSMerkmal01 = Nothing
        Me.ugAdressen.iBSMerkmal02 = Nothing
        Me.ugAdressen.Location = New System.Drawing.Point(3, 3)
        Me.ugAdressen.Name = "ugAdressen"
        Me.ugAdressen.Size = New System.Drawing.Size(1148, 337)
        Me.ugAdressen.TabIndex = 0
        Me.ugAdressen.Text = "Vorhandene Adressen (es werden nur aktive Adressen angezeigt)"
        '
        'cmnSonderFunktionen
        '
        Me.cmnSonderFunktionen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSFKT_FibuKonten})
        Me.cmnSonderFunktionen.Name = "cmnSonderFunktionen"
        Me.cmnSonderFunktionen.Size = New System.Drawing.Size(288, 26)
        '
        'tsmiSFKT_FibuKonten
        '
        Me.tsmiSFKT_FibuKonten.Name = "tsmiSFKT_FibuKonten"
        Me.tsmiSFKT_FibuKonten.Size = New System.Drawing.Size(287, 22)
        Me.tsmiSFKT_FibuKonten.Text = "alle zugeordneten Fibu-Konten anzeigen"
        '
        'ugVerdichten
        '
        Me.ugVerdichten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.TextHAlignAsString = "Left"
        Me.ugVerdichten.DisplayLayout.CaptionAppearance = Appearance2
        Me.ugVerdichten.iBSHilfe_Einsprung = Nothing
        Me.ugVerdichten.iBSMerkmal01 = Nothing
        Me.ugVerdichten.iBSMerkmal02 = Nothing
        Me.ugVerdichten.Location = New System.Drawing.Point(3, 3)
        Me.ugVerdichten.Name = "ugVerdichten"
        Me.ugVerdichten.Size = New System.Drawing.Size(1148, 273)
        Me.ugVerdichten.TabIndex = 1
        Me.ugVerdichten.Text = "Diese Adressen werden verdichtet"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(1080, 643)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "Verdichten"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(999, 643)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 24)
        Me.btnEnde.TabIndex = 5
        Me.btnEnde.Text = "Ende"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.ulblHinweisKA)
        Me.UltraTabPageControl2.Controls.Add(Me.ulblHinweisGE)
        Me.UltraTabPageControl2.Controls.Add(Me.ulblHinweisBV)
        Me.UltraTabPageControl2.Controls.Add(Me.ugVerfahren)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1164, 672)
        '
        'ulblHinweisKA
        '
        Appearance3.ForeColor = System.Drawing.Color.DodgerBlue
        Appearance3.TextVAlignAsString = "Middle"
        Me.ulblHinweisKA.Appearance = Appearance3
        Me.ulblHinweisKA.Location = New System.Drawing.Point(9, 81)
        Me.ulblHinweisKA.Name = "ulblHinweisKA"
        Me.ulblHinweisKA.Size = New System.Drawing.Size(532, 23)
        Me.ulblHinweisKA.TabIndex = 9
        Me.ulblHinweisKA.Text = "Kalkulation ist nicht angeschlossen"
        '
        'ulblHinweisGE
        '
        Appearance4.ForeColor = System.Drawing.Color.DodgerBlue
        Appearance4.TextVAlignAsString = "Middle"
        Me.ulblHinweisGE.Appearance = Appearance4
        Me.ulblHinweisGE.Location = New System.Drawing.Point(9, 52)
        Me.ulblHinweisGE.Name = "ulblHinweisGE"
        Me.ulblHinweisGE.Size = New System.Drawing.Size(532, 23)
        Me.ulblHinweisGE.TabIndex = 8
        Me.ulblHinweisGE.Text = "Geräteabrechnung ist nicht angeschlossen"
        '
        'ulblHinweisBV
        '
        Appearance5.ForeColor = System.Drawing.Color.DodgerBlue
        Appearance5.TextVAlignAsString = "Middle"
        Me.ulblHinweisBV.Appearance = Appearance5
        Me.ulblHinweisBV.Location = New System.Drawing.Point(9, 23)
        Me.ulblHinweisBV.Name = "ulblHinweisBV"
        Me.ulblHinweisBV.Size = New System.Drawing.Size(532, 23)
        Me.ulblHinweisBV.TabIndex = 7
        Me.ulblHinweisBV.Text = "Bürgschaft ist nicht angeschlossen"
        '
        'ugVerfahren
        '
        Me.ugVerfahren.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugVerfahren.ContextMenuStrip = Me.cmnSonderFunktionen
        Appearance6.TextHAlignAsString = "Left"
        Me.ugVerfahren.DisplayLayout.CaptionAppearance = Appearance6
        Me.ugVerfahren.iBSHilfe_Einsprung = Nothing
        Me.ugVerfahren.iBSMerkmal01 = Nothing
        Me.ugVerfahren.iBSMerkmal02 = Nothing
        Me.ugVerfahren.Location = New System.Drawing.Point(597, 3)
        Me.ugVerfahren.Name = "ugVerfahren"
        Me.ugVerfahren.Size = New System.Drawing.Size(564, 634)
        Me.ugVerfahren.TabIndex = 6
        Me.ugVerfahren.Text = "Angeschlossene Verfahren"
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
        Me.tsmiHilfeHilfe.Size = New System.Drawing.Size(152, 22)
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
        Me.utcPGM.Location = New System.Drawing.Point(2, 27)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnEnde})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(1168, 698)
        Me.utcPGM.TabIndex = 33
        UltraTab3.Key = "VERDICHTEN"
        UltraTab3.TabPage = Me.UltraTabPageControl1
        UltraTab3.Text = "Suchen und Verdichten"
        UltraTab4.Key = "ALLGEMEIN"
        UltraTab4.TabPage = Me.UltraTabPageControl2
        UltraTab4.Text = "Allgemein"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab3, UltraTab4})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1164, 672)
        '
        'GLADRESSENVERDICHTEN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1170, 754)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSRelease = "01.00"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLADRESSENVERDICHTEN"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Adressen verdichten"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.uchkMitGLBESCHEINIGUNG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkMitGLFREISTELLUNG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkMitGLADAP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitPGM.Panel1.ResumeLayout(False)
        Me.splitPGM.Panel2.ResumeLayout(False)
        CType(Me.splitPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitPGM.ResumeLayout(False)
        CType(Me.ugAdressen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnSonderFunktionen.ResumeLayout(False)
        CType(Me.ugVerdichten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.ugVerfahren, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
