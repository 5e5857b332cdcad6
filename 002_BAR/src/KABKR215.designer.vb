Partial Class KABKR215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanzulegende Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanzulegende Index", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanzulegende Stufe 1", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanzulegende Stufe 2", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanzulegende Stufe 3", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanzulegende Stufe 4", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanzulegende Stufe 5", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanzulegende Stufe 1", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanzulegende Stufe 2", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanzulegende Stufe 3", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanzulegende Stufe 4", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanzulegende Stufe 5", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABKR215))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.NEU_POS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NEU_IND = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NEU_ST1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NEU_ST2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NEU_ST3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NEU_ST4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NEU_ST5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST1_NR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST2_NR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST3_NR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST4_NR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST5_NR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GB_PO = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.OZ_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LVME_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.PO_DIM_ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PO_LVME = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.PO_LANG_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.PO_LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PO_TEXT_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.PO_TEXT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_ST = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.ST1_TX = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST2_TX = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST3_TX = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST4_TX = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST3_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ST4_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ST1_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ST2_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ST5_TX = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST5_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.REANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.cnm218 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cnm_KABKR215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm218_Editor = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORMx = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_POS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_IND, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_ST1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_ST2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_ST3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_ST4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_ST5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST1_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST2_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST3_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST4_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST5_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GB_PO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PO.SuspendLayout()
        CType(Me.PO_DIM_, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PO_LVME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PO_LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PO_TEXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ST, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ST.SuspendLayout()
        CType(Me.ST1_TX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST2_TX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST3_TX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST4_TX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST5_TX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.REANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'NEU_POS
        '
        Me.NEU_POS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NEU_POS.AutoSize = False
        Me.NEU_POS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_POS.iBSAutoSelect = False
        Me.NEU_POS.iBSFNr = 0
        Me.NEU_POS.iBSMerkmal01 = Nothing
        Me.NEU_POS.iBSMerkmal02 = Nothing
        Me.NEU_POS.iBSPruefStatus = Nothing
        Me.NEU_POS.iBSSMOD_ok = False
        Me.NEU_POS.Location = New System.Drawing.Point(337, 20)
        Me.NEU_POS.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_POS.MaxLength = 8
        Me.NEU_POS.Name = "NEU_POS"
        Me.NEU_POS.Size = New System.Drawing.Size(119, 25)
        Me.NEU_POS.TabIndex = 15
        UltraToolTipInfo5.ToolTipText = "Neuanzulegende Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_POS, UltraToolTipInfo5)
        '
        'NEU_IND
        '
        Me.NEU_IND.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NEU_IND.AutoSize = False
        Me.NEU_IND.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_IND.iBSAutoSelect = False
        Me.NEU_IND.iBSFNr = 0
        Me.NEU_IND.iBSMerkmal01 = Nothing
        Me.NEU_IND.iBSMerkmal02 = Nothing
        Me.NEU_IND.iBSPruefStatus = Nothing
        Me.NEU_IND.iBSSMOD_ok = False
        Me.NEU_IND.Location = New System.Drawing.Point(464, 20)
        Me.NEU_IND.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_IND.MaxLength = 3
        Me.NEU_IND.Name = "NEU_IND"
        Me.NEU_IND.Size = New System.Drawing.Size(40, 25)
        Me.NEU_IND.TabIndex = 16
        UltraToolTipInfo4.ToolTipText = "Neuanzulegende Index"
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_IND, UltraToolTipInfo4)
        '
        'NEU_ST1
        '
        Me.NEU_ST1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NEU_ST1.AutoSize = False
        Me.NEU_ST1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_ST1.iBSAutoSelect = False
        Me.NEU_ST1.iBSFNr = 0
        Me.NEU_ST1.iBSMerkmal01 = Nothing
        Me.NEU_ST1.iBSMerkmal02 = Nothing
        Me.NEU_ST1.iBSPruefStatus = Nothing
        Me.NEU_ST1.iBSSMOD_ok = False
        Me.NEU_ST1.Location = New System.Drawing.Point(289, 20)
        Me.NEU_ST1.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_ST1.MaxLength = 3
        Me.NEU_ST1.Name = "NEU_ST1"
        Me.NEU_ST1.Size = New System.Drawing.Size(40, 25)
        Me.NEU_ST1.TabIndex = 14
        UltraToolTipInfo9.ToolTipText = "Neuanzulegende Stufe 1"
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_ST1, UltraToolTipInfo9)
        '
        'NEU_ST2
        '
        Me.NEU_ST2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NEU_ST2.AutoSize = False
        Me.NEU_ST2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_ST2.iBSAutoSelect = False
        Me.NEU_ST2.iBSFNr = 0
        Me.NEU_ST2.iBSMerkmal01 = Nothing
        Me.NEU_ST2.iBSMerkmal02 = Nothing
        Me.NEU_ST2.iBSPruefStatus = Nothing
        Me.NEU_ST2.iBSSMOD_ok = False
        Me.NEU_ST2.Location = New System.Drawing.Point(241, 20)
        Me.NEU_ST2.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_ST2.MaxLength = 3
        Me.NEU_ST2.Name = "NEU_ST2"
        Me.NEU_ST2.Size = New System.Drawing.Size(40, 25)
        Me.NEU_ST2.TabIndex = 13
        UltraToolTipInfo8.ToolTipText = "Neuanzulegende Stufe 2"
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_ST2, UltraToolTipInfo8)
        '
        'NEU_ST3
        '
        Me.NEU_ST3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NEU_ST3.AutoSize = False
        Me.NEU_ST3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_ST3.iBSAutoSelect = False
        Me.NEU_ST3.iBSFNr = 0
        Me.NEU_ST3.iBSMerkmal01 = Nothing
        Me.NEU_ST3.iBSMerkmal02 = Nothing
        Me.NEU_ST3.iBSPruefStatus = Nothing
        Me.NEU_ST3.iBSSMOD_ok = False
        Me.NEU_ST3.Location = New System.Drawing.Point(193, 20)
        Me.NEU_ST3.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_ST3.MaxLength = 3
        Me.NEU_ST3.Name = "NEU_ST3"
        Me.NEU_ST3.Size = New System.Drawing.Size(40, 25)
        Me.NEU_ST3.TabIndex = 12
        UltraToolTipInfo7.ToolTipText = "Neuanzulegende Stufe 3"
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_ST3, UltraToolTipInfo7)
        '
        'NEU_ST4
        '
        Me.NEU_ST4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NEU_ST4.AutoSize = False
        Me.NEU_ST4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_ST4.iBSAutoSelect = False
        Me.NEU_ST4.iBSFNr = 0
        Me.NEU_ST4.iBSMerkmal01 = Nothing
        Me.NEU_ST4.iBSMerkmal02 = Nothing
        Me.NEU_ST4.iBSPruefStatus = Nothing
        Me.NEU_ST4.iBSSMOD_ok = False
        Me.NEU_ST4.Location = New System.Drawing.Point(145, 20)
        Me.NEU_ST4.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_ST4.MaxLength = 3
        Me.NEU_ST4.Name = "NEU_ST4"
        Me.NEU_ST4.Size = New System.Drawing.Size(40, 25)
        Me.NEU_ST4.TabIndex = 11
        UltraToolTipInfo6.ToolTipText = "Neuanzulegende Stufe 4"
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_ST4, UltraToolTipInfo6)
        '
        'NEU_ST5
        '
        Me.NEU_ST5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NEU_ST5.AutoSize = False
        Me.NEU_ST5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_ST5.iBSAutoSelect = False
        Me.NEU_ST5.iBSFNr = 0
        Me.NEU_ST5.iBSMerkmal01 = Nothing
        Me.NEU_ST5.iBSMerkmal02 = Nothing
        Me.NEU_ST5.iBSPruefStatus = Nothing
        Me.NEU_ST5.iBSSMOD_ok = False
        Me.NEU_ST5.Location = New System.Drawing.Point(97, 20)
        Me.NEU_ST5.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_ST5.MaxLength = 3
        Me.NEU_ST5.Name = "NEU_ST5"
        Me.NEU_ST5.Size = New System.Drawing.Size(40, 25)
        Me.NEU_ST5.TabIndex = 10
        UltraToolTipInfo10.ToolTipText = "Neuanzulegende Stufe 5"
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_ST5, UltraToolTipInfo10)
        '
        'ST1_NR
        '
        Me.ST1_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST1_NR.AutoSize = False
        Me.ST1_NR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST1_NR.iBSAutoSelect = False
        Me.ST1_NR.iBSFNr = 0
        Me.ST1_NR.iBSMerkmal01 = Nothing
        Me.ST1_NR.iBSMerkmal02 = Nothing
        Me.ST1_NR.iBSPruefStatus = Nothing
        Me.ST1_NR.iBSSMOD_ok = False
        Me.ST1_NR.Location = New System.Drawing.Point(97, 145)
        Me.ST1_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_NR.MaxLength = 3
        Me.ST1_NR.Name = "ST1_NR"
        Me.ST1_NR.Size = New System.Drawing.Size(40, 25)
        Me.ST1_NR.TabIndex = 8
        UltraToolTipInfo1.ToolTipText = "Neuanzulegende Stufe 1"
        Me.UTOOLTIP.SetUltraToolTip(Me.ST1_NR, UltraToolTipInfo1)
        '
        'ST2_NR
        '
        Me.ST2_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST2_NR.AutoSize = False
        Me.ST2_NR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST2_NR.iBSAutoSelect = False
        Me.ST2_NR.iBSFNr = 0
        Me.ST2_NR.iBSMerkmal01 = Nothing
        Me.ST2_NR.iBSMerkmal02 = Nothing
        Me.ST2_NR.iBSPruefStatus = Nothing
        Me.ST2_NR.iBSSMOD_ok = False
        Me.ST2_NR.Location = New System.Drawing.Point(97, 111)
        Me.ST2_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_NR.MaxLength = 3
        Me.ST2_NR.Name = "ST2_NR"
        Me.ST2_NR.Size = New System.Drawing.Size(40, 25)
        Me.ST2_NR.TabIndex = 6
        UltraToolTipInfo2.ToolTipText = "Neuanzulegende Stufe 2"
        Me.UTOOLTIP.SetUltraToolTip(Me.ST2_NR, UltraToolTipInfo2)
        '
        'ST3_NR
        '
        Me.ST3_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST3_NR.AutoSize = False
        Me.ST3_NR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST3_NR.iBSAutoSelect = False
        Me.ST3_NR.iBSFNr = 0
        Me.ST3_NR.iBSMerkmal01 = Nothing
        Me.ST3_NR.iBSMerkmal02 = Nothing
        Me.ST3_NR.iBSPruefStatus = Nothing
        Me.ST3_NR.iBSSMOD_ok = False
        Me.ST3_NR.Location = New System.Drawing.Point(97, 78)
        Me.ST3_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_NR.MaxLength = 3
        Me.ST3_NR.Name = "ST3_NR"
        Me.ST3_NR.Size = New System.Drawing.Size(40, 25)
        Me.ST3_NR.TabIndex = 4
        UltraToolTipInfo3.ToolTipText = "Neuanzulegende Stufe 3"
        Me.UTOOLTIP.SetUltraToolTip(Me.ST3_NR, UltraToolTipInfo3)
        '
        'ST4_NR
        '
        Me.ST4_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST4_NR.AutoSize = False
        Me.ST4_NR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST4_NR.iBSAutoSelect = False
        Me.ST4_NR.iBSFNr = 0
        Me.ST4_NR.iBSMerkmal01 = Nothing
        Me.ST4_NR.iBSMerkmal02 = Nothing
        Me.ST4_NR.iBSPruefStatus = Nothing
        Me.ST4_NR.iBSSMOD_ok = False
        Me.ST4_NR.Location = New System.Drawing.Point(97, 44)
        Me.ST4_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_NR.MaxLength = 3
        Me.ST4_NR.Name = "ST4_NR"
        Me.ST4_NR.Size = New System.Drawing.Size(40, 25)
        Me.ST4_NR.TabIndex = 2
        UltraToolTipInfo11.ToolTipText = "Neuanzulegende Stufe 4"
        Me.UTOOLTIP.SetUltraToolTip(Me.ST4_NR, UltraToolTipInfo11)
        '
        'ST5_NR
        '
        Me.ST5_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST5_NR.AutoSize = False
        Me.ST5_NR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST5_NR.iBSAutoSelect = False
        Me.ST5_NR.iBSFNr = 0
        Me.ST5_NR.iBSMerkmal01 = Nothing
        Me.ST5_NR.iBSMerkmal02 = Nothing
        Me.ST5_NR.iBSPruefStatus = Nothing
        Me.ST5_NR.iBSSMOD_ok = False
        Me.ST5_NR.Location = New System.Drawing.Point(97, 10)
        Me.ST5_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_NR.MaxLength = 3
        Me.ST5_NR.Name = "ST5_NR"
        Me.ST5_NR.Size = New System.Drawing.Size(40, 25)
        Me.ST5_NR.TabIndex = 0
        UltraToolTipInfo12.ToolTipText = "Neuanzulegende Stufe 5"
        Me.UTOOLTIP.SetUltraToolTip(Me.ST5_NR, UltraToolTipInfo12)
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 935)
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
        Me.Panel1.Controls.Add(Me.GB_PO)
        Me.Panel1.Controls.Add(Me.GB_ST)
        Me.Panel1.Controls.Add(Me.REANZ)
        Me.Panel1.Controls.Add(Me.OZANZ)
        Me.Panel1.Location = New System.Drawing.Point(0, 32)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1013, 600)
        Me.Panel1.TabIndex = 263
        '
        'GB_PO
        '
        Me.GB_PO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GB_PO.Controls.Add(Me.NEU_POS)
        Me.GB_PO.Controls.Add(Me.NEU_IND)
        Me.GB_PO.Controls.Add(Me.NEU_ST1)
        Me.GB_PO.Controls.Add(Me.NEU_ST2)
        Me.GB_PO.Controls.Add(Me.NEU_ST3)
        Me.GB_PO.Controls.Add(Me.NEU_ST4)
        Me.GB_PO.Controls.Add(Me.NEU_ST5)
        Me.GB_PO.Controls.Add(Me.OZ_Label)
        Me.GB_PO.Controls.Add(Me.LVME_Label)
        Me.GB_PO.Controls.Add(Me.PO_DIM_)
        Me.GB_PO.Controls.Add(Me.PO_LVME)
        Me.GB_PO.Controls.Add(Me.PO_LANG_Label)
        Me.GB_PO.Controls.Add(Me.PO_LANG)
        Me.GB_PO.Controls.Add(Me.PO_TEXT_Label)
        Me.GB_PO.Controls.Add(Me.PO_TEXT)
        Me.GB_PO.iBSHilfe_Einsprung = Nothing
        Me.GB_PO.iBSMerkmal01 = Nothing
        Me.GB_PO.iBSMerkmal02 = Nothing
        Me.GB_PO.Location = New System.Drawing.Point(7, 191)
        Me.GB_PO.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PO.Name = "GB_PO"
        Me.GB_PO.Size = New System.Drawing.Size(516, 402)
        Me.GB_PO.TabIndex = 257
        '
        'OZ_Label
        '
        Me.OZ_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OZ_Label.iBSMerkmal01 = Nothing
        Me.OZ_Label.iBSMerkmal02 = Nothing
        Me.OZ_Label.Location = New System.Drawing.Point(8, 20)
        Me.OZ_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OZ_Label.Name = "OZ_Label"
        Me.OZ_Label.Size = New System.Drawing.Size(69, 25)
        Me.OZ_Label.TabIndex = 266
        Me.OZ_Label.Text = "Neue OZ"
        Me.OZ_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LVME_Label
        '
        Me.LVME_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LVME_Label.iBSMerkmal01 = Nothing
        Me.LVME_Label.iBSMerkmal02 = Nothing
        Me.LVME_Label.Location = New System.Drawing.Point(8, 64)
        Me.LVME_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LVME_Label.Name = "LVME_Label"
        Me.LVME_Label.Size = New System.Drawing.Size(81, 25)
        Me.LVME_Label.TabIndex = 3
        Me.LVME_Label.Text = "Menge/ME"
        Me.LVME_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PO_DIM_
        '
        Me.PO_DIM_.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PO_DIM_.AutoSize = False
        Me.PO_DIM_.iBSAutoSelect = False
        Me.PO_DIM_.iBSFNr = 0
        Me.PO_DIM_.iBSMerkmal01 = Nothing
        Me.PO_DIM_.iBSMerkmal02 = Nothing
        Me.PO_DIM_.iBSPruefStatus = Nothing
        Me.PO_DIM_.iBSSMOD_ok = False
        Me.PO_DIM_.Location = New System.Drawing.Point(231, 64)
        Me.PO_DIM_.Margin = New System.Windows.Forms.Padding(4)
        Me.PO_DIM_.MaxLength = 4
        Me.PO_DIM_.Name = "PO_DIM_"
        Me.PO_DIM_.Size = New System.Drawing.Size(72, 25)
        Me.PO_DIM_.TabIndex = 18
        '
        'PO_LVME
        '
        Me.PO_LVME.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PO_LVME.AutoSize = False
        Me.PO_LVME.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PO_LVME.iBSAutoSelect = True
        Me.PO_LVME.iBSFNr = 0
        Me.PO_LVME.iBSMerkmal01 = Nothing
        Me.PO_LVME.iBSMerkmal02 = Nothing
        Me.PO_LVME.iBSPruefStatus = Nothing
        Me.PO_LVME.iBSSMOD_ok = False
        Me.PO_LVME.Location = New System.Drawing.Point(97, 64)
        Me.PO_LVME.Margin = New System.Windows.Forms.Padding(4)
        Me.PO_LVME.MaskInput = "-nnn,nnn,nnn.nnn"
        Me.PO_LVME.Name = "PO_LVME"
        Me.PO_LVME.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.PO_LVME.Size = New System.Drawing.Size(133, 25)
        Me.PO_LVME.TabIndex = 17
        Me.PO_LVME.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'PO_LANG_Label
        '
        Me.PO_LANG_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PO_LANG_Label.iBSMerkmal01 = Nothing
        Me.PO_LANG_Label.iBSMerkmal02 = Nothing
        Me.PO_LANG_Label.Location = New System.Drawing.Point(8, 164)
        Me.PO_LANG_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PO_LANG_Label.Name = "PO_LANG_Label"
        Me.PO_LANG_Label.Size = New System.Drawing.Size(67, 25)
        Me.PO_LANG_Label.TabIndex = 257
        Me.PO_LANG_Label.Text = "Langtext"
        Me.PO_LANG_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PO_LANG
        '
        Me.PO_LANG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PO_LANG.AutoSize = False
        Me.PO_LANG.iBSAutoSelect = True
        Me.PO_LANG.iBSFNr = 0
        Me.PO_LANG.iBSMerkmal01 = Nothing
        Me.PO_LANG.iBSMerkmal02 = Nothing
        Me.PO_LANG.iBSPruefStatus = Nothing
        Me.PO_LANG.iBSSMOD_ok = False
        Me.PO_LANG.Location = New System.Drawing.Point(97, 164)
        Me.PO_LANG.Margin = New System.Windows.Forms.Padding(4)
        Me.PO_LANG.Multiline = True
        Me.PO_LANG.Name = "PO_LANG"
        Me.PO_LANG.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.PO_LANG.Size = New System.Drawing.Size(407, 227)
        Me.PO_LANG.TabIndex = 20
        '
        'PO_TEXT_Label
        '
        Me.PO_TEXT_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PO_TEXT_Label.iBSMerkmal01 = Nothing
        Me.PO_TEXT_Label.iBSMerkmal02 = Nothing
        Me.PO_TEXT_Label.Location = New System.Drawing.Point(8, 90)
        Me.PO_TEXT_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PO_TEXT_Label.Name = "PO_TEXT_Label"
        Me.PO_TEXT_Label.Size = New System.Drawing.Size(67, 25)
        Me.PO_TEXT_Label.TabIndex = 254
        Me.PO_TEXT_Label.Text = "Kurztext"
        Me.PO_TEXT_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PO_TEXT
        '
        Me.PO_TEXT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PO_TEXT.AutoSize = False
        Me.PO_TEXT.iBSAutoSelect = True
        Me.PO_TEXT.iBSFNr = 0
        Me.PO_TEXT.iBSMerkmal01 = Nothing
        Me.PO_TEXT.iBSMerkmal02 = Nothing
        Me.PO_TEXT.iBSPruefStatus = Nothing
        Me.PO_TEXT.iBSSMOD_ok = False
        Me.PO_TEXT.Location = New System.Drawing.Point(97, 90)
        Me.PO_TEXT.Margin = New System.Windows.Forms.Padding(4)
        Me.PO_TEXT.MaxLength = 255
        Me.PO_TEXT.Multiline = True
        Me.PO_TEXT.Name = "PO_TEXT"
        Me.PO_TEXT.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.PO_TEXT.Size = New System.Drawing.Size(407, 74)
        Me.PO_TEXT.TabIndex = 19
        Me.PO_TEXT.WordWrap = False
        '
        'GB_ST
        '
        Me.GB_ST.Controls.Add(Me.ST1_TX)
        Me.GB_ST.Controls.Add(Me.ST2_TX)
        Me.GB_ST.Controls.Add(Me.ST3_TX)
        Me.GB_ST.Controls.Add(Me.ST4_TX)
        Me.GB_ST.Controls.Add(Me.ST1_NR)
        Me.GB_ST.Controls.Add(Me.ST2_NR)
        Me.GB_ST.Controls.Add(Me.ST3_NR)
        Me.GB_ST.Controls.Add(Me.ST4_NR)
        Me.GB_ST.Controls.Add(Me.ST3_Label)
        Me.GB_ST.Controls.Add(Me.ST4_Label)
        Me.GB_ST.Controls.Add(Me.ST1_Label)
        Me.GB_ST.Controls.Add(Me.ST2_Label)
        Me.GB_ST.Controls.Add(Me.ST5_TX)
        Me.GB_ST.Controls.Add(Me.ST5_NR)
        Me.GB_ST.Controls.Add(Me.ST5_Label)
        Me.GB_ST.iBSHilfe_Einsprung = Nothing
        Me.GB_ST.iBSMerkmal01 = Nothing
        Me.GB_ST.iBSMerkmal02 = Nothing
        Me.GB_ST.Location = New System.Drawing.Point(7, 9)
        Me.GB_ST.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ST.Name = "GB_ST"
        Me.GB_ST.Size = New System.Drawing.Size(516, 178)
        Me.GB_ST.TabIndex = 256
        '
        'ST1_TX
        '
        Me.ST1_TX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST1_TX.iBSAutoSelect = False
        Me.ST1_TX.iBSFNr = 0
        Me.ST1_TX.iBSMerkmal01 = Nothing
        Me.ST1_TX.iBSMerkmal02 = Nothing
        Me.ST1_TX.iBSPruefStatus = Nothing
        Me.ST1_TX.iBSSMOD_ok = False
        Me.ST1_TX.Location = New System.Drawing.Point(137, 145)
        Me.ST1_TX.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_TX.MaxLength = 255
        Me.ST1_TX.Multiline = True
        Me.ST1_TX.Name = "ST1_TX"
        Me.ST1_TX.Size = New System.Drawing.Size(368, 25)
        Me.ST1_TX.TabIndex = 9
        '
        'ST2_TX
        '
        Me.ST2_TX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST2_TX.iBSAutoSelect = False
        Me.ST2_TX.iBSFNr = 0
        Me.ST2_TX.iBSMerkmal01 = Nothing
        Me.ST2_TX.iBSMerkmal02 = Nothing
        Me.ST2_TX.iBSPruefStatus = Nothing
        Me.ST2_TX.iBSSMOD_ok = False
        Me.ST2_TX.Location = New System.Drawing.Point(137, 111)
        Me.ST2_TX.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_TX.MaxLength = 255
        Me.ST2_TX.Multiline = True
        Me.ST2_TX.Name = "ST2_TX"
        Me.ST2_TX.Size = New System.Drawing.Size(368, 25)
        Me.ST2_TX.TabIndex = 7
        '
        'ST3_TX
        '
        Me.ST3_TX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST3_TX.iBSAutoSelect = False
        Me.ST3_TX.iBSFNr = 0
        Me.ST3_TX.iBSMerkmal01 = Nothing
        Me.ST3_TX.iBSMerkmal02 = Nothing
        Me.ST3_TX.iBSPruefStatus = Nothing
        Me.ST3_TX.iBSSMOD_ok = False
        Me.ST3_TX.Location = New System.Drawing.Point(137, 78)
        Me.ST3_TX.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_TX.MaxLength = 255
        Me.ST3_TX.Multiline = True
        Me.ST3_TX.Name = "ST3_TX"
        Me.ST3_TX.Size = New System.Drawing.Size(368, 25)
        Me.ST3_TX.TabIndex = 5
        '
        'ST4_TX
        '
        Me.ST4_TX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST4_TX.iBSAutoSelect = False
        Me.ST4_TX.iBSFNr = 0
        Me.ST4_TX.iBSMerkmal01 = Nothing
        Me.ST4_TX.iBSMerkmal02 = Nothing
        Me.ST4_TX.iBSPruefStatus = Nothing
        Me.ST4_TX.iBSSMOD_ok = False
        Me.ST4_TX.Location = New System.Drawing.Point(137, 44)
        Me.ST4_TX.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_TX.MaxLength = 255
        Me.ST4_TX.Multiline = True
        Me.ST4_TX.Name = "ST4_TX"
        Me.ST4_TX.Size = New System.Drawing.Size(368, 25)
        Me.ST4_TX.TabIndex = 3
        '
        'ST3_Label
        '
        Me.ST3_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ST3_Label.iBSMerkmal01 = Nothing
        Me.ST3_Label.iBSMerkmal02 = Nothing
        Me.ST3_Label.Location = New System.Drawing.Point(8, 78)
        Me.ST3_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ST3_Label.Name = "ST3_Label"
        Me.ST3_Label.Size = New System.Drawing.Size(69, 25)
        Me.ST3_Label.TabIndex = 267
        Me.ST3_Label.Text = "Stufe 3"
        Me.ST3_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ST4_Label
        '
        Me.ST4_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ST4_Label.iBSMerkmal01 = Nothing
        Me.ST4_Label.iBSMerkmal02 = Nothing
        Me.ST4_Label.Location = New System.Drawing.Point(8, 44)
        Me.ST4_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ST4_Label.Name = "ST4_Label"
        Me.ST4_Label.Size = New System.Drawing.Size(69, 25)
        Me.ST4_Label.TabIndex = 266
        Me.ST4_Label.Text = "Stufe 4"
        Me.ST4_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ST1_Label
        '
        Me.ST1_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ST1_Label.iBSMerkmal01 = Nothing
        Me.ST1_Label.iBSMerkmal02 = Nothing
        Me.ST1_Label.Location = New System.Drawing.Point(8, 145)
        Me.ST1_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ST1_Label.Name = "ST1_Label"
        Me.ST1_Label.Size = New System.Drawing.Size(69, 25)
        Me.ST1_Label.TabIndex = 265
        Me.ST1_Label.Text = "Stufe 1"
        Me.ST1_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ST2_Label
        '
        Me.ST2_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ST2_Label.iBSMerkmal01 = Nothing
        Me.ST2_Label.iBSMerkmal02 = Nothing
        Me.ST2_Label.Location = New System.Drawing.Point(8, 111)
        Me.ST2_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ST2_Label.Name = "ST2_Label"
        Me.ST2_Label.Size = New System.Drawing.Size(69, 25)
        Me.ST2_Label.TabIndex = 264
        Me.ST2_Label.Text = "Stufe 2"
        Me.ST2_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ST5_TX
        '
        Me.ST5_TX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST5_TX.iBSAutoSelect = False
        Me.ST5_TX.iBSFNr = 0
        Me.ST5_TX.iBSMerkmal01 = Nothing
        Me.ST5_TX.iBSMerkmal02 = Nothing
        Me.ST5_TX.iBSPruefStatus = Nothing
        Me.ST5_TX.iBSSMOD_ok = False
        Me.ST5_TX.Location = New System.Drawing.Point(137, 10)
        Me.ST5_TX.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_TX.MaxLength = 255
        Me.ST5_TX.Multiline = True
        Me.ST5_TX.Name = "ST5_TX"
        Me.ST5_TX.Size = New System.Drawing.Size(368, 25)
        Me.ST5_TX.TabIndex = 1
        '
        'ST5_Label
        '
        Me.ST5_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ST5_Label.iBSMerkmal01 = Nothing
        Me.ST5_Label.iBSMerkmal02 = Nothing
        Me.ST5_Label.Location = New System.Drawing.Point(8, 10)
        Me.ST5_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ST5_Label.Name = "ST5_Label"
        Me.ST5_Label.Size = New System.Drawing.Size(69, 25)
        Me.ST5_Label.TabIndex = 261
        Me.ST5_Label.Text = "Stufe 5"
        Me.ST5_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'REANZ
        '
        Me.REANZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.REANZ.DisplayLayout.Appearance = Appearance21
        Me.REANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.REANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance7.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance7.BorderColor = System.Drawing.SystemColors.Window
        Me.REANZ.DisplayLayout.GroupByBox.Appearance = Appearance7
        Appearance8.ForeColor = System.Drawing.SystemColors.GrayText
        Me.REANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance8
        Me.REANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance14.BackColor2 = System.Drawing.SystemColors.Control
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance14.ForeColor = System.Drawing.SystemColors.GrayText
        Me.REANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance14
        Me.REANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.REANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.REANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance11
        Appearance10.BackColor = System.Drawing.SystemColors.Highlight
        Appearance10.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.REANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance10
        Me.REANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.REANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Me.REANZ.DisplayLayout.Override.CardAreaAppearance = Appearance6
        Appearance1.BorderColor = System.Drawing.Color.Silver
        Appearance1.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.REANZ.DisplayLayout.Override.CellAppearance = Appearance1
        Me.REANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.REANZ.DisplayLayout.Override.CellPadding = 0
        Appearance17.BackColor = System.Drawing.SystemColors.Control
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.REANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance17
        Appearance2.TextHAlignAsString = "Left"
        Me.REANZ.DisplayLayout.Override.HeaderAppearance = Appearance2
        Me.REANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.REANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Me.REANZ.DisplayLayout.Override.RowAppearance = Appearance4
        Me.REANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLight
        Me.REANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance16
        Me.REANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.REANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.REANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.REANZ.iBSHilfe_Einsprung = Nothing
        Me.REANZ.iBSMerkmal01 = Nothing
        Me.REANZ.iBSMerkmal02 = Nothing
        Me.REANZ.Location = New System.Drawing.Point(527, 388)
        Me.REANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.REANZ.Name = "REANZ"
        Me.REANZ.Size = New System.Drawing.Size(485, 209)
        Me.REANZ.TabIndex = 17
        '
        'OZANZ
        '
        Me.OZANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance15
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance23.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance23
        Appearance24.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance24
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance25.BackColor2 = System.Drawing.SystemColors.Control
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance25.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance25
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance26
        Appearance27.BackColor = System.Drawing.SystemColors.Highlight
        Appearance27.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance27
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance28
        Appearance29.BorderColor = System.Drawing.Color.Silver
        Appearance29.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance29
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance30.BackColor = System.Drawing.SystemColors.Control
        Appearance30.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance30.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance30.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance30
        Appearance31.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance31
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance32
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance33.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance33
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.Location = New System.Drawing.Point(527, 0)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(485, 388)
        Me.OZANZ.TabIndex = 16
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.Color.Silver
        Me.F8.Location = New System.Drawing.Point(774, 636)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(237, 25)
        Me.F8.TabIndex = 267
        Me.F8.Text = "F8: OK"
        Me.F8.UseVisualStyleBackColor = False
        '
        'cnm218
        '
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm_KABKR215, Me.cnm218_Editor})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(132, 52)
        '
        'cnm_KABKR215
        '
        Me.cnm_KABKR215.Image = Global.BAR.My.Resources.Resources.calc_32
        Me.cnm_KABKR215.Name = "cnm_KABKR215"
        Me.cnm_KABKR215.Size = New System.Drawing.Size(131, 24)
        Me.cnm_KABKR215.Text = "Rechner"
        '
        'cnm218_Editor
        '
        Me.cnm218_Editor.Name = "cnm218_Editor"
        Me.cnm218_Editor.Size = New System.Drawing.Size(131, 24)
        Me.cnm218_Editor.Text = "Editor"
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.Size = New System.Drawing.Size(166, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grösse und Maskenteiler normieren"
        '
        'tsmiMaskeBeenden
        '
        Me.tsmiMaskeBeenden.Image = CType(resources.GetObject("tsmiMaskeBeenden.Image"), System.Drawing.Image)
        Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
        Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(166, 22)
        Me.tsmiMaskeBeenden.Text = "&Beenden"
        Me.tsmiMaskeBeenden.ToolTipText = "Programmende"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItem1.Text = "Maske normieren"
        Me.ToolStripMenuItem1.ToolTipText = "Grösse und Maskenteiler normieren"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = CType(resources.GetObject("ToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItem2.Text = "&Beenden"
        Me.ToolStripMenuItem2.ToolTipText = "Programmende"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItem3.Text = "Maske normieren"
        Me.ToolStripMenuItem3.ToolTipText = "Grösse und Maskenteiler normieren"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = CType(resources.GetObject("ToolStripMenuItem4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItem4.Text = "&Beenden"
        Me.ToolStripMenuItem4.ToolTipText = "Programmende"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFunktion, Me.tsm_OPTIONEN, Me.tsm_HILFE, Me.tsb_NORM})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1021, 28)
        Me.mnuPGM.TabIndex = 287
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmFunktion
        '
        Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.tsm_NORMx, Me.ToolStripSeparator4, Me.tsm_ENDE, Me.ToolStripSeparator5})
        Me.tsmFunktion.Name = "tsmFunktion"
        Me.tsmFunktion.Size = New System.Drawing.Size(93, 24)
        Me.tsmFunktion.Text = "Funktionen"
        Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_NORMx
        '
        Me.tsm_NORMx.Name = "tsm_NORMx"
        Me.tsm_NORMx.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORMx.Size = New System.Drawing.Size(239, 24)
        Me.tsm_NORMx.Text = "Maske normieren"
        Me.tsm_NORMx.ToolTipText = "Grösse und Maskenteiler normieren"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(236, 6)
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.tsm_POLI, Me.ToolStripSeparator2, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator1})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(204, 6)
        '
        'tsm_POLI
        '
        Me.tsm_POLI.CheckOnClick = True
        Me.tsm_POLI.Name = "tsm_POLI"
        Me.tsm_POLI.Size = New System.Drawing.Size(207, 24)
        Me.tsm_POLI.Text = "Anzeige LV als Liste"
        Me.tsm_POLI.ToolTipText = "Aktiviert: Das LV wird generell als Liste angezeigt."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(204, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(207, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(207, 24)
        Me.tsm_TT.Text = "Quicktipp anzeigen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(204, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tsm_INFO, Me.tsm_FAVI, Me.ToolStripSeparator8})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(28, 24)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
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
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = Global.BAR.My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 21)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(3, 636)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(515, 25)
        Me.UPB.TabIndex = 295
        Me.UPB.Text = "[Formatted]"
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(535, 636)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(239, 25)
        Me.F7.TabIndex = 836
        Me.F7.Text = "F7: Ende"
        Me.F7.UseVisualStyleBackColor = True
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(157, 6)
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(157, 6)
        '
        'KABKR215
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1021, 700)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KABKR215"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABKR215 - Kopiere in Referenzprojekt"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_POS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_IND, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_ST1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_ST2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_ST3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_ST4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_ST5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST1_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST2_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST3_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST4_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST5_NR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GB_PO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PO.ResumeLayout(False)
        CType(Me.PO_DIM_, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PO_LVME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PO_LANG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PO_TEXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ST, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ST.ResumeLayout(False)
        Me.GB_ST.PerformLayout()
        CType(Me.ST1_TX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST2_TX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST3_TX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST4_TX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST5_TX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.REANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
