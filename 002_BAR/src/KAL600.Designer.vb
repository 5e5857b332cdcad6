Partial Class KAL600
    Inherits CYLARIA.ENTW.iBS.iBSForm


    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo58 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        EP = New System.Windows.Forms.ErrorProvider(components)
        tipFTaste = New System.Windows.Forms.ToolTip(components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GB_6 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B6_GML = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B6_SUM_GES = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B6_SON_SUM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B6_SON_PRO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B6_NNF_SUM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B6_NNF_PRO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B6_KGW_SUM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B6_KGW_PRO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.IBSLabel43 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel42 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel41 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel39 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel37 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel40 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B3_SU_VZUL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_VZUL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_SU_SZUL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_SZUL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_SU_LZUL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_LZUL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_SU_EZUL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_EZUL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_SU_FSTD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_FSTD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_SU_SSTD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_SSTD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_SU_NSTD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_NSTD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_GML = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_SU_GES = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_SU_USTD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B3_USTD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel55 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel54 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel53 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel52 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel51 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel50 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel48 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel47 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel46 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel44 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel36 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel38 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel45 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel49 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B2_GML = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B2_SU_ERH = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B2_LE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B2_BZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B2_BZN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel35 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_5 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B5_GML = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_PRO_SUM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_PRO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_ZWI = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_NKO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_STD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_NKO_SUM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_VPF_SUM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_FKO_SUM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_RZV_SUM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_REG_SUM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_VPF_AKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_FKO_AKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_RZV_AKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_REG_AKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_VPF_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_FKO_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_RZV_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_REG_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_AUS_SUM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_AUS_AKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B5_AUS_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel34 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel33 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel32 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel31 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel30 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel29 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel28 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel27 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel26 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel25 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel24 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel23 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel22 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel21 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_4 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B4_GML = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B4_SU_SOZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B4_SOZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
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
        Me.GB_1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B1_GML = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_SU_GES = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_SU_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L1_GES = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L1_LON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L1_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L2_GES = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L2_LON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L2_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L3_GES = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L3_LON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L3_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L4_GES = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L4_LON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L4_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L5_GES = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L5_LON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L5_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L6_GES = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L6_LON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_L6_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_A3_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B1_A3_GES = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B1_A3_LON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.OZ_Label = New CYLARIA.ENTW.iBS.iBSLabel()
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
        Me.tsm_UML = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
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
        CType(Me.GB_6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_6.SuspendLayout()
        CType(Me.B6_GML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B6_SUM_GES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B6_SON_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B6_SON_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B6_NNF_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B6_NNF_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B6_KGW_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B6_KGW_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_3.SuspendLayout()
        CType(Me.B3_SU_VZUL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_VZUL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_SU_SZUL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_SZUL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_SU_LZUL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_LZUL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_SU_EZUL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_EZUL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_SU_FSTD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_FSTD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_SU_SSTD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_SSTD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_SU_NSTD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_NSTD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_GML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_SU_GES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_SU_USTD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B3_USTD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_2.SuspendLayout()
        CType(Me.B2_GML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B2_SU_ERH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B2_LE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B2_BZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B2_BZN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_5.SuspendLayout()
        CType(Me.B5_GML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_PRO_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_ZWI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_NKO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_STD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_NKO_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_VPF_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_FKO_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_RZV_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_REG_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_VPF_AKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_FKO_AKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_RZV_AKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_REG_AKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_VPF_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_FKO_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_RZV_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_REG_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_AUS_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_AUS_AKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B5_AUS_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_4.SuspendLayout()
        CType(Me.B4_GML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B4_SU_SOZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B4_SOZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox2.SuspendLayout()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_1.SuspendLayout()
        CType(Me.B1_GML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_SU_GES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_SU_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L1_GES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L1_LON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L1_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L2_GES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L2_LON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L2_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L3_GES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L3_LON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L3_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L4_GES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L4_LON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L4_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L5_GES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L5_LON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L5_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L6_GES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L6_LON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_L6_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_A3_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_A3_GES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.B1_A3_LON, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 1118)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = true
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GB_6)
        Me.Panel1.Controls.Add(Me.GB_3)
        Me.Panel1.Controls.Add(Me.GB_2)
        Me.Panel1.Controls.Add(Me.GB_5)
        Me.Panel1.Controls.Add(Me.GB_4)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox2)
        Me.Panel1.Controls.Add(Me.GB_1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1182, 809)
        Me.Panel1.TabIndex = 263
        '
        'GB_6
        '
        Me.GB_6.Controls.Add(Me.B6_GML)
        Me.GB_6.Controls.Add(Me.B6_SUM_GES)
        Me.GB_6.Controls.Add(Me.B6_SON_SUM)
        Me.GB_6.Controls.Add(Me.B6_SON_PRO)
        Me.GB_6.Controls.Add(Me.B6_NNF_SUM)
        Me.GB_6.Controls.Add(Me.B6_NNF_PRO)
        Me.GB_6.Controls.Add(Me.B6_KGW_SUM)
        Me.GB_6.Controls.Add(Me.B6_KGW_PRO)
        Me.GB_6.Controls.Add(Me.GroupBox3)
        Me.GB_6.Controls.Add(Me.IBSLabel43)
        Me.GB_6.Controls.Add(Me.IBSLabel42)
        Me.GB_6.Controls.Add(Me.IBSLabel41)
        Me.GB_6.Controls.Add(Me.IBSLabel39)
        Me.GB_6.Controls.Add(Me.IBSLabel37)
        Me.GB_6.Controls.Add(Me.IBSLabel40)
        Me.GB_6.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.GB_6.iBSHilfe_Einsprung = Nothing
        Me.GB_6.iBSMerkmal01 = Nothing
        Me.GB_6.iBSMerkmal02 = Nothing
        Me.GB_6.Location = New System.Drawing.Point(590, 453)
        Me.GB_6.Name = "GB_6"
        Me.GB_6.Size = New System.Drawing.Size(570, 213)
        Me.GB_6.TabIndex = 419
        Me.GB_6.Text = "6 Umlagen [U]"
        '
        'B6_GML
        '
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(128,Byte),Integer))
        Appearance1.TextHAlignAsString = "Right"
        Me.B6_GML.Appearance = Appearance1
        Me.B6_GML.AutoSize = false
        Me.B6_GML.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(128,Byte),Integer))
        Me.B6_GML.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.B6_GML.iBSAutoSelect = false
        Me.B6_GML.iBSFNr = 0
        Me.B6_GML.iBSMerkmal01 = Nothing
        Me.B6_GML.iBSMerkmal02 = Nothing
        Me.B6_GML.iBSPruefStatus = Nothing
        Me.B6_GML.iBSSMOD_ok = false
        Me.B6_GML.Location = New System.Drawing.Point(483, 174)
        Me.B6_GML.Margin = New System.Windows.Forms.Padding(4)
        Me.B6_GML.Name = "B6_GML"
        Me.B6_GML.ReadOnly = true
        Me.B6_GML.Size = New System.Drawing.Size(80, 25)
        Me.B6_GML.TabIndex = 414
        UltraToolTipInfo1.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B6_GML, UltraToolTipInfo1)
        '
        'B6_SUM_GES
        '
        Appearance22.TextHAlignAsString = "Right"
        Me.B6_SUM_GES.Appearance = Appearance22
        Me.B6_SUM_GES.AutoSize = false
        Me.B6_SUM_GES.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.B6_SUM_GES.iBSAutoSelect = false
        Me.B6_SUM_GES.iBSFNr = 0
        Me.B6_SUM_GES.iBSMerkmal01 = Nothing
        Me.B6_SUM_GES.iBSMerkmal02 = Nothing
        Me.B6_SUM_GES.iBSPruefStatus = Nothing
        Me.B6_SUM_GES.iBSSMOD_ok = false
        Me.B6_SUM_GES.Location = New System.Drawing.Point(483, 119)
        Me.B6_SUM_GES.Margin = New System.Windows.Forms.Padding(4)
        Me.B6_SUM_GES.Name = "B6_SUM_GES"
        Me.B6_SUM_GES.ReadOnly = true
        Me.B6_SUM_GES.Size = New System.Drawing.Size(80, 25)
        Me.B6_SUM_GES.TabIndex = 413
        UltraToolTipInfo18.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B6_SUM_GES, UltraToolTipInfo18)
        '
        'B6_SON_SUM
        '
        Appearance23.TextHAlignAsString = "Right"
        Me.B6_SON_SUM.Appearance = Appearance23
        Me.B6_SON_SUM.AutoSize = false
        Me.B6_SON_SUM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.B6_SON_SUM.iBSAutoSelect = false
        Me.B6_SON_SUM.iBSFNr = 0
        Me.B6_SON_SUM.iBSMerkmal01 = Nothing
        Me.B6_SON_SUM.iBSMerkmal02 = Nothing
        Me.B6_SON_SUM.iBSPruefStatus = Nothing
        Me.B6_SON_SUM.iBSSMOD_ok = false
        Me.B6_SON_SUM.Location = New System.Drawing.Point(483, 94)
        Me.B6_SON_SUM.Margin = New System.Windows.Forms.Padding(4)
        Me.B6_SON_SUM.Name = "B6_SON_SUM"
        Me.B6_SON_SUM.ReadOnly = true
        Me.B6_SON_SUM.Size = New System.Drawing.Size(80, 25)
        Me.B6_SON_SUM.TabIndex = 412
        UltraToolTipInfo19.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B6_SON_SUM, UltraToolTipInfo19)
        '
        'B6_SON_PRO
        '
        Appearance67.TextHAlignAsString = "Right"
        Me.B6_SON_PRO.Appearance = Appearance67
        Me.B6_SON_PRO.AutoSize = false
        Me.B6_SON_PRO.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.B6_SON_PRO.iBSAutoSelect = false
        Me.B6_SON_PRO.iBSFNr = 0
        Me.B6_SON_PRO.iBSMerkmal01 = Nothing
        Me.B6_SON_PRO.iBSMerkmal02 = Nothing
        Me.B6_SON_PRO.iBSPruefStatus = Nothing
        Me.B6_SON_PRO.iBSSMOD_ok = false
        Me.B6_SON_PRO.Location = New System.Drawing.Point(385, 94)
        Me.B6_SON_PRO.Margin = New System.Windows.Forms.Padding(4)
        Me.B6_SON_PRO.Name = "B6_SON_PRO"
        Me.B6_SON_PRO.Size = New System.Drawing.Size(80, 25)
        Me.B6_SON_PRO.TabIndex = 42
        UltraToolTipInfo42.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B6_SON_PRO, UltraToolTipInfo42)
        '
        'B6_NNF_SUM
        '
        Appearance68.TextHAlignAsString = "Right"
        Me.B6_NNF_SUM.Appearance = Appearance68
        Me.B6_NNF_SUM.AutoSize = false
        Me.B6_NNF_SUM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.B6_NNF_SUM.iBSAutoSelect = false
        Me.B6_NNF_SUM.iBSFNr = 0
        Me.B6_NNF_SUM.iBSMerkmal01 = Nothing
        Me.B6_NNF_SUM.iBSMerkmal02 = Nothing
        Me.B6_NNF_SUM.iBSPruefStatus = Nothing
        Me.B6_NNF_SUM.iBSSMOD_ok = false
        Me.B6_NNF_SUM.Location = New System.Drawing.Point(483, 69)
        Me.B6_NNF_SUM.Margin = New System.Windows.Forms.Padding(4)
        Me.B6_NNF_SUM.Name = "B6_NNF_SUM"
        Me.B6_NNF_SUM.ReadOnly = true
        Me.B6_NNF_SUM.Size = New System.Drawing.Size(80, 25)
        Me.B6_NNF_SUM.TabIndex = 410
        UltraToolTipInfo43.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B6_NNF_SUM, UltraToolTipInfo43)
        '
        'B6_NNF_PRO
        '
        Appearance93.TextHAlignAsString = "Right"
        Me.B6_NNF_PRO.Appearance = Appearance93
        Me.B6_NNF_PRO.AutoSize = false
        Me.B6_NNF_PRO.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.B6_NNF_PRO.iBSAutoSelect = false
        Me.B6_NNF_PRO.iBSFNr = 0
        Me.B6_NNF_PRO.iBSMerkmal01 = Nothing
        Me.B6_NNF_PRO.iBSMerkmal02 = Nothing
        Me.B6_NNF_PRO.iBSPruefStatus = Nothing
        Me.B6_NNF_PRO.iBSSMOD_ok = false
        Me.B6_NNF_PRO.Location = New System.Drawing.Point(385, 69)
        Me.B6_NNF_PRO.Margin = New System.Windows.Forms.Padding(4)
        Me.B6_NNF_PRO.Name = "B6_NNF_PRO"
        Me.B6_NNF_PRO.Size = New System.Drawing.Size(80, 25)
        Me.B6_NNF_PRO.TabIndex = 41
        UltraToolTipInfo48.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B6_NNF_PRO, UltraToolTipInfo48)
        '
        'B6_KGW_SUM
        '
        Appearance94.TextHAlignAsString = "Right"
        Me.B6_KGW_SUM.Appearance = Appearance94
        Me.B6_KGW_SUM.AutoSize = false
        Me.B6_KGW_SUM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.B6_KGW_SUM.iBSAutoSelect = false
        Me.B6_KGW_SUM.iBSFNr = 0
        Me.B6_KGW_SUM.iBSMerkmal01 = Nothing
        Me.B6_KGW_SUM.iBSMerkmal02 = Nothing
        Me.B6_KGW_SUM.iBSPruefStatus = Nothing
        Me.B6_KGW_SUM.iBSSMOD_ok = false
        Me.B6_KGW_SUM.Location = New System.Drawing.Point(483, 44)
        Me.B6_KGW_SUM.Margin = New System.Windows.Forms.Padding(4)
        Me.B6_KGW_SUM.Name = "B6_KGW_SUM"
        Me.B6_KGW_SUM.ReadOnly = true
        Me.B6_KGW_SUM.Size = New System.Drawing.Size(80, 25)
        Me.B6_KGW_SUM.TabIndex = 409
        UltraToolTipInfo49.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B6_KGW_SUM, UltraToolTipInfo49)
        '
        'B6_KGW_PRO
        '
        Appearance95.TextHAlignAsString = "Right"
        Me.B6_KGW_PRO.Appearance = Appearance95
        Me.B6_KGW_PRO.AutoSize = false
        Me.B6_KGW_PRO.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.B6_KGW_PRO.iBSAutoSelect = false
        Me.B6_KGW_PRO.iBSFNr = 0
        Me.B6_KGW_PRO.iBSMerkmal01 = Nothing
        Me.B6_KGW_PRO.iBSMerkmal02 = Nothing
        Me.B6_KGW_PRO.iBSPruefStatus = Nothing
        Me.B6_KGW_PRO.iBSSMOD_ok = false
        Me.B6_KGW_PRO.Location = New System.Drawing.Point(385, 44)
        Me.B6_KGW_PRO.Margin = New System.Windows.Forms.Padding(4)
        Me.B6_KGW_PRO.Name = "B6_KGW_PRO"
        Me.B6_KGW_PRO.Size = New System.Drawing.Size(80, 25)
        Me.B6_KGW_PRO.TabIndex = 40
        UltraToolTipInfo50.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B6_KGW_PRO, UltraToolTipInfo50)
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(10, 160)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(554, 2)
        Me.GroupBox3.TabIndex = 326
        Me.GroupBox3.TabStop = false
        Me.GroupBox3.Text = "0"
        '
        'IBSLabel43
        '
        Me.IBSLabel43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel43.iBSMerkmal01 = Nothing
        Me.IBSLabel43.iBSMerkmal02 = Nothing
        Me.IBSLabel43.Location = New System.Drawing.Point(7, 119)
        Me.IBSLabel43.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel43.Name = "IBSLabel43"
        Me.IBSLabel43.Size = New System.Drawing.Size(220, 25)
        Me.IBSLabel43.TabIndex = 372
        Me.IBSLabel43.Text = "Summe der Umlagen"
        Me.IBSLabel43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel42
        '
        Me.IBSLabel42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel42.iBSMerkmal01 = Nothing
        Me.IBSLabel42.iBSMerkmal02 = Nothing
        Me.IBSLabel42.Location = New System.Drawing.Point(7, 94)
        Me.IBSLabel42.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel42.Name = "IBSLabel42"
        Me.IBSLabel42.Size = New System.Drawing.Size(220, 25)
        Me.IBSLabel42.TabIndex = 365
        Me.IBSLabel42.Text = "Sonstige allgemeine Baukosten"
        Me.IBSLabel42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel41
        '
        Me.IBSLabel41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel41.iBSMerkmal01 = Nothing
        Me.IBSLabel41.iBSMerkmal02 = Nothing
        Me.IBSLabel41.Location = New System.Drawing.Point(7, 69)
        Me.IBSLabel41.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel41.Name = "IBSLabel41"
        Me.IBSLabel41.Size = New System.Drawing.Size(220, 25)
        Me.IBSLabel41.TabIndex = 364
        Me.IBSLabel41.Text = "Nebenstoffe und Nebenfrachten"
        Me.IBSLabel41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel39
        '
        Me.IBSLabel39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel39.iBSMerkmal01 = Nothing
        Me.IBSLabel39.iBSMerkmal02 = Nothing
        Me.IBSLabel39.Location = New System.Drawing.Point(385, 19)
        Me.IBSLabel39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel39.Name = "IBSLabel39"
        Me.IBSLabel39.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel39.TabIndex = 363
        Me.IBSLabel39.Text = "% vom ML"
        Me.IBSLabel39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IBSLabel37
        '
        Me.IBSLabel37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel37.iBSMerkmal01 = Nothing
        Me.IBSLabel37.iBSMerkmal02 = Nothing
        Me.IBSLabel37.Location = New System.Drawing.Point(7, 174)
        Me.IBSLabel37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel37.Name = "IBSLabel37"
        Me.IBSLabel37.Size = New System.Drawing.Size(473, 25)
        Me.IBSLabel37.TabIndex = 348
        Me.IBSLabel37.Text = "Kalkulationsmittellohn KML [PELSNU] = ML [PELSN] + Summe Umlagen"
        Me.IBSLabel37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel40
        '
        Me.IBSLabel40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IBSLabel40.iBSMerkmal01 = Nothing
        Me.IBSLabel40.iBSMerkmal02 = Nothing
        Me.IBSLabel40.Location = New System.Drawing.Point(7, 44)
        Me.IBSLabel40.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel40.Name = "IBSLabel40"
        Me.IBSLabel40.Size = New System.Drawing.Size(220, 25)
        Me.IBSLabel40.TabIndex = 319
        Me.IBSLabel40.Text = "Kleingeräte und Werkzeuge"
        Me.IBSLabel40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_3
        '
        Me.GB_3.Controls.Add(Me.B3_SU_VZUL)
        Me.GB_3.Controls.Add(Me.B3_VZUL)
        Me.GB_3.Controls.Add(Me.B3_SU_SZUL)
        Me.GB_3.Controls.Add(Me.B3_SZUL)
        Me.GB_3.Controls.Add(Me.B3_SU_LZUL)
        Me.GB_3.Controls.Add(Me.B3_LZUL)
        Me.GB_3.Controls.Add(Me.B3_SU_EZUL)
        Me.GB_3.Controls.Add(Me.B3_EZUL)
        Me.GB_3.Controls.Add(Me.B3_SU_FSTD)
        Me.GB_3.Controls.Add(Me.B3_FSTD)
        Me.GB_3.Controls.Add(Me.B3_SU_SSTD)
        Me.GB_3.Controls.Add(Me.B3_SSTD)
        Me.GB_3.Controls.Add(Me.B3_SU_NSTD)
        Me.GB_3.Controls.Add(Me.B3_NSTD)
        Me.GB_3.Controls.Add(Me.B3_GML)
        Me.GB_3.Controls.Add(Me.B3_SU_GES)
        Me.GB_3.Controls.Add(Me.B3_SU_USTD)
        Me.GB_3.Controls.Add(Me.B3_USTD)
        Me.GB_3.Controls.Add(Me.IBSLabel55)
        Me.GB_3.Controls.Add(Me.IBSLabel54)
        Me.GB_3.Controls.Add(Me.IBSLabel53)
        Me.GB_3.Controls.Add(Me.IBSLabel52)
        Me.GB_3.Controls.Add(Me.IBSLabel51)
        Me.GB_3.Controls.Add(Me.IBSLabel50)
        Me.GB_3.Controls.Add(Me.IBSLabel48)
        Me.GB_3.Controls.Add(Me.IBSLabel47)
        Me.GB_3.Controls.Add(Me.IBSLabel46)
        Me.GB_3.Controls.Add(Me.IBSLabel44)
        Me.GB_3.Controls.Add(Me.IBSLabel36)
        Me.GB_3.Controls.Add(Me.IBSLabel38)
        Me.GB_3.Controls.Add(Me.IBSLabel45)
        Me.GB_3.Controls.Add(Me.IBSLabel49)
        Me.GB_3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.GB_3.iBSHilfe_Einsprung = Nothing
        Me.GB_3.iBSMerkmal01 = Nothing
        Me.GB_3.iBSMerkmal02 = Nothing
        Me.GB_3.Location = New System.Drawing.Point(10, 487)
        Me.GB_3.Name = "GB_3"
        Me.GB_3.Size = New System.Drawing.Size(570, 290)
        Me.GB_3.TabIndex = 418
        Me.GB_3.Text = "3 Lohnbedingte Zuschläge [L]"
        '
        'B3_SU_VZUL
        '
        Appearance112.TextHAlignAsString = "Right"
        Me.B3_SU_VZUL.Appearance = Appearance112
        Me.B3_SU_VZUL.AutoSize = false
        Me.B3_SU_VZUL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.B3_SU_VZUL.iBSAutoSelect = false
        Me.B3_SU_VZUL.iBSFNr = 0
        Me.B3_SU_VZUL.iBSMerkmal01 = Nothing
        Me.B3_SU_VZUL.iBSMerkmal02 = Nothing
        Me.B3_SU_VZUL.iBSPruefStatus = Nothing
        Me.B3_SU_VZUL.iBSSMOD_ok = false
        Me.B3_SU_VZUL.Location = New System.Drawing.Point(470, 194)
        Me.B3_SU_VZUL.Margin = New System.Windows.Forms.Padding(4)
        Me.B3_SU_VZUL.MaxLength = 8
        Me.B3_SU_VZUL.Name = "B3_SU_VZUL"
        Me.B3_SU_VZUL.ReadOnly = true
        Me.B3_SU_VZUL.Size = New System.Drawing.Size(80, 25)
        Me.B3_SU_VZUL.TabIndex = 392
        Me.B3_SU_VZUL.TabStop = false
        '
        'B3_VZUL
        '
        Appearance113.TextHAlignAsString = "Right"
        Me.B3_VZUL.Appearance = Appearance113
        Me.B3_VZUL.AutoSize = false
        Me.B3_VZUL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.B3_VZUL.iBSAutoSelect = false
        Me.B3_VZUL.iBSFNr = 0
        Me.B3_VZUL.iBSMerkmal01 = Nothing
        Me.B3_VZUL.iBSMerkmal02 = Nothing
        Me.B3_VZUL.iBSPruefStatus = Nothing
        Me.B3_VZUL.iBSSMOD_ok = false
        Me.B3_VZUL.Location = New System.Drawing.Point(250, 194)
        Me.B3_VZUL.Margin = New System.Windows.Forms.Padding(4)
        Me.B3_VZUL.Name = "B3_VZUL"
        Me.B3_VZUL.Size = New System.Drawing.Size(60, 25)
        Me.B3_VZUL.TabIndex = 27
        UltraToolTipInfo54.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B3_VZUL, UltraToolTipInfo54)
        '
        'B3_SU_SZUL
        '
        Appearance114.TextHAlignAsString = "Right"
        Me.B3_SU_SZUL.Appearance = Appearance114
        Me.B3_SU_SZUL.AutoSize = false
        Me.B3_SU_SZUL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.B3_SU_SZUL.iBSAutoSelect = false
        Me.B3_SU_SZUL.iBSFNr = 0
        Me.B3_SU_SZUL.iBSMerkmal01 = Nothing
        Me.B3_SU_SZUL.iBSMerkmal02 = Nothing
        Me.B3_SU_SZUL.iBSPruefStatus = Nothing
        Me.B3_SU_SZUL.iBSSMOD_ok = false
        Me.B3_SU_SZUL.Location = New System.Drawing.Point(470, 169)
        Me.B3_SU_SZUL.Margin = New System.Windows.Forms.Padding(4)
        Me.B3_SU_SZUL.MaxLength = 8
        Me.B3_SU_SZUL.Name = "B3_SU_SZUL"
        Me.B3_SU_SZUL.ReadOnly = true
        Me.B3_SU_SZUL.Size = New System.Drawing.Size(80, 25)
        Me.B3_SU_SZUL.TabIndex = 390
        Me.B3_SU_SZUL.TabStop = false
        '
        'B3_SZUL
        '
        Appearance115.TextHAlignAsString = "Right"
        Me.B3_SZUL.Appearance = Appearance115
        Me.B3_SZUL.AutoSize = false
        Me.B3_SZUL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.B3_SZUL.iBSAutoSelect = false
        Me.B3_SZUL.iBSFNr = 0
        Me.B3_SZUL.iBSMerkmal01 = Nothing
        Me.B3_SZUL.iBSMerkmal02 = Nothing
        Me.B3_SZUL.iBSPruefStatus = Nothing
        Me.B3_SZUL.iBSSMOD_ok = false
        Me.B3_SZUL.Location = New System.Drawing.Point(250, 169)
        Me.B3_SZUL.Margin = New System.Windows.Forms.Padding(4)
        Me.B3_SZUL.Name = "B3_SZUL"
        Me.B3_SZUL.Size = New System.Drawing.Size(60, 25)
        Me.B3_SZUL.TabIndex = 26
        UltraToolTipInfo55.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B3_SZUL, UltraToolTipInfo55)
        '
        'B3_SU_LZUL
        '
        Appearance132.TextHAlignAsString = "Right"
        Me.B3_SU_LZUL.Appearance = Appearance132
        Me.B3_SU_LZUL.AutoSize = false
        Me.B3_SU_LZUL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.B3_SU_LZUL.iBSAutoSelect = false
        Me.B3_SU_LZUL.iBSFNr = 0
        Me.B3_SU_LZUL.iBSMerkmal01 = Nothing
        Me.B3_SU_LZUL.iBSMerkmal02 = Nothing
        Me.B3_SU_LZUL.iBSPruefStatus = Nothing
        Me.B3_SU_LZUL.iBSSMOD_ok = false
        Me.B3_SU_LZUL.Location = New System.Drawing.Point(470, 144)
        Me.B3_SU_LZUL.Margin = New System.Windows.Forms.Padding(4)
        Me.B3_SU_LZUL.MaxLength = 8
        Me.B3_SU_LZUL.Name = "B3_SU_LZUL"
        Me.B3_SU_LZUL.ReadOnly = true
        Me.B3_SU_LZUL.Size = New System.Drawing.Size(80, 25)
        Me.B3_SU_LZUL.TabIndex = 389
        Me.B3_SU_LZUL.TabStop = false
        '
        'B3_LZUL
        '
        Appearance133.TextHAlignAsString = "Right"
        Me.B3_LZUL.Appearance = Appearance133
        Me.B3_LZUL.AutoSize = false
        Me.B3_LZUL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.B3_LZUL.iBSAutoSelect = false
        Me.B3_LZUL.iBSFNr = 0
        Me.B3_LZUL.iBSMerkmal01 = Nothing
        Me.B3_LZUL.iBSMerkmal02 = Nothing
        Me.B3_LZUL.iBSPruefStatus = Nothing
        Me.B3_LZUL.iBSSMOD_ok = false
        Me.B3_LZUL.Location = New System.Drawing.Point(250, 144)
        Me.B3_LZUL.Margin = New System.Windows.Forms.Padding(4)
        Me.B3_LZUL.Name = "B3_LZUL"
        Me.B3_LZUL.Size = New System.Drawing.Size(60, 25)
        Me.B3_LZUL.TabIndex = 25
        UltraToolTipInfo58.ToolTipTitle = "Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.B3_LZUL, UltraToolTipInfo58)
        '
        'B3_SU_EZUL
        '
        Appearance134.TextHAlignAsString = "Right"
        Me.B3_SU_EZUL.Appearance = Appearance134
        Me.B3_SU_EZUL.AutoSize = false
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
