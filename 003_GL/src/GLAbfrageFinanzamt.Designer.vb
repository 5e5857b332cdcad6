<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLABFRAGEFINANZAMT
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
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteBemerkung = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteOeffnungszeiten = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteFAX = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteTelefon = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteOrt = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.utePLZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteStrasse = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteErgaenzung_FAName = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteFinanzamtsname = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteBUFA_NR = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.uteEMail_Adresse = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteURL = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.uteBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteOeffnungszeiten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteFAX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteTelefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteStrasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteErgaenzung_FAName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteFinanzamtsname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBUFA_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        CType(Me.uteEMail_Adresse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteURL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel7)
        Me.UltraTabPageControl1.Controls.Add(Me.uteURL)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel6)
        Me.UltraTabPageControl1.Controls.Add(Me.uteEMail_Adresse)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel5)
        Me.UltraTabPageControl1.Controls.Add(Me.uteBemerkung)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel4)
        Me.UltraTabPageControl1.Controls.Add(Me.uteOeffnungszeiten)
        Me.UltraTabPageControl1.Controls.Add(Me.uteFAX)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel2)
        Me.UltraTabPageControl1.Controls.Add(Me.uteTelefon)
        Me.UltraTabPageControl1.Controls.Add(Me.uteOrt)
        Me.UltraTabPageControl1.Controls.Add(Me.utePLZ)
        Me.UltraTabPageControl1.Controls.Add(Me.uteStrasse)
        Me.UltraTabPageControl1.Controls.Add(Me.uteErgaenzung_FAName)
        Me.UltraTabPageControl1.Controls.Add(Me.uteFinanzamtsname)
        Me.UltraTabPageControl1.Controls.Add(Me.uteBUFA_NR)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel1)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel3)
        Me.UltraTabPageControl1.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(502, 511)
        '
        'IBSLabel5
        '
        Me.IBSLabel5.AutoSize = True
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(3, 421)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(61, 13)
        Me.IBSLabel5.TabIndex = 23
        Me.IBSLabel5.Text = "Bemerkung"
        '
        'uteBemerkung
        '
        Me.uteBemerkung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteBemerkung.iBSAutoSelect = False
        Me.uteBemerkung.iBSFNr = 0
        Me.uteBemerkung.iBSMerkmal01 = Nothing
        Me.uteBemerkung.iBSMerkmal02 = Nothing
        Me.uteBemerkung.iBSPruefStatus = Nothing
        Me.uteBemerkung.iBSSMOD_ok = False
        Me.uteBemerkung.Location = New System.Drawing.Point(146, 417)
        Me.uteBemerkung.Multiline = True
        Me.uteBemerkung.Name = "uteBemerkung"
        Me.uteBemerkung.ReadOnly = True
        Me.uteBemerkung.Size = New System.Drawing.Size(347, 62)
        Me.uteBemerkung.TabIndex = 22
        Me.uteBemerkung.TabStop = False
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(3, 353)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(78, 13)
        Me.IBSLabel4.TabIndex = 21
        Me.IBSLabel4.Text = "Öffnungszeiten"
        '
        'uteOeffnungszeiten
        '
        Me.uteOeffnungszeiten.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteOeffnungszeiten.iBSAutoSelect = False
        Me.uteOeffnungszeiten.iBSFNr = 0
        Me.uteOeffnungszeiten.iBSMerkmal01 = Nothing
        Me.uteOeffnungszeiten.iBSMerkmal02 = Nothing
        Me.uteOeffnungszeiten.iBSPruefStatus = Nothing
        Me.uteOeffnungszeiten.iBSSMOD_ok = False
        Me.uteOeffnungszeiten.Location = New System.Drawing.Point(146, 349)
        Me.uteOeffnungszeiten.Multiline = True
        Me.uteOeffnungszeiten.Name = "uteOeffnungszeiten"
        Me.uteOeffnungszeiten.ReadOnly = True
        Me.uteOeffnungszeiten.Size = New System.Drawing.Size(347, 62)
        Me.uteOeffnungszeiten.TabIndex = 20
        Me.uteOeffnungszeiten.TabStop = False
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(322, 124)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(12, 13)
        Me.IBSLabel3.TabIndex = 19
        Me.IBSLabel3.Text = "/"
        '
        'uteFAX
        '
        Me.uteFAX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteFAX.iBSAutoSelect = False
        Me.uteFAX.iBSFNr = 0
        Me.uteFAX.iBSMerkmal01 = Nothing
        Me.uteFAX.iBSMerkmal02 = Nothing
        Me.uteFAX.iBSPruefStatus = Nothing
        Me.uteFAX.iBSSMOD_ok = False
        Me.uteFAX.Location = New System.Drawing.Point(340, 120)
        Me.uteFAX.Name = "uteFAX"
        Me.uteFAX.ReadOnly = True
        Me.uteFAX.Size = New System.Drawing.Size(153, 21)
        Me.uteFAX.TabIndex = 18
        Me.uteFAX.TabStop = False
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(3, 124)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(71, 13)
        Me.IBSLabel2.TabIndex = 17
        Me.IBSLabel2.Text = "Telefon / Fax"
        '
        'uteTelefon
        '
        Me.uteTelefon.iBSAutoSelect = False
        Me.uteTelefon.iBSFNr = 0
        Me.uteTelefon.iBSMerkmal01 = Nothing
        Me.uteTelefon.iBSMerkmal02 = Nothing
        Me.uteTelefon.iBSPruefStatus = Nothing
        Me.uteTelefon.iBSSMOD_ok = False
        Me.uteTelefon.Location = New System.Drawing.Point(146, 120)
        Me.uteTelefon.Name = "uteTelefon"
        Me.uteTelefon.ReadOnly = True
        Me.uteTelefon.Size = New System.Drawing.Size(170, 21)
        Me.uteTelefon.TabIndex = 16
        Me.uteTelefon.TabStop = False
        '
        'uteOrt
        '
        Me.uteOrt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteOrt.iBSAutoSelect = False
        Me.uteOrt.iBSFNr = 0
        Me.uteOrt.iBSMerkmal01 = Nothing
        Me.uteOrt.iBSMerkmal02 = Nothing
        Me.uteOrt.iBSPruefStatus = Nothing
        Me.uteOrt.iBSSMOD_ok = False
        Me.uteOrt.Location = New System.Drawing.Point(227, 93)
        Me.uteOrt.Name = "uteOrt"
        Me.uteOrt.ReadOnly = True
        Me.uteOrt.Size = New System.Drawing.Size(266, 21)
        Me.uteOrt.TabIndex = 15
        Me.uteOrt.TabStop = False
        '
        'utePLZ
        '
        Me.utePLZ.iBSAutoSelect = False
        Me.utePLZ.iBSFNr = 0
        Me.utePLZ.iBSMerkmal01 = Nothing
        Me.utePLZ.iBSMerkmal02 = Nothing
        Me.utePLZ.iBSPruefStatus = Nothing
        Me.utePLZ.iBSSMOD_ok = False
        Me.utePLZ.Location = New System.Drawing.Point(146, 93)
        Me.utePLZ.Name = "utePLZ"
        Me.utePLZ.ReadOnly = True
        Me.utePLZ.Size = New System.Drawing.Size(75, 21)
        Me.utePLZ.TabIndex = 14
        Me.utePLZ.TabStop = False
        '
        'uteStrasse
        '
        Me.uteStrasse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteStrasse.iBSAutoSelect = False
        Me.uteStrasse.iBSFNr = 0
        Me.uteStrasse.iBSMerkmal01 = Nothing
        Me.uteStrasse.iBSMerkmal02 = Nothing
        Me.uteStrasse.iBSPruefStatus = Nothing
        Me.uteStrasse.iBSSMOD_ok = False
        Me.uteStrasse.Location = New System.Drawing.Point(146, 66)
        Me.uteStrasse.Name = "uteStrasse"
        Me.uteStrasse.ReadOnly = True
        Me.uteStrasse.Size = New System.Drawing.Size(347, 21)
        Me.uteStrasse.TabIndex = 10
        Me.uteStrasse.TabStop = False
        '
        'uteErgaenzung_FAName
        '
        Me.uteErgaenzung_FAName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteErgaenzung_FAName.iBSAutoSelect = False
        Me.uteErgaenzung_FAName.iBSFNr = 0
        Me.uteErgaenzung_FAName.iBSMerkmal01 = Nothing
        Me.uteErgaenzung_FAName.iBSMerkmal02 = Nothing
        Me.uteErgaenzung_FAName.iBSPruefStatus = Nothing
        Me.uteErgaenzung_FAName.iBSSMOD_ok = False
        Me.uteErgaenzung_FAName.Location = New System.Drawing.Point(146, 39)
        Me.uteErgaenzung_FAName.Name = "uteErgaenzung_FAName"
        Me.uteErgaenzung_FAName.ReadOnly = True
        Me.uteErgaenzung_FAName.Size = New System.Drawing.Size(347, 21)
        Me.uteErgaenzung_FAName.TabIndex = 8
        Me.uteErgaenzung_FAName.TabStop = False
        '
        'uteFinanzamtsname
        '
        Me.uteFinanzamtsname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteFinanzamtsname.iBSAutoSelect = False
        Me.uteFinanzamtsname.iBSFNr = 0
        Me.uteFinanzamtsname.iBSMerkmal01 = Nothing
        Me.uteFinanzamtsname.iBSMerkmal02 = Nothing
        Me.uteFinanzamtsname.iBSPruefStatus = Nothing
        Me.uteFinanzamtsname.iBSSMOD_ok = False
        Me.uteFinanzamtsname.Location = New System.Drawing.Point(146, 12)
        Me.uteFinanzamtsname.Name = "uteFinanzamtsname"
        Me.uteFinanzamtsname.ReadOnly = True
        Me.uteFinanzamtsname.Size = New System.Drawing.Size(347, 21)
        Me.uteFinanzamtsname.TabIndex = 6
        Me.uteFinanzamtsname.TabStop = False
        '
        'uteBUFA_NR
        '
        Appearance2.TextHAlignAsString = "Center"
        Me.uteBUFA_NR.Appearance = Appearance2
        Me.uteBUFA_NR.iBSAutoSelect = False
        Me.uteBUFA_NR.iBSFNr = 0
        Me.uteBUFA_NR.iBSMerkmal01 = Nothing
        Me.uteBUFA_NR.iBSMerkmal02 = Nothing
        Me.uteBUFA_NR.iBSPruefStatus = Nothing
        Me.uteBUFA_NR.iBSSMOD_ok = False
        Me.uteBUFA_NR.Location = New System.Drawing.Point(94, 12)
        Me.uteBUFA_NR.Name = "uteBUFA_NR"
        Me.uteBUFA_NR.ReadOnly = True
        Me.uteBUFA_NR.Size = New System.Drawing.Size(46, 21)
        Me.uteBUFA_NR.TabIndex = 5
        Me.uteBUFA_NR.TabStop = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(3, 16)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(77, 13)
        Me.IBSLabel1.TabIndex = 4
        Me.IBSLabel1.Text = "Finanzamts-Nr."
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(407, 485)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(86, 23)
        Me.btnEnde.TabIndex = 3
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'mnuPGM
        '
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(506, 24)
        Me.mnuPGM.TabIndex = 12
        '
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Location = New System.Drawing.Point(0, 27)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnEnde})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(506, 537)
        Me.utcPGM.TabIndex = 13
        UltraTab4.Key = "DATEN"
        UltraTab4.TabPage = Me.UltraTabPageControl1
        UltraTab4.Text = "Daten"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab4})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(502, 511)
        '
        'uteEMail_Adresse
        '
        Me.uteEMail_Adresse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteEMail_Adresse.iBSAutoSelect = False
        Me.uteEMail_Adresse.iBSFNr = 0
        Me.uteEMail_Adresse.iBSMerkmal01 = Nothing
        Me.uteEMail_Adresse.iBSMerkmal02 = Nothing
        Me.uteEMail_Adresse.iBSPruefStatus = Nothing
        Me.uteEMail_Adresse.iBSSMOD_ok = False
        Me.uteEMail_Adresse.Location = New System.Drawing.Point(146, 147)
        Me.uteEMail_Adresse.Name = "uteEMail_Adresse"
        Me.uteEMail_Adresse.ReadOnly = True
        Me.uteEMail_Adresse.Size = New System.Drawing.Size(347, 21)
        Me.uteEMail_Adresse.TabIndex = 24
        Me.uteEMail_Adresse.TabStop = False
        '
        'IBSLabel6
        '
        Me.IBSLabel6.AutoSize = True
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(3, 151)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(36, 13)
        Me.IBSLabel6.TabIndex = 25
        Me.IBSLabel6.Text = "E-Mail"
        '
        'IBSLabel7
        '
        Me.IBSLabel7.AutoSize = True
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(3, 178)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(43, 13)
        Me.IBSLabel7.TabIndex = 27
        Me.IBSLabel7.Text = "Internet"
        '
        'uteURL
        '
        Me.uteURL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteURL.iBSAutoSelect = False
        Me.uteURL.iBSFNr = 0
        Me.uteURL.iBSMerkmal01 = Nothing
        Me.uteURL.iBSMerkmal02 = Nothing
        Me.uteURL.iBSPruefStatus = Nothing
        Me.uteURL.iBSSMOD_ok = False
        Me.uteURL.Location = New System.Drawing.Point(146, 174)
        Me.uteURL.Name = "uteURL"
        Me.uteURL.ReadOnly = True
        Me.uteURL.Size = New System.Drawing.Size(347, 21)
        Me.uteURL.TabIndex = 26
        Me.uteURL.TabStop = False
        '
        'GLABFRAGEFINANZAMT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(506, 593)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSRelease = "01.00"
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLABFRAGEFINANZAMT"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Finanzamt"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.uteBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteOeffnungszeiten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteFAX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteTelefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteStrasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteErgaenzung_FAName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteFinanzamtsname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBUFA_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        CType(Me.uteEMail_Adresse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteURL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEnde As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents uteBUFA_NR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteStrasse As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteErgaenzung_FAName As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteFinanzamtsname As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteOrt As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents utePLZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteFAX As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteTelefon As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteOeffnungszeiten As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteBemerkung As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteURL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEMail_Adresse As CYLARIA.ENTW.iBS.iBSuTextEditor
End Class
