Partial Class GLBENUTZER
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("CHECK")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance("CHECK")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLBENUTZER))
        Dim ultraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ultraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ultraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ultraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ultraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ugZuordnung = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.cmnuZuordnungen = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiEXPAND = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCOLLAPSE = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.btnAdresse = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteAdressePLZ_STR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteAdresseSTR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteAdresseNAME1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteAdresseORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneREF_ADR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uteBearbeiterEmail = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteBearbeiter = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteBearbeiterFax = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel21 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteBearbeiterTelefon = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel22 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpSMTP = New System.Windows.Forms.GroupBox()
        Me.uteSMTP_Benutzer = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblSMTPPasswort = New System.Windows.Forms.Label()
        Me.uteSMTP_Passwort = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblSMTPBenutzer = New System.Windows.Forms.Label()
        Me.grpELO = New System.Windows.Forms.GroupBox()
        Me.uchkELO_KeineMeldung = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteELO_RunAs = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteSystemBenutzer = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.lblSystemBenutzer = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uchkKZ_ADMIN = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton()
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbDrucken = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnNeu = New CYLARIA.ENTW.iBS.iBSButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeSuchen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeNeuerSatz = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBenutzer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBenutzerKopieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBenutzerZuordnen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSpeichern = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton()
        Me.ugrpHaupt = New Infragistics.Win.Misc.UltraGroupBox()
        Me.udteGUELTIG_BIS = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.udteGUELTIG_VON = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uchkIst_Pruefer = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteBENUTZER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.utePASSWORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteNAME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.ugAnzeige = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.uchkZuordnungUebernehmen = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.UltraTabPageControl14 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uchkKeineAdressenVerwalten = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.UltraTabPageControl13.SuspendLayout()
        CType(Me.ugZuordnung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuZuordnungen.SuspendLayout()
        Me.UltraTabPageControl10.SuspendLayout()
        CType(Me.uteAdressePLZ_STR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteAdresseSTR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteAdresseNAME1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteAdresseORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneREF_ADR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl11.SuspendLayout()
        CType(Me.uteBearbeiterEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBearbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBearbeiterFax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBearbeiterTelefon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl12.SuspendLayout()
        Me.grpSMTP.SuspendLayout()
        CType(Me.uteSMTP_Benutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSMTP_Passwort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpELO.SuspendLayout()
        CType(Me.uchkELO_KeineMeldung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteELO_RunAs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSystemBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkKZ_ADMIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        CType(Me.ugrpHaupt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugrpHaupt.SuspendLayout()
        CType(Me.udteGUELTIG_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udteGUELTIG_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkIst_Pruefer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBENUTZER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePASSWORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkZuordnungUebernehmen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl14.SuspendLayout()
        CType(Me.uchkKeineAdressenVerwalten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Controls.Add(Me.ugZuordnung)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(550, 397)
        '
        'ugZuordnung
        '
        Me.ugZuordnung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ugZuordnung.ContextMenuStrip = Me.cmnuZuordnungen
        Me.ugZuordnung.iBSHilfe_Einsprung = Nothing
        Me.ugZuordnung.iBSMerkmal01 = Nothing
        Me.ugZuordnung.iBSMerkmal02 = Nothing
        Me.ugZuordnung.Location = New System.Drawing.Point(2, 3)
        Me.ugZuordnung.Name = "ugZuordnung"
        Me.ugZuordnung.Size = New System.Drawing.Size(545, 391)
        Me.ugZuordnung.TabIndex = 0
        '
        'cmnuZuordnungen
        '
        Me.cmnuZuordnungen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiEXPAND, Me.tsmiCOLLAPSE})
        Me.cmnuZuordnungen.Name = "cmnuZuordnungen"
        Me.cmnuZuordnungen.Size = New System.Drawing.Size(151, 48)
        '
        'tsmiEXPAND
        '
        Me.tsmiEXPAND.Name = "tsmiEXPAND"
        Me.tsmiEXPAND.Size = New System.Drawing.Size(150, 22)
        Me.tsmiEXPAND.Text = "alles öffnen"
        '
        'tsmiCOLLAPSE
        '
        Me.tsmiCOLLAPSE.Name = "tsmiCOLLAPSE"
        Me.tsmiCOLLAPSE.Size = New System.Drawing.Size(150, 22)
        Me.tsmiCOLLAPSE.Text = "alles schließen"
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.IBSLabel7)
        Me.UltraTabPageControl10.Controls.Add(Me.btnAdresse)
        Me.UltraTabPageControl10.Controls.Add(Me.IBSLabel6)
        Me.UltraTabPageControl10.Controls.Add(Me.uteAdressePLZ_STR)
        Me.UltraTabPageControl10.Controls.Add(Me.uteAdresseSTR)
        Me.UltraTabPageControl10.Controls.Add(Me.IBSLabel2)
        Me.UltraTabPageControl10.Controls.Add(Me.uteAdresseNAME1)
        Me.UltraTabPageControl10.Controls.Add(Me.uteAdresseORT)
        Me.UltraTabPageControl10.Controls.Add(Me.IBSLabel5)
        Me.UltraTabPageControl10.Controls.Add(Me.uneREF_ADR)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(550, 397)
        '
        'IBSLabel7
        '
        Me.IBSLabel7.AutoSize = True
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(11, 128)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel7.TabIndex = 27
        Me.IBSLabel7.Text = "PLZ Ort"
        '
        'btnAdresse
        '
        Me.btnAdresse.Location = New System.Drawing.Point(100, 13)
        Me.btnAdresse.Name = "btnAdresse"
        Me.btnAdresse.Size = New System.Drawing.Size(241, 24)
        Me.btnAdresse.TabIndex = 18
        Me.btnAdresse.Text = "Adresse zuordnen"
        '
        'IBSLabel6
        '
        Me.IBSLabel6.AutoSize = True
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(10, 74)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel6.TabIndex = 22
        Me.IBSLabel6.Text = "Name 1"
        '
        'uteAdressePLZ_STR
        '
        Me.uteAdressePLZ_STR.iBSAutoSelect = False
        Me.uteAdressePLZ_STR.iBSFNr = 0
        Me.uteAdressePLZ_STR.iBSMerkmal01 = Nothing
        Me.uteAdressePLZ_STR.iBSMerkmal02 = Nothing
        Me.uteAdressePLZ_STR.iBSPruefStatus = Nothing
        Me.uteAdressePLZ_STR.iBSSMOD_ok = False
        Me.uteAdressePLZ_STR.Location = New System.Drawing.Point(100, 124)
        Me.uteAdressePLZ_STR.MaxLength = 9
        Me.uteAdressePLZ_STR.Name = "uteAdressePLZ_STR"
        Me.uteAdressePLZ_STR.ReadOnly = True
        Me.uteAdressePLZ_STR.ShowOverflowIndicator = True
        Me.uteAdressePLZ_STR.Size = New System.Drawing.Size(61, 21)
        Me.uteAdressePLZ_STR.TabIndex = 24
        Me.uteAdressePLZ_STR.TabStop = False
        '
        'uteAdresseSTR
        '
        Me.uteAdresseSTR.iBSAutoSelect = False
        Me.uteAdresseSTR.iBSFNr = 0
        Me.uteAdresseSTR.iBSMerkmal01 = Nothing
        Me.uteAdresseSTR.iBSMerkmal02 = Nothing
        Me.uteAdresseSTR.iBSPruefStatus = Nothing
        Me.uteAdresseSTR.iBSSMOD_ok = False
        Me.uteAdresseSTR.Location = New System.Drawing.Point(100, 97)
        Me.uteAdresseSTR.MaxLength = 35
        Me.uteAdresseSTR.Name = "uteAdresseSTR"
        Me.uteAdresseSTR.ReadOnly = True
        Me.uteAdresseSTR.ShowOverflowIndicator = True
        Me.uteAdresseSTR.Size = New System.Drawing.Size(241, 21)
        Me.uteAdresseSTR.TabIndex = 23
        Me.uteAdresseSTR.TabStop = False
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(10, 47)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(56, 13)
        Me.IBSLabel2.TabIndex = 19
        Me.IBSLabel2.Text = "Adress-Nr."
        '
        'uteAdresseNAME1
        '
        Me.uteAdresseNAME1.iBSAutoSelect = False
        Me.uteAdresseNAME1.iBSFNr = 0
        Me.uteAdresseNAME1.iBSMerkmal01 = Nothing
        Me.uteAdresseNAME1.iBSMerkmal02 = Nothing
        Me.uteAdresseNAME1.iBSPruefStatus = Nothing
        Me.uteAdresseNAME1.iBSSMOD_ok = False
        Me.uteAdresseNAME1.Location = New System.Drawing.Point(100, 70)
        Me.uteAdresseNAME1.MaxLength = 35
        Me.uteAdresseNAME1.Name = "uteAdresseNAME1"
        Me.uteAdresseNAME1.ReadOnly = True
        Me.uteAdresseNAME1.ShowOverflowIndicator = True
        Me.uteAdresseNAME1.Size = New System.Drawing.Size(241, 21)
        Me.uteAdresseNAME1.TabIndex = 21
        Me.uteAdresseNAME1.TabStop = False
        '
        'uteAdresseORT
        '
        Me.uteAdresseORT.iBSAutoSelect = False
        Me.uteAdresseORT.iBSFNr = 0
        Me.uteAdresseORT.iBSMerkmal01 = Nothing
        Me.uteAdresseORT.iBSMerkmal02 = Nothing
        Me.uteAdresseORT.iBSPruefStatus = Nothing
        Me.uteAdresseORT.iBSSMOD_ok = False
        Me.uteAdresseORT.Location = New System.Drawing.Point(161, 124)
        Me.uteAdresseORT.MaxLength = 35
        Me.uteAdresseORT.Name = "uteAdresseORT"
        Me.uteAdresseORT.ReadOnly = True
        Me.uteAdresseORT.ShowOverflowIndicator = True
        Me.uteAdresseORT.Size = New System.Drawing.Size(180, 21)
        Me.uteAdresseORT.TabIndex = 25
        Me.uteAdresseORT.TabStop = False
        '
        'IBSLabel5
        '
        Me.IBSLabel5.AutoSize = True
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(10, 101)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(38, 13)
        Me.IBSLabel5.TabIndex = 26
        Me.IBSLabel5.Text = "Straße"
        '
        'uneREF_ADR
        '
        Me.uneREF_ADR.FormatString = "0"
        Me.uneREF_ADR.iBSAutoSelect = False
        Me.uneREF_ADR.iBSFNr = 0
        Me.uneREF_ADR.iBSMerkmal01 = Nothing
        Me.uneREF_ADR.iBSMerkmal02 = Nothing
        Me.uneREF_ADR.iBSPruefStatus = Nothing
        Me.uneREF_ADR.iBSSMOD_ok = False
        Me.uneREF_ADR.Location = New System.Drawing.Point(100, 43)
        Me.uneREF_ADR.Name = "uneREF_ADR"
        Me.uneREF_ADR.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneREF_ADR.ReadOnly = True
        Me.uneREF_ADR.Size = New System.Drawing.Size(83, 21)
        Me.uneREF_ADR.TabIndex = 20
        Me.uneREF_ADR.TabStop = False
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.uteBearbeiterEmail)
        Me.UltraTabPageControl11.Controls.Add(Me.IBSLabel19)
        Me.UltraTabPageControl11.Controls.Add(Me.uteBearbeiter)
        Me.UltraTabPageControl11.Controls.Add(Me.IBSLabel20)
        Me.UltraTabPageControl11.Controls.Add(Me.uteBearbeiterFax)
        Me.UltraTabPageControl11.Controls.Add(Me.IBSLabel21)
        Me.UltraTabPageControl11.Controls.Add(Me.uteBearbeiterTelefon)
        Me.UltraTabPageControl11.Controls.Add(Me.IBSLabel22)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(550, 397)
        '
        'uteBearbeiterEmail
        '
        Me.uteBearbeiterEmail.iBSAutoSelect = True
        Me.uteBearbeiterEmail.iBSFNr = 0
        Me.uteBearbeiterEmail.iBSMerkmal01 = Nothing
        Me.uteBearbeiterEmail.iBSMerkmal02 = Nothing
        Me.uteBearbeiterEmail.iBSPruefStatus = Nothing
        Me.uteBearbeiterEmail.iBSSMOD_ok = False
        Me.uteBearbeiterEmail.Location = New System.Drawing.Point(99, 44)
        Me.uteBearbeiterEmail.MaxLength = 255
        Me.uteBearbeiterEmail.Name = "uteBearbeiterEmail"
        Me.uteBearbeiterEmail.Size = New System.Drawing.Size(241, 21)
        Me.uteBearbeiterEmail.TabIndex = 9
        '
        'IBSLabel19
        '
        Me.IBSLabel19.AutoSize = True
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(8, 48)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(32, 13)
        Me.IBSLabel19.TabIndex = 14
        Me.IBSLabel19.Text = "Email"
        '
        'uteBearbeiter
        '
        Me.uteBearbeiter.iBSAutoSelect = True
        Me.uteBearbeiter.iBSFNr = 0
        Me.uteBearbeiter.iBSMerkmal01 = Nothing
        Me.uteBearbeiter.iBSMerkmal02 = Nothing
        Me.uteBearbeiter.iBSPruefStatus = Nothing
        Me.uteBearbeiter.iBSSMOD_ok = False
        Me.uteBearbeiter.Location = New System.Drawing.Point(99, 17)
        Me.uteBearbeiter.MaxLength = 35
        Me.uteBearbeiter.Name = "uteBearbeiter"
        Me.uteBearbeiter.Size = New System.Drawing.Size(241, 21)
        Me.uteBearbeiter.TabIndex = 7
        '
        'IBSLabel20
        '
        Me.IBSLabel20.AutoSize = True
        Me.IBSLabel20.iBSMerkmal01 = Nothing
        Me.IBSLabel20.iBSMerkmal02 = Nothing
        Me.IBSLabel20.Location = New System.Drawing.Point(8, 21)
        Me.IBSLabel20.Name = "IBSLabel20"
        Me.IBSLabel20.Size = New System.Drawing.Size(55, 13)
        Me.IBSLabel20.TabIndex = 13
        Me.IBSLabel20.Text = "Bearbeiter"
        '
        'uteBearbeiterFax
        '
        Me.uteBearbeiterFax.iBSAutoSelect = True
        Me.uteBearbeiterFax.iBSFNr = 0
        Me.uteBearbeiterFax.iBSMerkmal01 = Nothing
        Me.uteBearbeiterFax.iBSMerkmal02 = Nothing
        Me.uteBearbeiterFax.iBSPruefStatus = Nothing
        Me.uteBearbeiterFax.iBSSMOD_ok = False
        Me.uteBearbeiterFax.Location = New System.Drawing.Point(99, 98)
        Me.uteBearbeiterFax.MaxLength = 35
        Me.uteBearbeiterFax.Name = "uteBearbeiterFax"
        Me.uteBearbeiterFax.Size = New System.Drawing.Size(241, 21)
        Me.uteBearbeiterFax.TabIndex = 12
        '
        'IBSLabel21
        '
        Me.IBSLabel21.AutoSize = True
        Me.IBSLabel21.iBSMerkmal01 = Nothing
        Me.IBSLabel21.iBSMerkmal02 = Nothing
        Me.IBSLabel21.Location = New System.Drawing.Point(8, 102)
        Me.IBSLabel21.Name = "IBSLabel21"
        Me.IBSLabel21.Size = New System.Drawing.Size(24, 13)
        Me.IBSLabel21.TabIndex = 11
        Me.IBSLabel21.Text = "Fax"
        '
        'uteBearbeiterTelefon
        '
        Me.uteBearbeiterTelefon.iBSAutoSelect = True
        Me.uteBearbeiterTelefon.iBSFNr = 0
        Me.uteBearbeiterTelefon.iBSMerkmal01 = Nothing
        Me.uteBearbeiterTelefon.iBSMerkmal02 = Nothing
        Me.uteBearbeiterTelefon.iBSPruefStatus = Nothing
        Me.uteBearbeiterTelefon.iBSSMOD_ok = False
        Me.uteBearbeiterTelefon.Location = New System.Drawing.Point(99, 71)
        Me.uteBearbeiterTelefon.MaxLength = 35
        Me.uteBearbeiterTelefon.Name = "uteBearbeiterTelefon"
        Me.uteBearbeiterTelefon.Size = New System.Drawing.Size(241, 21)
        Me.uteBearbeiterTelefon.TabIndex = 10
        '
        'IBSLabel22
        '
        Me.IBSLabel22.AutoSize = True
        Me.IBSLabel22.iBSMerkmal01 = Nothing
        Me.IBSLabel22.iBSMerkmal02 = Nothing
        Me.IBSLabel22.Location = New System.Drawing.Point(8, 75)
        Me.IBSLabel22.Name = "IBSLabel22"
        Me.IBSLabel22.Size = New System.Drawing.Size(43, 13)
        Me.IBSLabel22.TabIndex = 8
        Me.IBSLabel22.Text = "Telefon"
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Controls.Add(Me.Label1)
        Me.UltraTabPageControl12.Controls.Add(Me.grpSMTP)
        Me.UltraTabPageControl12.Controls.Add(Me.grpELO)
        Me.UltraTabPageControl12.Controls.Add(Me.uteSystemBenutzer)
        Me.UltraTabPageControl12.Controls.Add(Me.lblSystemBenutzer)
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(550, 397)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label1.Location = New System.Drawing.Point(12, 374)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(399, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Achtung: Diese Einstllungen werden erst nach Neuanmeldung des Benutzers aktiv!"
        '
        'grpSMTP
        '
        Me.grpSMTP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSMTP.Controls.Add(Me.uteSMTP_Benutzer)
        Me.grpSMTP.Controls.Add(Me.lblSMTPPasswort)
        Me.grpSMTP.Controls.Add(Me.uteSMTP_Passwort)
        Me.grpSMTP.Controls.Add(Me.lblSMTPBenutzer)
        Me.grpSMTP.Location = New System.Drawing.Point(3, 166)
        Me.grpSMTP.Name = "grpSMTP"
        Me.grpSMTP.Size = New System.Drawing.Size(544, 92)
        Me.grpSMTP.TabIndex = 2
        Me.grpSMTP.TabStop = False
        Me.grpSMTP.Text = "SMTP-Autentifizierung"
        '
        'uteSMTP_Benutzer
        '
        Me.uteSMTP_Benutzer.Location = New System.Drawing.Point(242, 19)
        Me.uteSMTP_Benutzer.Name = "uteSMTP_Benutzer"
        Me.uteSMTP_Benutzer.ShowOverflowIndicator = True
        Me.uteSMTP_Benutzer.Size = New System.Drawing.Size(227, 21)
        Me.uteSMTP_Benutzer.TabIndex = 0
        '
        'lblSMTPPasswort
        '
        Me.lblSMTPPasswort.AutoSize = True
        Me.lblSMTPPasswort.Location = New System.Drawing.Point(9, 50)
        Me.lblSMTPPasswort.Name = "lblSMTPPasswort"
        Me.lblSMTPPasswort.Size = New System.Drawing.Size(50, 13)
        Me.lblSMTPPasswort.TabIndex = 29
        Me.lblSMTPPasswort.Text = "Passwort"
        '
        'uteSMTP_Passwort
        '
        Me.uteSMTP_Passwort.Location = New System.Drawing.Point(242, 46)
        Me.uteSMTP_Passwort.Name = "uteSMTP_Passwort"
        Me.uteSMTP_Passwort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.uteSMTP_Passwort.ShowOverflowIndicator = True
        Me.uteSMTP_Passwort.Size = New System.Drawing.Size(227, 21)
        Me.uteSMTP_Passwort.TabIndex = 1
        '
        'lblSMTPBenutzer
        '
        Me.lblSMTPBenutzer.AutoSize = True
        Me.lblSMTPBenutzer.Location = New System.Drawing.Point(9, 23)
        Me.lblSMTPBenutzer.Name = "lblSMTPBenutzer"
        Me.lblSMTPBenutzer.Size = New System.Drawing.Size(49, 13)
        Me.lblSMTPBenutzer.TabIndex = 28
        Me.lblSMTPBenutzer.Text = "Benutzer"
        '
        'grpELO
        '
        Me.grpELO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpELO.Controls.Add(Me.uchkELO_KeineMeldung)
        Me.grpELO.Controls.Add(Me.IBSLabel11)
        Me.grpELO.Controls.Add(Me.uteELO_RunAs)
        Me.grpELO.Controls.Add(Me.IBSLabel10)
        Me.grpELO.Location = New System.Drawing.Point(3, 62)
        Me.grpELO.Name = "grpELO"
        Me.grpELO.Size = New System.Drawing.Size(544, 98)
        Me.grpELO.TabIndex = 1
        Me.grpELO.TabStop = False
        Me.grpELO.Text = "beim Einsatz von ELO"
        '
        'uchkELO_KeineMeldung
        '
        Me.uchkELO_KeineMeldung.iBSMerkmal01 = Nothing
        Me.uchkELO_KeineMeldung.iBSMerkmal02 = Nothing
        Me.uchkELO_KeineMeldung.Location = New System.Drawing.Point(12, 61)
        Me.uchkELO_KeineMeldung.Name = "uchkELO_KeineMeldung"
        Me.uchkELO_KeineMeldung.Size = New System.Drawing.Size(457, 20)
        Me.uchkELO_KeineMeldung.TabIndex = 28
        Me.uchkELO_KeineMeldung.Text = "bei Verfahren-Start keine Fehlermeldung, falls der ELO-Client nicht läuft"
        '
        'IBSLabel11
        '
        Me.IBSLabel11.AutoSize = True
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(485, 30)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(45, 13)
        Me.IBSLabel11.TabIndex = 27
        Me.IBSLabel11.Text = "(RunAs)"
        '
        'uteELO_RunAs
        '
        Appearance1.Image = My.Resources.Resources.opts_16
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Middle
        EditorButton1.Appearance = Appearance1
        EditorButton1.Key = "CHECK"
        EditorButton1.Width = 25
        Me.uteELO_RunAs.ButtonsRight.Add(EditorButton1)
        Me.uteELO_RunAs.iBSAutoSelect = True
        Me.uteELO_RunAs.iBSFNr = 0
        Me.uteELO_RunAs.iBSMerkmal01 = Nothing
        Me.uteELO_RunAs.iBSMerkmal02 = Nothing
        Me.uteELO_RunAs.iBSPruefStatus = Nothing
        Me.uteELO_RunAs.iBSSMOD_ok = False
        Me.uteELO_RunAs.iBSSuchFeld = True
        Me.uteELO_RunAs.Location = New System.Drawing.Point(242, 26)
        Me.uteELO_RunAs.MaxLength = 20
        Me.uteELO_RunAs.Name = "uteELO_RunAs"
        Me.uteELO_RunAs.ShowOverflowIndicator = True
        Me.uteELO_RunAs.Size = New System.Drawing.Size(227, 21)
        Me.uteELO_RunAs.TabIndex = 0
        '
        'IBSLabel10
        '
        Me.IBSLabel10.AutoSize = True
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(9, 30)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(210, 13)
        Me.IBSLabel10.TabIndex = 26
        Me.IBSLabel10.Text = "Benutzer beim Zugriff über den Indexserver"
        '
        'uteSystemBenutzer
        '
        Me.uteSystemBenutzer.iBSAutoSelect = True
        Me.uteSystemBenutzer.iBSFNr = 0
        Me.uteSystemBenutzer.iBSMerkmal01 = Nothing
        Me.uteSystemBenutzer.iBSMerkmal02 = Nothing
        Me.uteSystemBenutzer.iBSPruefStatus = Nothing
        Me.uteSystemBenutzer.iBSSMOD_ok = False
        Me.uteSystemBenutzer.iBSSuchFeld = True
        Me.uteSystemBenutzer.Location = New System.Drawing.Point(245, 12)
        Me.uteSystemBenutzer.MaxLength = 20
        Me.uteSystemBenutzer.Name = "uteSystemBenutzer"
        Me.uteSystemBenutzer.ShowOverflowIndicator = True
        Me.uteSystemBenutzer.Size = New System.Drawing.Size(227, 21)
        Me.uteSystemBenutzer.TabIndex = 0
        '
        'lblSystemBenutzer
        '
        Me.lblSystemBenutzer.AutoSize = True
        Me.lblSystemBenutzer.iBSMerkmal01 = Nothing
        Me.lblSystemBenutzer.iBSMerkmal02 = Nothing
        Me.lblSystemBenutzer.Location = New System.Drawing.Point(12, 16)
        Me.lblSystemBenutzer.Name = "lblSystemBenutzer"
        Me.lblSystemBenutzer.Size = New System.Drawing.Size(86, 13)
        Me.lblSystemBenutzer.TabIndex = 24
        Me.lblSystemBenutzer.Text = "System-Benutzer"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(534, 199)
        '
        'uchkKZ_ADMIN
        '
        Me.uchkKZ_ADMIN.iBSMerkmal01 = Nothing
        Me.uchkKZ_ADMIN.iBSMerkmal02 = Nothing
        Me.uchkKZ_ADMIN.Location = New System.Drawing.Point(100, 108)
        Me.uchkKZ_ADMIN.Name = "uchkKZ_ADMIN"
        Me.uchkKZ_ADMIN.Size = New System.Drawing.Size(157, 20)
        Me.uchkKZ_ADMIN.TabIndex = 3
        Me.uchkKZ_ADMIN.Text = "Administrator"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(534, 199)
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(622, 315)
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(622, 315)
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(622, 315)
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(622, 315)
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(967, 328)
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(967, 328)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(978, 360)
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy, Me.ToolStripSeparator1, Me.tsbDrucken, Me.ToolStripSeparator6})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(928, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Image = CType(resources.GetObject("tsbNeu.Image"), System.Drawing.Image)
        Me.tsbNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNeu.Name = "tsbNeu"
        Me.tsbNeu.Size = New System.Drawing.Size(23, 22)
        Me.tsbNeu.Text = "ToolStripButton1"
        Me.tsbNeu.ToolTipText = "Neuer Datensatz"
        '
        'tsbSpeichern
        '
        Me.tsbSpeichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSpeichern.Image = CType(resources.GetObject("tsbSpeichern.Image"), System.Drawing.Image)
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
        Me.tsbLoeschen.Image = CType(resources.GetObject("tsbLoeschen.Image"), System.Drawing.Image)
        Me.tsbLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoeschen.Name = "tsbLoeschen"
        Me.tsbLoeschen.Size = New System.Drawing.Size(23, 22)
        Me.tsbLoeschen.Text = "Löschen"
        '
        'tsbEnde
        '
        Me.tsbEnde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnde.Image = CType(resources.GetObject("tsbEnde.Image"), System.Drawing.Image)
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
        Me.tsbSuchen.Image = CType(resources.GetObject("tsbSuchen.Image"), System.Drawing.Image)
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
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbDrucken
        '
        Me.tsbDrucken.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDrucken.Image = My.Resources.Resources.print_16
        Me.tsbDrucken.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDrucken.Name = "tsbDrucken"
        Me.tsbDrucken.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'btnNeu
        '
        Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNeu.Enabled = False
        Me.btnNeu.Location = New System.Drawing.Point(12, 663)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 24)
        Me.btnNeu.TabIndex = 4
        Me.btnNeu.Text = "Neuer Satz"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiBenutzer, Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(928, 24)
        Me.mnuPGM.TabIndex = 138
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiMaske
        '
        Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeSuchen, Me.tsmiMaskeNeuerSatz, Me.tsmiMaskeSpeichern, Me.tsmiMaskeLoeschen, Me.tsmiMaskeBeenden})
        Me.tsmiMaske.Name = "tsmiMaske"
        Me.tsmiMaske.Size = New System.Drawing.Size(53, 20)
        Me.tsmiMaske.Text = "&Maske"
        '
        'tsmiMaskeSuchen
        '
        Me.tsmiMaskeSuchen.Image = My.Resources.Resources.srch_16
        Me.tsmiMaskeSuchen.Name = "tsmiMaskeSuchen"
        Me.tsmiMaskeSuchen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiMaskeSuchen.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeSuchen.Text = "Datensätze suchen"
        '
        'tsmiMaskeNeuerSatz
        '
        Me.tsmiMaskeNeuerSatz.Image = My.Resources.Resources.new_16
        Me.tsmiMaskeNeuerSatz.Name = "tsmiMaskeNeuerSatz"
        Me.tsmiMaskeNeuerSatz.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiMaskeNeuerSatz.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeNeuerSatz.Text = "Neuer Datensatz"
        '
        'tsmiMaskeSpeichern
        '
        Me.tsmiMaskeSpeichern.Image = My.Resources.Resources.save_16
        Me.tsmiMaskeSpeichern.Name = "tsmiMaskeSpeichern"
        Me.tsmiMaskeSpeichern.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiMaskeSpeichern.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeSpeichern.Text = "Datensatz speichern"
        '
        'tsmiMaskeLoeschen
        '
        Me.tsmiMaskeLoeschen.Image = My.Resources.Resources.trash_16
        Me.tsmiMaskeLoeschen.Name = "tsmiMaskeLoeschen"
        Me.tsmiMaskeLoeschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmiMaskeLoeschen.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeLoeschen.Text = "Datensatz löschen"
        '
        'tsmiMaskeBeenden
        '
        Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
        Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeBeenden.Text = "&Beenden"
        '
        'tsmiBenutzer
        '
        Me.tsmiBenutzer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiBenutzerKopieren, Me.tsmiBenutzerZuordnen})
        Me.tsmiBenutzer.Name = "tsmiBenutzer"
        Me.tsmiBenutzer.Size = New System.Drawing.Size(65, 20)
        Me.tsmiBenutzer.Text = "Benutzer"
        '
        'tsmiBenutzerKopieren
        '
        Me.tsmiBenutzerKopieren.Name = "tsmiBenutzerKopieren"
        Me.tsmiBenutzerKopieren.Size = New System.Drawing.Size(164, 22)
        Me.tsmiBenutzerKopieren.Text = "kopieren"
        '
        'tsmiBenutzerZuordnen
        '
        Me.tsmiBenutzerZuordnen.Name = "tsmiBenutzerZuordnen"
        Me.tsmiBenutzerZuordnen.Size = New System.Drawing.Size(164, 22)
        Me.tsmiBenutzerZuordnen.Text = "Firmen zuordnen"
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
        Me.tsmiFZHilfe.Size = New System.Drawing.Size(118, 22)
        Me.tsmiFZHilfe.Text = "Hilfe"
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Enabled = False
        Me.btnSpeichern.Location = New System.Drawing.Point(845, 663)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 24)
        Me.btnSpeichern.TabIndex = 2
        Me.btnSpeichern.Text = " OK"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(764, 663)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 24)
        Me.btnEnde.TabIndex = 3
        Me.btnEnde.Text = "Ende"
        '
        'ugrpHaupt
        '
        Me.ugrpHaupt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugrpHaupt.Controls.Add(Me.udteGUELTIG_BIS)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel9)
        Me.ugrpHaupt.Controls.Add(Me.udteGUELTIG_VON)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel8)
        Me.ugrpHaupt.Controls.Add(Me.uchkIst_Pruefer)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel3)
        Me.ugrpHaupt.Controls.Add(Me.uteBENUTZER)
        Me.ugrpHaupt.Controls.Add(Me.uchkKZ_ADMIN)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel4)
        Me.ugrpHaupt.Controls.Add(Me.utePASSWORT)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel1)
        Me.ugrpHaupt.Controls.Add(Me.uteNAME)
        Me.ugrpHaupt.Location = New System.Drawing.Point(2, 225)
        Me.ugrpHaupt.Name = "ugrpHaupt"
        Me.ugrpHaupt.Size = New System.Drawing.Size(358, 432)
        Me.ugrpHaupt.TabIndex = 1
        Me.ugrpHaupt.Text = "Benutzerdaten"
        '
        'udteGUELTIG_BIS
        '
        Me.udteGUELTIG_BIS.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.udteGUELTIG_BIS.FormatString = "dd.MM.yyyy"
        Me.udteGUELTIG_BIS.iBSAutoSelect = True
        Me.udteGUELTIG_BIS.iBSFNr = 0
        Me.udteGUELTIG_BIS.iBSMerkmal01 = Nothing
        Me.udteGUELTIG_BIS.iBSMerkmal02 = Nothing
        Me.udteGUELTIG_BIS.iBSPruefStatus = Nothing
        Me.udteGUELTIG_BIS.iBSSMOD_ok = False
        Me.udteGUELTIG_BIS.Location = New System.Drawing.Point(241, 164)
        Me.udteGUELTIG_BIS.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteGUELTIG_BIS.Name = "udteGUELTIG_BIS"
        Me.udteGUELTIG_BIS.Size = New System.Drawing.Size(100, 21)
        Me.udteGUELTIG_BIS.TabIndex = 6
        '
        'IBSLabel9
        '
        Me.IBSLabel9.AutoSize = True
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(215, 168)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(20, 13)
        Me.IBSLabel9.TabIndex = 22
        Me.IBSLabel9.Text = "bis"
        '
        'udteGUELTIG_VON
        '
        Me.udteGUELTIG_VON.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.udteGUELTIG_VON.FormatString = "dd.MM.yyyy"
        Me.udteGUELTIG_VON.iBSAutoSelect = True
        Me.udteGUELTIG_VON.iBSFNr = 0
        Me.udteGUELTIG_VON.iBSMerkmal01 = Nothing
        Me.udteGUELTIG_VON.iBSMerkmal02 = Nothing
        Me.udteGUELTIG_VON.iBSPruefStatus = Nothing
        Me.udteGUELTIG_VON.iBSSMOD_ok = False
        Me.udteGUELTIG_VON.Location = New System.Drawing.Point(100, 164)
        Me.udteGUELTIG_VON.MaskInput = "{LOC}dd.mm.yyyy"
        Me.udteGUELTIG_VON.Name = "udteGUELTIG_VON"
        Me.udteGUELTIG_VON.Size = New System.Drawing.Size(100, 21)
        Me.udteGUELTIG_VON.TabIndex = 5
        '
        'IBSLabel8
        '
        Me.IBSLabel8.AutoSize = True
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(5, 168)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(53, 13)
        Me.IBSLabel8.TabIndex = 20
        Me.IBSLabel8.Text = "gültig von"
        '
        'uchkIst_Pruefer
        '
        Me.uchkIst_Pruefer.iBSMerkmal01 = Nothing
        Me.uchkIst_Pruefer.iBSMerkmal02 = Nothing
        Me.uchkIst_Pruefer.Location = New System.Drawing.Point(100, 134)
        Me.uchkIst_Pruefer.Name = "uchkIst_Pruefer"
        Me.uchkIst_Pruefer.Size = New System.Drawing.Size(157, 20)
        Me.uchkIst_Pruefer.TabIndex = 4
        Me.uchkIst_Pruefer.Text = "Prüfer"
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(5, 50)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(35, 13)
        Me.IBSLabel3.TabIndex = 17
        Me.IBSLabel3.Text = "Name"
        '
        'uteBENUTZER
        '
        Me.uteBENUTZER.iBSAutoSelect = True
        Me.uteBENUTZER.iBSFNr = 0
        Me.uteBENUTZER.iBSMerkmal01 = Nothing
        Me.uteBENUTZER.iBSMerkmal02 = Nothing
        Me.uteBENUTZER.iBSPruefStatus = Nothing
        Me.uteBENUTZER.iBSSMOD_ok = False
        Me.uteBENUTZER.iBSSuchFeld = True
        Me.uteBENUTZER.Location = New System.Drawing.Point(100, 19)
        Me.uteBENUTZER.MaxLength = 14
        Me.uteBENUTZER.Name = "uteBENUTZER"
        Me.uteBENUTZER.ShowOverflowIndicator = True
        Me.uteBENUTZER.Size = New System.Drawing.Size(142, 21)
        Me.uteBENUTZER.TabIndex = 0
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(5, 77)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(50, 13)
        Me.IBSLabel4.TabIndex = 8
        Me.IBSLabel4.Text = "Passwort"
        '
        'utePASSWORT
        '
        Me.utePASSWORT.iBSAutoSelect = True
        Me.utePASSWORT.iBSFNr = 0
        Me.utePASSWORT.iBSMerkmal01 = Nothing
        Me.utePASSWORT.iBSMerkmal02 = Nothing
        Me.utePASSWORT.iBSPruefStatus = Nothing
        Me.utePASSWORT.iBSSMOD_ok = False
        Me.utePASSWORT.Location = New System.Drawing.Point(100, 73)
        Me.utePASSWORT.MaxLength = 14
        Me.utePASSWORT.Name = "utePASSWORT"
        Me.utePASSWORT.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.utePASSWORT.ShowOverflowIndicator = True
        Me.utePASSWORT.Size = New System.Drawing.Size(142, 21)
        Me.utePASSWORT.TabIndex = 2
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(5, 23)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(49, 13)
        Me.IBSLabel1.TabIndex = 3
        Me.IBSLabel1.Text = "Benutzer"
        '
        'uteNAME
        '
        Me.uteNAME.iBSAutoSelect = True
        Me.uteNAME.iBSFNr = 0
        Me.uteNAME.iBSMerkmal01 = Nothing
        Me.uteNAME.iBSMerkmal02 = Nothing
        Me.uteNAME.iBSPruefStatus = Nothing
        Me.uteNAME.iBSSMOD_ok = False
        Me.uteNAME.iBSSuchFeld = True
        Me.uteNAME.Location = New System.Drawing.Point(100, 46)
        Me.uteNAME.MaxLength = 35
        Me.uteNAME.Name = "uteNAME"
        Me.uteNAME.ShowOverflowIndicator = True
        Me.uteNAME.Size = New System.Drawing.Size(241, 21)
        Me.uteNAME.TabIndex = 1
        '
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl10)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl11)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl12)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl13)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl14)
        Me.utcPGM.Location = New System.Drawing.Point(366, 234)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(554, 423)
        Me.utcPGM.TabIndex = 7
        ultraTab1.Key = "ZUORDNUNG"
        ultraTab1.TabPage = Me.UltraTabPageControl13
        ultraTab1.Text = "Zuordnungen"
        ultraTab2.Key = "ADRESSE"
        ultraTab2.TabPage = Me.UltraTabPageControl10
        ultraTab2.Text = "Adresse"
        ultraTab3.Key = "BEARBEITER"
        ultraTab3.TabPage = Me.UltraTabPageControl11
        ultraTab3.Text = "Bearbeiterdaten"
        ultraTab3.Visible = False
        ultraTab4.Key = "SONST"
        ultraTab4.TabPage = Me.UltraTabPageControl12
        ultraTab4.Text = "Sonstiges"
        ultraTab5.Key = "SPEZIELL"
        ultraTab5.TabPage = Me.UltraTabPageControl14
        ultraTab5.Text = "Spezielle Berechtigungen"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {ultraTab1, ultraTab2, ultraTab3, ultraTab4, ultraTab5})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(550, 397)
        '
        'ugAnzeige
        '
        Me.ugAnzeige.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugAnzeige.DisplayLayout.Override.CellPadding = 0
        Me.ugAnzeige.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Me.ugAnzeige.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugAnzeige.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugAnzeige.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugAnzeige.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.ugAnzeige.iBSHilfe_Einsprung = Nothing
        Me.ugAnzeige.iBSMerkmal01 = Nothing
        Me.ugAnzeige.iBSMerkmal02 = Nothing
        Me.ugAnzeige.Location = New System.Drawing.Point(0, 50)
        Me.ugAnzeige.Name = "ugAnzeige"
        Me.ugAnzeige.Size = New System.Drawing.Size(928, 169)
        Me.ugAnzeige.TabIndex = 0
        '
        'uchkZuordnungUebernehmen
        '
        Me.uchkZuordnungUebernehmen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uchkZuordnungUebernehmen.iBSMerkmal01 = Nothing
        Me.uchkZuordnungUebernehmen.iBSMerkmal02 = Nothing
        Me.uchkZuordnungUebernehmen.Location = New System.Drawing.Point(102, 666)
        Me.uchkZuordnungUebernehmen.Name = "uchkZuordnungUebernehmen"
        Me.uchkZuordnungUebernehmen.Size = New System.Drawing.Size(258, 20)
        Me.uchkZuordnungUebernehmen.TabIndex = 140
        Me.uchkZuordnungUebernehmen.Text = "Zuordnungen übernehmen"
        '
        'UltraTabPageControl14
        '
        Me.UltraTabPageControl14.Controls.Add(Me.uchkKeineAdressenVerwalten)
        Me.UltraTabPageControl14.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl14.Name = "UltraTabPageControl14"
        Me.UltraTabPageControl14.Size = New System.Drawing.Size(550, 397)
        '
        'uchkKeineAdressenVerwalten
        '
        Me.uchkKeineAdressenVerwalten.iBSMerkmal01 = Nothing
        Me.uchkKeineAdressenVerwalten.iBSMerkmal02 = Nothing
        Me.uchkKeineAdressenVerwalten.Location = New System.Drawing.Point(15, 15)
        Me.uchkKeineAdressenVerwalten.Name = "uchkKeineAdressenVerwalten"
        Me.uchkKeineAdressenVerwalten.Size = New System.Drawing.Size(514, 20)
        Me.uchkKeineAdressenVerwalten.TabIndex = 29
        Me.uchkKeineAdressenVerwalten.Text = "darf Adressen nicht verwalten"
        '
        'GLBENUTZER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(928, 715)
        Me.Controls.Add(Me.uchkZuordnungUebernehmen)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.ugrpHaupt)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnNeu)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.ugAnzeige)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSArtF2Taste = CYLARIA.ENTW.iBS.iBSForm.iBSEnumArtF2Taste.AutoMatch
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.00"
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLBENUTZER"
        Me.ShowInTaskbar = True
        Me.Text = "Verwaltung Benutzer"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.ugAnzeige, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.Controls.SetChildIndex(Me.btnNeu, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.ugrpHaupt, 0)
        Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
        Me.Controls.SetChildIndex(Me.uchkZuordnungUebernehmen, 0)
        Me.UltraTabPageControl13.ResumeLayout(False)
        CType(Me.ugZuordnung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuZuordnungen.ResumeLayout(False)
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.UltraTabPageControl10.PerformLayout()
        CType(Me.uteAdressePLZ_STR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteAdresseSTR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteAdresseNAME1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteAdresseORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneREF_ADR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.UltraTabPageControl11.PerformLayout()
        CType(Me.uteBearbeiterEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBearbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBearbeiterFax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBearbeiterTelefon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl12.ResumeLayout(False)
        Me.UltraTabPageControl12.PerformLayout()
        Me.grpSMTP.ResumeLayout(False)
        Me.grpSMTP.PerformLayout()
        CType(Me.uteSMTP_Benutzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSMTP_Passwort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpELO.ResumeLayout(False)
        Me.grpELO.PerformLayout()
        CType(Me.uchkELO_KeineMeldung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteELO_RunAs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSystemBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkKZ_ADMIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.ugrpHaupt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugrpHaupt.ResumeLayout(False)
        Me.ugrpHaupt.PerformLayout()
        CType(Me.udteGUELTIG_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udteGUELTIG_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkIst_Pruefer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBENUTZER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePASSWORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkZuordnungUebernehmen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl14.ResumeLayout(False)
        CType(Me.uchkKeineAdressenVerwalten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
