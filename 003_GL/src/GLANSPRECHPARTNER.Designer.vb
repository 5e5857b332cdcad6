<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GLANSPRECHPARTNER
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
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("EMAIL")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton("EMAIL")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLANSPRECHPARTNER))
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ucboANREDE = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel23 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uteEMAIL2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteEMAIL1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteHANDY = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.utePRIVAT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteFAX = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteTEL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteABT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteSTRASSE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.utePLZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uteORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ucboLKZ = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteVORNAME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.uteNAME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.uneLFDNR = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.btnSpeichern = New CYLARIA.ENTW.iBS.iBSButton()
        Me.btnEnde = New CYLARIA.ENTW.iBS.iBSButton()
        Me.uneIDENT = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.IBSuLabel3 = New CYLARIA.ENTW.iBS.iBSuLabel()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.IBSuLabel2 = New CYLARIA.ENTW.iBS.iBSuLabel()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ugGruppen = New CYLARIA.ENTW.iBS.iBSuGrid()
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
        Me.tsbKarte = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeSuchen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeNeuerSatz = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFZHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.ucboANREDE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uteEMAIL2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteEMAIL1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteHANDY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePRIVAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteFAX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteTEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteABT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSTRASSE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utePLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboLKZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteVORNAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneLFDNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneIDENT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        CType(Me.ugGruppen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.ucboANREDE)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel23)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel8)
        Me.UltraTabPageControl1.Controls.Add(Me.uteABT)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel5)
        Me.UltraTabPageControl1.Controls.Add(Me.uteSTRASSE)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel7)
        Me.UltraTabPageControl1.Controls.Add(Me.utePLZ)
        Me.UltraTabPageControl1.Controls.Add(Me.uteORT)
        Me.UltraTabPageControl1.Controls.Add(Me.ucboLKZ)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel6)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel4)
        Me.UltraTabPageControl1.Controls.Add(Me.uteVORNAME)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel3)
        Me.UltraTabPageControl1.Controls.Add(Me.uteNAME)
        Me.UltraTabPageControl1.Controls.Add(Me.uneLFDNR)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel2)
        Me.UltraTabPageControl1.Controls.Add(Me.btnSpeichern)
        Me.UltraTabPageControl1.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl1.Controls.Add(Me.uneIDENT)
        Me.UltraTabPageControl1.Controls.Add(Me.IBSLabel1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(899, 385)
        '
        'ucboANREDE
        '
        Me.ucboANREDE.iBSMerkmal01 = Nothing
        Me.ucboANREDE.iBSMerkmal02 = Nothing
        Me.ucboANREDE.Location = New System.Drawing.Point(81, 35)
        Me.ucboANREDE.Name = "ucboANREDE"
        Me.ucboANREDE.Size = New System.Drawing.Size(107, 22)
        Me.ucboANREDE.TabIndex = 2
        '
        'IBSLabel23
        '
        Me.IBSLabel23.AutoSize = True
        Me.IBSLabel23.iBSMerkmal01 = Nothing
        Me.IBSLabel23.iBSMerkmal02 = Nothing
        Me.IBSLabel23.Location = New System.Drawing.Point(8, 39)
        Me.IBSLabel23.Name = "IBSLabel23"
        Me.IBSLabel23.Size = New System.Drawing.Size(41, 13)
        Me.IBSLabel23.TabIndex = 26
        Me.IBSLabel23.Text = "Anrede"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.uteEMAIL2)
        Me.GroupBox1.Controls.Add(Me.IBSLabel17)
        Me.GroupBox1.Controls.Add(Me.uteEMAIL1)
        Me.GroupBox1.Controls.Add(Me.IBSLabel16)
        Me.GroupBox1.Controls.Add(Me.IBSLabel14)
        Me.GroupBox1.Controls.Add(Me.uteHANDY)
        Me.GroupBox1.Controls.Add(Me.IBSLabel13)
        Me.GroupBox1.Controls.Add(Me.utePRIVAT)
        Me.GroupBox1.Controls.Add(Me.IBSLabel11)
        Me.GroupBox1.Controls.Add(Me.uteFAX)
        Me.GroupBox1.Controls.Add(Me.IBSLabel10)
        Me.GroupBox1.Controls.Add(Me.uteTEL)
        Me.GroupBox1.Location = New System.Drawing.Point(372, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(518, 340)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Kommunikation"
        '
        'uteEMAIL2
        '
        Me.uteEMAIL2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = My.Resources.Resources.mail_16
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Center
        EditorButton2.Appearance = Appearance2
        EditorButton2.Key = "EMAIL"
        Me.uteEMAIL2.ButtonsRight.Add(EditorButton2)
        Me.uteEMAIL2.iBSAutoSelect = True
        Me.uteEMAIL2.iBSFNr = 0
        Me.uteEMAIL2.iBSMerkmal01 = Nothing
        Me.uteEMAIL2.iBSMerkmal02 = Nothing
        Me.uteEMAIL2.iBSPruefStatus = Nothing
        Me.uteEMAIL2.iBSSMOD_ok = False
        Me.uteEMAIL2.Location = New System.Drawing.Point(98, 155)
        Me.uteEMAIL2.MaxLength = 60
        Me.uteEMAIL2.Name = "uteEMAIL2"
        Me.uteEMAIL2.ShowOverflowIndicator = True
        Me.uteEMAIL2.Size = New System.Drawing.Size(399, 21)
        Me.uteEMAIL2.TabIndex = 5
        '
        'IBSLabel17
        '
        Me.IBSLabel17.AutoSize = True
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(19, 159)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(41, 13)
        Me.IBSLabel17.TabIndex = 39
        Me.IBSLabel17.Text = "Email 2"
        '
        'uteEMAIL1
        '
        Me.uteEMAIL1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.Image = My.Resources.Resources.mail_16
        Appearance3.ImageHAlign = Infragistics.Win.HAlign.Center
        EditorButton3.Appearance = Appearance3
        EditorButton3.Key = "EMAIL"
        Me.uteEMAIL1.ButtonsRight.Add(EditorButton3)
        Me.uteEMAIL1.iBSAutoSelect = True
        Me.uteEMAIL1.iBSFNr = 0
        Me.uteEMAIL1.iBSMerkmal01 = Nothing
        Me.uteEMAIL1.iBSMerkmal02 = Nothing
        Me.uteEMAIL1.iBSPruefStatus = Nothing
        Me.uteEMAIL1.iBSSMOD_ok = False
        Me.uteEMAIL1.Location = New System.Drawing.Point(98, 128)
        Me.uteEMAIL1.MaxLength = 60
        Me.uteEMAIL1.Name = "uteEMAIL1"
        Me.uteEMAIL1.ShowOverflowIndicator = True
        Me.uteEMAIL1.Size = New System.Drawing.Size(399, 21)
        Me.uteEMAIL1.TabIndex = 4
        '
        'IBSLabel16
        '
        Me.IBSLabel16.AutoSize = True
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(19, 132)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(41, 13)
        Me.IBSLabel16.TabIndex = 38
        Me.IBSLabel16.Text = "Email 1"
        '
        'IBSLabel14
        '
        Me.IBSLabel14.AutoSize = True
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(19, 81)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(38, 13)
        Me.IBSLabel14.TabIndex = 34
        Me.IBSLabel14.Text = "Handy"
        '
        'uteHANDY
        '
        Me.uteHANDY.iBSAutoSelect = True
        Me.uteHANDY.iBSFNr = 0
        Me.uteHANDY.iBSMerkmal01 = Nothing
        Me.uteHANDY.iBSMerkmal02 = Nothing
        Me.uteHANDY.iBSPruefStatus = Nothing
        Me.uteHANDY.iBSSMOD_ok = False
        Me.uteHANDY.Location = New System.Drawing.Point(98, 77)
        Me.uteHANDY.MaxLength = 35
        Me.uteHANDY.Name = "uteHANDY"
        Me.uteHANDY.ShowOverflowIndicator = True
        Me.uteHANDY.Size = New System.Drawing.Size(150, 21)
        Me.uteHANDY.TabIndex = 3
        '
        'IBSLabel13
        '
        Me.IBSLabel13.AutoSize = True
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(19, 54)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(72, 13)
        Me.IBSLabel13.TabIndex = 33
        Me.IBSLabel13.Text = "Telefon privat"
        '
        'utePRIVAT
        '
        Me.utePRIVAT.iBSAutoSelect = True
        Me.utePRIVAT.iBSFNr = 0
        Me.utePRIVAT.iBSMerkmal01 = Nothing
        Me.utePRIVAT.iBSMerkmal02 = Nothing
        Me.utePRIVAT.iBSPruefStatus = Nothing
        Me.utePRIVAT.iBSSMOD_ok = False
        Me.utePRIVAT.Location = New System.Drawing.Point(98, 50)
        Me.utePRIVAT.MaxLength = 35
        Me.utePRIVAT.Name = "utePRIVAT"
        Me.utePRIVAT.ShowOverflowIndicator = True
        Me.utePRIVAT.Size = New System.Drawing.Size(150, 21)
        Me.utePRIVAT.TabIndex = 2
        '
        'IBSLabel11
        '
        Me.IBSLabel11.AutoSize = True
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(285, 27)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(24, 13)
        Me.IBSLabel11.TabIndex = 28
        Me.IBSLabel11.Text = "Fax"
        '
        'uteFAX
        '
        Me.uteFAX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uteFAX.iBSAutoSelect = True
        Me.uteFAX.iBSFNr = 0
        Me.uteFAX.iBSMerkmal01 = Nothing
        Me.uteFAX.iBSMerkmal02 = Nothing
        Me.uteFAX.iBSPruefStatus = Nothing
        Me.uteFAX.iBSSMOD_ok = False
        Me.uteFAX.Location = New System.Drawing.Point(347, 23)
        Me.uteFAX.MaxLength = 35
        Me.uteFAX.Name = "uteFAX"
        Me.uteFAX.ShowOverflowIndicator = True
        Me.uteFAX.Size = New System.Drawing.Size(150, 21)
        Me.uteFAX.TabIndex = 1
        '
        'IBSLabel10
        '
        Me.IBSLabel10.AutoSize = True
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(19, 27)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(43, 13)
        Me.IBSLabel10.TabIndex = 27
        Me.IBSLabel10.Text = "Telefon"
        '
        'uteTEL
        '
        Me.uteTEL.iBSAutoSelect = True
        Me.uteTEL.iBSFNr = 0
        Me.uteTEL.iBSMerkmal01 = Nothing
        Me.uteTEL.iBSMerkmal02 = Nothing
        Me.uteTEL.iBSPruefStatus = Nothing
        Me.uteTEL.iBSSMOD_ok = False
        Me.uteTEL.Location = New System.Drawing.Point(98, 23)
        Me.uteTEL.MaxLength = 35
        Me.uteTEL.Name = "uteTEL"
        Me.uteTEL.ShowOverflowIndicator = True
        Me.uteTEL.Size = New System.Drawing.Size(150, 21)
        Me.uteTEL.TabIndex = 0
        '
        'IBSLabel8
        '
        Me.IBSLabel8.AutoSize = True
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(8, 243)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(52, 13)
        Me.IBSLabel8.TabIndex = 24
        Me.IBSLabel8.Text = "Abt./Pos."
        '
        'uteABT
        '
        Me.uteABT.iBSAutoSelect = True
        Me.uteABT.iBSFNr = 0
        Me.uteABT.iBSMerkmal01 = Nothing
        Me.uteABT.iBSMerkmal02 = Nothing
        Me.uteABT.iBSPruefStatus = Nothing
        Me.uteABT.iBSSMOD_ok = False
        Me.uteABT.iBSSuchFeld = True
        Me.uteABT.Location = New System.Drawing.Point(81, 239)
        Me.uteABT.MaxLength = 35
        Me.uteABT.Name = "uteABT"
        Me.uteABT.ShowOverflowIndicator = True
        Me.uteABT.Size = New System.Drawing.Size(250, 21)
        Me.uteABT.TabIndex = 9
        '
        'IBSLabel5
        '
        Me.IBSLabel5.AutoSize = True
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(8, 121)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(38, 13)
        Me.IBSLabel5.TabIndex = 22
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
        Me.uteSTRASSE.iBSSuchFeld = True
        Me.uteSTRASSE.Location = New System.Drawing.Point(81, 117)
        Me.uteSTRASSE.MaxLength = 35
        Me.uteSTRASSE.Name = "uteSTRASSE"
        Me.uteSTRASSE.ShowOverflowIndicator = True
        Me.uteSTRASSE.Size = New System.Drawing.Size(250, 21)
        Me.uteSTRASSE.TabIndex = 5
        '
        'IBSLabel7
        '
        Me.IBSLabel7.AutoSize = True
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(8, 176)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel7.TabIndex = 20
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
        Me.utePLZ.iBSSuchFeld = True
        Me.utePLZ.Location = New System.Drawing.Point(81, 172)
        Me.utePLZ.MaxLength = 10
        Me.utePLZ.Name = "utePLZ"
        Me.utePLZ.ShowOverflowIndicator = True
        Me.utePLZ.Size = New System.Drawing.Size(70, 21)
        Me.utePLZ.TabIndex = 7
        '
        'uteORT
        '
        Me.uteORT.iBSAutoSelect = True
        Me.uteORT.iBSFNr = 0
        Me.uteORT.iBSMerkmal01 = Nothing
        Me.uteORT.iBSMerkmal02 = Nothing
        Me.uteORT.iBSPruefStatus = Nothing
        Me.uteORT.iBSSMOD_ok = False
        Me.uteORT.iBSSuchFeld = True
        Me.uteORT.Location = New System.Drawing.Point(151, 172)
        Me.uteORT.MaxLength = 35
        Me.uteORT.Name = "uteORT"
        Me.uteORT.ShowOverflowIndicator = True
        Me.uteORT.Size = New System.Drawing.Size(180, 21)
        Me.uteORT.TabIndex = 8
        '
        'ucboLKZ
        '
        Me.ucboLKZ.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboLKZ.iBSMerkmal01 = Nothing
        Me.ucboLKZ.iBSMerkmal02 = Nothing
        Me.ucboLKZ.Location = New System.Drawing.Point(81, 144)
        Me.ucboLKZ.Name = "ucboLKZ"
        Me.ucboLKZ.Size = New System.Drawing.Size(250, 22)
        Me.ucboLKZ.TabIndex = 6
        '
        'IBSLabel6
        '
        Me.IBSLabel6.AutoSize = True
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(8, 149)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(31, 13)
        Me.IBSLabel6.TabIndex = 19
        Me.IBSLabel6.Text = "Land"
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(8, 94)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(49, 13)
        Me.IBSLabel4.TabIndex = 11
        Me.IBSLabel4.Text = "Vorname"
        '
        'uteVORNAME
        '
        Me.uteVORNAME.iBSAutoSelect = True
        Me.uteVORNAME.iBSFNr = 0
        Me.uteVORNAME.iBSMerkmal01 = Nothing
        Me.uteVORNAME.iBSMerkmal02 = Nothing
        Me.uteVORNAME.iBSPruefStatus = Nothing
        Me.uteVORNAME.iBSSMOD_ok = False
        Me.uteVORNAME.Location = New System.Drawing.Point(81, 90)
        Me.uteVORNAME.MaxLength = 35
        Me.uteVORNAME.Name = "uteVORNAME"
        Me.uteVORNAME.ShowOverflowIndicator = True
        Me.uteVORNAME.Size = New System.Drawing.Size(250, 21)
        Me.uteVORNAME.TabIndex = 4
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(8, 67)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel3.TabIndex = 9
        Me.IBSLabel3.Text = "Name 1"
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
        Me.uteNAME.Location = New System.Drawing.Point(81, 63)
        Me.uteNAME.MaxLength = 35
        Me.uteNAME.Name = "uteNAME"
        Me.uteNAME.ShowOverflowIndicator = True
        Me.uteNAME.Size = New System.Drawing.Size(250, 21)
        Me.uteNAME.TabIndex = 3
        '
        'uneLFDNR
        '
        Me.uneLFDNR.Enabled = False
        Me.uneLFDNR.FormatString = "##0"
        Me.uneLFDNR.iBSAutoSelect = True
        Me.uneLFDNR.iBSFNr = 0
        Me.uneLFDNR.iBSMerkmal01 = Nothing
        Me.uneLFDNR.iBSMerkmal02 = Nothing
        Me.uneLFDNR.iBSPruefStatus = Nothing
        Me.uneLFDNR.iBSSMOD_ok = False
        Me.uneLFDNR.iBSSuchFeld = True
        Me.uneLFDNR.Location = New System.Drawing.Point(205, 8)
        Me.uneLFDNR.MaskInput = "nnn"
        Me.uneLFDNR.MaxValue = 999
        Me.uneLFDNR.MinValue = 1
        Me.uneLFDNR.Name = "uneLFDNR"
        Me.uneLFDNR.Nullable = True
        Me.uneLFDNR.Size = New System.Drawing.Size(53, 21)
        Me.uneLFDNR.TabIndex = 1
        Me.uneLFDNR.TabStop = False
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(164, 12)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(35, 13)
        Me.IBSLabel2.TabIndex = 7
        Me.IBSLabel2.Text = "lfd.Nr."
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(821, 358)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 24)
        Me.btnSpeichern.TabIndex = 10
        Me.btnSpeichern.Text = " OK"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(740, 358)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 24)
        Me.btnEnde.TabIndex = 11
        Me.btnEnde.Text = "Ende"
        '
        'uneIDENT
        '
        Me.uneIDENT.Enabled = False
        Me.uneIDENT.FormatString = "#########0"
        Me.uneIDENT.iBSAutoSelect = True
        Me.uneIDENT.iBSFNr = 0
        Me.uneIDENT.iBSMerkmal01 = Nothing
        Me.uneIDENT.iBSMerkmal02 = Nothing
        Me.uneIDENT.iBSPruefStatus = Nothing
        Me.uneIDENT.iBSSMOD_ok = False
        Me.uneIDENT.iBSSuchFeld = True
        Me.uneIDENT.Location = New System.Drawing.Point(81, 8)
        Me.uneIDENT.MaskInput = "nnnnnnnnnn"
        Me.uneIDENT.MaxValue = CType(9999999999, Long)
        Me.uneIDENT.MinValue = 0
        Me.uneIDENT.Name = "uneIDENT"
        Me.uneIDENT.Nullable = True
        Me.uneIDENT.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneIDENT.Size = New System.Drawing.Size(77, 21)
        Me.uneIDENT.TabIndex = 0
        Me.uneIDENT.TabStop = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(8, 12)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(56, 13)
        Me.IBSLabel1.TabIndex = 3
        Me.IBSLabel1.Text = "Adress-Nr."
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.IBSuLabel3)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(899, 385)
        '
        'IBSuLabel3
        '
        Appearance4.FontData.BoldAsString = "True"
        Appearance4.ForeColor = System.Drawing.Color.Red
        Appearance4.TextVAlignAsString = "Middle"
        Me.IBSuLabel3.Appearance = Appearance4
        Me.IBSuLabel3.Location = New System.Drawing.Point(167, 99)
        Me.IBSuLabel3.Name = "IBSuLabel3"
        Me.IBSuLabel3.Size = New System.Drawing.Size(506, 50)
        Me.IBSuLabel3.TabIndex = 14
        Me.IBSuLabel3.Text = "Hier können später die geschäftlichen Daten verwaltet werden:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Anschrift, Kommunik" & _
            "ation"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.IBSuLabel2)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(899, 385)
        '
        'IBSuLabel2
        '
        Appearance1.FontData.BoldAsString = "True"
        Appearance1.ForeColor = System.Drawing.Color.Red
        Appearance1.TextVAlignAsString = "Middle"
        Me.IBSuLabel2.Appearance = Appearance1
        Me.IBSuLabel2.Location = New System.Drawing.Point(93, 112)
        Me.IBSuLabel2.Name = "IBSuLabel2"
        Me.IBSuLabel2.Size = New System.Drawing.Size(506, 50)
        Me.IBSuLabel2.TabIndex = 13
        Me.IBSuLabel2.Text = "Hier können später die privaten Daten verwaltet werden:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Anschrift, Kommunikation" & _
            ", Geburtsdatum"
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.ugGruppen)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(899, 385)
        '
        'ugGruppen
        '
        Me.ugGruppen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugGruppen.iBSHilfe_Einsprung = Nothing
        Me.ugGruppen.iBSMerkmal01 = Nothing
        Me.ugGruppen.iBSMerkmal02 = Nothing
        Me.ugGruppen.Location = New System.Drawing.Point(11, 35)
        Me.ugGruppen.Name = "ugGruppen"
        Me.ugGruppen.Size = New System.Drawing.Size(881, 317)
        Me.ugGruppen.TabIndex = 12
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
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy, Me.ToolStripSeparator1, Me.tsbKarte})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(908, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Enabled = False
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
        Me.tsbSuchen.Enabled = False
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
        'tsbKarte
        '
        Me.tsbKarte.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbKarte.Image = CType(resources.GetObject("tsbKarte.Image"), System.Drawing.Image)
        Me.tsbKarte.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbKarte.Name = "tsbKarte"
        Me.tsbKarte.Size = New System.Drawing.Size(152, 22)
        Me.tsbKarte.Text = "Adresse auf Karte anzeigen"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiFZ})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(908, 24)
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
        Me.tsmiMaskeSuchen.Enabled = False
        Me.tsmiMaskeSuchen.Image = My.Resources.Resources.srch_16
        Me.tsmiMaskeSuchen.Name = "tsmiMaskeSuchen"
        Me.tsmiMaskeSuchen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiMaskeSuchen.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeSuchen.Text = "Datensätze suchen"
        '
        'tsmiMaskeNeuerSatz
        '
        Me.tsmiMaskeNeuerSatz.Enabled = False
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
        'utcPGM
        '
        Me.utcPGM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl3)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl4)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl5)
        Me.utcPGM.Location = New System.Drawing.Point(3, 52)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.uneLFDNR, Me.IBSLabel2, Me.btnSpeichern, Me.btnEnde, Me.uneIDENT, Me.IBSLabel1})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(903, 411)
        Me.utcPGM.TabIndex = 2
        UltraTab3.Key = "AP"
        UltraTab3.TabPage = Me.UltraTabPageControl1
        UltraTab3.Text = "Ansprechpartner"
        UltraTab4.TabPage = Me.UltraTabPageControl3
        UltraTab4.Text = "später: Geschäftliche Daten"
        UltraTab4.Visible = False
        UltraTab1.TabPage = Me.UltraTabPageControl4
        UltraTab1.Text = "später: Private Daten"
        UltraTab1.Visible = False
        UltraTab2.TabPage = Me.UltraTabPageControl5
        UltraTab2.Text = "Gruppen"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab3, UltraTab4, UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.uneLFDNR)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.IBSLabel2)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnSpeichern)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.uneIDENT)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.IBSLabel1)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(899, 385)
        '
        'GLANSPRECHPARTNER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(908, 491)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSArtF2Taste = CYLARIA.ENTW.iBS.iBSForm.iBSEnumArtF2Taste.BezeichnerSuche
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.00"
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "GLANSPRECHPARTNER"
        Me.ShowInTaskbar = True
        Me.Text = "Verwaltung Ansprechpartner"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.ucboANREDE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.uteEMAIL2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteEMAIL1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteHANDY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePRIVAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteFAX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteTEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteABT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSTRASSE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utePLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboLKZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteVORNAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneLFDNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneIDENT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        CType(Me.ugGruppen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpeichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEnde As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents btnSpeichern As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnEnde As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsmiMaske As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeBeenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFZHilfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiMaskeNeuerSatz As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeSuchen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeSpeichern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMaskeLoeschen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uneIDENT As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneLFDNR As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteNAME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteVORNAME As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utePLZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ucboLKZ As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSTRASSE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteABT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteFAX As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteTEL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteHANDY As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents utePRIVAT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteEMAIL2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel17 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteEMAIL1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IBSuLabel2 As CYLARIA.ENTW.iBS.iBSuLabel
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IBSuLabel3 As CYLARIA.ENTW.iBS.iBSuLabel
    Friend WithEvents tsbKarte As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ucboANREDE As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents IBSLabel23 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ugGruppen As CYLARIA.ENTW.iBS.iBSuGrid
End Class
