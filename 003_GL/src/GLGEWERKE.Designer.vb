<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLGEWERKE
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
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLGEWERKE))
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uchkKST_Null = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.btnArbeitsliste = New System.Windows.Forms.Button()
        Me.ugGewerke = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.uteKST_TEXT3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uneKST = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ugKST = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.uchkKST_Null, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugGewerke, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteKST_TEXT3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKST, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        CType(Me.ugKST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.uchkKST_Null)
        Me.UltraTabPageControl4.Controls.Add(Me.btnArbeitsliste)
        Me.UltraTabPageControl4.Controls.Add(Me.ugGewerke)
        Me.UltraTabPageControl4.Controls.Add(Me.uteKST_TEXT3)
        Me.UltraTabPageControl4.Controls.Add(Me.uneKST)
        Me.UltraTabPageControl4.Controls.Add(Me.btnSpeichern)
        Me.UltraTabPageControl4.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(480, 384)
        '
        'uchkKST_Null
        '
        Me.uchkKST_Null.Checked = True
        Me.uchkKST_Null.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uchkKST_Null.iBSMerkmal01 = Nothing
        Me.uchkKST_Null.iBSMerkmal02 = Nothing
        Me.uchkKST_Null.Location = New System.Drawing.Point(2, 12)
        Me.uchkKST_Null.Name = "uchkKST_Null"
        Me.uchkKST_Null.Size = New System.Drawing.Size(179, 20)
        Me.uchkKST_Null.TabIndex = 0
        Me.uchkKST_Null.Text = "Kostenstellenunabhängig bzw."
        '
        'btnArbeitsliste
        '
        Me.btnArbeitsliste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnArbeitsliste.Location = New System.Drawing.Point(3, 357)
        Me.btnArbeitsliste.Name = "btnArbeitsliste"
        Me.btnArbeitsliste.Size = New System.Drawing.Size(115, 24)
        Me.btnArbeitsliste.TabIndex = 5
        Me.btnArbeitsliste.Text = "Ausgabe nach Excel"
        '
        'ugGewerke
        '
        Me.ugGewerke.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugGewerke.iBSHilfe_Einsprung = Nothing
        Me.ugGewerke.iBSMerkmal01 = Nothing
        Me.ugGewerke.iBSMerkmal02 = Nothing
        Me.ugGewerke.Location = New System.Drawing.Point(2, 38)
        Me.ugGewerke.Name = "ugGewerke"
        Me.ugGewerke.Size = New System.Drawing.Size(474, 313)
        Me.ugGewerke.TabIndex = 2
        '
        'uteKST_TEXT3
        '
        Me.uteKST_TEXT3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteKST_TEXT3.iBSAutoSelect = False
        Me.uteKST_TEXT3.iBSFNr = 0
        Me.uteKST_TEXT3.iBSMerkmal01 = Nothing
        Me.uteKST_TEXT3.iBSMerkmal02 = Nothing
        Me.uteKST_TEXT3.iBSPruefStatus = Nothing
        Me.uteKST_TEXT3.iBSSMOD_ok = False
        Me.uteKST_TEXT3.Location = New System.Drawing.Point(278, 11)
        Me.uteKST_TEXT3.Name = "uteKST_TEXT3"
        Me.uteKST_TEXT3.ReadOnly = True
        Me.uteKST_TEXT3.Size = New System.Drawing.Size(198, 21)
        Me.uteKST_TEXT3.TabIndex = 43
        Me.uteKST_TEXT3.TabStop = False
        '
        'uneKST
        '
        Me.uneKST.FormatString = "0"
        Me.uneKST.iBSAutoSelect = True
        Me.uneKST.iBSFNr = 0
        Me.uneKST.iBSMerkmal01 = Nothing
        Me.uneKST.iBSMerkmal02 = Nothing
        Me.uneKST.iBSPruefStatus = Nothing
        Me.uneKST.iBSSMOD_ok = False
        Me.uneKST.Location = New System.Drawing.Point(187, 11)
        Me.uneKST.MaskInput = "{LOC}nnnnnnnnnn"
        Me.uneKST.MaxValue = CType(9999999999, Long)
        Me.uneKST.MinValue = 0
        Me.uneKST.Name = "uneKST"
        Me.uneKST.Nullable = True
        Me.uneKST.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Integer
        Me.uneKST.ReadOnly = True
        Me.uneKST.Size = New System.Drawing.Size(85, 21)
        Me.uneKST.TabIndex = 1
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.ugKST)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(480, 384)
        '
        'ugKST
        '
        Me.ugKST.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugKST.iBSHilfe_Einsprung = Nothing
        Me.ugKST.iBSMerkmal01 = Nothing
        Me.ugKST.iBSMerkmal02 = Nothing
        Me.ugKST.Location = New System.Drawing.Point(3, 3)
        Me.ugKST.Name = "ugKST"
        Me.ugKST.Size = New System.Drawing.Size(474, 346)
        Me.ugKST.TabIndex = 5
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(402, 358)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 3
        Me.btnSpeichern.Text = "Speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(321, 358)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 4
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(640, 417)
        '
        'fbd
        '
        Me.fbd.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.fbd.ShowNewFolderButton = False
        '
        'xlsAusgabe
        '
        '
        'utcPGM
        '
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl4)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl8)
        Me.utcPGM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.utcPGM.Location = New System.Drawing.Point(0, 0)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnSpeichern, Me.btnEnde})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(484, 410)
        Me.utcPGM.TabIndex = 44
        UltraTab1.Key = "VERWALTUNG"
        UltraTab1.TabPage = Me.UltraTabPageControl4
        UltraTab1.Text = "Verwaltung"
        UltraTab2.Key = "KST"
        UltraTab2.TabPage = Me.UltraTabPageControl8
        UltraTab2.Text = "Kostenstellen mit Gewerken"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnSpeichern)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(480, 384)
        '
        'GLGEWERKE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 436)
        Me.Controls.Add(Me.utcPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLGEWERKE"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Gewerke"
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl4.PerformLayout()
        CType(Me.uchkKST_Null, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugGewerke, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteKST_TEXT3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKST, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        CType(Me.ugKST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents ugGewerke As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents btnArbeitsliste As System.Windows.Forms.Button
    Friend WithEvents xlsAusgabe As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents uneKST As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uchkKST_Null As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents uteKST_TEXT3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugKST As CYLARIA.ENTW.iBS.iBSuGrid
End Class
