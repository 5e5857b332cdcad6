<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLADRESSENLOESCHEN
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
    'Das Bearbeiten im Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLADRESSENLOESCHEN))
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ugLOESCHEN = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ugPRUEFEN = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneIDENT = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.uteNAME1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.btnLoeschen = New System.Windows.Forms.Button()
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.ugLOESCHEN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl8.SuspendLayout()
        CType(Me.ugPRUEFEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneIDENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNAME1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.ugLOESCHEN)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(620, 347)
        '
        'ugLOESCHEN
        '
        Me.ugLOESCHEN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugLOESCHEN.iBSHilfe_Einsprung = Nothing
        Me.ugLOESCHEN.iBSMerkmal01 = Nothing
        Me.ugLOESCHEN.iBSMerkmal02 = Nothing
        Me.ugLOESCHEN.Location = New System.Drawing.Point(3, 3)
        Me.ugLOESCHEN.Name = "ugLOESCHEN"
        Me.ugLOESCHEN.Size = New System.Drawing.Size(614, 341)
        Me.ugLOESCHEN.TabIndex = 3
        Me.ugLOESCHEN.TabStop = False
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.ugPRUEFEN)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(620, 347)
        '
        'ugPRUEFEN
        '
        Me.ugPRUEFEN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugPRUEFEN.iBSHilfe_Einsprung = Nothing
        Me.ugPRUEFEN.iBSMerkmal01 = Nothing
        Me.ugPRUEFEN.iBSMerkmal02 = Nothing
        Me.ugPRUEFEN.Location = New System.Drawing.Point(3, 3)
        Me.ugPRUEFEN.Name = "ugPRUEFEN"
        Me.ugPRUEFEN.Size = New System.Drawing.Size(614, 341)
        Me.ugPRUEFEN.TabIndex = 2
        Me.ugPRUEFEN.TabStop = False
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(456, 412)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 1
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
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(9, 9)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(45, 13)
        Me.IBSLabel1.TabIndex = 5
        Me.IBSLabel1.Text = "Adresse"
        '
        'uneIDENT
        '
        Me.uneIDENT.FormatString = "#########0"
        Me.uneIDENT.iBSAutoSelect = True
        Me.uneIDENT.iBSFNr = 0
        Me.uneIDENT.iBSMerkmal01 = Nothing
        Me.uneIDENT.iBSMerkmal02 = Nothing
        Me.uneIDENT.iBSPruefStatus = Nothing
        Me.uneIDENT.iBSSMOD_ok = False
        Me.uneIDENT.iBSSuchFeld = True
        Me.uneIDENT.Location = New System.Drawing.Point(60, 6)
        Me.uneIDENT.MaskInput = "nnnnnnnnnn"
        Me.uneIDENT.MaxValue = CType(9999999999, Long)
        Me.uneIDENT.MinValue = 0
        Me.uneIDENT.Name = "uneIDENT"
        Me.uneIDENT.Nullable = True
        Me.uneIDENT.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.uneIDENT.ReadOnly = True
        Me.uneIDENT.Size = New System.Drawing.Size(68, 21)
        Me.uneIDENT.TabIndex = 4
        Me.uneIDENT.TabStop = False
        '
        'uteNAME1
        '
        Me.uteNAME1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteNAME1.iBSAutoSelect = True
        Me.uteNAME1.iBSFNr = 0
        Me.uteNAME1.iBSMerkmal01 = Nothing
        Me.uteNAME1.iBSMerkmal02 = Nothing
        Me.uteNAME1.iBSPruefStatus = Nothing
        Me.uteNAME1.iBSSMOD_ok = False
        Me.uteNAME1.iBSSuchFeld = True
        Me.uteNAME1.Location = New System.Drawing.Point(134, 6)
        Me.uteNAME1.MaxLength = 35
        Me.uteNAME1.Name = "uteNAME1"
        Me.uteNAME1.ReadOnly = True
        Me.uteNAME1.ShowOverflowIndicator = True
        Me.uteNAME1.Size = New System.Drawing.Size(478, 21)
        Me.uteNAME1.TabIndex = 6
        Me.uteNAME1.TabStop = False
        '
        'btnLoeschen
        '
        Me.btnLoeschen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoeschen.Enabled = False
        Me.btnLoeschen.Location = New System.Drawing.Point(537, 412)
        Me.btnLoeschen.Name = "btnLoeschen"
        Me.btnLoeschen.Size = New System.Drawing.Size(75, 23)
        Me.btnLoeschen.TabIndex = 7
        Me.btnLoeschen.Text = "Löschen"
        Me.btnLoeschen.UseVisualStyleBackColor = True
        '
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl4)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl8)
        Me.utcPGM.Location = New System.Drawing.Point(0, 33)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(624, 373)
        Me.utcPGM.TabIndex = 8
        UltraTab1.Key = "LOESCHEN"
        UltraTab1.TabPage = Me.UltraTabPageControl4
        UltraTab1.Text = "Zum Löschen"
        UltraTab2.Key = "PRUEFEN"
        UltraTab2.TabPage = Me.UltraTabPageControl8
        UltraTab2.Text = "geprüfte Tabellen"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(620, 347)
        '
        'GLADRESSENLOESCHEN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 464)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.btnLoeschen)
        Me.Controls.Add(Me.uteNAME1)
        Me.Controls.Add(Me.IBSLabel1)
        Me.Controls.Add(Me.uneIDENT)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLADRESSENLOESCHEN"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Adresse löschen"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.uneIDENT, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel1, 0)
        Me.Controls.SetChildIndex(Me.uteNAME1, 0)
        Me.Controls.SetChildIndex(Me.btnLoeschen, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.ugLOESCHEN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl8.ResumeLayout(False)
        CType(Me.ugPRUEFEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneIDENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNAME1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugPRUEFEN As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneIDENT As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uteNAME1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents btnLoeschen As System.Windows.Forms.Button
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ugLOESCHEN As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
End Class
