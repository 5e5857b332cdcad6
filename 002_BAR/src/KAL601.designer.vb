Partial Class KAL601
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Zuschlagssatz für Wagnis und Gewinn wird in Spalte 9 und nicht in Spalte 8 ausgewiesen", Infragistics.Win.ToolTipImage.Default, "Aktiviert: Der Zuschlagssatz für Wagnis und Gewinn wird in Spalte 9 und nicht in Spalte 8 ausgewiesen", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Zuschlagssatz für Wagnis und Gewinn wird in Spalte 9 und nicht in Spalte 8 ausgewiesen", Infragistics.Win.ToolTipImage.Default, "Aktiviert: Der Zuschlagssatz für Wagnis und Gewinn wird in Spalte 9 und nicht in Spalte 8 ausgewiesen", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird sofort auf dem Standardrucker ausgegeben.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt werden.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Ausgabe erfolgt in Excel.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL601))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.ARGE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_EZS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_WUG = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.GB_BGK = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BGK_UM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BGK_ZEIT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BGK_MEN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BGK_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_DRW = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_BA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DD_DRU = New System.Windows.Forms.ComboBox()
        Me.CB_EXL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox1.SuspendLayout()
        CType(Me.ARGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_BGK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_BGK.SuspendLayout()
        CType(Me.BGK_UM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BGK_ZEIT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BGK_MEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BGK_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox2.SuspendLayout()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 758)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox1)
        Me.Panel1.Controls.Add(Me.GB_BGK)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox2)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(730, 449)
        Me.Panel1.TabIndex = 263
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Controls.Add(Me.ARGE)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel7)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_EZS)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_WUG)
        Me.IBSuGroupBox1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(25, 219)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(680, 88)
        Me.IBSuGroupBox1.TabIndex = 419
        Me.IBSuGroupBox1.Text = "Sonstiges"
        '
        'ARGE
        '
        Appearance28.TextHAlignAsString = "Right"
        Me.ARGE.Appearance = Appearance28
        Me.ARGE.AutoSize = False
        Me.ARGE.iBSAutoSelect = True
        Me.ARGE.iBSFNr = 0
        Me.ARGE.iBSMerkmal01 = Nothing
        Me.ARGE.iBSMerkmal02 = Nothing
        Me.ARGE.iBSPruefStatus = Nothing
        Me.ARGE.iBSSMOD_ok = False
        Me.ARGE.Location = New System.Drawing.Point(615, 51)
        Me.ARGE.Margin = New System.Windows.Forms.Padding(4)
        Me.ARGE.MaxLength = 10
        Me.ARGE.Name = "ARGE"
        Me.ARGE.Size = New System.Drawing.Size(50, 25)
        Me.ARGE.TabIndex = 836
        Me.ARGE.WordWrap = False
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(477, 51)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(135, 25)
        Me.IBSLabel7.TabIndex = 837
        Me.IBSLabel7.Text = "Arge Zuschlag in %"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_EZS
        '
        Me.CB_EZS.iBSMerkmal01 = Nothing
        Me.CB_EZS.iBSMerkmal02 = Nothing
        Me.CB_EZS.Location = New System.Drawing.Point(477, 26)
        Me.CB_EZS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EZS.Name = "CB_EZS"
        Me.CB_EZS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EZS.Size = New System.Drawing.Size(189, 25)
        Me.CB_EZS.TabIndex = 6
        Me.CB_EZS.Text = "Einheitliche Zuschläge"
        Me.CB_EZS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo7.ToolTipText = "Aktiviert: Der Zuschlagssatz für Wagnis und Gewinn wird in Spalte 9 und nicht in " &
    "Spalte 8 ausgewiesen"
        UltraToolTipInfo7.ToolTipTitle = "Aktiviert: Der Zuschlagssatz für Wagnis und Gewinn wird in Spalte 9 und nicht in " &
    "Spalte 8 ausgewiesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EZS, UltraToolTipInfo7)
        Me.CB_EZS.UseVisualStyleBackColor = True
        '
        'CB_WUG
        '
        Me.CB_WUG.iBSMerkmal01 = Nothing
        Me.CB_WUG.iBSMerkmal02 = Nothing
        Me.CB_WUG.Location = New System.Drawing.Point(7, 26)
        Me.CB_WUG.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_WUG.Name = "CB_WUG"
        Me.CB_WUG.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_WUG.Size = New System.Drawing.Size(180, 25)
        Me.CB_WUG.TabIndex = 5
        Me.CB_WUG.Text = "W+G-->Spalte 9"
        Me.CB_WUG.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo19.ToolTipText = "Aktiviert: Der Zuschlagssatz für Wagnis und Gewinn wird in Spalte 9 und nicht in " &
    "Spalte 8 ausgewiesen"
        UltraToolTipInfo19.ToolTipTitle = "Aktiviert: Der Zuschlagssatz für Wagnis und Gewinn wird in Spalte 9 und nicht in " &
    "Spalte 8 ausgewiesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_WUG, UltraToolTipInfo19)
        Me.CB_WUG.UseVisualStyleBackColor = True
        '
        'GB_BGK
        '
        Me.GB_BGK.Controls.Add(Me.IBSLabel4)
        Me.GB_BGK.Controls.Add(Me.IBSLabel3)
        Me.GB_BGK.Controls.Add(Me.IBSLabel2)
        Me.GB_BGK.Controls.Add(Me.IBSLabel1)
        Me.GB_BGK.Controls.Add(Me.BGK_UM)
        Me.GB_BGK.Controls.Add(Me.BGK_ZEIT)
        Me.GB_BGK.Controls.Add(Me.BGK_MEN)
        Me.GB_BGK.Controls.Add(Me.BGK_EIN)
        Me.GB_BGK.Controls.Add(Me.IBSLabel10)
        Me.GB_BGK.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.GB_BGK.iBSHilfe_Einsprung = Nothing
        Me.GB_BGK.iBSMerkmal01 = Nothing
        Me.GB_BGK.iBSMerkmal02 = Nothing
        Me.GB_BGK.Location = New System.Drawing.Point(25, 77)
        Me.GB_BGK.Name = "GB_BGK"
        Me.GB_BGK.Size = New System.Drawing.Size(680, 136)
        Me.GB_BGK.TabIndex = 418
        Me.GB_BGK.Text = "BGK"
        '
        'IBSLabel4
        '
        Me.IBSLabel4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(191, 19)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(471, 100)
        Me.IBSLabel4.TabIndex = 326
        Me.IBSLabel4.Text = "Block 6: Aufgliederung der BGK nach Kosteneigenschaften." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Alle Eingaben in %." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "--" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Block 2: ARGE " &
    "Zuschlag-->Nachlaßtext = 'Arge'." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Block 4: Stundenlohnarbeiten-->Alle Posi" &
    "tionen mit ME='Std'." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'IBSLabel3
        '
        Me.IBSLabel3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(7, 44)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel3.TabIndex = 325
        Me.IBSLabel3.Text = "Mengenabhängig"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(7, 69)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel2.TabIndex = 324
        Me.IBSLabel2.Text = "Zeitabhängig"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel1
        '
        Me.IBSLabel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(7, 94)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel1.TabIndex = 323
        Me.IBSLabel1.Text = "Umsatzabhängig"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BGK_UM
        '
        Appearance34.TextHAlignAsString = "Right"
        Me.BGK_UM.Appearance = Appearance34
        Me.BGK_UM.AutoSize = False
        Me.BGK_UM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BGK_UM.iBSAutoSelect = False
        Me.BGK_UM.iBSFNr = 0
        Me.BGK_UM.iBSMerkmal01 = Nothing
        Me.BGK_UM.iBSMerkmal02 = Nothing
        Me.BGK_UM.iBSPruefStatus = Nothing
        Me.BGK_UM.iBSSMOD_ok = False
        Me.BGK_UM.Location = New System.Drawing.Point(127, 94)
        Me.BGK_UM.Margin = New System.Windows.Forms.Padding(4)
        Me.BGK_UM.Name = "BGK_UM"
        Me.BGK_UM.Size = New System.Drawing.Size(50, 25)
        Me.BGK_UM.TabIndex = 4
        UltraToolTipInfo20.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.BGK_UM, UltraToolTipInfo20)
        '
        'BGK_ZEIT
        '
        Appearance35.TextHAlignAsString = "Right"
        Me.BGK_ZEIT.Appearance = Appearance35
        Me.BGK_ZEIT.AutoSize = False
        Me.BGK_ZEIT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BGK_ZEIT.iBSAutoSelect = False
        Me.BGK_ZEIT.iBSFNr = 0
        Me.BGK_ZEIT.iBSMerkmal01 = Nothing
        Me.BGK_ZEIT.iBSMerkmal02 = Nothing
        Me.BGK_ZEIT.iBSPruefStatus = Nothing
        Me.BGK_ZEIT.iBSSMOD_ok = False
        Me.BGK_ZEIT.Location = New System.Drawing.Point(127, 69)
        Me.BGK_ZEIT.Margin = New System.Windows.Forms.Padding(4)
        Me.BGK_ZEIT.Name = "BGK_ZEIT"
        Me.BGK_ZEIT.Size = New System.Drawing.Size(50, 25)
        Me.BGK_ZEIT.TabIndex = 3
        UltraToolTipInfo2.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.BGK_ZEIT, UltraToolTipInfo2)
        '
        'BGK_MEN
        '
        Appearance36.TextHAlignAsString = "Right"
        Me.BGK_MEN.Appearance = Appearance36
        Me.BGK_MEN.AutoSize = False
        Me.BGK_MEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BGK_MEN.iBSAutoSelect = False
        Me.BGK_MEN.iBSFNr = 0
        Me.BGK_MEN.iBSMerkmal01 = Nothing
        Me.BGK_MEN.iBSMerkmal02 = Nothing
        Me.BGK_MEN.iBSPruefStatus = Nothing
        Me.BGK_MEN.iBSSMOD_ok = False
        Me.BGK_MEN.Location = New System.Drawing.Point(127, 44)
        Me.BGK_MEN.Margin = New System.Windows.Forms.Padding(4)
        Me.BGK_MEN.Name = "BGK_MEN"
        Me.BGK_MEN.Size = New System.Drawing.Size(50, 25)
        Me.BGK_MEN.TabIndex = 2
        UltraToolTipInfo3.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.BGK_MEN, UltraToolTipInfo3)
        '
        'BGK_EIN
        '
        Appearance37.TextHAlignAsString = "Right"
        Me.BGK_EIN.Appearance = Appearance37
        Me.BGK_EIN.AutoSize = False
        Me.BGK_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BGK_EIN.iBSAutoSelect = False
        Me.BGK_EIN.iBSFNr = 0
        Me.BGK_EIN.iBSMerkmal01 = Nothing
        Me.BGK_EIN.iBSMerkmal02 = Nothing
        Me.BGK_EIN.iBSPruefStatus = Nothing
        Me.BGK_EIN.iBSSMOD_ok = False
        Me.BGK_EIN.Location = New System.Drawing.Point(127, 19)
        Me.BGK_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.BGK_EIN.Name = "BGK_EIN"
        Me.BGK_EIN.Size = New System.Drawing.Size(50, 25)
        Me.BGK_EIN.TabIndex = 1
        UltraToolTipInfo4.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.BGK_EIN, UltraToolTipInfo4)
        '
        'IBSLabel10
        '
        Me.IBSLabel10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(7, 19)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel10.TabIndex = 319
        Me.IBSLabel10.Text = "Einmalig"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.Controls.Add(Me.CB_DRW)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_PDF)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_DRD)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_VOR)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_BA)
        Me.IBSuGroupBox2.Controls.Add(Me.DD_DRU)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_EXL)
        Me.IBSuGroupBox2.Controls.Add(Me.DD_DV)
        Me.IBSuGroupBox2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(25, 320)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(680, 109)
        Me.IBSuGroupBox2.TabIndex = 417
        Me.IBSuGroupBox2.Text = "Ausgabetyp · Druckvorlage · Drucker"
        '
        'CB_DRW
        '
        Me.CB_DRW.iBSMerkmal01 = Nothing
        Me.CB_DRW.iBSMerkmal02 = Nothing
        Me.CB_DRW.Location = New System.Drawing.Point(189, 17)
        Me.CB_DRW.Name = "CB_DRW"
        Me.CB_DRW.Size = New System.Drawing.Size(20, 25)
        Me.CB_DRW.TabIndex = 56
        UltraToolTipInfo11.ToolTipText = "Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben."
        UltraToolTipInfo11.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRW, UltraToolTipInfo11)
        Me.CB_DRW.UseVisualStyleBackColor = True
        Me.CB_DRW.Visible = False
        '
        'CB_PDF
        '
        Me.CB_PDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_PDF.iBSMerkmal01 = Nothing
        Me.CB_PDF.iBSMerkmal02 = Nothing
        Me.CB_PDF.Location = New System.Drawing.Point(3, 17)
        Me.CB_PDF.Name = "CB_PDF"
        Me.CB_PDF.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_PDF.Size = New System.Drawing.Size(60, 25)
        Me.CB_PDF.TabIndex = 50
        Me.CB_PDF.Text = "PDF"
        UltraToolTipInfo12.ToolTipText = "Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. "
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo12)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'CB_DRD
        '
        Me.CB_DRD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_DRD.iBSMerkmal01 = Nothing
        Me.CB_DRD.iBSMerkmal02 = Nothing
        Me.CB_DRD.Location = New System.Drawing.Point(98, 17)
        Me.CB_DRD.Name = "CB_DRD"
        Me.CB_DRD.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_DRD.Size = New System.Drawing.Size(90, 25)
        Me.CB_DRD.TabIndex = 51
        Me.CB_DRD.Text = "Drucker"
        UltraToolTipInfo13.ToolTipText = "Aktiviert: Der Druck wird sofort auf dem Standardrucker ausgegeben."
        UltraToolTipInfo13.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo13)
        Me.CB_DRD.UseVisualStyleBackColor = True
        '
        'CB_VOR
        '
        Me.CB_VOR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(223, 17)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_VOR.Size = New System.Drawing.Size(90, 25)
        Me.CB_VOR.TabIndex = 53
        Me.CB_VOR.Text = "Vorschau"
        UltraToolTipInfo14.ToolTipText = "Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo14)
        Me.CB_VOR.UseVisualStyleBackColor = True
        '
        'CB_BA
        '
        Me.CB_BA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_BA.iBSMerkmal01 = Nothing
        Me.CB_BA.iBSMerkmal02 = Nothing
        Me.CB_BA.Location = New System.Drawing.Point(453, 17)
        Me.CB_BA.Name = "CB_BA"
        Me.CB_BA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BA.Size = New System.Drawing.Size(90, 25)
        Me.CB_BA.TabIndex = 55
        Me.CB_BA.Text = "Bauakte"
        Me.CB_BA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo15.ToolTipText = "Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BA, UltraToolTipInfo15)
        Me.CB_BA.UseVisualStyleBackColor = True
        '
        'DD_DRU
        '
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(9, 67)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(535, 24)
        Me.DD_DRU.TabIndex = 61
        UltraToolTipInfo16.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt we" &
    "rden."
        UltraToolTipInfo16.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo16)
        '
        'CB_EXL
        '
        Me.CB_EXL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_EXL.iBSMerkmal01 = Nothing
        Me.CB_EXL.iBSMerkmal02 = Nothing
        Me.CB_EXL.Location = New System.Drawing.Point(348, 17)
        Me.CB_EXL.Name = "CB_EXL"
        Me.CB_EXL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EXL.Size = New System.Drawing.Size(70, 25)
        Me.CB_EXL.TabIndex = 54
        Me.CB_EXL.Text = "Excel"
        UltraToolTipInfo17.ToolTipText = "Aktiviert: Die Ausgabe erfolgt in Excel."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EXL, UltraToolTipInfo17)
        Me.CB_EXL.UseVisualStyleBackColor = True
        Me.CB_EXL.Visible = False
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance29
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance30.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance30.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance30.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance30
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance31
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance32.BackColor2 = System.Drawing.SystemColors.Control
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance32.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance32
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance33
        Appearance40.BackColor = System.Drawing.SystemColors.Highlight
        Appearance40.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance40
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance39
        Appearance53.BorderColor = System.Drawing.Color.Silver
        Appearance53.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance53
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance58.BackColor = System.Drawing.SystemColors.Control
        Appearance58.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance58.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance58.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance58
        Appearance59.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance59
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance60.BackColor = System.Drawing.SystemColors.Window
        Appearance60.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance60
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance61.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance61
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(9, 42)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(535, 25)
        Me.DD_DV.TabIndex = 60
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(5, 458)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(128, 25)
        Me.UPB.TabIndex = 418
        Me.UPB.Text = "[Formatted]"
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(527, 458)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(200, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8: OK"
        Me.F8.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.ToolStripMenuItem2})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(743, 28)
        Me.mnuPGM.TabIndex = 264
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_NORM, Me.ToolStripSeparator6, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(239, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen [1920 x 1080]"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(239, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.tsm_SCHRIST, Me.ToolStripSeparator2})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(204, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(201, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.tsm_FAVI})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(28, 24)
        Me.ToolStripMenuItem2.Text = "?"
        Me.ToolStripMenuItem2.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_CALC, Me.ToolStripSeparator5, Me.tsbHardCopy, Me.ToolStripSeparator4, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(743, 25)
        Me.toolstripPGM.TabIndex = 265
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = Global.BAR.My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 22)
        Me.tsb_CALC.Text = "Rechner"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = Global.BAR.My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 22)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(32, 19)
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(327, 458)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(200, 25)
        Me.F7.TabIndex = 842
        Me.F7.Text = "F7: Ende"
        Me.F7.UseVisualStyleBackColor = True
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(127, 458)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(200, 25)
        Me.F5.TabIndex = 843
        Me.F5.Text = "F5: Formulardesigner aufrufen"
        Me.F5.UseVisualStyleBackColor = True
        '
        'KAL601
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(743, 523)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.Name = "KAL601"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KAL601 - Anlage 4.1 DB Kalkulationsschlußblatt"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox1.ResumeLayout(False)
        CType(Me.ARGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_BGK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_BGK.ResumeLayout(False)
        CType(Me.BGK_UM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BGK_ZEIT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BGK_MEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BGK_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox2.ResumeLayout(False)
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
