<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLBENUTZERKOPIEREN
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLBENUTZERKOPIEREN))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnEnde = New System.Windows.Forms.Button
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteBENUTZER = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.utePASSWORT = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteNAME = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ugBenutzer = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel
        CType(Me.uteBENUTZER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePASSWORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(688, 483)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "Kopieren"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(607, 483)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 3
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
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(399, 58)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(35, 13)
        Me.IBSLabel3.TabIndex = 23
        Me.IBSLabel3.Text = "Name"
        '
        'uteBENUTZER
        '
        Me.uteBENUTZER.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteBENUTZER.iBSAutoSelect = True
        Me.uteBENUTZER.iBSFNr = 0
        Me.uteBENUTZER.iBSMerkmal01 = Nothing
        Me.uteBENUTZER.iBSMerkmal02 = Nothing
        Me.uteBENUTZER.iBSPruefStatus = Nothing
        Me.uteBENUTZER.iBSSMOD_ok = False
        Me.uteBENUTZER.iBSSuchFeld = True
        Me.uteBENUTZER.Location = New System.Drawing.Point(494, 27)
        Me.uteBENUTZER.MaxLength = 14
        Me.uteBENUTZER.Name = "uteBENUTZER"
        Me.uteBENUTZER.ShowOverflowIndicator = True
        Me.uteBENUTZER.Size = New System.Drawing.Size(157, 21)
        Me.uteBENUTZER.TabIndex = 18
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(399, 85)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(50, 13)
        Me.IBSLabel4.TabIndex = 22
        Me.IBSLabel4.Text = "Passwort"
        '
        'utePASSWORT
        '
        Me.utePASSWORT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utePASSWORT.iBSAutoSelect = True
        Me.utePASSWORT.iBSFNr = 0
        Me.utePASSWORT.iBSMerkmal01 = Nothing
        Me.utePASSWORT.iBSMerkmal02 = Nothing
        Me.utePASSWORT.iBSPruefStatus = Nothing
        Me.utePASSWORT.iBSSMOD_ok = False
        Me.utePASSWORT.Location = New System.Drawing.Point(494, 81)
        Me.utePASSWORT.MaxLength = 14
        Me.utePASSWORT.Name = "utePASSWORT"
        Me.utePASSWORT.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.utePASSWORT.ShowOverflowIndicator = True
        Me.utePASSWORT.Size = New System.Drawing.Size(157, 21)
        Me.utePASSWORT.TabIndex = 20
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(399, 31)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(49, 13)
        Me.IBSLabel1.TabIndex = 21
        Me.IBSLabel1.Text = "Benutzer"
        '
        'uteNAME
        '
        Me.uteNAME.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteNAME.iBSAutoSelect = True
        Me.uteNAME.iBSFNr = 0
        Me.uteNAME.iBSMerkmal01 = Nothing
        Me.uteNAME.iBSMerkmal02 = Nothing
        Me.uteNAME.iBSPruefStatus = Nothing
        Me.uteNAME.iBSSMOD_ok = False
        Me.uteNAME.iBSSuchFeld = True
        Me.uteNAME.Location = New System.Drawing.Point(494, 54)
        Me.uteNAME.MaxLength = 35
        Me.uteNAME.Name = "uteNAME"
        Me.uteNAME.ShowOverflowIndicator = True
        Me.uteNAME.Size = New System.Drawing.Size(256, 21)
        Me.uteNAME.TabIndex = 19
        '
        'ugBenutzer
        '
        Me.ugBenutzer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugBenutzer.iBSHilfe_Einsprung = Nothing
        Me.ugBenutzer.iBSMerkmal01 = Nothing
        Me.ugBenutzer.iBSMerkmal02 = Nothing
        Me.ugBenutzer.Location = New System.Drawing.Point(24, 27)
        Me.ugBenutzer.Name = "ugBenutzer"
        Me.ugBenutzer.Size = New System.Drawing.Size(333, 450)
        Me.ugBenutzer.TabIndex = 24
        Me.ugBenutzer.Text = "kopieren von Benutzer"
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(491, 142)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(122, 13)
        Me.IBSLabel2.TabIndex = 25
        Me.IBSLabel2.Text = "Benutzersatz (ADUSER)"
        '
        'IBSLabel5
        '
        Me.IBSLabel5.AutoSize = True
        Me.IBSLabel5.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(491, 164)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(225, 13)
        Me.IBSLabel5.TabIndex = 26
        Me.IBSLabel5.Text = "Zuordnung zu Verfahren/Firmen (ADFAUSER)"
        '
        'IBSLabel6
        '
        Me.IBSLabel6.AutoSize = True
        Me.IBSLabel6.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(491, 189)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(165, 13)
        Me.IBSLabel6.TabIndex = 27
        Me.IBSLabel6.Text = "Grideinstellungen (GLCFG_GRID)"
        '
        'IBSLabel7
        '
        Me.IBSLabel7.AutoSize = True
        Me.IBSLabel7.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(491, 216)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(259, 13)
        Me.IBSLabel7.TabIndex = 28
        Me.IBSLabel7.Text = "Globale Einstellungen (GLEINSTELL und GLPARAM)"
        '
        'IBSLabel8
        '
        Me.IBSLabel8.AutoSize = True
        Me.IBSLabel8.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(491, 244)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(159, 13)
        Me.IBSLabel8.TabIndex = 29
        Me.IBSLabel8.Text = "Bebu-Einstellungen (BBPARAM)"
        '
        'IBSLabel9
        '
        Me.IBSLabel9.AutoSize = True
        Me.IBSLabel9.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(491, 272)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(183, 13)
        Me.IBSLabel9.TabIndex = 30
        Me.IBSLabel9.Text = "Controlling-Einstellungen (CTPARAM)"
        '
        'IBSLabel10
        '
        Me.IBSLabel10.AutoSize = True
        Me.IBSLabel10.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(491, 301)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(150, 13)
        Me.IBSLabel10.TabIndex = 31
        Me.IBSLabel10.Text = "Fibu-Einstellungen (FISTAMM)"
        '
        'GLBENUTZERKOPIEREN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(775, 535)
        Me.Controls.Add(Me.IBSLabel10)
        Me.Controls.Add(Me.IBSLabel9)
        Me.Controls.Add(Me.IBSLabel8)
        Me.Controls.Add(Me.IBSLabel7)
        Me.Controls.Add(Me.IBSLabel6)
        Me.Controls.Add(Me.IBSLabel5)
        Me.Controls.Add(Me.IBSLabel2)
        Me.Controls.Add(Me.ugBenutzer)
        Me.Controls.Add(Me.IBSLabel3)
        Me.Controls.Add(Me.uteBENUTZER)
        Me.Controls.Add(Me.IBSLabel4)
        Me.Controls.Add(Me.utePASSWORT)
        Me.Controls.Add(Me.IBSLabel1)
        Me.Controls.Add(Me.uteNAME)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLBENUTZERKOPIEREN"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Benutzer kopieren"
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.uteNAME, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel1, 0)
        Me.Controls.SetChildIndex(Me.utePASSWORT, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel4, 0)
        Me.Controls.SetChildIndex(Me.uteBENUTZER, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel3, 0)
        Me.Controls.SetChildIndex(Me.ugBenutzer, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel2, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel5, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel6, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel7, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel8, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel9, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel10, 0)
        CType(Me.uteBENUTZER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePASSWORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteBENUTZER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utePASSWORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteNAME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ugBenutzer As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
End Class
