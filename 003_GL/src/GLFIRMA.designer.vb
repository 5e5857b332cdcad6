Partial Class GLFIRMA
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLFIRMA))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.uteGLAEUBIGER_ID = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uneFA_BEBU = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uosKZ_BEBU = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uosKZ_FIBU = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.uteUST_IDENT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uchkARGE = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.uosRECHTSFORM = New CYLARIA.ENTW.iBS.iBSuOptionSet()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteARCHIV_NAME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteDMS_BEZEICHNUNG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uchkAUSSCHLUSS_ARCHIV = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.btnFarbe = New CYLARIA.ENTW.iBS.iBSuButton()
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
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSpeichern = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton()
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.ugrpHaupt = New Infragistics.Win.Misc.UltraGroupBox()
        Me.IBSLabel619 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteKUERZEL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteKBEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.utePLZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ucboLKZ = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteSTRASSE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteBEZ2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteBEZ1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uneFIRMA = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ugAnzeige = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.uteGLAEUBIGER_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFA_BEBU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosKZ_BEBU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosKZ_FIBU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteUST_IDENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkARGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosRECHTSFORM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.uteARCHIV_NAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteDMS_BEZEICHNUNG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkAUSSCHLUSS_ARCHIV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        CType(Me.ugrpHaupt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ugrpHaupt.SuspendLayout()
        CType(Me.uteKUERZEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteKBEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboLKZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSTRASSE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBEZ2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBEZ1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFIRMA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.uteGLAEUBIGER_ID)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel13)
        Me.UltraTabPageControl1.Controls.Add(Me.uneFA_BEBU)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel11)
        Me.UltraTabPageControl1.Controls.Add(Me.uosKZ_BEBU)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel10)
        Me.UltraTabPageControl1.Controls.Add(Me.uosKZ_FIBU)
        Me.UltraTabPageControl1.Controls.Add(Me.uteUST_IDENT)
        Me.UltraTabPageControl1.Controls.Add(Me.uchkARGE)
        Me.UltraTabPageControl1.Controls.Add(Me.uosRECHTSFORM)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel9)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel8)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel12)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(534, 212)
        '
        'uteGLAEUBIGER_ID
        '
        Me.uteGLAEUBIGER_ID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.uteGLAEUBIGER_ID.iBSAutoSelect = True
        Me.uteGLAEUBIGER_ID.iBSFNr = 0
        Me.uteGLAEUBIGER_ID.iBSMerkmal01 = Nothing
        Me.uteGLAEUBIGER_ID.iBSMerkmal02 = Nothing
        Me.uteGLAEUBIGER_ID.iBSPruefStatus = Nothing
        Me.uteGLAEUBIGER_ID.iBSSMOD_ok = False
        Me.uteGLAEUBIGER_ID.iBSSuchFeld = True
        Me.uteGLAEUBIGER_ID.Location = New System.Drawing.Point(181, 96)
        Me.uteGLAEUBIGER_ID.MaxLength = 35
        Me.uteGLAEUBIGER_ID.Name = "uteGLAEUBIGER_ID"
        Me.uteGLAEUBIGER_ID.ShowOverflowIndicator = True
        Me.uteGLAEUBIGER_ID.Size = New System.Drawing.Size(325, 21)
        Me.uteGLAEUBIGER_ID.TabIndex = 3
        '
        'IBSLabel13
        '
        Me.IBSLabel13.AutoSize = True
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(18, 100)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(157, 13)
        Me.IBSLabel13.TabIndex = 27
        Me.IBSLabel13.Text = "Gläubiger-Identifikationsnummer"
        '
        'uneFA_BEBU
        '
        Appearance1.TextHAlignAsString = "Center"
        Me.uneFA_BEBU.Appearance = Appearance1
        Me.uneFA_BEBU.FormatString = "000"
        Me.uneFA_BEBU.iBSAutoSelect = True
        Me.uneFA_BEBU.iBSFNr = 0
        Me.uneFA_BEBU.iBSMerkmal01 = Nothing
        Me.uneFA_BEBU.iBSMerkmal02 = Nothing
        Me.uneFA_BEBU.iBSPruefStatus = Nothing
        Me.uneFA_BEBU.iBSSMOD_ok = False
        Me.uneFA_BEBU.iBSSuchFeld = True
        Me.uneFA_BEBU.Location = New System.Drawing.Point(181, 174)
        Me.uneFA_BEBU.MaskInput = "nnn"
        Me.uneFA_BEBU.MaxValue = 999
        Me.uneFA_BEBU.MinValue = 1
        Me.uneFA_BEBU.Name = "uneFA_BEBU"
        Me.uneFA_BEBU.Nullable = True
        Me.uneFA_BEBU.Size = New System.Drawing.Size(42, 21)
        Me.uneFA_BEBU.TabIndex = 6
        Me.uneFA_BEBU.TabStop = False
        '
        'IBSLabel11
        '
        Me.IBSLabel11.AutoSize = True
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(18, 151)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(104, 13)
        Me.IBSLabel11.TabIndex = 23
        Me.IBSLabel11.Text = "Betriebsbuchhaltung"
        '
        'uosKZ_BEBU
        '
        Me.uosKZ_BEBU.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosKZ_BEBU.iBSHilfe_Einsprung = Nothing
        Me.uosKZ_BEBU.iBSMerkmal01 = Nothing
        Me.uosKZ_BEBU.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = "E"
        ValueListItem1.DisplayText = "Eigene"
        ValueListItem2.DataValue = "O"
        ValueListItem2.DisplayText = "ohne"
        Me.uosKZ_BEBU.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.uosKZ_BEBU.Location = New System.Drawing.Point(181, 151)
        Me.uosKZ_BEBU.Name = "uosKZ_BEBU"
        Me.uosKZ_BEBU.Size = New System.Drawing.Size(180, 17)
        Me.uosKZ_BEBU.TabIndex = 5
        '
        'IBSLabel10
        '
        Me.IBSLabel10.AutoSize = True
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(18, 128)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(97, 13)
        Me.IBSLabel10.TabIndex = 21
        Me.IBSLabel10.Text = "Finanzbuchhaltung"
        '
        'uosKZ_FIBU
        '
        Me.uosKZ_FIBU.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosKZ_FIBU.iBSHilfe_Einsprung = Nothing
        Me.uosKZ_FIBU.iBSMerkmal01 = Nothing
        Me.uosKZ_FIBU.iBSMerkmal02 = Nothing
        ValueListItem3.DataValue = "E"
        ValueListItem3.DisplayText = "Eigene"
        ValueListItem4.DataValue = "O"
        ValueListItem4.DisplayText = "ohne"
        Me.uosKZ_FIBU.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.uosKZ_FIBU.Location = New System.Drawing.Point(181, 128)
        Me.uosKZ_FIBU.Name = "uosKZ_FIBU"
        Me.uosKZ_FIBU.Size = New System.Drawing.Size(180, 17)
        Me.uosKZ_FIBU.TabIndex = 4
        '
        'uteUST_IDENT
        '
        Me.uteUST_IDENT.iBSAutoSelect = True
        Me.uteUST_IDENT.iBSFNr = 0
        Me.uteUST_IDENT.iBSMerkmal01 = Nothing
        Me.uteUST_IDENT.iBSMerkmal02 = Nothing
        Me.uteUST_IDENT.iBSPruefStatus = Nothing
        Me.uteUST_IDENT.iBSSMOD_ok = False
        Me.uteUST_IDENT.iBSSuchFeld = True
        Me.uteUST_IDENT.Location = New System.Drawing.Point(181, 67)
        Me.uteUST_IDENT.MaxLength = 15
        Me.uteUST_IDENT.Name = "uteUST_IDENT"
        Me.uteUST_IDENT.ShowOverflowIndicator = True
        Me.uteUST_IDENT.Size = New System.Drawing.Size(142, 21)
        Me.uteUST_IDENT.TabIndex = 2
        '
        'uchkARGE
        '
        Me.uchkARGE.iBSMerkmal01 = Nothing
        Me.uchkARGE.iBSMerkmal02 = Nothing
        Me.uchkARGE.Location = New System.Drawing.Point(85, 39)
        Me.uchkARGE.Name = "uchkARGE"
        Me.uchkARGE.Size = New System.Drawing.Size(157, 20)
        Me.uchkARGE.TabIndex = 1
        Me.uchkARGE.Text = "Arbeitsgemeinschaft"
        '
        'uosRECHTSFORM
        '
        Me.uosRECHTSFORM.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosRECHTSFORM.iBSHilfe_Einsprung = Nothing
        Me.uosRECHTSFORM.iBSMerkmal01 = Nothing
        Me.uosRECHTSFORM.iBSMerkmal02 = Nothing
        ValueListItem5.DataValue = "P"
        ValueListItem5.DisplayText = "Personengesellschaft"
        ValueListItem6.DataValue = "K"
        ValueListItem6.DisplayText = "Kapitalgesellschaft"
        Me.uosRECHTSFORM.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6})
        Me.uosRECHTSFORM.Location = New System.Drawing.Point(85, 16)
        Me.uosRECHTSFORM.Name = "uosRECHTSFORM"
        Me.uosRECHTSFORM.Size = New System.Drawing.Size(277, 17)
        Me.uosRECHTSFORM.TabIndex = 0
        '
        'IBSLabel9
        '
        Me.IBSLabel9.AutoSize = True
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(18, 71)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(135, 13)
        Me.IBSLabel9.TabIndex = 19
        Me.IBSLabel9.Text = "Umsatzsteuer-Identnummer"
        '
        'IBSLabel8
        '
        Me.IBSLabel8.AutoSize = True
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(18, 16)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(61, 13)
        Me.IBSLabel8.TabIndex = 4
        Me.IBSLabel8.Text = "Rechtsform"
        '
        'IBSLabel12
        '
        Me.IBSLabel12.AutoSize = True
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(18, 178)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(150, 13)
        Me.IBSLabel12.TabIndex = 26
        Me.IBSLabel12.Text = "Firma der Betriebsbuchhaltung"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel15)
        Me.UltraTabPageControl3.Controls.Add(Me.uteARCHIV_NAME)
        Me.UltraTabPageControl3.Controls.Add(Me.IBSLabel14)
        Me.UltraTabPageControl3.Controls.Add(Me.uteDMS_BEZEICHNUNG)
        Me.UltraTabPageControl3.Controls.Add(Me.uchkAUSSCHLUSS_ARCHIV)
        Me.UltraTabPageControl3.Controls.Add(Me.btnFarbe)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(534, 212)
        '
        'IBSLabel15
        '
        Me.IBSLabel15.AutoSize = True
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(9, 159)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(63, 13)
        Me.IBSLabel15.TabIndex = 8
        Me.IBSLabel15.Text = "Archivname"
        '
        'uteARCHIV_NAME
        '
        Me.uteARCHIV_NAME.iBSAutoSelect = True
        Me.uteARCHIV_NAME.iBSFNr = 0
        Me.uteARCHIV_NAME.iBSMerkmal01 = Nothing
        Me.uteARCHIV_NAME.iBSMerkmal02 = Nothing
        Me.uteARCHIV_NAME.iBSPruefStatus = Nothing
        Me.uteARCHIV_NAME.iBSSMOD_ok = False
        Me.uteARCHIV_NAME.iBSSuchFeld = True
        Me.uteARCHIV_NAME.Location = New System.Drawing.Point(125, 155)
        Me.uteARCHIV_NAME.MaxLength = 50
        Me.uteARCHIV_NAME.Name = "uteARCHIV_NAME"
        Me.uteARCHIV_NAME.ShowOverflowIndicator = True
        Me.uteARCHIV_NAME.Size = New System.Drawing.Size(291, 21)
        Me.uteARCHIV_NAME.TabIndex = 7
        '
        'IBSLabel14
        '
        Me.IBSLabel14.AutoSize = True
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(9, 123)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(107, 13)
        Me.IBSLabel14.TabIndex = 6
        Me.IBSLabel14.Text = "Bezeichnung in DMS"
        '
        'uteDMS_BEZEICHNUNG
        '
        Me.uteDMS_BEZEICHNUNG.iBSAutoSelect = True
        Me.uteDMS_BEZEICHNUNG.iBSFNr = 0
        Me.uteDMS_BEZEICHNUNG.iBSMerkmal01 = Nothing
        Me.uteDMS_BEZEICHNUNG.iBSMerkmal02 = Nothing
        Me.uteDMS_BEZEICHNUNG.iBSPruefStatus = Nothing
        Me.uteDMS_BEZEICHNUNG.iBSSMOD_ok = False
        Me.uteDMS_BEZEICHNUNG.iBSSuchFeld = True
        Me.uteDMS_BEZEICHNUNG.Location = New System.Drawing.Point(125, 119)
        Me.uteDMS_BEZEICHNUNG.MaxLength = 50
        Me.uteDMS_BEZEICHNUNG.Name = "uteDMS_BEZEICHNUNG"
        Me.uteDMS_BEZEICHNUNG.ShowOverflowIndicator = True
        Me.uteDMS_BEZEICHNUNG.Size = New System.Drawing.Size(291, 21)
        Me.uteDMS_BEZEICHNUNG.TabIndex = 5
        '
        'uchkAUSSCHLUSS_ARCHIV
        '
        Me.uchkAUSSCHLUSS_ARCHIV.iBSMerkmal01 = Nothing
        Me.uchkAUSSCHLUSS_ARCHIV.iBSMerkmal02 = Nothing
        Me.uchkAUSSCHLUSS_ARCHIV.Location = New System.Drawing.Point(12, 68)
        Me.uchkAUSSCHLUSS_ARCHIV.Name = "uchkAUSSCHLUSS_ARCHIV"
        Me.uchkAUSSCHLUSS_ARCHIV.Size = New System.Drawing.Size(157, 20)
        Me.uchkAUSSCHLUSS_ARCHIV.TabIndex = 2
        Me.uchkAUSSCHLUSS_ARCHIV.Text = "Ausschluss Archiv"
        '
        'btnFarbe
        '
        Me.btnFarbe.iBSHilfe_Einsprung = Nothing
        Me.btnFarbe.iBSMerkmal01 = Nothing
        Me.btnFarbe.iBSMerkmal02 = Nothing
        Me.btnFarbe.Location = New System.Drawing.Point(12, 13)
        Me.btnFarbe.Name = "btnFarbe"
        Me.btnFarbe.Size = New System.Drawing.Size(513, 23)
        Me.btnFarbe.TabIndex = 1
        Me.btnFarbe.Text = "F a r b e"
        Me.btnFarbe.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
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
        Me.toolstripPGM.Size = New System.Drawing.Size(904, 25)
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
        Me.btnNeu.Location = New System.Drawing.Point(12, 545)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 24)
        Me.btnNeu.TabIndex = 2
        Me.btnNeu.Text = "Neuer Satz"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(904, 24)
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
        Me.btnSpeichern.Location = New System.Drawing.Point(821, 545)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 24)
        Me.btnSpeichern.TabIndex = 0
        Me.btnSpeichern.Text = " OK"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(740, 545)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 24)
        Me.btnEnde.TabIndex = 1
        Me.btnEnde.Text = "Ende"
        '
        'utcPGM
        '
        Me.utcPGM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl3)
        Me.utcPGM.Location = New System.Drawing.Point(366, 301)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(538, 238)
        Me.utcPGM.TabIndex = 2
        UltraTab1.Key = "ALLG"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Allgemeines"
        UltraTab2.Key = "SONST"
        UltraTab2.TabPage = Me.UltraTabPageControl3
        UltraTab2.Text = "Sonstiges"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(534, 212)
        '
        'ugrpHaupt
        '
        Me.ugrpHaupt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel619)
        Me.ugrpHaupt.Controls.Add(Me.uteKUERZEL)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel3)
        Me.ugrpHaupt.Controls.Add(Me.uteKBEZ)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel7)
        Me.ugrpHaupt.Controls.Add(Me.utePLZ)
        Me.ugrpHaupt.Controls.Add(Me.uteORT)
        Me.ugrpHaupt.Controls.Add(Me.ucboLKZ)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel6)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel5)
        Me.ugrpHaupt.Controls.Add(Me.uteSTRASSE)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel4)
        Me.ugrpHaupt.Controls.Add(Me.uteBEZ2)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel2)
        Me.ugrpHaupt.Controls.Add(Me.IBSLabel1)
        Me.ugrpHaupt.Controls.Add(Me.uteBEZ1)
        Me.ugrpHaupt.Controls.Add(Me.uneFIRMA)
        Me.ugrpHaupt.Location = New System.Drawing.Point(2, 301)
        Me.ugrpHaupt.Name = "ugrpHaupt"
        Me.ugrpHaupt.Size = New System.Drawing.Size(358, 238)
        Me.ugrpHaupt.TabIndex = 1
        '
        'IBSLabel619
        '
        Me.IBSLabel619.AutoSize = True
        Me.IBSLabel619.iBSMerkmal01 = Nothing
        Me.IBSLabel619.iBSMerkmal02 = Nothing
        Me.IBSLabel619.Location = New System.Drawing.Point(7, 205)
        Me.IBSLabel619.Name = "IBSLabel619"
        Me.IBSLabel619.Size = New System.Drawing.Size(66, 13)
        Me.IBSLabel619.TabIndex = 19
        Me.IBSLabel619.Text = "Firmenkürzel"
        '
        'uteKUERZEL
        '
        Me.uteKUERZEL.iBSAutoSelect = True
        Me.uteKUERZEL.iBSFNr = 0
        Me.uteKUERZEL.iBSMerkmal01 = Nothing
        Me.uteKUERZEL.iBSMerkmal02 = Nothing
        Me.uteKUERZEL.iBSPruefStatus = Nothing
        Me.uteKUERZEL.iBSSMOD_ok = False
        Me.uteKUERZEL.iBSSuchFeld = True
        Me.uteKUERZEL.Location = New System.Drawing.Point(102, 201)
        Me.uteKUERZEL.MaxLength = 7
        Me.uteKUERZEL.Name = "uteKUERZEL"
        Me.uteKUERZEL.ShowOverflowIndicator = True
        Me.uteKUERZEL.Size = New System.Drawing.Size(80, 21)
        Me.uteKUERZEL.TabIndex = 8
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(7, 40)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(89, 13)
        Me.IBSLabel3.TabIndex = 17
        Me.IBSLabel3.Text = "Kurzbezeichnung"
        '
        'uteKBEZ
        '
        Me.uteKBEZ.iBSAutoSelect = True
        Me.uteKBEZ.iBSFNr = 0
        Me.uteKBEZ.iBSMerkmal01 = Nothing
        Me.uteKBEZ.iBSMerkmal02 = Nothing
        Me.uteKBEZ.iBSPruefStatus = Nothing
        Me.uteKBEZ.iBSSMOD_ok = False
        Me.uteKBEZ.iBSSuchFeld = True
        Me.uteKBEZ.Location = New System.Drawing.Point(102, 36)
        Me.uteKBEZ.MaxLength = 15
        Me.uteKBEZ.Name = "uteKBEZ"
        Me.uteKBEZ.ShowOverflowIndicator = True
        Me.uteKBEZ.Size = New System.Drawing.Size(142, 21)
        Me.uteKBEZ.TabIndex = 1
        '
        'IBSLabel7
        '
        Me.IBSLabel7.AutoSize = True
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(7, 178)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel7.TabIndex = 15
        Me.IBSLabel7.Text = "PLZ Ort"
        '
        'utePLZ
        '
        Me.utePLZ.iBSAutoSelect = True
        Me.utePLZ.iBSFNr = 0
        Me.utePLZ.iBSMerkmal01 = Nothing
        Me.utePLZ.iBSMerkmal02 = Nothing
        Me.utePLZ.iBSPruefStatus = Nothing
        Me.utePLZ.iBSSMOD_ok = False
        Me.utePLZ.Location = New System.Drawing.Point(102, 174)
        Me.utePLZ.MaxLength = 9
        Me.utePLZ.Name = "utePLZ"
        Me.utePLZ.ShowOverflowIndicator = True
        Me.utePLZ.Size = New System.Drawing.Size(61, 21)
        Me.utePLZ.TabIndex = 6
        '
        'uteORT
        '
        Me.uteORT.iBSAutoSelect = True
        Me.uteORT.iBSFNr = 0
        Me.uteORT.iBSMerkmal01 = Nothing
        Me.uteORT.iBSMerkmal02 = Nothing
        Me.uteORT.iBSPruefStatus = Nothing
        Me.uteORT.iBSSMOD_ok = False
        Me.uteORT.Location = New System.Drawing.Point(163, 174)
        Me.uteORT.MaxLength = 35
        Me.uteORT.Name = "uteORT"
        Me.uteORT.ShowOverflowIndicator = True
        Me.uteORT.Size = New System.Drawing.Size(180, 21)
        Me.uteORT.TabIndex = 7
        '
        'ucboLKZ
        '
        Me.ucboLKZ.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboLKZ.iBSMerkmal01 = Nothing
        Me.ucboLKZ.iBSMerkmal02 = Nothing
        Me.ucboLKZ.Location = New System.Drawing.Point(102, 146)
        Me.ucboLKZ.Name = "ucboLKZ"
        Me.ucboLKZ.Size = New System.Drawing.Size(241, 22)
        Me.ucboLKZ.TabIndex = 5
        '
        'IBSLabel6
        '
        Me.IBSLabel6.AutoSize = True
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(7, 151)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(31, 13)
        Me.IBSLabel6.TabIndex = 11
        Me.IBSLabel6.Text = "Land"
        '
        'IBSLabel5
        '
        Me.IBSLabel5.AutoSize = True
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(7, 123)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(38, 13)
        Me.IBSLabel5.TabIndex = 10
        Me.IBSLabel5.Text = "Straße"
        '
        'uteSTRASSE
        '
        Me.uteSTRASSE.iBSAutoSelect = True
        Me.uteSTRASSE.iBSFNr = 0
        Me.uteSTRASSE.iBSMerkmal01 = Nothing
        Me.uteSTRASSE.iBSMerkmal02 = Nothing
        Me.uteSTRASSE.iBSPruefStatus = Nothing
        Me.uteSTRASSE.iBSSMOD_ok = False
        Me.uteSTRASSE.Location = New System.Drawing.Point(102, 119)
        Me.uteSTRASSE.MaxLength = 35
        Me.uteSTRASSE.Name = "uteSTRASSE"
        Me.uteSTRASSE.ShowOverflowIndicator = True
        Me.uteSTRASSE.Size = New System.Drawing.Size(241, 21)
        Me.uteSTRASSE.TabIndex = 4
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(7, 94)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel4.TabIndex = 8
        Me.IBSLabel4.Text = "Name 2"
        '
        'uteBEZ2
        '
        Me.uteBEZ2.iBSAutoSelect = True
        Me.uteBEZ2.iBSFNr = 0
        Me.uteBEZ2.iBSMerkmal01 = Nothing
        Me.uteBEZ2.iBSMerkmal02 = Nothing
        Me.uteBEZ2.iBSPruefStatus = Nothing
        Me.uteBEZ2.iBSSMOD_ok = False
        Me.uteBEZ2.Location = New System.Drawing.Point(102, 90)
        Me.uteBEZ2.MaxLength = 35
        Me.uteBEZ2.Name = "uteBEZ2"
        Me.uteBEZ2.ShowOverflowIndicator = True
        Me.uteBEZ2.Size = New System.Drawing.Size(241, 21)
        Me.uteBEZ2.TabIndex = 3
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(7, 67)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel2.TabIndex = 4
        Me.IBSLabel2.Text = "Name 1"
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(7, 13)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(32, 13)
        Me.IBSLabel1.TabIndex = 3
        Me.IBSLabel1.Text = "Firma"
        '
        'uteBEZ1
        '
        Me.uteBEZ1.iBSAutoSelect = True
        Me.uteBEZ1.iBSFNr = 0
        Me.uteBEZ1.iBSMerkmal01 = Nothing
        Me.uteBEZ1.iBSMerkmal02 = Nothing
        Me.uteBEZ1.iBSPruefStatus = Nothing
        Me.uteBEZ1.iBSSMOD_ok = False
        Me.uteBEZ1.iBSSuchFeld = True
        Me.uteBEZ1.Location = New System.Drawing.Point(102, 63)
        Me.uteBEZ1.MaxLength = 35
        Me.uteBEZ1.Name = "uteBEZ1"
        Me.uteBEZ1.ShowOverflowIndicator = True
        Me.uteBEZ1.Size = New System.Drawing.Size(241, 21)
        Me.uteBEZ1.TabIndex = 2
        '
        'uneFIRMA
        '
        Appearance8.TextHAlignAsString = "Center"
        Me.uneFIRMA.Appearance = Appearance8
        Me.uneFIRMA.FormatString = "000"
        Me.uneFIRMA.iBSAutoSelect = True
        Me.uneFIRMA.iBSFNr = 0
        Me.uneFIRMA.iBSMerkmal01 = Nothing
        Me.uneFIRMA.iBSMerkmal02 = Nothing
        Me.uneFIRMA.iBSPruefStatus = Nothing
        Me.uneFIRMA.iBSSMOD_ok = False
        Me.uneFIRMA.iBSSuchFeld = True
        Me.uneFIRMA.Location = New System.Drawing.Point(102, 9)
        Me.uneFIRMA.MaskInput = "nnn"
        Me.uneFIRMA.MaxValue = 999
        Me.uneFIRMA.MinValue = 1
        Me.uneFIRMA.Name = "uneFIRMA"
        Me.uneFIRMA.Nullable = True
        Me.uneFIRMA.Size = New System.Drawing.Size(42, 21)
        Me.uneFIRMA.TabIndex = 0
        Me.uneFIRMA.TabStop = False
        '
        'ugAnzeige
        '
        Me.ugAnzeige.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugAnzeige.DisplayLayout.MaxColScrollRegions = 1
        Me.ugAnzeige.DisplayLayout.MaxRowScrollRegions = 1
        Appearance9.BackColor = System.Drawing.SystemColors.Highlight
        Appearance9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ugAnzeige.DisplayLayout.Override.ActiveCellAppearance = Appearance9
        Appearance11.BackColor = System.Drawing.SystemColors.Highlight
        Appearance11.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ugAnzeige.DisplayLayout.Override.ActiveRowAppearance = Appearance11
        Me.ugAnzeige.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ugAnzeige.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Me.ugAnzeige.DisplayLayout.Override.CardAreaAppearance = Appearance12
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ugAnzeige.DisplayLayout.Override.CellAppearance = Appearance7
        Me.ugAnzeige.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ugAnzeige.DisplayLayout.Override.CellPadding = 0
        Appearance13.BackColor = System.Drawing.SystemColors.Control
        Appearance13.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance13.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance13.BorderColor = System.Drawing.SystemColors.Window
        Me.ugAnzeige.DisplayLayout.Override.GroupByRowAppearance = Appearance13
        Appearance10.TextHAlignAsString = "Left"
        Me.ugAnzeige.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.ugAnzeige.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ugAnzeige.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.Color.Silver
        Appearance14.TextVAlignAsString = "Middle"
        Me.ugAnzeige.DisplayLayout.Override.RowAppearance = Appearance14
        Me.ugAnzeige.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.ugAnzeige.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugAnzeige.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.ugAnzeige.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Appearance15.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ugAnzeige.DisplayLayout.Override.TemplateAddRowAppearance = Appearance15
        Me.ugAnzeige.iBSHilfe_Einsprung = Nothing
        Me.ugAnzeige.iBSLayoutVerwalten = True
        Me.ugAnzeige.iBSMerkmal01 = Nothing
        Me.ugAnzeige.iBSMerkmal02 = Nothing
        Me.ugAnzeige.Location = New System.Drawing.Point(0, 50)
        Me.ugAnzeige.Name = "ugAnzeige"
        Me.ugAnzeige.Size = New System.Drawing.Size(904, 245)
        Me.ugAnzeige.TabIndex = 0
        '
        'GLFIRMA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(904, 597)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.ugrpHaupt)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.btnNeu)
        Me.Controls.Add(Me.ugAnzeige)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSArtF2Taste = CYLARIA.ENTW.iBS.iBSForm.iBSEnumArtF2Taste.e1_Standard
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.00"
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLFIRMA"
        Me.ShowInTaskbar = True
        Me.Text = "Verwaltung globaler Firmenstamm"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.ugAnzeige, 0)
        Me.Controls.SetChildIndex(Me.btnNeu, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.ugrpHaupt, 0)
        Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.uteGLAEUBIGER_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFA_BEBU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosKZ_BEBU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosKZ_FIBU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteUST_IDENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkARGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosRECHTSFORM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.uteARCHIV_NAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteDMS_BEZEICHNUNG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkAUSSCHLUSS_ARCHIV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        CType(Me.ugrpHaupt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ugrpHaupt.ResumeLayout(False)
        Me.ugrpHaupt.PerformLayout()
        CType(Me.uteKUERZEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteKBEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboLKZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSTRASSE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBEZ2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBEZ1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFIRMA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
