Partial Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewä" &
        "hlt werden.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird sofort auf dem Standardrucker ausgegeben.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Ausgabe erfolgt in Excel.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme der aktuellen Positionsnummer", Infragistics.Win.ToolTipImage.Default, "OZ", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme der aktuellen Positionsnummer", Infragistics.Win.ToolTipImage.Default, "OZ", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der hier eingegebene Text kann in die Druckvorlage übernommen werden.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL113))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LB_Drucker = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_DRU = New System.Windows.Forms.ComboBox()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_DRW = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_BA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EXL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.ST5_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OZ_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ST4_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST3_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST2_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST1_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IND_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IND_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.POS_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ST5_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST4_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST3_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST2_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST1_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_BIS = New CYLARIA.ENTW.iBS.iBSButton()
        Me.POS_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_VON = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_PRO = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_GRAFIK = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_UM = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_NOTIZ = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_FAK = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KAL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_LT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_STD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EP = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_SUM = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_VB = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.PART = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.RTB = New System.Windows.Forms.RichTextBox()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.LB_Druckvorlagen = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DRUVOR_KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_UM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_CENTER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NEUE_SEITE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HSTU = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_JSTU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KSTU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_UM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.tstb_FIRMA = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox2.SuspendLayout()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox1.SuspendLayout()
        CType(Me.ST5_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST4_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST3_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST2_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST1_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IND_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IND_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.POS_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST5_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST4_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST3_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST2_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST1_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.POS_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PRO.SuspendLayout()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.START_GE.Location = New System.Drawing.Point(344, 750)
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
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.LB_Drucker)
        Me.Panel1.Controls.Add(Me.DD_DRU)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox2)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox1)
        Me.Panel1.Controls.Add(Me.GB_PRO)
        Me.Panel1.Controls.Add(Me.PART)
        Me.Panel1.Controls.Add(Me.RTB)
        Me.Panel1.Controls.Add(Me.OZANZ)
        Me.Panel1.Controls.Add(Me.LB_Druckvorlagen)
        Me.Panel1.Controls.Add(Me.DRUVOR_KOM)
        Me.Panel1.Controls.Add(Me.DD_DV)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(992, 441)
        Me.Panel1.TabIndex = 263
        '
        'LB_Drucker
        '
        Me.LB_Drucker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LB_Drucker.iBSMerkmal01 = Nothing
        Me.LB_Drucker.iBSMerkmal02 = Nothing
        Me.LB_Drucker.Location = New System.Drawing.Point(662, 381)
        Me.LB_Drucker.Name = "LB_Drucker"
        Me.LB_Drucker.Size = New System.Drawing.Size(100, 25)
        Me.LB_Drucker.TabIndex = 428
        Me.LB_Drucker.Text = "Drucker"
        Me.LB_Drucker.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DD_DRU
        '
        Me.DD_DRU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(662, 410)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(315, 24)
        Me.DD_DRU.TabIndex = 61
        UltraToolTipInfo15.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt w" &
    "erden."
        UltraToolTipInfo15.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo15)
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_DRW)
        Me.IBSuGroupBox2.Controls.Add(Me.DRANZ)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_PDF)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_DRD)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_VOR)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_BA)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_EXL)
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(6, 333)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(977, 46)
        Me.IBSuGroupBox2.TabIndex = 417
        Me.IBSuGroupBox2.Text = "Ausgabe"
        '
        'CB_DRW
        '
        Me.CB_DRW.iBSMerkmal01 = Nothing
        Me.CB_DRW.iBSMerkmal02 = Nothing
        Me.CB_DRW.Location = New System.Drawing.Point(175, 17)
        Me.CB_DRW.Name = "CB_DRW"
        Me.CB_DRW.Size = New System.Drawing.Size(20, 25)
        Me.CB_DRW.TabIndex = 52
        Me.CB_DRW.TabStop = False
        UltraToolTipInfo17.ToolTipText = "Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben."
        UltraToolTipInfo17.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRW, UltraToolTipInfo17)
        Me.CB_DRW.UseVisualStyleBackColor = True
        Me.CB_DRW.Visible = False
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance37
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance40.BackColor2 = System.Drawing.SystemColors.Control
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance40
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance41
        Appearance42.BackColor = System.Drawing.SystemColors.Highlight
        Appearance42.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance42
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance43
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Appearance44.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance44
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance45.BackColor = System.Drawing.SystemColors.Control
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance45
        Appearance46.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance46
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance47
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance48
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(772, -16)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(117, 62)
        Me.DRANZ.TabIndex = 922
        Me.DRANZ.Visible = False
        '
        'CB_PDF
        '
        Me.CB_PDF.iBSMerkmal01 = Nothing
        Me.CB_PDF.iBSMerkmal02 = Nothing
        Me.CB_PDF.Location = New System.Drawing.Point(3, 17)
        Me.CB_PDF.Name = "CB_PDF"
        Me.CB_PDF.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_PDF.Size = New System.Drawing.Size(60, 25)
        Me.CB_PDF.TabIndex = 50
        Me.CB_PDF.Text = "PDF"
        UltraToolTipInfo18.ToolTipText = "Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. "
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo18)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'CB_DRD
        '
        Me.CB_DRD.iBSMerkmal01 = Nothing
        Me.CB_DRD.iBSMerkmal02 = Nothing
        Me.CB_DRD.Location = New System.Drawing.Point(85, 17)
        Me.CB_DRD.Name = "CB_DRD"
        Me.CB_DRD.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_DRD.Size = New System.Drawing.Size(90, 25)
        Me.CB_DRD.TabIndex = 51
        Me.CB_DRD.Text = "Drucker"
        UltraToolTipInfo22.ToolTipText = "Aktiviert: Der Druck wird sofort auf dem Standardrucker ausgegeben."
        UltraToolTipInfo22.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo22)
        Me.CB_DRD.UseVisualStyleBackColor = True
        '
        'CB_VOR
        '
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(197, 17)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_VOR.Size = New System.Drawing.Size(90, 25)
        Me.CB_VOR.TabIndex = 53
        Me.CB_VOR.Text = "Vorschau"
        UltraToolTipInfo7.ToolTipText = "Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo7)
        Me.CB_VOR.UseVisualStyleBackColor = True
        '
        'CB_BA
        '
        Me.CB_BA.iBSMerkmal01 = Nothing
        Me.CB_BA.iBSMerkmal02 = Nothing
        Me.CB_BA.Location = New System.Drawing.Point(395, 17)
        Me.CB_BA.Name = "CB_BA"
        Me.CB_BA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BA.Size = New System.Drawing.Size(90, 25)
        Me.CB_BA.TabIndex = 55
        Me.CB_BA.Text = "Bauakte"
        Me.CB_BA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo1.ToolTipText = "Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BA, UltraToolTipInfo1)
        Me.CB_BA.UseVisualStyleBackColor = True
        '
        'CB_EXL
        '
        Me.CB_EXL.iBSMerkmal01 = Nothing
        Me.CB_EXL.iBSMerkmal02 = Nothing
        Me.CB_EXL.Location = New System.Drawing.Point(309, 17)
        Me.CB_EXL.Name = "CB_EXL"
        Me.CB_EXL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EXL.Size = New System.Drawing.Size(70, 25)
        Me.CB_EXL.TabIndex = 54
        Me.CB_EXL.Text = "Excel"
        UltraToolTipInfo2.ToolTipText = "Aktiviert: Die Ausgabe erfolgt in Excel."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EXL, UltraToolTipInfo2)
        Me.CB_EXL.UseVisualStyleBackColor = True
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.Controls.Add(Me.ST5_VON)
        Me.IBSuGroupBox1.Controls.Add(Me.OZ_Label)
        Me.IBSuGroupBox1.Controls.Add(Me.ST4_VON)
        Me.IBSuGroupBox1.Controls.Add(Me.ST3_VON)
        Me.IBSuGroupBox1.Controls.Add(Me.ST2_VON)
        Me.IBSuGroupBox1.Controls.Add(Me.ST1_VON)
        Me.IBSuGroupBox1.Controls.Add(Me.IND_VON)
        Me.IBSuGroupBox1.Controls.Add(Me.IND_BIS)
        Me.IBSuGroupBox1.Controls.Add(Me.POS_VON)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel1)
        Me.IBSuGroupBox1.Controls.Add(Me.ST5_BIS)
        Me.IBSuGroupBox1.Controls.Add(Me.ST4_BIS)
        Me.IBSuGroupBox1.Controls.Add(Me.ST3_BIS)
        Me.IBSuGroupBox1.Controls.Add(Me.ST2_BIS)
        Me.IBSuGroupBox1.Controls.Add(Me.ST1_BIS)
        Me.IBSuGroupBox1.Controls.Add(Me.B_BIS)
        Me.IBSuGroupBox1.Controls.Add(Me.POS_BIS)
        Me.IBSuGroupBox1.Controls.Add(Me.B_VON)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(6, 57)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(487, 78)
        Me.IBSuGroupBox1.TabIndex = 417
        Me.IBSuGroupBox1.Text = "LV"
        '
        'ST5_VON
        '
        Me.ST5_VON.AutoSize = False
        Me.ST5_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST5_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST5_VON.iBSAutoSelect = False
        Me.ST5_VON.iBSFNr = 0
        Me.ST5_VON.iBSMerkmal01 = Nothing
        Me.ST5_VON.iBSMerkmal02 = Nothing
        Me.ST5_VON.iBSPruefStatus = Nothing
        Me.ST5_VON.iBSSMOD_ok = False
        Me.ST5_VON.Location = New System.Drawing.Point(137, 16)
        Me.ST5_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_VON.MaxLength = 3
        Me.ST5_VON.Name = "ST5_VON"
        Me.ST5_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST5_VON.TabIndex = 0
        '
        'OZ_Label
        '
        Me.OZ_Label.iBSMerkmal01 = Nothing
        Me.OZ_Label.iBSMerkmal02 = Nothing
        Me.OZ_Label.Location = New System.Drawing.Point(3, 16)
        Me.OZ_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OZ_Label.Name = "OZ_Label"
        Me.OZ_Label.Size = New System.Drawing.Size(129, 25)
        Me.OZ_Label.TabIndex = 318
        Me.OZ_Label.Text = "Position Von"
        Me.OZ_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ST4_VON
        '
        Me.ST4_VON.AutoSize = False
        Me.ST4_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST4_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST4_VON.iBSAutoSelect = False
        Me.ST4_VON.iBSFNr = 0
        Me.ST4_VON.iBSMerkmal01 = Nothing
        Me.ST4_VON.iBSMerkmal02 = Nothing
        Me.ST4_VON.iBSPruefStatus = Nothing
        Me.ST4_VON.iBSSMOD_ok = False
        Me.ST4_VON.Location = New System.Drawing.Point(177, 16)
        Me.ST4_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_VON.MaxLength = 3
        Me.ST4_VON.Name = "ST4_VON"
        Me.ST4_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST4_VON.TabIndex = 1
        '
        'ST3_VON
        '
        Me.ST3_VON.AutoSize = False
        Me.ST3_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST3_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST3_VON.iBSAutoSelect = False
        Me.ST3_VON.iBSFNr = 0
        Me.ST3_VON.iBSMerkmal01 = Nothing
        Me.ST3_VON.iBSMerkmal02 = Nothing
        Me.ST3_VON.iBSPruefStatus = Nothing
        Me.ST3_VON.iBSSMOD_ok = False
        Me.ST3_VON.Location = New System.Drawing.Point(217, 16)
        Me.ST3_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_VON.MaxLength = 3
        Me.ST3_VON.Name = "ST3_VON"
        Me.ST3_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST3_VON.TabIndex = 2
        '
        'ST2_VON
        '
        Me.ST2_VON.AutoSize = False
        Me.ST2_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST2_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST2_VON.iBSAutoSelect = False
        Me.ST2_VON.iBSFNr = 0
        Me.ST2_VON.iBSMerkmal01 = Nothing
        Me.ST2_VON.iBSMerkmal02 = Nothing
        Me.ST2_VON.iBSPruefStatus = Nothing
        Me.ST2_VON.iBSSMOD_ok = False
        Me.ST2_VON.Location = New System.Drawing.Point(257, 16)
        Me.ST2_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_VON.MaxLength = 3
        Me.ST2_VON.Name = "ST2_VON"
        Me.ST2_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST2_VON.TabIndex = 3
        '
        'ST1_VON
        '
        Me.ST1_VON.AutoSize = False
        Me.ST1_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST1_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST1_VON.iBSAutoSelect = False
        Me.ST1_VON.iBSFNr = 0
        Me.ST1_VON.iBSMerkmal01 = Nothing
        Me.ST1_VON.iBSMerkmal02 = Nothing
        Me.ST1_VON.iBSPruefStatus = Nothing
        Me.ST1_VON.iBSSMOD_ok = False
        Me.ST1_VON.Location = New System.Drawing.Point(297, 16)
        Me.ST1_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_VON.MaxLength = 3
        Me.ST1_VON.Name = "ST1_VON"
        Me.ST1_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST1_VON.TabIndex = 4
        '
        'IND_VON
        '
        Me.IND_VON.AutoSize = False
        Me.IND_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IND_VON.iBSAutoSelect = False
        Me.IND_VON.iBSFNr = 0
        Me.IND_VON.iBSMerkmal01 = Nothing
        Me.IND_VON.iBSMerkmal02 = Nothing
        Me.IND_VON.iBSPruefStatus = Nothing
        Me.IND_VON.iBSSMOD_ok = False
        Me.IND_VON.Location = New System.Drawing.Point(397, 16)
        Me.IND_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.IND_VON.MaxLength = 3
        Me.IND_VON.Name = "IND_VON"
        Me.IND_VON.Size = New System.Drawing.Size(40, 25)
        Me.IND_VON.TabIndex = 6
        '
        'IND_BIS
        '
        Me.IND_BIS.AutoSize = False
        Me.IND_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IND_BIS.iBSAutoSelect = False
        Me.IND_BIS.iBSFNr = 0
        Me.IND_BIS.iBSMerkmal01 = Nothing
        Me.IND_BIS.iBSMerkmal02 = Nothing
        Me.IND_BIS.iBSPruefStatus = Nothing
        Me.IND_BIS.iBSSMOD_ok = False
        Me.IND_BIS.Location = New System.Drawing.Point(397, 44)
        Me.IND_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.IND_BIS.MaxLength = 3
        Me.IND_BIS.Name = "IND_BIS"
        Me.IND_BIS.Size = New System.Drawing.Size(40, 25)
        Me.IND_BIS.TabIndex = 16
        '
        'POS_VON
        '
        Me.POS_VON.AutoSize = False
        Me.POS_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.POS_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_VON.iBSAutoSelect = False
        Me.POS_VON.iBSFNr = 0
        Me.POS_VON.iBSMerkmal01 = Nothing
        Me.POS_VON.iBSMerkmal02 = Nothing
        Me.POS_VON.iBSPruefStatus = Nothing
        Me.POS_VON.iBSSMOD_ok = False
        Me.POS_VON.Location = New System.Drawing.Point(337, 16)
        Me.POS_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_VON.MaxLength = 8
        Me.POS_VON.Name = "POS_VON"
        Me.POS_VON.Size = New System.Drawing.Size(60, 25)
        Me.POS_VON.TabIndex = 5
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(3, 44)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(113, 25)
        Me.IBSLabel1.TabIndex = 325
        Me.IBSLabel1.Text = "Position Bis"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ST5_BIS
        '
        Me.ST5_BIS.AutoSize = False
        Me.ST5_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST5_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST5_BIS.iBSAutoSelect = False
        Me.ST5_BIS.iBSFNr = 0
        Me.ST5_BIS.iBSMerkmal01 = Nothing
        Me.ST5_BIS.iBSMerkmal02 = Nothing
        Me.ST5_BIS.iBSPruefStatus = Nothing
        Me.ST5_BIS.iBSSMOD_ok = False
        Me.ST5_BIS.Location = New System.Drawing.Point(137, 44)
        Me.ST5_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_BIS.MaxLength = 3
        Me.ST5_BIS.Name = "ST5_BIS"
        Me.ST5_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST5_BIS.TabIndex = 10
        '
        'ST4_BIS
        '
        Me.ST4_BIS.AutoSize = False
        Me.ST4_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST4_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST4_BIS.iBSAutoSelect = False
        Me.ST4_BIS.iBSFNr = 0
        Me.ST4_BIS.iBSMerkmal01 = Nothing
        Me.ST4_BIS.iBSMerkmal02 = Nothing
        Me.ST4_BIS.iBSPruefStatus = Nothing
        Me.ST4_BIS.iBSSMOD_ok = False
        Me.ST4_BIS.Location = New System.Drawing.Point(177, 44)
        Me.ST4_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_BIS.MaxLength = 3
        Me.ST4_BIS.Name = "ST4_BIS"
        Me.ST4_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST4_BIS.TabIndex = 11
        '
        'ST3_BIS
        '
        Me.ST3_BIS.AutoSize = False
        Me.ST3_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST3_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST3_BIS.iBSAutoSelect = False
        Me.ST3_BIS.iBSFNr = 0
        Me.ST3_BIS.iBSMerkmal01 = Nothing
        Me.ST3_BIS.iBSMerkmal02 = Nothing
        Me.ST3_BIS.iBSPruefStatus = Nothing
        Me.ST3_BIS.iBSSMOD_ok = False
        Me.ST3_BIS.Location = New System.Drawing.Point(217, 44)
        Me.ST3_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_BIS.MaxLength = 3
        Me.ST3_BIS.Name = "ST3_BIS"
        Me.ST3_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST3_BIS.TabIndex = 12
        '
        'ST2_BIS
        '
        Me.ST2_BIS.AutoSize = False
        Me.ST2_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST2_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST2_BIS.iBSAutoSelect = False
        Me.ST2_BIS.iBSFNr = 0
        Me.ST2_BIS.iBSMerkmal01 = Nothing
        Me.ST2_BIS.iBSMerkmal02 = Nothing
        Me.ST2_BIS.iBSPruefStatus = Nothing
        Me.ST2_BIS.iBSSMOD_ok = False
        Me.ST2_BIS.Location = New System.Drawing.Point(257, 44)
        Me.ST2_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_BIS.MaxLength = 3
        Me.ST2_BIS.Name = "ST2_BIS"
        Me.ST2_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST2_BIS.TabIndex = 13
        '
        'ST1_BIS
        '
        Me.ST1_BIS.AutoSize = False
        Me.ST1_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST1_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST1_BIS.iBSAutoSelect = False
        Me.ST1_BIS.iBSFNr = 0
        Me.ST1_BIS.iBSMerkmal01 = Nothing
        Me.ST1_BIS.iBSMerkmal02 = Nothing
        Me.ST1_BIS.iBSPruefStatus = Nothing
        Me.ST1_BIS.iBSSMOD_ok = False
        Me.ST1_BIS.Location = New System.Drawing.Point(297, 44)
        Me.ST1_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_BIS.MaxLength = 3
        Me.ST1_BIS.Name = "ST1_BIS"
        Me.ST1_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST1_BIS.TabIndex = 14
        '
        'B_BIS
        '
        Me.B_BIS.Image = My.Resources.Resources.back_16
        Me.B_BIS.Location = New System.Drawing.Point(437, 44)
        Me.B_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.B_BIS.Name = "B_BIS"
        Me.B_BIS.Size = New System.Drawing.Size(36, 25)
        Me.B_BIS.TabIndex = 327
        Me.B_BIS.TabStop = False
        UltraToolTipInfo3.ToolTipText = "Übernahme der aktuellen Positionsnummer"
        UltraToolTipInfo3.ToolTipTitle = "OZ"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BIS, UltraToolTipInfo3)
        Me.B_BIS.UseVisualStyleBackColor = True
        '
        'POS_BIS
        '
        Me.POS_BIS.AutoSize = False
        Me.POS_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.POS_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_BIS.iBSAutoSelect = False
        Me.POS_BIS.iBSFNr = 0
        Me.POS_BIS.iBSMerkmal01 = Nothing
        Me.POS_BIS.iBSMerkmal02 = Nothing
        Me.POS_BIS.iBSPruefStatus = Nothing
        Me.POS_BIS.iBSSMOD_ok = False
        Me.POS_BIS.Location = New System.Drawing.Point(337, 44)
        Me.POS_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_BIS.MaxLength = 8
        Me.POS_BIS.Name = "POS_BIS"
        Me.POS_BIS.Size = New System.Drawing.Size(60, 25)
        Me.POS_BIS.TabIndex = 15
        '
        'B_VON
        '
        Me.B_VON.Image = My.Resources.Resources.back_16
        Me.B_VON.Location = New System.Drawing.Point(437, 16)
        Me.B_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.B_VON.Name = "B_VON"
        Me.B_VON.Size = New System.Drawing.Size(36, 25)
        Me.B_VON.TabIndex = 326
        Me.B_VON.TabStop = False
        UltraToolTipInfo4.ToolTipText = "Übernahme der aktuellen Positionsnummer"
        UltraToolTipInfo4.ToolTipTitle = "OZ"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_VON, UltraToolTipInfo4)
        Me.B_VON.UseVisualStyleBackColor = True
        '
        'GB_PRO
        '
        Me.GB_PRO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_PRO.Controls.Add(Me.CB_GRAFIK)
        Me.GB_PRO.Controls.Add(Me.CB_UM)
        Me.GB_PRO.Controls.Add(Me.CB_NOTIZ)
        Me.GB_PRO.Controls.Add(Me.CB_FAK)
        Me.GB_PRO.Controls.Add(Me.CB_KAL)
        Me.GB_PRO.Controls.Add(Me.CB_KT)
        Me.GB_PRO.Controls.Add(Me.CB_LT)
        Me.GB_PRO.Controls.Add(Me.CB_STD)
        Me.GB_PRO.Controls.Add(Me.CB_EP)
        Me.GB_PRO.Controls.Add(Me.CB_SUM)
        Me.GB_PRO.Controls.Add(Me.CB_VB)
        Me.GB_PRO.iBSHilfe_Einsprung = Nothing
        Me.GB_PRO.iBSMerkmal01 = Nothing
        Me.GB_PRO.iBSMerkmal02 = Nothing
        Me.GB_PRO.Location = New System.Drawing.Point(6, 139)
        Me.GB_PRO.Name = "GB_PRO"
        Me.GB_PRO.Size = New System.Drawing.Size(487, 181)
        Me.GB_PRO.TabIndex = 426
        Me.GB_PRO.Text = "Optionen"
        '
        'CB_GRAFIK
        '
        Me.CB_GRAFIK.iBSMerkmal01 = Nothing
        Me.CB_GRAFIK.iBSMerkmal02 = Nothing
        Me.CB_GRAFIK.Location = New System.Drawing.Point(169, 48)
        Me.CB_GRAFIK.Name = "CB_GRAFIK"
        Me.CB_GRAFIK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_GRAFIK.Size = New System.Drawing.Size(150, 25)
        Me.CB_GRAFIK.TabIndex = 923
        Me.CB_GRAFIK.Text = "Mit Grafiken"
        Me.CB_GRAFIK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo6.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span>" &
    "<br/>Vorhandene Positionsgrafiken werden ebenfalls gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_GRAFIK, UltraToolTipInfo6)
        Me.CB_GRAFIK.UseVisualStyleBackColor = True
        '
        'CB_UM
        '
        Me.CB_UM.iBSMerkmal01 = Nothing
        Me.CB_UM.iBSMerkmal02 = Nothing
        Me.CB_UM.Location = New System.Drawing.Point(3, 148)
        Me.CB_UM.Name = "CB_UM"
        Me.CB_UM.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_UM.Size = New System.Drawing.Size(150, 25)
        Me.CB_UM.TabIndex = 29
        Me.CB_UM.Text = "Nach Umsatz"
        Me.CB_UM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo5.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> <" &
    "br/>Die Sortierung der Positionen erfolgt nach Umsatzstärke abwärts."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_UM, UltraToolTipInfo5)
        Me.CB_UM.UseVisualStyleBackColor = True
        '
        'CB_NOTIZ
        '
        Me.CB_NOTIZ.iBSMerkmal01 = Nothing
        Me.CB_NOTIZ.iBSMerkmal02 = Nothing
        Me.CB_NOTIZ.Location = New System.Drawing.Point(169, 23)
        Me.CB_NOTIZ.Name = "CB_NOTIZ"
        Me.CB_NOTIZ.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_NOTIZ.Size = New System.Drawing.Size(150, 25)
        Me.CB_NOTIZ.TabIndex = 21
        Me.CB_NOTIZ.Text = "Mit Notizen"
        Me.CB_NOTIZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo8.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br" &
    "/>Vorhandene Positionsnotizen werden ebenfalls gedruckt.<br/>"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NOTIZ, UltraToolTipInfo8)
        Me.CB_NOTIZ.UseVisualStyleBackColor = True
        '
        'CB_FAK
        '
        Me.CB_FAK.iBSMerkmal01 = Nothing
        Me.CB_FAK.iBSMerkmal02 = Nothing
        Me.CB_FAK.Location = New System.Drawing.Point(335, 73)
        Me.CB_FAK.Name = "CB_FAK"
        Me.CB_FAK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_FAK.Size = New System.Drawing.Size(150, 25)
        Me.CB_FAK.TabIndex = 26
        Me.CB_FAK.Text = "Wie in Rechnung"
        Me.CB_FAK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo11.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> <" &
    "br/>Es wird der Rechnung's EP (=EP Faktura) ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_FAK, UltraToolTipInfo11)
        Me.CB_FAK.UseVisualStyleBackColor = True
        '
        'CB_KAL
        '
        Me.CB_KAL.iBSMerkmal01 = Nothing
        Me.CB_KAL.iBSMerkmal02 = Nothing
        Me.CB_KAL.Location = New System.Drawing.Point(169, 73)
        Me.CB_KAL.Name = "CB_KAL"
        Me.CB_KAL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KAL.Size = New System.Drawing.Size(150, 25)
        Me.CB_KAL.TabIndex = 25
        Me.CB_KAL.Text = "Wie im Angebot"
        Me.CB_KAL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo9.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> <" &
    "br/>Es wird der Angebot's EP (=EP kalkuliert) ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KAL, UltraToolTipInfo9)
        Me.CB_KAL.UseVisualStyleBackColor = True
        '
        'CB_KT
        '
        Me.CB_KT.iBSMerkmal01 = Nothing
        Me.CB_KT.iBSMerkmal02 = Nothing
        Me.CB_KT.Location = New System.Drawing.Point(3, 23)
        Me.CB_KT.Name = "CB_KT"
        Me.CB_KT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KT.Size = New System.Drawing.Size(150, 25)
        Me.CB_KT.TabIndex = 20
        Me.CB_KT.Text = "Mit Kurztexten"
        Me.CB_KT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_KT.UseVisualStyleBackColor = True
        '
        'CB_LT
        '
        Me.CB_LT.iBSMerkmal01 = Nothing
        Me.CB_LT.iBSMerkmal02 = Nothing
        Me.CB_LT.Location = New System.Drawing.Point(335, 23)
        Me.CB_LT.Name = "CB_LT"
        Me.CB_LT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_LT.Size = New System.Drawing.Size(150, 25)
        Me.CB_LT.TabIndex = 22
        Me.CB_LT.Text = "Mit Langtexten"
        Me.CB_LT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo13.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br" &
    "/>Vorhandene Langtexte der Positionen werden ebenfalls gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_LT, UltraToolTipInfo13)
        Me.CB_LT.UseVisualStyleBackColor = True
        '
        'CB_STD
        '
        Me.CB_STD.iBSMerkmal01 = Nothing
        Me.CB_STD.iBSMerkmal02 = Nothing
        Me.CB_STD.Location = New System.Drawing.Point(3, 48)
        Me.CB_STD.Name = "CB_STD"
        Me.CB_STD.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_STD.Size = New System.Drawing.Size(150, 25)
        Me.CB_STD.TabIndex = 23
        Me.CB_STD.Text = "Mit Stundenansatz"
        Me.CB_STD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo14.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br" &
    "/>Der Stundenansatz der Position wird gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_STD, UltraToolTipInfo14)
        Me.CB_STD.UseVisualStyleBackColor = True
        '
        'CB_EP
        '
        Me.CB_EP.iBSMerkmal01 = Nothing
        Me.CB_EP.iBSMerkmal02 = Nothing
        Me.CB_EP.Location = New System.Drawing.Point(3, 73)
        Me.CB_EP.Name = "CB_EP"
        Me.CB_EP.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EP.Size = New System.Drawing.Size(150, 25)
        Me.CB_EP.TabIndex = 24
        Me.CB_EP.Text = "Mit Preisen"
        Me.CB_EP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo16.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> <" &
    "br/>EP und GP der Positionen werden ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EP, UltraToolTipInfo16)
        Me.CB_EP.UseVisualStyleBackColor = True
        '
        'CB_SUM
        '
        Me.CB_SUM.iBSMerkmal01 = Nothing
        Me.CB_SUM.iBSMerkmal02 = Nothing
        Me.CB_SUM.Location = New System.Drawing.Point(3, 98)
        Me.CB_SUM.Name = "CB_SUM"
        Me.CB_SUM.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_SUM.Size = New System.Drawing.Size(150, 25)
        Me.CB_SUM.TabIndex = 27
        Me.CB_SUM.Text = "Gesamtsummen"
        Me.CB_SUM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo19.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> <" &
    "br/>Die Gesamtsummen [Titelsummen....] werden ausgegeben"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SUM, UltraToolTipInfo19)
        Me.CB_SUM.UseVisualStyleBackColor = True
        '
        'CB_VB
        '
        Me.CB_VB.iBSMerkmal01 = Nothing
        Me.CB_VB.iBSMerkmal02 = Nothing
        Me.CB_VB.Location = New System.Drawing.Point(3, 123)
        Me.CB_VB.Name = "CB_VB"
        Me.CB_VB.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_VB.Size = New System.Drawing.Size(150, 25)
        Me.CB_VB.TabIndex = 28
        Me.CB_VB.Text = "Vorbemerkungen"
        Me.CB_VB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo10.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span> <" &
    "br/>Die Vorbemerkungen werden ausgegeben"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VB, UltraToolTipInfo10)
        Me.CB_VB.UseVisualStyleBackColor = True
        '
        'PART
        '
        Me.PART.AutoSize = False
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PART.DisplayLayout.Appearance = Appearance49
        Me.PART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance50.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance50.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.GroupByBox.Appearance = Appearance50
        Appearance51.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance51
        Me.PART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance52.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance52.BackColor2 = System.Drawing.SystemColors.Control
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.PromptAppearance = Appearance52
        Me.PART.DisplayLayout.MaxColScrollRegions = 1
        Me.PART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PART.DisplayLayout.Override.ActiveCellAppearance = Appearance53
        Appearance54.BackColor = System.Drawing.SystemColors.Highlight
        Appearance54.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PART.DisplayLayout.Override.ActiveRowAppearance = Appearance54
        Me.PART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.CardAreaAppearance = Appearance55
        Appearance56.BorderColor = System.Drawing.Color.Silver
        Appearance56.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PART.DisplayLayout.Override.CellAppearance = Appearance56
        Me.PART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PART.DisplayLayout.Override.CellPadding = 0
        Appearance57.BackColor = System.Drawing.SystemColors.Control
        Appearance57.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance57.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance57.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.GroupByRowAppearance = Appearance57
        Appearance58.TextHAlignAsString = "Left"
        Me.PART.DisplayLayout.Override.HeaderAppearance = Appearance58
        Me.PART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.BorderColor = System.Drawing.Color.Silver
        Me.PART.DisplayLayout.Override.RowAppearance = Appearance59
        Me.PART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance60.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance60
        Me.PART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PART.iBSMerkmal01 = Nothing
        Me.PART.iBSMerkmal02 = Nothing
        Me.PART.Location = New System.Drawing.Point(757, 210)
        Me.PART.Name = "PART"
        Me.PART.Size = New System.Drawing.Size(176, 25)
        Me.PART.TabIndex = 337
        Me.PART.Visible = False
        '
        'RTB
        '
        Me.RTB.Location = New System.Drawing.Point(524, 114)
        Me.RTB.Name = "RTB"
        Me.RTB.Size = New System.Drawing.Size(100, 96)
        Me.RTB.TabIndex = 333
        Me.RTB.Text = ""
        Me.RTB.Visible = False
        '
        'OZANZ
        '
        Me.OZANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance61
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance62.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance62.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance62.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance62.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance62
        Appearance63.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance63
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance64.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance64.BackColor2 = System.Drawing.SystemColors.Control
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance64.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance64
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance65
        Appearance66.BackColor = System.Drawing.SystemColors.Highlight
        Appearance66.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance66
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance67
        Appearance68.BorderColor = System.Drawing.Color.Silver
        Appearance68.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance68
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance69.BackColor = System.Drawing.SystemColors.Control
        Appearance69.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance69.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance69.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance69.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance69
        Appearance70.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance70
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance71
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance72.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance72
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.Location = New System.Drawing.Point(500, 66)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(478, 254)
        Me.OZANZ.TabIndex = 328
        Me.OZANZ.TabStop = False
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LB_Druckvorlagen.iBSMerkmal01 = Nothing
        Me.LB_Druckvorlagen.iBSMerkmal02 = Nothing
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(3, 381)
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.LB_Druckvorlagen.Size = New System.Drawing.Size(319, 25)
        Me.LB_Druckvorlagen.TabIndex = 25
        Me.LB_Druckvorlagen.Text = "Druckvorlagen"
        Me.LB_Druckvorlagen.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DRUVOR_KOM
        '
        Me.DRUVOR_KOM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DRUVOR_KOM.AutoSize = False
        Me.DRUVOR_KOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DRUVOR_KOM.iBSAutoSelect = False
        Me.DRUVOR_KOM.iBSFNr = 0
        Me.DRUVOR_KOM.iBSMerkmal01 = Nothing
        Me.DRUVOR_KOM.iBSMerkmal02 = Nothing
        Me.DRUVOR_KOM.iBSPruefStatus = Nothing
        Me.DRUVOR_KOM.iBSSMOD_ok = False
        Me.DRUVOR_KOM.Location = New System.Drawing.Point(338, 409)
        Me.DRUVOR_KOM.MaxLength = 255
        Me.DRUVOR_KOM.Name = "DRUVOR_KOM"
        Me.DRUVOR_KOM.Size = New System.Drawing.Size(315, 25)
        Me.DRUVOR_KOM.TabIndex = 110
        UltraToolTipInfo12.ToolTipText = "Der hier eingegebene Text kann in die Druckvorlage übernommen werden."
        Me.UTOOLTIP.SetUltraToolTip(Me.DRUVOR_KOM, UltraToolTipInfo12)
        '
        'DD_DV
        '
        Me.DD_DV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_DV.AutoSize = False
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Appearance73.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance73
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance74.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance74.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance74.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance74.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance74
        Appearance75.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance75
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance76.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance76.BackColor2 = System.Drawing.SystemColors.Control
        Appearance76.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance76.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance76
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Appearance77.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance77
        Appearance78.BackColor = System.Drawing.SystemColors.Highlight
        Appearance78.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance78
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance79
        Appearance80.BorderColor = System.Drawing.Color.Silver
        Appearance80.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance80
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance81.BackColor = System.Drawing.SystemColors.Control
        Appearance81.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance81.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance81.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance81.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance81
        Appearance82.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance82
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance83.BackColor = System.Drawing.SystemColors.Window
        Appearance83.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance83
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance84.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance84
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(3, 409)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(319, 25)
        Me.DD_DV.TabIndex = 60
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(10, 450)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(40, 25)
        Me.UPB.TabIndex = 330
        Me.UPB.Text = "[Formatted]"
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(662, 450)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(315, 25)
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
        Me.mnuPGM.Size = New System.Drawing.Size(992, 28)
        Me.mnuPGM.TabIndex = 264
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.tsm_UM, Me.ToolStripSeparator13, Me.tsm_NORM, Me.tsm_CENTER, Me.ToolStripSeparator14, Me.tsm_ENDE, Me.ToolStripSeparator11})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(322, 6)
        '
        'tsm_UM
        '
        Me.tsm_UM.Name = "tsm_UM"
        Me.tsm_UM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.tsm_UM.Size = New System.Drawing.Size(325, 24)
        Me.tsm_UM.Text = "Umschalten Positionsanzeige"
        Me.tsm_UM.ToolTipText = "Umschalten zur Liste der Positionen mit der Möglichkeit einzelne Positionen zu Ma" &
    "rkieren."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(322, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(325, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'tsm_CENTER
        '
        Me.tsm_CENTER.CheckOnClick = True
        Me.tsm_CENTER.Name = "tsm_CENTER"
        Me.tsm_CENTER.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsm_CENTER.Size = New System.Drawing.Size(325, 24)
        Me.tsm_CENTER.Text = "Maske immer zentrieren"
        Me.tsm_CENTER.ToolTipText = "Diese Maske wird immer zentriert gesendet."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(322, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(325, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(322, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tsm_NEUE_SEITE, Me.ToolStripSeparator3, Me.tsm_SCHRIST, Me.ToolStripSeparator8})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_NEUE_SEITE
        '
        Me.tsm_NEUE_SEITE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator9, Me.tsm_HSTU, Me.tsm_JSTU, Me.ToolStripSeparator2, Me.tsm_KSTU, Me.ToolStripSeparator10})
        Me.tsm_NEUE_SEITE.Name = "tsm_NEUE_SEITE"
        Me.tsm_NEUE_SEITE.Size = New System.Drawing.Size(204, 24)
        Me.tsm_NEUE_SEITE.Text = "Neue Seite, wenn:"
        Me.tsm_NEUE_SEITE.ToolTipText = "Steuert die Regelung, ob ein Seitenwechsel nach jeder Stufensumme oder nur nach " &
    "der höchsten Stufensumme erfolgt oder garnicht"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(344, 6)
        '
        'tsm_HSTU
        '
        Me.tsm_HSTU.CheckOnClick = True
        Me.tsm_HSTU.Name = "tsm_HSTU"
        Me.tsm_HSTU.Size = New System.Drawing.Size(347, 24)
        Me.tsm_HSTU.Text = "Nach höchster Stufensumme [Los, Titel...]"
        Me.tsm_HSTU.ToolTipText = "Aktiviert: Nach der Stufensumme der höchsten Stufe wird eine neue Seite angefange" &
    "n."
        '
        'tsm_JSTU
        '
        Me.tsm_JSTU.CheckOnClick = True
        Me.tsm_JSTU.Name = "tsm_JSTU"
        Me.tsm_JSTU.Size = New System.Drawing.Size(347, 24)
        Me.tsm_JSTU.Text = "Nach jeder Stufensumme [Los, Titel...]"
        Me.tsm_JSTU.ToolTipText = "Aktiviert: Nach jeder Stufensumme wird eine neue Seite angefangen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(344, 6)
        '
        'tsm_KSTU
        '
        Me.tsm_KSTU.CheckOnClick = True
        Me.tsm_KSTU.Name = "tsm_KSTU"
        Me.tsm_KSTU.Size = New System.Drawing.Size(347, 24)
        Me.tsm_KSTU.Text = "Kein Seitenwechsel nach Stufensumme"
        Me.tsm_KSTU.ToolTipText = "Aktiviert: Keine neue Seite bei einem Stufenwechsel." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(344, 6)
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
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(201, 6)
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
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_UM, Me.ToolStripSeparator5, Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator4, Me.tsb_NORM, Me.tstb_FIRMA, Me.ToolStripSeparator12})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(992, 27)
        Me.toolstripPGM.TabIndex = 265
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_UM
        '
        Me.tsb_UM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_UM.Image = My.Resources.Resources.ref_32
        Me.tsb_UM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_UM.Name = "tsb_UM"
        Me.tsb_UM.Size = New System.Drawing.Size(23, 24)
        Me.tsb_UM.ToolTipText = "Umschalten zwischen Explorer- und Listenanzeige der Positionen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 24)
        Me.tsb_CALC.Text = "Rechner"
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 24)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'tstb_FIRMA
        '
        Me.tstb_FIRMA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tstb_FIRMA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tstb_FIRMA.Name = "tstb_FIRMA"
        Me.tstb_FIRMA.Size = New System.Drawing.Size(300, 27)
        Me.tstb_FIRMA.ToolTipText = "Dieser Firmenname wird (standardmässig) gedruckt."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 27)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(32, 19)
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(338, 450)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(315, 25)
        Me.F7.TabIndex = 101
        Me.F7.Text = "F7: Ende"
        Me.F7.UseVisualStyleBackColor = True
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(10, 450)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(315, 25)
        Me.F5.TabIndex = 102
        Me.F5.Text = "F5: Formulardesigner aufrufen"
        Me.F5.UseVisualStyleBackColor = True
        '
        'KAL113
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(992, 515)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.UPB)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KAL113"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KAL113 - Drucken der Positionen"
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox2.ResumeLayout(False)
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox1.ResumeLayout(False)
        CType(Me.ST5_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST4_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST3_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST2_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST1_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IND_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IND_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.POS_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST5_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST4_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST3_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST2_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST1_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.POS_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PRO.ResumeLayout(False)
        CType(Me.PART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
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
