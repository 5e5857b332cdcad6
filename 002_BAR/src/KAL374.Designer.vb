Partial Class KAL374
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. 
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kapellmannliste-->Excel", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Als Istmenge wird die Menge der Schnellfaktura genommen.", Infragistics.Win.ToolTipImage.Default, "Adresse", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Als Istmenge wird die Menge der Mengenermittlung genommen.", Infragistics.Win.ToolTipImage.Default, "Adresse", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Als Sollmenge wird die VA Menge der Positionen genommen.", Infragistics.Win.ToolTipImage.Default, "Adresse", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Als Sollmenge wird die LV Menge der Positionen genommen.", Infragistics.Win.ToolTipImage.Default, "Adresse", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Lohnnebenkostenprozentsatz", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Soziallastenprozentsatz", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nettomittellohn", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kalkulatorischer Mittellohn", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der hier eingegebene Text kann in die Druckvorlage übernommen werden.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird sofort auf dem Standardrucker ausgegeben.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt w" &
        "erden.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Ausgabe erfolgt in Excel.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL374))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_KAPELLMANN = New CYLARIA.ENTW.iBS.iBSButton()
        Me.IBSuGroupBox5 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox6 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_IST_SFA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_IST_MAS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_SOLL_VA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_SOLL_LV = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.LB_Ist = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Soll = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_AGK_N = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_AGK_O = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_AGK_G = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_AGK_S = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_AGK_L = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_LON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_SOZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_NML = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_KML = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.DRUVOR_KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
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
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAPELLMANN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_CENTER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Meldung = New System.Windows.Forms.ToolStripMenuItem()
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
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox5.SuspendLayout()
        CType(Me.IBSuGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_AGK_N, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_AGK_O, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_AGK_G, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_AGK_S, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_AGK_L, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_LON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_SOZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_NML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_KML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox2.SuspendLayout()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Panel1.Controls.Add(Me.IBSuGroupBox2)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(730, 449)
        Me.Panel1.TabIndex = 263
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Controls.Add(Me.B_KAPELLMANN)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSuGroupBox5)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_IST_SFA)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_IST_MAS)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_SOLL_VA)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_SOLL_LV)
        Me.IBSuGroupBox1.Controls.Add(Me.LB_Ist)
        Me.IBSuGroupBox1.Controls.Add(Me.LB_Soll)
        Me.IBSuGroupBox1.Controls.Add(Me.H_AGK_N)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel8)
        Me.IBSuGroupBox1.Controls.Add(Me.H_AGK_O)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel7)
        Me.IBSuGroupBox1.Controls.Add(Me.H_AGK_G)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel6)
        Me.IBSuGroupBox1.Controls.Add(Me.H_AGK_S)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel5)
        Me.IBSuGroupBox1.Controls.Add(Me.H_AGK_L)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel4)
        Me.IBSuGroupBox1.Controls.Add(Me.H_LON)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel3)
        Me.IBSuGroupBox1.Controls.Add(Me.H_SOZ)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel2)
        Me.IBSuGroupBox1.Controls.Add(Me.H_NML)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel1)
        Me.IBSuGroupBox1.Controls.Add(Me.H_KML)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel11)
        Me.IBSuGroupBox1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(25, 60)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(690, 265)
        Me.IBSuGroupBox1.TabIndex = 419
        Me.IBSuGroupBox1.Text = "Steuerung"
        '
        'B_KAPELLMANN
        '
        Me.B_KAPELLMANN.Image = CType(resources.GetObject("B_KAPELLMANN.Image"), System.Drawing.Image)
        Me.B_KAPELLMANN.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.B_KAPELLMANN.Location = New System.Drawing.Point(8, 148)
        Me.B_KAPELLMANN.Margin = New System.Windows.Forms.Padding(4)
        Me.B_KAPELLMANN.Name = "B_KAPELLMANN"
        Me.B_KAPELLMANN.Size = New System.Drawing.Size(206, 25)
        Me.B_KAPELLMANN.TabIndex = 492
        Me.B_KAPELLMANN.TabStop = False
        Me.B_KAPELLMANN.Text = "Kapellmannliste"
        UltraToolTipInfo9.ToolTipText = "Kapellmannliste-->Excel"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_KAPELLMANN, UltraToolTipInfo9)
        Me.B_KAPELLMANN.UseVisualStyleBackColor = True
        '
        'IBSuGroupBox5
        '
        Me.IBSuGroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox5.Controls.Add(Me.IBSuGroupBox6)
        Me.IBSuGroupBox5.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox5.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox5.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox5.Location = New System.Drawing.Point(5, 178)
        Me.IBSuGroupBox5.Name = "IBSuGroupBox5"
        Me.IBSuGroupBox5.Size = New System.Drawing.Size(662, 2)
        Me.IBSuGroupBox5.TabIndex = 491
        '
        'IBSuGroupBox6
        '
        Me.IBSuGroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox6.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox6.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox6.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox6.Location = New System.Drawing.Point(0, 45)
        Me.IBSuGroupBox6.Name = "IBSuGroupBox6"
        Me.IBSuGroupBox6.Size = New System.Drawing.Size(662, 2)
        Me.IBSuGroupBox6.TabIndex = 373
        '
        'CB_IST_SFA
        '
        Me.CB_IST_SFA.iBSMerkmal01 = Nothing
        Me.CB_IST_SFA.iBSMerkmal02 = Nothing
        Me.CB_IST_SFA.Location = New System.Drawing.Point(486, 217)
        Me.CB_IST_SFA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_IST_SFA.Name = "CB_IST_SFA"
        Me.CB_IST_SFA.Size = New System.Drawing.Size(169, 25)
        Me.CB_IST_SFA.TabIndex = 14
        Me.CB_IST_SFA.Text = "Schnellfaktura"
        UltraToolTipInfo1.ToolTipText = "Aktiviert: Als Istmenge wird die Menge der Schnellfaktura genommen."
        UltraToolTipInfo1.ToolTipTitle = "Adresse"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_IST_SFA, UltraToolTipInfo1)
        Me.CB_IST_SFA.UseVisualStyleBackColor = True
        '
        'CB_IST_MAS
        '
        Me.CB_IST_MAS.iBSMerkmal01 = Nothing
        Me.CB_IST_MAS.iBSMerkmal02 = Nothing
        Me.CB_IST_MAS.Location = New System.Drawing.Point(486, 192)
        Me.CB_IST_MAS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_IST_MAS.Name = "CB_IST_MAS"
        Me.CB_IST_MAS.Size = New System.Drawing.Size(169, 25)
        Me.CB_IST_MAS.TabIndex = 13
        Me.CB_IST_MAS.Text = "Mengenermittlung"
        UltraToolTipInfo2.ToolTipText = "Aktiviert: Als Istmenge wird die Menge der Mengenermittlung genommen."
        UltraToolTipInfo2.ToolTipTitle = "Adresse"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_IST_MAS, UltraToolTipInfo2)
        Me.CB_IST_MAS.UseVisualStyleBackColor = True
        '
        'CB_SOLL_VA
        '
        Me.CB_SOLL_VA.iBSMerkmal01 = Nothing
        Me.CB_SOLL_VA.iBSMerkmal02 = Nothing
        Me.CB_SOLL_VA.Location = New System.Drawing.Point(158, 217)
        Me.CB_SOLL_VA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_SOLL_VA.Name = "CB_SOLL_VA"
        Me.CB_SOLL_VA.Size = New System.Drawing.Size(100, 25)
        Me.CB_SOLL_VA.TabIndex = 12
        Me.CB_SOLL_VA.Text = "VA Menge"
        UltraToolTipInfo3.ToolTipText = "Aktiviert: Als Sollmenge wird die VA Menge der Positionen genommen."
        UltraToolTipInfo3.ToolTipTitle = "Adresse"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SOLL_VA, UltraToolTipInfo3)
        Me.CB_SOLL_VA.UseVisualStyleBackColor = True
        '
        'CB_SOLL_LV
        '
        Me.CB_SOLL_LV.iBSMerkmal01 = Nothing
        Me.CB_SOLL_LV.iBSMerkmal02 = Nothing
        Me.CB_SOLL_LV.Location = New System.Drawing.Point(158, 192)
        Me.CB_SOLL_LV.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_SOLL_LV.Name = "CB_SOLL_LV"
        Me.CB_SOLL_LV.Size = New System.Drawing.Size(100, 25)
        Me.CB_SOLL_LV.TabIndex = 10
        Me.CB_SOLL_LV.Text = "LV Menge"
        UltraToolTipInfo4.ToolTipText = "Aktiviert: Als Sollmenge wird die LV Menge der Positionen genommen."
        UltraToolTipInfo4.ToolTipTitle = "Adresse"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SOLL_LV, UltraToolTipInfo4)
        Me.CB_SOLL_LV.UseVisualStyleBackColor = True
        '
        'LB_Ist
        '
        Me.LB_Ist.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Ist.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB_Ist.iBSMerkmal01 = Nothing
        Me.LB_Ist.iBSMerkmal02 = Nothing
        Me.LB_Ist.Location = New System.Drawing.Point(336, 192)
        Me.LB_Ist.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Ist.Name = "LB_Ist"
        Me.LB_Ist.Size = New System.Drawing.Size(150, 50)
        Me.LB_Ist.TabIndex = 356
        Me.LB_Ist.Text = "Mengenherkunft der Istmengen:"
        '
        'LB_Soll
        '
        Me.LB_Soll.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Soll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB_Soll.iBSMerkmal01 = Nothing
        Me.LB_Soll.iBSMerkmal02 = Nothing
        Me.LB_Soll.Location = New System.Drawing.Point(8, 192)
        Me.LB_Soll.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Soll.Name = "LB_Soll"
        Me.LB_Soll.Size = New System.Drawing.Size(150, 50)
        Me.LB_Soll.TabIndex = 355
        Me.LB_Soll.Text = "Mengenherkunft der Sollmengen:"
        '
        'H_AGK_N
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.H_AGK_N.Appearance = Appearance1
        Me.H_AGK_N.AutoSize = False
        Me.H_AGK_N.Enabled = False
        Me.H_AGK_N.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_AGK_N.iBSAutoSelect = False
        Me.H_AGK_N.iBSFNr = 0
        Me.H_AGK_N.iBSMerkmal01 = Nothing
        Me.H_AGK_N.iBSMerkmal02 = Nothing
        Me.H_AGK_N.iBSPruefStatus = Nothing
        Me.H_AGK_N.iBSSMOD_ok = False
        Me.H_AGK_N.Location = New System.Drawing.Point(616, 132)
        Me.H_AGK_N.Margin = New System.Windows.Forms.Padding(4)
        Me.H_AGK_N.MaxLength = 10
        Me.H_AGK_N.Name = "H_AGK_N"
        Me.H_AGK_N.Size = New System.Drawing.Size(60, 25)
        Me.H_AGK_N.TabIndex = 14
        Me.H_AGK_N.TabStop = False
        '
        'IBSLabel8
        '
        Me.IBSLabel8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(486, 132)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(150, 25)
        Me.IBSLabel8.TabIndex = 354
        Me.IBSLabel8.Text = "AGK NU %"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_AGK_O
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.H_AGK_O.Appearance = Appearance2
        Me.H_AGK_O.AutoSize = False
        Me.H_AGK_O.Enabled = False
        Me.H_AGK_O.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_AGK_O.iBSAutoSelect = False
        Me.H_AGK_O.iBSFNr = 0
        Me.H_AGK_O.iBSMerkmal01 = Nothing
        Me.H_AGK_O.iBSMerkmal02 = Nothing
        Me.H_AGK_O.iBSPruefStatus = Nothing
        Me.H_AGK_O.iBSSMOD_ok = False
        Me.H_AGK_O.Location = New System.Drawing.Point(616, 107)
        Me.H_AGK_O.Margin = New System.Windows.Forms.Padding(4)
        Me.H_AGK_O.MaxLength = 10
        Me.H_AGK_O.Name = "H_AGK_O"
        Me.H_AGK_O.Size = New System.Drawing.Size(60, 25)
        Me.H_AGK_O.TabIndex = 13
        Me.H_AGK_O.TabStop = False
        '
        'IBSLabel7
        '
        Me.IBSLabel7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(486, 107)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(130, 25)
        Me.IBSLabel7.TabIndex = 352
        Me.IBSLabel7.Text = "AGK Sonstiges %"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_AGK_G
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.H_AGK_G.Appearance = Appearance3
        Me.H_AGK_G.AutoSize = False
        Me.H_AGK_G.Enabled = False
        Me.H_AGK_G.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_AGK_G.iBSAutoSelect = False
        Me.H_AGK_G.iBSFNr = 0
        Me.H_AGK_G.iBSMerkmal01 = Nothing
        Me.H_AGK_G.iBSMerkmal02 = Nothing
        Me.H_AGK_G.iBSPruefStatus = Nothing
        Me.H_AGK_G.iBSSMOD_ok = False
        Me.H_AGK_G.Location = New System.Drawing.Point(616, 82)
        Me.H_AGK_G.Margin = New System.Windows.Forms.Padding(4)
        Me.H_AGK_G.MaxLength = 10
        Me.H_AGK_G.Name = "H_AGK_G"
        Me.H_AGK_G.Size = New System.Drawing.Size(60, 25)
        Me.H_AGK_G.TabIndex = 12
        Me.H_AGK_G.TabStop = False
        '
        'IBSLabel6
        '
        Me.IBSLabel6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(486, 82)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(150, 25)
        Me.IBSLabel6.TabIndex = 350
        Me.IBSLabel6.Text = "AGK Gerät %"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_AGK_S
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.H_AGK_S.Appearance = Appearance4
        Me.H_AGK_S.AutoSize = False
        Me.H_AGK_S.Enabled = False
        Me.H_AGK_S.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_AGK_S.iBSAutoSelect = False
        Me.H_AGK_S.iBSFNr = 0
        Me.H_AGK_S.iBSMerkmal01 = Nothing
        Me.H_AGK_S.iBSMerkmal02 = Nothing
        Me.H_AGK_S.iBSPruefStatus = Nothing
        Me.H_AGK_S.iBSSMOD_ok = False
        Me.H_AGK_S.Location = New System.Drawing.Point(616, 57)
        Me.H_AGK_S.Margin = New System.Windows.Forms.Padding(4)
        Me.H_AGK_S.MaxLength = 10
        Me.H_AGK_S.Name = "H_AGK_S"
        Me.H_AGK_S.Size = New System.Drawing.Size(60, 25)
        Me.H_AGK_S.TabIndex = 11
        Me.H_AGK_S.TabStop = False
        '
        'IBSLabel5
        '
        Me.IBSLabel5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(486, 57)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(150, 25)
        Me.IBSLabel5.TabIndex = 348
        Me.IBSLabel5.Text = "AGK Stoff %"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_AGK_L
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.H_AGK_L.Appearance = Appearance5
        Me.H_AGK_L.AutoSize = False
        Me.H_AGK_L.Enabled = False
        Me.H_AGK_L.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_AGK_L.iBSAutoSelect = False
        Me.H_AGK_L.iBSFNr = 0
        Me.H_AGK_L.iBSMerkmal01 = Nothing
        Me.H_AGK_L.iBSMerkmal02 = Nothing
        Me.H_AGK_L.iBSPruefStatus = Nothing
        Me.H_AGK_L.iBSSMOD_ok = False
        Me.H_AGK_L.Location = New System.Drawing.Point(616, 32)
        Me.H_AGK_L.Margin = New System.Windows.Forms.Padding(4)
        Me.H_AGK_L.MaxLength = 10
        Me.H_AGK_L.Name = "H_AGK_L"
        Me.H_AGK_L.Size = New System.Drawing.Size(60, 25)
        Me.H_AGK_L.TabIndex = 10
        Me.H_AGK_L.TabStop = False
        '
        'IBSLabel4
        '
        Me.IBSLabel4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(486, 32)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(150, 25)
        Me.IBSLabel4.TabIndex = 346
        Me.IBSLabel4.Text = "AGK Lohn %"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_LON
        '
        Appearance6.TextHAlignAsString = "Right"
        Me.H_LON.Appearance = Appearance6
        Me.H_LON.AutoSize = False
        Me.H_LON.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_LON.iBSAutoSelect = False
        Me.H_LON.iBSFNr = 0
        Me.H_LON.iBSMerkmal01 = Nothing
        Me.H_LON.iBSMerkmal02 = Nothing
        Me.H_LON.iBSPruefStatus = Nothing
        Me.H_LON.iBSSMOD_ok = False
        Me.H_LON.Location = New System.Drawing.Point(158, 107)
        Me.H_LON.Margin = New System.Windows.Forms.Padding(4)
        Me.H_LON.MaxLength = 10
        Me.H_LON.Name = "H_LON"
        Me.H_LON.Size = New System.Drawing.Size(60, 25)
        Me.H_LON.TabIndex = 4
        UltraToolTipInfo5.ToolTipText = "Lohnnebenkostenprozentsatz"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_LON, UltraToolTipInfo5)
        '
        'IBSLabel3
        '
        Me.IBSLabel3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(8, 107)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(150, 25)
        Me.IBSLabel3.TabIndex = 344
        Me.IBSLabel3.Text = "Lohnnebenkosten %"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_SOZ
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.H_SOZ.Appearance = Appearance7
        Me.H_SOZ.AutoSize = False
        Me.H_SOZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_SOZ.iBSAutoSelect = False
        Me.H_SOZ.iBSFNr = 0
        Me.H_SOZ.iBSMerkmal01 = Nothing
        Me.H_SOZ.iBSMerkmal02 = Nothing
        Me.H_SOZ.iBSPruefStatus = Nothing
        Me.H_SOZ.iBSSMOD_ok = False
        Me.H_SOZ.Location = New System.Drawing.Point(158, 82)
        Me.H_SOZ.Margin = New System.Windows.Forms.Padding(4)
        Me.H_SOZ.MaxLength = 10
        Me.H_SOZ.Name = "H_SOZ"
        Me.H_SOZ.Size = New System.Drawing.Size(60, 25)
        Me.H_SOZ.TabIndex = 3
        UltraToolTipInfo6.ToolTipText = "Soziallastenprozentsatz"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_SOZ, UltraToolTipInfo6)
        '
        'IBSLabel2
        '
        Me.IBSLabel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(8, 82)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(150, 25)
        Me.IBSLabel2.TabIndex = 342
        Me.IBSLabel2.Text = "Soziallasten %"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_NML
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.H_NML.Appearance = Appearance8
        Me.H_NML.AutoSize = False
        Me.H_NML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_NML.iBSAutoSelect = False
        Me.H_NML.iBSFNr = 0
        Me.H_NML.iBSMerkmal01 = Nothing
        Me.H_NML.iBSMerkmal02 = Nothing
        Me.H_NML.iBSPruefStatus = Nothing
        Me.H_NML.iBSSMOD_ok = False
        Me.H_NML.Location = New System.Drawing.Point(158, 57)
        Me.H_NML.Margin = New System.Windows.Forms.Padding(4)
        Me.H_NML.MaxLength = 10
        Me.H_NML.Name = "H_NML"
        Me.H_NML.Size = New System.Drawing.Size(60, 25)
        Me.H_NML.TabIndex = 2
        UltraToolTipInfo7.ToolTipText = "Nettomittellohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_NML, UltraToolTipInfo7)
        '
        'IBSLabel1
        '
        Me.IBSLabel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(8, 57)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(150, 25)
        Me.IBSLabel1.TabIndex = 340
        Me.IBSLabel1.Text = "Nettolohn €"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_KML
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.H_KML.Appearance = Appearance9
        Me.H_KML.AutoSize = False
        Me.H_KML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_KML.iBSAutoSelect = False
        Me.H_KML.iBSFNr = 0
        Me.H_KML.iBSMerkmal01 = Nothing
        Me.H_KML.iBSMerkmal02 = Nothing
        Me.H_KML.iBSPruefStatus = Nothing
        Me.H_KML.iBSSMOD_ok = False
        Me.H_KML.Location = New System.Drawing.Point(158, 32)
        Me.H_KML.Margin = New System.Windows.Forms.Padding(4)
        Me.H_KML.MaxLength = 10
        Me.H_KML.Name = "H_KML"
        Me.H_KML.Size = New System.Drawing.Size(60, 25)
        Me.H_KML.TabIndex = 1
        UltraToolTipInfo8.ToolTipText = "Kalkulatorischer Mittellohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_KML, UltraToolTipInfo8)
        '
        'IBSLabel11
        '
        Me.IBSLabel11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(8, 32)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(150, 25)
        Me.IBSLabel11.TabIndex = 338
        Me.IBSLabel11.Text = "Bruttolohn €"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.Controls.Add(Me.DRUVOR_KOM)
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
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(25, 331)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(690, 109)
        Me.IBSuGroupBox2.TabIndex = 417
        Me.IBSuGroupBox2.Text = "Ausgabetyp · Druckvorlage · Drucker"
        '
        'DRUVOR_KOM
        '
        Me.DRUVOR_KOM.AutoSize = False
        Me.DRUVOR_KOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DRUVOR_KOM.iBSAutoSelect = False
        Me.DRUVOR_KOM.iBSFNr = 0
        Me.DRUVOR_KOM.iBSMerkmal01 = Nothing
        Me.DRUVOR_KOM.iBSMerkmal02 = Nothing
        Me.DRUVOR_KOM.iBSPruefStatus = Nothing
        Me.DRUVOR_KOM.iBSSMOD_ok = False
        Me.DRUVOR_KOM.Location = New System.Drawing.Point(544, 42)
        Me.DRUVOR_KOM.MaxLength = 255
        Me.DRUVOR_KOM.Name = "DRUVOR_KOM"
        Me.DRUVOR_KOM.Size = New System.Drawing.Size(130, 25)
        Me.DRUVOR_KOM.TabIndex = 872
        UltraToolTipInfo10.ToolTipText = "Der hier eingegebene Text kann in die Druckvorlage übernommen werden."
        Me.UTOOLTIP.SetUltraToolTip(Me.DRUVOR_KOM, UltraToolTipInfo10)
        '
        'CB_DRW
        '
        Me.CB_DRW.iBSMerkmal01 = Nothing
        Me.CB_DRW.iBSMerkmal02 = Nothing
        Me.CB_DRW.Location = New System.Drawing.Point(189, 17)
        Me.CB_DRW.Name = "CB_DRW"
        Me.CB_DRW.Size = New System.Drawing.Size(20, 25)
        Me.CB_DRW.TabIndex = 53
        Me.CB_DRW.TabStop = False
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
        Me.CB_VOR.TabIndex = 54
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
        Me.CB_BA.TabIndex = 56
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
        UltraToolTipInfo16.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt w" &
    "erden."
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
        Me.CB_EXL.TabIndex = 55
        Me.CB_EXL.TabStop = False
        Me.CB_EXL.Text = "Excel"
        UltraToolTipInfo17.ToolTipText = "Aktiviert: Die Ausgabe erfolgt in Excel."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EXL, UltraToolTipInfo17)
        Me.CB_EXL.UseVisualStyleBackColor = True
        Me.CB_EXL.Visible = False
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance10
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance11
        Appearance12.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance12
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance13.BackColor2 = System.Drawing.SystemColors.Control
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance13.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance13
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance14
        Appearance15.BackColor = System.Drawing.SystemColors.Highlight
        Appearance15.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance15
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance16
        Appearance17.BorderColor = System.Drawing.Color.Silver
        Appearance17.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance17
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance18.BackColor = System.Drawing.SystemColors.Control
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance18
        Appearance19.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance19
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance20
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance21.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance21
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
        Me.UPB.Size = New System.Drawing.Size(100, 25)
        Me.UPB.TabIndex = 418
        Me.UPB.Text = "[Formatted]"
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(405, 458)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(293, 25)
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
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.tsm_KAPELLMANN, Me.ToolStripSeparator13, Me.tsm_NORM, Me.tsm_CENTER, Me.ToolStripSeparator50, Me.tsm_ENDE, Me.ToolStripSeparator30})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_KAPELLMANN
        '
        Me.tsm_KAPELLMANN.Name = "tsm_KAPELLMANN"
        Me.tsm_KAPELLMANN.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.tsm_KAPELLMANN.Size = New System.Drawing.Size(284, 24)
        Me.tsm_KAPELLMANN.Text = "Kapellmannliste"
        Me.tsm_KAPELLMANN.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(284, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'tsm_CENTER
        '
        Me.tsm_CENTER.CheckOnClick = True
        Me.tsm_CENTER.Name = "tsm_CENTER"
        Me.tsm_CENTER.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsm_CENTER.Size = New System.Drawing.Size(284, 24)
        Me.tsm_CENTER.Text = "Maske immer zentrieren"
        Me.tsm_CENTER.ToolTipText = "Diese Maske wird immer zentriert gesendet."
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(284, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.tsm_SCHRIST, Me.tsm_Meldung, Me.ToolStripSeparator2})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(211, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(214, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_Meldung
        '
        Me.tsm_Meldung.CheckOnClick = True
        Me.tsm_Meldung.Name = "tsm_Meldung"
        Me.tsm_Meldung.Size = New System.Drawing.Size(214, 24)
        Me.tsm_Meldung.Text = "Info nach Druckende"
        Me.tsm_Meldung.ToolTipText = "Nach Druckende die Anzahl gedruckter Positionen anzeigen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(211, 6)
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
        Me.tsb_CALC.Image = My.Resources.Resources.calc_24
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
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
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
        Me.F7.Location = New System.Drawing.Point(205, 458)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(200, 25)
        Me.F7.TabIndex = 101
        Me.F7.Text = "F7: Ende"
        Me.F7.UseVisualStyleBackColor = True
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(5, 458)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(200, 25)
        Me.F5.TabIndex = 102
        Me.F5.Text = "F5: Formulardesigner aufrufen"
        Me.F5.UseVisualStyleBackColor = True
        '
        'KAL374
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
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.Name = "KAL374"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KAL374 - Minder/Mehrmengenertrag"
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
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox5.ResumeLayout(False)
        CType(Me.IBSuGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_AGK_N, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_AGK_O, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_AGK_G, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_AGK_S, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_AGK_L, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_LON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_SOZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_NML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_KML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox2.ResumeLayout(False)
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
