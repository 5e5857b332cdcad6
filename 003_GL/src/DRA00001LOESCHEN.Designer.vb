<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DRA00001LOESCHEN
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DRA00001LOESCHEN))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.TELLERIOLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneSPNRVon = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.uneSPNRBis = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.TELLERIOLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ugBenutzer = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.TELLERIOLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.TELLERIOLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneSPNRMin = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.uneSPNRMax = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ugProgramme = New CYLARIA.ENTW.iBS.iBSuGrid()
        CType(Me.uneSPNRVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneSPNRBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneSPNRMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneSPNRMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugProgramme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(788, 417)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "Löschen"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(707, 417)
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
        'TELLERIOLabel1
        '
        Me.TELLERIOLabel1.AutoSize = True
        Me.TELLERIOLabel1.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel1.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel1.Location = New System.Drawing.Point(12, 25)
        Me.TELLERIOLabel1.Name = "TELLERIOLabel1"
        Me.TELLERIOLabel1.Size = New System.Drawing.Size(93, 13)
        Me.TELLERIOLabel1.TabIndex = 4
        Me.TELLERIOLabel1.Text = "Lösche von SpNr."
        '
        'uneSPNRVon
        '
        Appearance1.TextHAlignAsString = "Left"
        Me.uneSPNRVon.Appearance = Appearance1
        Me.uneSPNRVon.iBSAutoSelect = True
        Me.uneSPNRVon.iBSFNr = 0
        Me.uneSPNRVon.iBSMerkmal01 = Nothing
        Me.uneSPNRVon.iBSMerkmal02 = Nothing
        Me.uneSPNRVon.iBSPruefStatus = Nothing
        Me.uneSPNRVon.iBSSMOD_ok = False
        Me.uneSPNRVon.Location = New System.Drawing.Point(111, 21)
        Me.uneSPNRVon.MaskInput = "nnnn"
        Me.uneSPNRVon.MaxValue = 9999
        Me.uneSPNRVon.MinValue = 0
        Me.uneSPNRVon.Name = "uneSPNRVon"
        Me.uneSPNRVon.Nullable = True
        Me.uneSPNRVon.Size = New System.Drawing.Size(53, 21)
        Me.uneSPNRVon.TabIndex = 0
        '
        'uneSPNRBis
        '
        Appearance2.TextHAlignAsString = "Left"
        Me.uneSPNRBis.Appearance = Appearance2
        Me.uneSPNRBis.iBSAutoSelect = True
        Me.uneSPNRBis.iBSFNr = 0
        Me.uneSPNRBis.iBSMerkmal01 = Nothing
        Me.uneSPNRBis.iBSMerkmal02 = Nothing
        Me.uneSPNRBis.iBSPruefStatus = Nothing
        Me.uneSPNRBis.iBSSMOD_ok = False
        Me.uneSPNRBis.Location = New System.Drawing.Point(282, 21)
        Me.uneSPNRBis.MaskInput = "nnnn"
        Me.uneSPNRBis.MaxValue = 9999
        Me.uneSPNRBis.MinValue = 0
        Me.uneSPNRBis.Name = "uneSPNRBis"
        Me.uneSPNRBis.Nullable = True
        Me.uneSPNRBis.Size = New System.Drawing.Size(53, 21)
        Me.uneSPNRBis.TabIndex = 1
        '
        'TELLERIOLabel2
        '
        Me.TELLERIOLabel2.AutoSize = True
        Me.TELLERIOLabel2.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel2.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel2.Location = New System.Drawing.Point(208, 25)
        Me.TELLERIOLabel2.Name = "TELLERIOLabel2"
        Me.TELLERIOLabel2.Size = New System.Drawing.Size(50, 13)
        Me.TELLERIOLabel2.TabIndex = 6
        Me.TELLERIOLabel2.Text = "bis SpNr."
        '
        'ugBenutzer
        '
        Me.ugBenutzer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugBenutzer.iBSHilfe_Einsprung = Nothing
        Me.ugBenutzer.iBSMerkmal01 = Nothing
        Me.ugBenutzer.iBSMerkmal02 = Nothing
        Me.ugBenutzer.Location = New System.Drawing.Point(15, 88)
        Me.ugBenutzer.Name = "ugBenutzer"
        Me.ugBenutzer.Size = New System.Drawing.Size(416, 323)
        Me.ugBenutzer.TabIndex = 2
        Me.ugBenutzer.Text = "Benutzer"
        '
        'TELLERIOLabel3
        '
        Me.TELLERIOLabel3.AutoSize = True
        Me.TELLERIOLabel3.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel3.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel3.Location = New System.Drawing.Point(12, 52)
        Me.TELLERIOLabel3.Name = "TELLERIOLabel3"
        Me.TELLERIOLabel3.Size = New System.Drawing.Size(73, 13)
        Me.TELLERIOLabel3.TabIndex = 7
        Me.TELLERIOLabel3.Text = "kleinste SpNr."
        '
        'TELLERIOLabel4
        '
        Me.TELLERIOLabel4.AutoSize = True
        Me.TELLERIOLabel4.iBSMerkmal01 = Nothing
        Me.TELLERIOLabel4.iBSMerkmal02 = Nothing
        Me.TELLERIOLabel4.Location = New System.Drawing.Point(208, 52)
        Me.TELLERIOLabel4.Name = "TELLERIOLabel4"
        Me.TELLERIOLabel4.Size = New System.Drawing.Size(67, 13)
        Me.TELLERIOLabel4.TabIndex = 8
        Me.TELLERIOLabel4.Text = "größte SpNr."
        '
        'uneSPNRMin
        '
        Appearance3.TextHAlignAsString = "Left"
        Me.uneSPNRMin.Appearance = Appearance3
        Me.uneSPNRMin.iBSAutoSelect = False
        Me.uneSPNRMin.iBSFNr = 0
        Me.uneSPNRMin.iBSMerkmal01 = Nothing
        Me.uneSPNRMin.iBSMerkmal02 = Nothing
        Me.uneSPNRMin.iBSPruefStatus = Nothing
        Me.uneSPNRMin.iBSSMOD_ok = False
        Me.uneSPNRMin.Location = New System.Drawing.Point(111, 48)
        Me.uneSPNRMin.MaskInput = "nnnn"
        Me.uneSPNRMin.MaxValue = 9999
        Me.uneSPNRMin.MinValue = 0
        Me.uneSPNRMin.Name = "uneSPNRMin"
        Me.uneSPNRMin.Nullable = True
        Me.uneSPNRMin.OhneAktivFarbe = True
        Me.uneSPNRMin.ReadOnly = True
        Me.uneSPNRMin.Size = New System.Drawing.Size(53, 21)
        Me.uneSPNRMin.TabIndex = 9
        Me.uneSPNRMin.TabStop = False
        '
        'uneSPNRMax
        '
        Appearance4.TextHAlignAsString = "Left"
        Me.uneSPNRMax.Appearance = Appearance4
        Me.uneSPNRMax.iBSAutoSelect = False
        Me.uneSPNRMax.iBSFNr = 0
        Me.uneSPNRMax.iBSMerkmal01 = Nothing
        Me.uneSPNRMax.iBSMerkmal02 = Nothing
        Me.uneSPNRMax.iBSPruefStatus = Nothing
        Me.uneSPNRMax.iBSSMOD_ok = False
        Me.uneSPNRMax.Location = New System.Drawing.Point(282, 48)
        Me.uneSPNRMax.MaskInput = "nnnn"
        Me.uneSPNRMax.MaxValue = 9999
        Me.uneSPNRMax.MinValue = 0
        Me.uneSPNRMax.Name = "uneSPNRMax"
        Me.uneSPNRMax.Nullable = True
        Me.uneSPNRMax.OhneAktivFarbe = True
        Me.uneSPNRMax.ReadOnly = True
        Me.uneSPNRMax.Size = New System.Drawing.Size(53, 21)
        Me.uneSPNRMax.TabIndex = 10
        Me.uneSPNRMax.TabStop = False
        '
        'ugProgramme
        '
        Me.ugProgramme.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugProgramme.iBSHilfe_Einsprung = Nothing
        Me.ugProgramme.iBSMerkmal01 = Nothing
        Me.ugProgramme.iBSMerkmal02 = Nothing
        Me.ugProgramme.Location = New System.Drawing.Point(447, 88)
        Me.ugProgramme.Name = "ugProgramme"
        Me.ugProgramme.Size = New System.Drawing.Size(416, 323)
        Me.ugProgramme.TabIndex = 3
        Me.ugProgramme.Text = "Programme"
        '
        'DRA00001LOESCHEN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(873, 469)
        Me.Controls.Add(Me.ugBenutzer)
        Me.Controls.Add(Me.ugProgramme)
        Me.Controls.Add(Me.uneSPNRMax)
        Me.Controls.Add(Me.uneSPNRMin)
        Me.Controls.Add(Me.TELLERIOLabel4)
        Me.Controls.Add(Me.TELLERIOLabel3)
        Me.Controls.Add(Me.uneSPNRBis)
        Me.Controls.Add(Me.TELLERIOLabel2)
        Me.Controls.Add(Me.uneSPNRVon)
        Me.Controls.Add(Me.TELLERIOLabel1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DRA00001LOESCHEN"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Löschen von Druckdateien"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel1, 0)
        Me.Controls.SetChildIndex(Me.uneSPNRVon, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel2, 0)
        Me.Controls.SetChildIndex(Me.uneSPNRBis, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel3, 0)
        Me.Controls.SetChildIndex(Me.TELLERIOLabel4, 0)
        Me.Controls.SetChildIndex(Me.uneSPNRMin, 0)
        Me.Controls.SetChildIndex(Me.uneSPNRMax, 0)
        Me.Controls.SetChildIndex(Me.ugProgramme, 0)
        Me.Controls.SetChildIndex(Me.ugBenutzer, 0)
        CType(Me.uneSPNRVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSPNRBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSPNRMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSPNRMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugProgramme, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents TELLERIOLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneSPNRVon As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneSPNRBis As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents TELLERIOLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ugBenutzer As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents TELLERIOLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneSPNRMin As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents uneSPNRMax As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents ugProgramme As CYLARIA.ENTW.iBS.iBSuGrid
End Class
