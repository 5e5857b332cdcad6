<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLADRESSENPRUEFEN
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLADRESSENPRUEFEN))
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ulnkEmail = New CYLARIA.ENTW.iBS.iBSLinkLabel()
        Me.uchkEmail = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.ulnkSDS = New CYLARIA.ENTW.iBS.iBSLinkLabel()
        Me.uchkSDS = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.ulnkSTATUS = New CYLARIA.ENTW.iBS.iBSLinkLabel()
        Me.uchkSTATUS = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.ulnkGRUPPE = New CYLARIA.ENTW.iBS.iBSLinkLabel()
        Me.uchkGRUPPE = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.ulnkSPR = New CYLARIA.ENTW.iBS.iBSLinkLabel()
        Me.uchkSPR = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.ulnkFW_CODE = New CYLARIA.ENTW.iBS.iBSLinkLabel()
        Me.uchkFW_CODE = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.ulnkKZ_LAND = New CYLARIA.ENTW.iBS.iBSLinkLabel()
        Me.uchkKZ_LAND = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.ulnkLKZ = New CYLARIA.ENTW.iBS.iBSLinkLabel()
        Me.uchkLKZ = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnEnde = New System.Windows.Forms.Button()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnAnzeigen = New System.Windows.Forms.Button()
        Me.ugHinweise = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabPageControl8.SuspendLayout()
        CType(Me.uchkEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkSDS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkSTATUS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkGRUPPE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkSPR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkFW_CODE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkKZ_LAND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkLKZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.ugHinweise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.ulnkEmail)
        Me.UltraTabPageControl8.Controls.Add(Me.uchkEmail)
        Me.UltraTabPageControl8.Controls.Add(Me.ulnkSDS)
        Me.UltraTabPageControl8.Controls.Add(Me.uchkSDS)
        Me.UltraTabPageControl8.Controls.Add(Me.ulnkSTATUS)
        Me.UltraTabPageControl8.Controls.Add(Me.uchkSTATUS)
        Me.UltraTabPageControl8.Controls.Add(Me.ulnkGRUPPE)
        Me.UltraTabPageControl8.Controls.Add(Me.uchkGRUPPE)
        Me.UltraTabPageControl8.Controls.Add(Me.ulnkSPR)
        Me.UltraTabPageControl8.Controls.Add(Me.uchkSPR)
        Me.UltraTabPageControl8.Controls.Add(Me.ulnkFW_CODE)
        Me.UltraTabPageControl8.Controls.Add(Me.uchkFW_CODE)
        Me.UltraTabPageControl8.Controls.Add(Me.ulnkKZ_LAND)
        Me.UltraTabPageControl8.Controls.Add(Me.uchkKZ_LAND)
        Me.UltraTabPageControl8.Controls.Add(Me.ulnkLKZ)
        Me.UltraTabPageControl8.Controls.Add(Me.uchkLKZ)
        Me.UltraTabPageControl8.Controls.Add(Me.btnOK)
        Me.UltraTabPageControl8.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(718, 396)
        '
        'ulnkEmail
        '
        Me.ulnkEmail.AutoSize = True
        Me.ulnkEmail.iBSMerkmal01 = Nothing
        Me.ulnkEmail.iBSMerkmal02 = Nothing
        Me.ulnkEmail.Location = New System.Drawing.Point(250, 195)
        Me.ulnkEmail.Name = "ulnkEmail"
        Me.ulnkEmail.Size = New System.Drawing.Size(91, 13)
        Me.ulnkEmail.TabIndex = 19
        Me.ulnkEmail.TabStop = True
        Me.ulnkEmail.Tag = "EMAIL"
        Me.ulnkEmail.Text = "Meldung für Email"
        '
        'uchkEmail
        '
        Me.uchkEmail.iBSMerkmal01 = Nothing
        Me.uchkEmail.iBSMerkmal02 = Nothing
        Me.uchkEmail.Location = New System.Drawing.Point(11, 192)
        Me.uchkEmail.Name = "uchkEmail"
        Me.uchkEmail.Size = New System.Drawing.Size(233, 20)
        Me.uchkEmail.TabIndex = 18
        Me.uchkEmail.Text = "Syntax 'Email'"
        '
        'ulnkSDS
        '
        Me.ulnkSDS.AutoSize = True
        Me.ulnkSDS.iBSMerkmal01 = Nothing
        Me.ulnkSDS.iBSMerkmal02 = Nothing
        Me.ulnkSDS.Location = New System.Drawing.Point(250, 291)
        Me.ulnkSDS.Name = "ulnkSDS"
        Me.ulnkSDS.Size = New System.Drawing.Size(88, 13)
        Me.ulnkSDS.TabIndex = 17
        Me.ulnkSDS.TabStop = True
        Me.ulnkSDS.Tag = "SDS"
        Me.ulnkSDS.Text = "Meldung für SDS"
        Me.ulnkSDS.Visible = False
        '
        'uchkSDS
        '
        Me.uchkSDS.iBSMerkmal01 = Nothing
        Me.uchkSDS.iBSMerkmal02 = Nothing
        Me.uchkSDS.Location = New System.Drawing.Point(11, 288)
        Me.uchkSDS.Name = "uchkSDS"
        Me.uchkSDS.Size = New System.Drawing.Size(233, 20)
        Me.uchkSDS.TabIndex = 16
        Me.uchkSDS.Text = "Fehlerhafte Zuordnung SDS"
        Me.uchkSDS.Visible = False
        '
        'ulnkSTATUS
        '
        Me.ulnkSTATUS.AutoSize = True
        Me.ulnkSTATUS.iBSMerkmal01 = Nothing
        Me.ulnkSTATUS.iBSMerkmal02 = Nothing
        Me.ulnkSTATUS.Location = New System.Drawing.Point(250, 20)
        Me.ulnkSTATUS.Name = "ulnkSTATUS"
        Me.ulnkSTATUS.Size = New System.Drawing.Size(109, 13)
        Me.ulnkSTATUS.TabIndex = 15
        Me.ulnkSTATUS.TabStop = True
        Me.ulnkSTATUS.Tag = "STATUS"
        Me.ulnkSTATUS.Text = "Meldung für STATUS"
        '
        'uchkSTATUS
        '
        Me.uchkSTATUS.iBSMerkmal01 = Nothing
        Me.uchkSTATUS.iBSMerkmal02 = Nothing
        Me.uchkSTATUS.Location = New System.Drawing.Point(11, 17)
        Me.uchkSTATUS.Name = "uchkSTATUS"
        Me.uchkSTATUS.Size = New System.Drawing.Size(233, 20)
        Me.uchkSTATUS.TabIndex = 14
        Me.uchkSTATUS.Text = "Zuordnung 'Status'"
        '
        'ulnkGRUPPE
        '
        Me.ulnkGRUPPE.AutoSize = True
        Me.ulnkGRUPPE.iBSMerkmal01 = Nothing
        Me.ulnkGRUPPE.iBSMerkmal02 = Nothing
        Me.ulnkGRUPPE.Location = New System.Drawing.Point(250, 150)
        Me.ulnkGRUPPE.Name = "ulnkGRUPPE"
        Me.ulnkGRUPPE.Size = New System.Drawing.Size(111, 13)
        Me.ulnkGRUPPE.TabIndex = 13
        Me.ulnkGRUPPE.TabStop = True
        Me.ulnkGRUPPE.Tag = "GRUPPE"
        Me.ulnkGRUPPE.Text = "Meldung für GRUPPE"
        '
        'uchkGRUPPE
        '
        Me.uchkGRUPPE.iBSMerkmal01 = Nothing
        Me.uchkGRUPPE.iBSMerkmal02 = Nothing
        Me.uchkGRUPPE.Location = New System.Drawing.Point(11, 147)
        Me.uchkGRUPPE.Name = "uchkGRUPPE"
        Me.uchkGRUPPE.Size = New System.Drawing.Size(233, 20)
        Me.uchkGRUPPE.TabIndex = 12
        Me.uchkGRUPPE.Text = "Zuordnung 'Gruppen und Untergruppen'"
        '
        'ulnkSPR
        '
        Me.ulnkSPR.AutoSize = True
        Me.ulnkSPR.iBSMerkmal01 = Nothing
        Me.ulnkSPR.iBSMerkmal02 = Nothing
        Me.ulnkSPR.Location = New System.Drawing.Point(250, 124)
        Me.ulnkSPR.Name = "ulnkSPR"
        Me.ulnkSPR.Size = New System.Drawing.Size(88, 13)
        Me.ulnkSPR.TabIndex = 11
        Me.ulnkSPR.TabStop = True
        Me.ulnkSPR.Tag = "SPR"
        Me.ulnkSPR.Text = "Meldung für SPR"
        '
        'uchkSPR
        '
        Me.uchkSPR.iBSMerkmal01 = Nothing
        Me.uchkSPR.iBSMerkmal02 = Nothing
        Me.uchkSPR.Location = New System.Drawing.Point(11, 121)
        Me.uchkSPR.Name = "uchkSPR"
        Me.uchkSPR.Size = New System.Drawing.Size(233, 20)
        Me.uchkSPR.TabIndex = 10
        Me.uchkSPR.Text = "Zuordnung 'Sprache'"
        '
        'ulnkFW_CODE
        '
        Me.ulnkFW_CODE.AutoSize = True
        Me.ulnkFW_CODE.iBSMerkmal01 = Nothing
        Me.ulnkFW_CODE.iBSMerkmal02 = Nothing
        Me.ulnkFW_CODE.Location = New System.Drawing.Point(250, 98)
        Me.ulnkFW_CODE.Name = "ulnkFW_CODE"
        Me.ulnkFW_CODE.Size = New System.Drawing.Size(119, 13)
        Me.ulnkFW_CODE.TabIndex = 9
        Me.ulnkFW_CODE.TabStop = True
        Me.ulnkFW_CODE.Tag = "FW_CODE"
        Me.ulnkFW_CODE.Text = "Meldung für FW_CODE"
        '
        'uchkFW_CODE
        '
        Me.uchkFW_CODE.iBSMerkmal01 = Nothing
        Me.uchkFW_CODE.iBSMerkmal02 = Nothing
        Me.uchkFW_CODE.Location = New System.Drawing.Point(11, 95)
        Me.uchkFW_CODE.Name = "uchkFW_CODE"
        Me.uchkFW_CODE.Size = New System.Drawing.Size(233, 20)
        Me.uchkFW_CODE.TabIndex = 8
        Me.uchkFW_CODE.Text = "Zuordnung 'Währung'"
        '
        'ulnkKZ_LAND
        '
        Me.ulnkKZ_LAND.AutoSize = True
        Me.ulnkKZ_LAND.iBSMerkmal01 = Nothing
        Me.ulnkKZ_LAND.iBSMerkmal02 = Nothing
        Me.ulnkKZ_LAND.Location = New System.Drawing.Point(250, 72)
        Me.ulnkKZ_LAND.Name = "ulnkKZ_LAND"
        Me.ulnkKZ_LAND.Size = New System.Drawing.Size(115, 13)
        Me.ulnkKZ_LAND.TabIndex = 7
        Me.ulnkKZ_LAND.TabStop = True
        Me.ulnkKZ_LAND.Tag = "KZ_LAND"
        Me.ulnkKZ_LAND.Text = "Meldung für KZ_LAND"
        '
        'uchkKZ_LAND
        '
        Me.uchkKZ_LAND.iBSMerkmal01 = Nothing
        Me.uchkKZ_LAND.iBSMerkmal02 = Nothing
        Me.uchkKZ_LAND.Location = New System.Drawing.Point(11, 69)
        Me.uchkKZ_LAND.Name = "uchkKZ_LAND"
        Me.uchkKZ_LAND.Size = New System.Drawing.Size(233, 20)
        Me.uchkKZ_LAND.TabIndex = 6
        Me.uchkKZ_LAND.Text = "Zuordnung 'Inland / EU / Drittland'"
        '
        'ulnkLKZ
        '
        Me.ulnkLKZ.AutoSize = True
        Me.ulnkLKZ.iBSMerkmal01 = Nothing
        Me.ulnkLKZ.iBSMerkmal02 = Nothing
        Me.ulnkLKZ.Location = New System.Drawing.Point(250, 46)
        Me.ulnkLKZ.Name = "ulnkLKZ"
        Me.ulnkLKZ.Size = New System.Drawing.Size(86, 13)
        Me.ulnkLKZ.TabIndex = 5
        Me.ulnkLKZ.TabStop = True
        Me.ulnkLKZ.Tag = "LKZ"
        Me.ulnkLKZ.Text = "Meldung für LKZ"
        '
        'uchkLKZ
        '
        Me.uchkLKZ.iBSMerkmal01 = Nothing
        Me.uchkLKZ.iBSMerkmal02 = Nothing
        Me.uchkLKZ.Location = New System.Drawing.Point(11, 43)
        Me.uchkLKZ.Name = "uchkLKZ"
        Me.uchkLKZ.Size = New System.Drawing.Size(233, 20)
        Me.uchkLKZ.TabIndex = 4
        Me.uchkLKZ.Text = "Zuordnung 'Land'"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(634, 368)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "Start"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(553, 368)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 1
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.btnAnzeigen)
        Me.UltraTabPageControl4.Controls.Add(Me.ugHinweise)
        Me.UltraTabPageControl4.Enabled = False
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(718, 396)
        '
        'btnAnzeigen
        '
        Me.btnAnzeigen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAnzeigen.Location = New System.Drawing.Point(3, 368)
        Me.btnAnzeigen.Name = "btnAnzeigen"
        Me.btnAnzeigen.Size = New System.Drawing.Size(180, 23)
        Me.btnAnzeigen.TabIndex = 3
        Me.btnAnzeigen.Text = "in Adressverwaltung anzeigen"
        Me.btnAnzeigen.UseVisualStyleBackColor = True
        '
        'ugHinweise
        '
        Me.ugHinweise.iBSHilfe_Einsprung = Nothing
        Me.ugHinweise.iBSMerkmal01 = Nothing
        Me.ugHinweise.iBSMerkmal02 = Nothing
        Me.ugHinweise.Location = New System.Drawing.Point(3, 3)
        Me.ugHinweise.Name = "ugHinweise"
        Me.ugHinweise.Size = New System.Drawing.Size(712, 359)
        Me.ugHinweise.TabIndex = 2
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
        'utcPGM
        '
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl8)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl4)
        Me.utcPGM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.utcPGM.Location = New System.Drawing.Point(0, 0)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnEnde})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(722, 422)
        Me.utcPGM.TabIndex = 6
        UltraTab1.Key = "AUSWAHL"
        UltraTab1.TabPage = Me.UltraTabPageControl8
        UltraTab1.Text = "Prüfungen"
        UltraTab2.Key = "ANZEIGE"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        UltraTab2.Text = "Fehler und Hinweise"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(718, 396)
        '
        'GLADRESSENPRUEFEN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(722, 448)
        Me.Controls.Add(Me.utcPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLADRESSENPRUEFEN"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Prüfen der Adressen"
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.UltraTabPageControl8.PerformLayout()
        CType(Me.uchkEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkSDS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkSTATUS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkGRUPPE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkSPR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkFW_CODE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkKZ_LAND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkLKZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.ugHinweise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fbd As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnEnde As System.Windows.Forms.Button
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents uchkLKZ As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents ulnkLKZ As CYLARIA.ENTW.iBS.iBSLinkLabel
    Friend WithEvents ugHinweise As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents uchkKZ_LAND As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents ulnkKZ_LAND As CYLARIA.ENTW.iBS.iBSLinkLabel
    Friend WithEvents ulnkFW_CODE As CYLARIA.ENTW.iBS.iBSLinkLabel
    Friend WithEvents uchkFW_CODE As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents ulnkSPR As CYLARIA.ENTW.iBS.iBSLinkLabel
    Friend WithEvents uchkSPR As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents ulnkGRUPPE As CYLARIA.ENTW.iBS.iBSLinkLabel
    Friend WithEvents uchkGRUPPE As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents ulnkSTATUS As CYLARIA.ENTW.iBS.iBSLinkLabel
    Friend WithEvents uchkSTATUS As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents btnAnzeigen As System.Windows.Forms.Button
    Friend WithEvents ulnkSDS As CYLARIA.ENTW.iBS.iBSLinkLabel
    Friend WithEvents uchkSDS As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents ulnkEmail As CYLARIA.ENTW.iBS.iBSLinkLabel
    Friend WithEvents uchkEmail As CYLARIA.ENTW.iBS.iBSuCheckEditor

End Class
