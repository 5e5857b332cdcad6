Partial Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgenden Prozeduren sind für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird  in diesem Pfadnamenspeicherort gespeichert.", Infragistics.Win.ToolTipImage.Warning, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Druckdatum", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Eventuelle Differenzen der Gesamtsummen werden verrechnet mit gewählter Kostenart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Eventuelle Differenzen zwischen Angebotsumme und Kostenartensumme werden auf diese Kostenart umgelegt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL265))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GB_2017 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.A2017 = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.LB_Drucker = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_DRU = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CB_PFAD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KAX265 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRW = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.BA_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_BA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.GB_SON = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.H_DATUM = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_TX = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_VNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_EXL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_ZUS = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_SCHUETTELN = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KOF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_ML = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_LN = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.H_SK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.CB_ZUM = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.OZ_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_KA = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_AUS = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.H_LWA = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.LB_LWA = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_BWA = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.LB_BWA = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_GEW = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.CB_2017 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.LB_GEW = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_2008 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.GB_PRO = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_NU = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_LO = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_SUM = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_SO = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_GE = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_MA = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Druckvorlagen = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DRUVOR_KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.DD_DIFF = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_CENTER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GB_2017, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_2017.SuspendLayout()
        CType(Me.A2017, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.BA_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_SON, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_SON.SuspendLayout()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_TX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_VNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ZUS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ZUS.SuspendLayout()
        CType(Me.H_LN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_SK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_AUS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_AUS.SuspendLayout()
        CType(Me.H_LWA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_BWA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_GEW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PRO.SuspendLayout()
        CType(Me.H_NU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_LO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_SO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_GE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_MA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_DIFF, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GB_2017)
        Me.Panel1.Controls.Add(Me.LB_Drucker)
        Me.Panel1.Controls.Add(Me.DD_DRU)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.GB_SON)
        Me.Panel1.Controls.Add(Me.GB_ZUS)
        Me.Panel1.Controls.Add(Me.GB_AUS)
        Me.Panel1.Controls.Add(Me.GB_PRO)
        Me.Panel1.Controls.Add(Me.LB_Druckvorlagen)
        Me.Panel1.Controls.Add(Me.DRUVOR_KOM)
        Me.Panel1.Controls.Add(Me.DD_DV)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1382, 441)
        Me.Panel1.TabIndex = 263
        '
        'GB_2017
        '
        Me.GB_2017.Controls.Add(Me.A2017)
        Me.GB_2017.iBSHilfe_Einsprung = Nothing
        Me.GB_2017.iBSMerkmal01 = Nothing
        Me.GB_2017.iBSMerkmal02 = Nothing
        Me.GB_2017.Location = New System.Drawing.Point(988, 60)
        Me.GB_2017.Name = "GB_2017"
        Me.GB_2017.Size = New System.Drawing.Size(380, 370)
        Me.GB_2017.TabIndex = 424
        Me.GB_2017.Text = "Ausgabe 2017"
        UltraToolTipInfo1.ToolTipTextFormatted = "Prozentuale Aufteilung, wenn für das Projekt Festpreise eingegeben wurden."
        Me.UTOOLTIP.SetUltraToolTip(Me.GB_2017, UltraToolTipInfo1)
        '
        'A2017
        '
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.A2017.DisplayLayout.Appearance = Appearance19
        Me.A2017.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.A2017.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance20.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance20.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance20.BorderColor = System.Drawing.SystemColors.Window
        Me.A2017.DisplayLayout.GroupByBox.Appearance = Appearance20
        Appearance21.ForeColor = System.Drawing.SystemColors.GrayText
        Me.A2017.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance21
        Me.A2017.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance22.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance22.BackColor2 = System.Drawing.SystemColors.Control
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.ForeColor = System.Drawing.SystemColors.GrayText
        Me.A2017.DisplayLayout.GroupByBox.PromptAppearance = Appearance22
        Me.A2017.DisplayLayout.MaxColScrollRegions = 1
        Me.A2017.DisplayLayout.MaxRowScrollRegions = 1
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.A2017.DisplayLayout.Override.ActiveCellAppearance = Appearance23
        Appearance24.BackColor = System.Drawing.SystemColors.Highlight
        Appearance24.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.A2017.DisplayLayout.Override.ActiveRowAppearance = Appearance24
        Me.A2017.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.A2017.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Me.A2017.DisplayLayout.Override.CardAreaAppearance = Appearance25
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Appearance26.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.A2017.DisplayLayout.Override.CellAppearance = Appearance26
        Me.A2017.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.A2017.DisplayLayout.Override.CellPadding = 0
        Appearance27.BackColor = System.Drawing.SystemColors.Control
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.A2017.DisplayLayout.Override.GroupByRowAppearance = Appearance27
        Appearance28.TextHAlignAsString = "Left"
        Me.A2017.DisplayLayout.Override.HeaderAppearance = Appearance28
        Me.A2017.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.A2017.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.BorderColor = System.Drawing.Color.Silver
        Me.A2017.DisplayLayout.Override.RowAppearance = Appearance29
        Me.A2017.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLight
        Me.A2017.DisplayLayout.Override.TemplateAddRowAppearance = Appearance30
        Me.A2017.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.A2017.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.A2017.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.A2017.Dock = System.Windows.Forms.DockStyle.Fill
        Me.A2017.iBSHilfe_Einsprung = Nothing
        Me.A2017.iBSMerkmal01 = Nothing
        Me.A2017.iBSMerkmal02 = Nothing
        Me.A2017.Location = New System.Drawing.Point(3, 19)
        Me.A2017.Margin = New System.Windows.Forms.Padding(4)
        Me.A2017.Name = "A2017"
        Me.A2017.Size = New System.Drawing.Size(374, 348)
        Me.A2017.TabIndex = 329
        '
        'LB_Drucker
        '
        Me.LB_Drucker.iBSMerkmal01 = Nothing
        Me.LB_Drucker.iBSMerkmal02 = Nothing
        Me.LB_Drucker.Location = New System.Drawing.Point(510, 381)
        Me.LB_Drucker.Name = "LB_Drucker"
        Me.LB_Drucker.Size = New System.Drawing.Size(150, 25)
        Me.LB_Drucker.TabIndex = 430
        Me.LB_Drucker.Text = "Drucker"
        Me.LB_Drucker.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DD_DRU
        '
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(510, 410)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(466, 24)
        Me.DD_DRU.TabIndex = 41
        UltraToolTipInfo2.ToolTipTextFormatted = "Bei direkter Druckausgabe [--&gt;Drucker] kann hier der gewüschte Drucker gewählt we" &
    "rden."
        UltraToolTipInfo2.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo2)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CB_PFAD)
        Me.GroupBox1.Controls.Add(Me.CB_KAX265)
        Me.GroupBox1.Controls.Add(Me.CB_DRW)
        Me.GroupBox1.Controls.Add(Me.BA_ANZ)
        Me.GroupBox1.Controls.Add(Me.CB_VOR)
        Me.GroupBox1.Controls.Add(Me.CB_PDF)
        Me.GroupBox1.Controls.Add(Me.CB_DRD)
        Me.GroupBox1.Controls.Add(Me.CB_BA)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 328)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(973, 58)
        Me.GroupBox1.TabIndex = 421
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ausgabe"
        '
        'CB_PFAD
        '
        Me.CB_PFAD.iBSMerkmal01 = Nothing
        Me.CB_PFAD.iBSMerkmal02 = Nothing
        Me.CB_PFAD.Location = New System.Drawing.Point(948, 21)
        Me.CB_PFAD.Name = "CB_PFAD"
        Me.CB_PFAD.Size = New System.Drawing.Size(20, 25)
        Me.CB_PFAD.TabIndex = 458
        UltraToolTipInfo3.ToolTipImage = Infragistics.Win.ToolTipImage.Warning
        UltraToolTipInfo3.ToolTipText = "Aktiviert: Der Druck wird  in diesem Pfadnamenspeicherort gespeichert."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PFAD, UltraToolTipInfo3)
        Me.CB_PFAD.UseVisualStyleBackColor = True
        '
        'CB_KAX265
        '
        Me.CB_KAX265.iBSMerkmal01 = Nothing
        Me.CB_KAX265.iBSMerkmal02 = Nothing
        Me.CB_KAX265.Location = New System.Drawing.Point(377, 21)
        Me.CB_KAX265.Name = "CB_KAX265"
        Me.CB_KAX265.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KAX265.Size = New System.Drawing.Size(110, 25)
        Me.CB_KAX265.TabIndex = 35
        Me.CB_KAX265.Text = "Bearbeitung"
        UltraToolTipInfo4.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Bearbeitung <span" &
    " style=""text-decoration:underline;"">vor</span> der Druckausgabe."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KAX265, UltraToolTipInfo4)
        Me.CB_KAX265.UseVisualStyleBackColor = True
        '
        'CB_DRW
        '
        Me.CB_DRW.iBSMerkmal01 = Nothing
        Me.CB_DRW.iBSMerkmal02 = Nothing
        Me.CB_DRW.Location = New System.Drawing.Point(179, 21)
        Me.CB_DRW.Name = "CB_DRW"
        Me.CB_DRW.Size = New System.Drawing.Size(20, 25)
        Me.CB_DRW.TabIndex = 32
        UltraToolTipInfo5.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Der Druck wird&ed" &
    "sp;&edsp;auf einen noch zu wählenden Drucker ausgegeben."
        UltraToolTipInfo5.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRW, UltraToolTipInfo5)
        Me.CB_DRW.UseVisualStyleBackColor = True
        Me.CB_DRW.Visible = False
        '
        'BA_ANZ
        '
        Me.BA_ANZ.AutoSize = False
        Me.BA_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_ANZ.iBSAutoSelect = False
        Me.BA_ANZ.iBSFNr = 0
        Me.BA_ANZ.iBSMerkmal01 = Nothing
        Me.BA_ANZ.iBSMerkmal02 = Nothing
        Me.BA_ANZ.iBSPruefStatus = Nothing
        Me.BA_ANZ.iBSSMOD_ok = False
        Me.BA_ANZ.Location = New System.Drawing.Point(596, 21)
        Me.BA_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_ANZ.MaxLength = 255
        Me.BA_ANZ.Name = "BA_ANZ"
        Me.BA_ANZ.ReadOnly = True
        Me.BA_ANZ.Size = New System.Drawing.Size(344, 25)
        Me.BA_ANZ.TabIndex = 456
        Me.BA_ANZ.WordWrap = False
        '
        'CB_VOR
        '
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(236, 21)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_VOR.Size = New System.Drawing.Size(100, 25)
        Me.CB_VOR.TabIndex = 33
        Me.CB_VOR.Text = "Vorschau"
        UltraToolTipInfo6.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Der Druck wird mi" &
    "t der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo6)
        Me.CB_VOR.UseVisualStyleBackColor = True
        '
        'CB_PDF
        '
        Me.CB_PDF.iBSMerkmal01 = Nothing
        Me.CB_PDF.iBSMerkmal02 = Nothing
        Me.CB_PDF.Location = New System.Drawing.Point(19, 21)
        Me.CB_PDF.Name = "CB_PDF"
        Me.CB_PDF.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_PDF.Size = New System.Drawing.Size(60, 25)
        Me.CB_PDF.TabIndex = 30
        Me.CB_PDF.Text = "PDF"
        UltraToolTipInfo7.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Es wird eine PDF " &
    "Ansicht erzeugt und angezeigt, die dann weiter bearbeitet werden kann.&edsp;"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo7)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'CB_DRD
        '
        Me.CB_DRD.iBSMerkmal01 = Nothing
        Me.CB_DRD.iBSMerkmal02 = Nothing
        Me.CB_DRD.Location = New System.Drawing.Point(79, 21)
        Me.CB_DRD.Name = "CB_DRD"
        Me.CB_DRD.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_DRD.Size = New System.Drawing.Size(100, 25)
        Me.CB_DRD.TabIndex = 31
        Me.CB_DRD.Text = "Drucker"
        UltraToolTipInfo8.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Der Druck wird so" &
    "fort auf dem Drucker ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo8)
        Me.CB_DRD.UseVisualStyleBackColor = True
        '
        'CB_BA
        '
        Me.CB_BA.iBSMerkmal01 = Nothing
        Me.CB_BA.iBSMerkmal02 = Nothing
        Me.CB_BA.Location = New System.Drawing.Point(500, 21)
        Me.CB_BA.Name = "CB_BA"
        Me.CB_BA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BA.Size = New System.Drawing.Size(96, 25)
        Me.CB_BA.TabIndex = 36
        Me.CB_BA.Text = "Bauakte"
        Me.CB_BA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo9.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Die PDF Ausgabe " &
    "wird automatisch in der Bauakte gespeichert"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BA, UltraToolTipInfo9)
        Me.CB_BA.UseVisualStyleBackColor = True
        '
        'GB_SON
        '
        Me.GB_SON.Controls.Add(Me.H_DATUM)
        Me.GB_SON.Controls.Add(Me.IBSLabel18)
        Me.GB_SON.Controls.Add(Me.H_TX)
        Me.GB_SON.Controls.Add(Me.IBSLabel17)
        Me.GB_SON.Controls.Add(Me.H_VNR)
        Me.GB_SON.Controls.Add(Me.CB_EXL)
        Me.GB_SON.Controls.Add(Me.IBSLabel16)
        Me.GB_SON.iBSHilfe_Einsprung = Nothing
        Me.GB_SON.iBSMerkmal01 = Nothing
        Me.GB_SON.iBSMerkmal02 = Nothing
        Me.GB_SON.Location = New System.Drawing.Point(6, 237)
        Me.GB_SON.Name = "GB_SON"
        Me.GB_SON.Size = New System.Drawing.Size(973, 88)
        Me.GB_SON.TabIndex = 419
        Me.GB_SON.Text = "Sonstige Daten"
        '
        'H_DATUM
        '
        Me.H_DATUM.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.H_DATUM.AutoSize = False
        Me.H_DATUM.Location = New System.Drawing.Point(844, 23)
        Me.H_DATUM.Margin = New System.Windows.Forms.Padding(4)
        Me.H_DATUM.Name = "H_DATUM"
        Me.H_DATUM.Size = New System.Drawing.Size(123, 25)
        Me.H_DATUM.TabIndex = 9
        UltraToolTipInfo10.ToolTipText = "Druckdatum"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_DATUM, UltraToolTipInfo10)
        '
        'IBSLabel18
        '
        Me.IBSLabel18.iBSMerkmal01 = Nothing
        Me.IBSLabel18.iBSMerkmal02 = Nothing
        Me.IBSLabel18.Location = New System.Drawing.Point(746, 24)
        Me.IBSLabel18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel18.Name = "IBSLabel18"
        Me.IBSLabel18.Size = New System.Drawing.Size(94, 25)
        Me.IBSLabel18.TabIndex = 408
        Me.IBSLabel18.Text = "Druckdatum"
        Me.IBSLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_TX
        '
        Me.H_TX.AutoSize = False
        Me.H_TX.iBSAutoSelect = False
        Me.H_TX.iBSFNr = 0
        Me.H_TX.iBSMerkmal01 = Nothing
        Me.H_TX.iBSMerkmal02 = Nothing
        Me.H_TX.iBSPruefStatus = Nothing
        Me.H_TX.iBSSMOD_ok = False
        Me.H_TX.Location = New System.Drawing.Point(194, 49)
        Me.H_TX.MaxLength = 255
        Me.H_TX.Name = "H_TX"
        Me.H_TX.Size = New System.Drawing.Size(773, 25)
        Me.H_TX.TabIndex = 21
        UltraToolTipInfo11.ToolTipTextFormatted = "Dieser Text wird in den Abschnitt: <span style=""text-decoration:underline;"">Event" &
    "uelle Erläuterungen des Bieters</span> gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_TX, UltraToolTipInfo11)
        '
        'IBSLabel17
        '
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(13, 49)
        Me.IBSLabel17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(163, 25)
        Me.IBSLabel17.TabIndex = 406
        Me.IBSLabel17.Text = "Erläuterung"
        Me.IBSLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_VNR
        '
        Me.H_VNR.AutoSize = False
        Me.H_VNR.iBSAutoSelect = False
        Me.H_VNR.iBSFNr = 0
        Me.H_VNR.iBSMerkmal01 = Nothing
        Me.H_VNR.iBSMerkmal02 = Nothing
        Me.H_VNR.iBSPruefStatus = Nothing
        Me.H_VNR.iBSSMOD_ok = False
        Me.H_VNR.Location = New System.Drawing.Point(194, 24)
        Me.H_VNR.MaxLength = 20
        Me.H_VNR.Name = "H_VNR"
        Me.H_VNR.Size = New System.Drawing.Size(200, 25)
        Me.H_VNR.TabIndex = 20
        UltraToolTipInfo12.ToolTipTextFormatted = "Vergabenummer für dieses Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_VNR, UltraToolTipInfo12)
        '
        'CB_EXL
        '
        Me.CB_EXL.iBSMerkmal01 = Nothing
        Me.CB_EXL.iBSMerkmal02 = Nothing
        Me.CB_EXL.Location = New System.Drawing.Point(409, 18)
        Me.CB_EXL.Name = "CB_EXL"
        Me.CB_EXL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EXL.Size = New System.Drawing.Size(100, 25)
        Me.CB_EXL.TabIndex = 34
        Me.CB_EXL.Text = "Excel"
        UltraToolTipInfo13.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Die Ausgabe erfol" &
    "gt in Excel."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EXL, UltraToolTipInfo13)
        Me.CB_EXL.UseVisualStyleBackColor = True
        Me.CB_EXL.Visible = False
        '
        'IBSLabel16
        '
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(13, 24)
        Me.IBSLabel16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(163, 25)
        Me.IBSLabel16.TabIndex = 404
        Me.IBSLabel16.Text = "Vergabenummer"
        Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_ZUS
        '
        Me.GB_ZUS.Controls.Add(Me.CB_SCHUETTELN)
        Me.GB_ZUS.Controls.Add(Me.CB_KOF)
        Me.GB_ZUS.Controls.Add(Me.CB_ML)
        Me.GB_ZUS.Controls.Add(Me.IBSLabel10)
        Me.GB_ZUS.Controls.Add(Me.IBSLabel4)
        Me.GB_ZUS.Controls.Add(Me.H_LN)
        Me.GB_ZUS.Controls.Add(Me.H_SK)
        Me.GB_ZUS.Controls.Add(Me.CB_ZUM)
        Me.GB_ZUS.Controls.Add(Me.OZ_Label)
        Me.GB_ZUS.Controls.Add(Me.DD_KA)
        Me.GB_ZUS.Controls.Add(Me.IBSLabel3)
        Me.GB_ZUS.Controls.Add(Me.IBSLabel1)
        Me.GB_ZUS.iBSHilfe_Einsprung = Nothing
        Me.GB_ZUS.iBSMerkmal01 = Nothing
        Me.GB_ZUS.iBSMerkmal02 = Nothing
        Me.GB_ZUS.Location = New System.Drawing.Point(6, 115)
        Me.GB_ZUS.Name = "GB_ZUS"
        Me.GB_ZUS.Size = New System.Drawing.Size(742, 121)
        Me.GB_ZUS.TabIndex = 418
        Me.GB_ZUS.Text = "Zuschläge"
        '
        'CB_SCHUETTELN
        '
        Me.CB_SCHUETTELN.iBSMerkmal01 = Nothing
        Me.CB_SCHUETTELN.iBSMerkmal02 = Nothing
        Me.CB_SCHUETTELN.Location = New System.Drawing.Point(350, 78)
        Me.CB_SCHUETTELN.Name = "CB_SCHUETTELN"
        Me.CB_SCHUETTELN.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_SCHUETTELN.Size = New System.Drawing.Size(198, 25)
        Me.CB_SCHUETTELN.TabIndex = 15
        Me.CB_SCHUETTELN.Text = "Mit Positionsfaktoren"
        Me.CB_SCHUETTELN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo14.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Die EP's der Posi" &
    "tionen werden mit den ermittelten Faktoren bewertet."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SCHUETTELN, UltraToolTipInfo14)
        Me.CB_SCHUETTELN.UseVisualStyleBackColor = True
        '
        'CB_KOF
        '
        Me.CB_KOF.iBSMerkmal01 = Nothing
        Me.CB_KOF.iBSMerkmal02 = Nothing
        Me.CB_KOF.Location = New System.Drawing.Point(350, 50)
        Me.CB_KOF.Name = "CB_KOF"
        Me.CB_KOF.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KOF.Size = New System.Drawing.Size(198, 25)
        Me.CB_KOF.TabIndex = 14
        Me.CB_KOF.Text = "Mit Korrekturfaktor"
        Me.CB_KOF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo15.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Der evtl. vorhand" &
    "ene Korrekturfaktor wird in die Mittellohnberechnung übernommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KOF, UltraToolTipInfo15)
        Me.CB_KOF.UseVisualStyleBackColor = True
        '
        'CB_ML
        '
        Me.CB_ML.iBSMerkmal01 = Nothing
        Me.CB_ML.iBSMerkmal02 = Nothing
        Me.CB_ML.Location = New System.Drawing.Point(350, 22)
        Me.CB_ML.Name = "CB_ML"
        Me.CB_ML.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ML.Size = New System.Drawing.Size(198, 25)
        Me.CB_ML.TabIndex = 11
        Me.CB_ML.Text = "Mittellohnkorrektur"
        Me.CB_ML.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo16.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Wenn der Mittello" &
    "hn des EFB 1a Blattes eine Rundungsdifferenz gegenüber dem kalk. Mittellohn aufwe" &
    "ist, den kalk. Mittellohn verwenden."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ML, UltraToolTipInfo16)
        Me.CB_ML.UseVisualStyleBackColor = True
        '
        'IBSLabel10
        '
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(254, 78)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel10.TabIndex = 415
        Me.IBSLabel10.Text = "%"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(254, 53)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel4.TabIndex = 414
        Me.IBSLabel4.Text = "%"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_LN
        '
        Me.H_LN.AutoSize = False
        Me.H_LN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_LN.iBSAutoSelect = True
        Me.H_LN.iBSFNr = 0
        Me.H_LN.iBSMerkmal01 = Nothing
        Me.H_LN.iBSMerkmal02 = Nothing
        Me.H_LN.iBSPruefStatus = Nothing
        Me.H_LN.iBSSMOD_ok = False
        Me.H_LN.Location = New System.Drawing.Point(194, 78)
        Me.H_LN.MaskInput = "nnn.nn"
        Me.H_LN.Name = "H_LN"
        Me.H_LN.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_LN.Size = New System.Drawing.Size(60, 25)
        Me.H_LN.TabIndex = 13
        Me.H_LN.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        UltraToolTipInfo17.ToolTipTextFormatted = "Prozentanteil der Lohnnebenkosten"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_LN, UltraToolTipInfo17)
        '
        'H_SK
        '
        Me.H_SK.AutoSize = False
        Me.H_SK.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_SK.iBSAutoSelect = True
        Me.H_SK.iBSFNr = 0
        Me.H_SK.iBSMerkmal01 = Nothing
        Me.H_SK.iBSMerkmal02 = Nothing
        Me.H_SK.iBSPruefStatus = Nothing
        Me.H_SK.iBSSMOD_ok = False
        Me.H_SK.Location = New System.Drawing.Point(194, 53)
        Me.H_SK.MaskInput = "nnn.nn"
        Me.H_SK.Name = "H_SK"
        Me.H_SK.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_SK.Size = New System.Drawing.Size(60, 25)
        Me.H_SK.TabIndex = 12
        Me.H_SK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        UltraToolTipInfo18.ToolTipTextFormatted = "Prozentanteil der Soziallasten"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_SK, UltraToolTipInfo18)
        '
        'CB_ZUM
        '
        Me.CB_ZUM.iBSMerkmal01 = Nothing
        Me.CB_ZUM.iBSMerkmal02 = Nothing
        Me.CB_ZUM.Location = New System.Drawing.Point(13, 22)
        Me.CB_ZUM.Name = "CB_ZUM"
        Me.CB_ZUM.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ZUM.Size = New System.Drawing.Size(198, 25)
        Me.CB_ZUM.TabIndex = 10
        Me.CB_ZUM.Text = "Umrechnung Zuschläge"
        Me.CB_ZUM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo19.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Die Zuschläge wer" &
    "den so umgerechnet, dass die Addition der Zuschläge den Gesamtzuschlag ergibt [EF" &
    "B 1a Konform]"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ZUM, UltraToolTipInfo19)
        Me.CB_ZUM.UseVisualStyleBackColor = True
        '
        'OZ_Label
        '
        Me.OZ_Label.iBSMerkmal01 = Nothing
        Me.OZ_Label.iBSMerkmal02 = Nothing
        Me.OZ_Label.Location = New System.Drawing.Point(582, 22)
        Me.OZ_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OZ_Label.Name = "OZ_Label"
        Me.OZ_Label.Size = New System.Drawing.Size(150, 25)
        Me.OZ_Label.TabIndex = 3
        Me.OZ_Label.Text = "Differenzverrechnung"
        Me.OZ_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo20.ToolTipText = "Eventuelle Differenzen der Gesamtsummen werden verrechnet mit gewählter Kostenart" &
    "."
        Me.UTOOLTIP.SetUltraToolTip(Me.OZ_Label, UltraToolTipInfo20)
        '
        'DD_KA
        '
        Me.DD_KA.AutoSize = False
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA.DisplayLayout.Appearance = Appearance31
        Me.DD_KA.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance32.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance32.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance32.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.GroupByBox.Appearance = Appearance32
        Appearance33.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance33
        Me.DD_KA.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance34.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance34.BackColor2 = System.Drawing.SystemColors.Control
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.PromptAppearance = Appearance34
        Me.DD_KA.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA.DisplayLayout.MaxRowScrollRegions = 1
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA.DisplayLayout.Override.ActiveCellAppearance = Appearance35
        Appearance36.BackColor = System.Drawing.SystemColors.Highlight
        Appearance36.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA.DisplayLayout.Override.ActiveRowAppearance = Appearance36
        Me.DD_KA.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.CardAreaAppearance = Appearance37
        Appearance38.BorderColor = System.Drawing.Color.Silver
        Appearance38.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA.DisplayLayout.Override.CellAppearance = Appearance38
        Me.DD_KA.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KA.DisplayLayout.Override.CellPadding = 0
        Appearance39.BackColor = System.Drawing.SystemColors.Control
        Appearance39.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance39.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance39.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance39.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.GroupByRowAppearance = Appearance39
        Appearance40.TextHAlignAsString = "Left"
        Me.DD_KA.DisplayLayout.Override.HeaderAppearance = Appearance40
        Me.DD_KA.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA.DisplayLayout.Override.RowAppearance = Appearance41
        Me.DD_KA.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance42.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA.DisplayLayout.Override.TemplateAddRowAppearance = Appearance42
        Me.DD_KA.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA.iBSMerkmal01 = Nothing
        Me.DD_KA.iBSMerkmal02 = Nothing
        Me.DD_KA.Location = New System.Drawing.Point(582, 50)
        Me.DD_KA.Name = "DD_KA"
        Me.DD_KA.Size = New System.Drawing.Size(150, 25)
        Me.DD_KA.TabIndex = 16
        UltraToolTipInfo21.ToolTipTextFormatted = "Eventuelle Differenzen zwischen Angebotsumme und Kostenartensumme werden auf dies" &
    "e Kostenart umgelegt."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_KA, UltraToolTipInfo21)
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(13, 78)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(167, 25)
        Me.IBSLabel3.TabIndex = 404
        Me.IBSLabel3.Text = "Lohnnebenkosten"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(13, 53)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(163, 25)
        Me.IBSLabel1.TabIndex = 403
        Me.IBSLabel1.Text = "Sozialkostenanteil"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_AUS
        '
        Me.GB_AUS.Controls.Add(Me.H_LWA)
        Me.GB_AUS.Controls.Add(Me.LB_LWA)
        Me.GB_AUS.Controls.Add(Me.H_BWA)
        Me.GB_AUS.Controls.Add(Me.LB_BWA)
        Me.GB_AUS.Controls.Add(Me.H_GEW)
        Me.GB_AUS.Controls.Add(Me.CB_2017)
        Me.GB_AUS.Controls.Add(Me.LB_GEW)
        Me.GB_AUS.Controls.Add(Me.CB_2008)
        Me.GB_AUS.iBSHilfe_Einsprung = Nothing
        Me.GB_AUS.iBSMerkmal01 = Nothing
        Me.GB_AUS.iBSMerkmal02 = Nothing
        Me.GB_AUS.Location = New System.Drawing.Point(6, 54)
        Me.GB_AUS.Name = "GB_AUS"
        Me.GB_AUS.Size = New System.Drawing.Size(742, 60)
        Me.GB_AUS.TabIndex = 417
        Me.GB_AUS.Text = "Jahr der Ausgabe"
        '
        'H_LWA
        '
        Me.H_LWA.AutoSize = False
        Me.H_LWA.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_LWA.iBSAutoSelect = True
        Me.H_LWA.iBSFNr = 0
        Me.H_LWA.iBSMerkmal01 = Nothing
        Me.H_LWA.iBSMerkmal02 = Nothing
        Me.H_LWA.iBSPruefStatus = Nothing
        Me.H_LWA.iBSSMOD_ok = False
        Me.H_LWA.Location = New System.Drawing.Point(680, 23)
        Me.H_LWA.MaskInput = "nn.nn"
        Me.H_LWA.MaxValue = 100.0R
        Me.H_LWA.MinValue = 0.0R
        Me.H_LWA.Name = "H_LWA"
        Me.H_LWA.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_LWA.Size = New System.Drawing.Size(50, 25)
        Me.H_LWA.TabIndex = 4
        Me.H_LWA.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        UltraToolTipInfo22.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Ausgabe<span style=""text-decoration:non" &
    "e;""> </span>2017:</span> Leistungsbezogenes Wagnis in %."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_LWA, UltraToolTipInfo22)
        Me.H_LWA.Visible = False
        '
        'LB_LWA
        '
        Me.LB_LWA.iBSMerkmal01 = Nothing
        Me.LB_LWA.iBSMerkmal02 = Nothing
        Me.LB_LWA.Location = New System.Drawing.Point(605, 23)
        Me.LB_LWA.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_LWA.Name = "LB_LWA"
        Me.LB_LWA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.LB_LWA.Size = New System.Drawing.Size(75, 25)
        Me.LB_LWA.TabIndex = 433
        Me.LB_LWA.Text = "% Wagnis"
        Me.LB_LWA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LB_LWA.Visible = False
        '
        'H_BWA
        '
        Me.H_BWA.AutoSize = False
        Me.H_BWA.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_BWA.iBSAutoSelect = True
        Me.H_BWA.iBSFNr = 0
        Me.H_BWA.iBSMerkmal01 = Nothing
        Me.H_BWA.iBSMerkmal02 = Nothing
        Me.H_BWA.iBSPruefStatus = Nothing
        Me.H_BWA.iBSSMOD_ok = False
        Me.H_BWA.Location = New System.Drawing.Point(555, 23)
        Me.H_BWA.MaskInput = "nn.nn"
        Me.H_BWA.MaxValue = 100.0R
        Me.H_BWA.MinValue = 0.0R
        Me.H_BWA.Name = "H_BWA"
        Me.H_BWA.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_BWA.Size = New System.Drawing.Size(50, 25)
        Me.H_BWA.TabIndex = 3
        Me.H_BWA.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        UltraToolTipInfo23.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Ausgabe<span style=""text-decoration:non" &
    "e;""> </span>2017:</span> Betriebsbezogenes Wagnis in %."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_BWA, UltraToolTipInfo23)
        Me.H_BWA.Visible = False
        '
        'LB_BWA
        '
        Me.LB_BWA.iBSMerkmal01 = Nothing
        Me.LB_BWA.iBSMerkmal02 = Nothing
        Me.LB_BWA.Location = New System.Drawing.Point(480, 23)
        Me.LB_BWA.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_BWA.Name = "LB_BWA"
        Me.LB_BWA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.LB_BWA.Size = New System.Drawing.Size(75, 25)
        Me.LB_BWA.TabIndex = 431
        Me.LB_BWA.Text = "% Wagnis"
        Me.LB_BWA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LB_BWA.Visible = False
        '
        'H_GEW
        '
        Me.H_GEW.AutoSize = False
        Me.H_GEW.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_GEW.iBSAutoSelect = True
        Me.H_GEW.iBSFNr = 0
        Me.H_GEW.iBSMerkmal01 = Nothing
        Me.H_GEW.iBSMerkmal02 = Nothing
        Me.H_GEW.iBSPruefStatus = Nothing
        Me.H_GEW.iBSSMOD_ok = False
        Me.H_GEW.Location = New System.Drawing.Point(430, 23)
        Me.H_GEW.MaskInput = "nn.nn"
        Me.H_GEW.MaxValue = 100.0R
        Me.H_GEW.MinValue = 0.0R
        Me.H_GEW.Name = "H_GEW"
        Me.H_GEW.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_GEW.Size = New System.Drawing.Size(50, 25)
        Me.H_GEW.TabIndex = 2
        Me.H_GEW.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        UltraToolTipInfo24.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Ausgabe<span style=""text-decoration:non" &
    "e;""> </span>2017:</span> Gewinn in %."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_GEW, UltraToolTipInfo24)
        Me.H_GEW.Visible = False
        '
        'CB_2017
        '
        Me.CB_2017.iBSMerkmal01 = Nothing
        Me.CB_2017.iBSMerkmal02 = Nothing
        Me.CB_2017.Location = New System.Drawing.Point(193, 23)
        Me.CB_2017.Name = "CB_2017"
        Me.CB_2017.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_2017.Size = New System.Drawing.Size(130, 25)
        Me.CB_2017.TabIndex = 1
        Me.CB_2017.Text = "Ausgabe 2017"
        Me.CB_2017.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_2017.UseVisualStyleBackColor = True
        '
        'LB_GEW
        '
        Me.LB_GEW.iBSMerkmal01 = Nothing
        Me.LB_GEW.iBSMerkmal02 = Nothing
        Me.LB_GEW.Location = New System.Drawing.Point(355, 23)
        Me.LB_GEW.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_GEW.Name = "LB_GEW"
        Me.LB_GEW.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.LB_GEW.Size = New System.Drawing.Size(75, 25)
        Me.LB_GEW.TabIndex = 429
        Me.LB_GEW.Text = "% Gewinn"
        Me.LB_GEW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LB_GEW.Visible = False
        '
        'CB_2008
        '
        Me.CB_2008.iBSMerkmal01 = Nothing
        Me.CB_2008.iBSMerkmal02 = Nothing
        Me.CB_2008.Location = New System.Drawing.Point(9, 23)
        Me.CB_2008.Name = "CB_2008"
        Me.CB_2008.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_2008.Size = New System.Drawing.Size(130, 25)
        Me.CB_2008.TabIndex = 0
        Me.CB_2008.Text = "Ausgabe 2008"
        Me.CB_2008.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_2008.UseVisualStyleBackColor = True
        '
        'GB_PRO
        '
        Me.GB_PRO.Controls.Add(Me.IBSLabel19)
        Me.GB_PRO.Controls.Add(Me.H_NU)
        Me.GB_PRO.Controls.Add(Me.IBSLabel2)
        Me.GB_PRO.Controls.Add(Me.H_LO)
        Me.GB_PRO.Controls.Add(Me.IBSLabel15)
        Me.GB_PRO.Controls.Add(Me.IBSLabel14)
        Me.GB_PRO.Controls.Add(Me.IBSLabel13)
        Me.GB_PRO.Controls.Add(Me.IBSLabel12)
        Me.GB_PRO.Controls.Add(Me.IBSLabel11)
        Me.GB_PRO.Controls.Add(Me.IBSLabel5)
        Me.GB_PRO.Controls.Add(Me.H_SUM)
        Me.GB_PRO.Controls.Add(Me.IBSLabel9)
        Me.GB_PRO.Controls.Add(Me.H_SO)
        Me.GB_PRO.Controls.Add(Me.IBSLabel6)
        Me.GB_PRO.Controls.Add(Me.H_GE)
        Me.GB_PRO.Controls.Add(Me.IBSLabel8)
        Me.GB_PRO.Controls.Add(Me.H_MA)
        Me.GB_PRO.Controls.Add(Me.IBSLabel7)
        Me.GB_PRO.iBSHilfe_Einsprung = Nothing
        Me.GB_PRO.iBSMerkmal01 = Nothing
        Me.GB_PRO.iBSMerkmal02 = Nothing
        Me.GB_PRO.Location = New System.Drawing.Point(754, 60)
        Me.GB_PRO.Name = "GB_PRO"
        Me.GB_PRO.Size = New System.Drawing.Size(226, 182)
        Me.GB_PRO.TabIndex = 416
        Me.GB_PRO.Text = "Aufteilung bei Festpreisen [%]"
        UltraToolTipInfo25.ToolTipTextFormatted = "Prozentuale Aufteilung, wenn für das Projekt Festpreise eingegeben wurden."
        Me.UTOOLTIP.SetUltraToolTip(Me.GB_PRO, UltraToolTipInfo25)
        '
        'IBSLabel19
        '
        Me.IBSLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(158, 149)
        Me.IBSLabel19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel19.TabIndex = 423
        Me.IBSLabel19.Text = "%"
        Me.IBSLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_NU
        '
        Me.H_NU.AutoSize = False
        Me.H_NU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_NU.iBSAutoSelect = True
        Me.H_NU.iBSFNr = 0
        Me.H_NU.iBSMerkmal01 = Nothing
        Me.H_NU.iBSMerkmal02 = Nothing
        Me.H_NU.iBSPruefStatus = Nothing
        Me.H_NU.iBSSMOD_ok = False
        Me.H_NU.Location = New System.Drawing.Point(108, 124)
        Me.H_NU.MaskInput = "nnn"
        Me.H_NU.Name = "H_NU"
        Me.H_NU.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_NU.Size = New System.Drawing.Size(50, 25)
        Me.H_NU.TabIndex = 421
        Me.H_NU.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        Me.H_NU.TabStop = False
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(18, 124)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel2.TabIndex = 422
        Me.IBSLabel2.Text = "NU"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_LO
        '
        Me.H_LO.AutoSize = False
        Me.H_LO.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_LO.iBSAutoSelect = True
        Me.H_LO.iBSFNr = 0
        Me.H_LO.iBSMerkmal01 = Nothing
        Me.H_LO.iBSMerkmal02 = Nothing
        Me.H_LO.iBSPruefStatus = Nothing
        Me.H_LO.iBSSMOD_ok = False
        Me.H_LO.Location = New System.Drawing.Point(108, 24)
        Me.H_LO.MaskInput = "nnn"
        Me.H_LO.MaxValue = 100.0R
        Me.H_LO.MinValue = 0.0R
        Me.H_LO.Name = "H_LO"
        Me.H_LO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_LO.Size = New System.Drawing.Size(50, 25)
        Me.H_LO.TabIndex = 20
        Me.H_LO.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'IBSLabel15
        '
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(158, 124)
        Me.IBSLabel15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel15.TabIndex = 420
        Me.IBSLabel15.Text = "%"
        Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel14
        '
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(158, 99)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel14.TabIndex = 419
        Me.IBSLabel14.Text = "%"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(158, 74)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel13.TabIndex = 418
        Me.IBSLabel13.Text = "%"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(158, 49)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel12.TabIndex = 417
        Me.IBSLabel12.Text = "%"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(158, 24)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel11.TabIndex = 416
        Me.IBSLabel11.Text = "%"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(18, 24)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel5.TabIndex = 406
        Me.IBSLabel5.Text = "Lohn"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_SUM
        '
        Me.H_SUM.AutoSize = False
        Me.H_SUM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_SUM.iBSAutoSelect = True
        Me.H_SUM.iBSFNr = 0
        Me.H_SUM.iBSMerkmal01 = Nothing
        Me.H_SUM.iBSMerkmal02 = Nothing
        Me.H_SUM.iBSPruefStatus = Nothing
        Me.H_SUM.iBSSMOD_ok = False
        Me.H_SUM.Location = New System.Drawing.Point(108, 149)
        Me.H_SUM.MaskInput = "nnn"
        Me.H_SUM.Name = "H_SUM"
        Me.H_SUM.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_SUM.ReadOnly = True
        Me.H_SUM.Size = New System.Drawing.Size(50, 25)
        Me.H_SUM.TabIndex = 415
        Me.H_SUM.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'IBSLabel9
        '
        Me.IBSLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(18, 149)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel9.TabIndex = 410
        Me.IBSLabel9.Text = "Summe"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_SO
        '
        Me.H_SO.AutoSize = False
        Me.H_SO.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_SO.iBSAutoSelect = True
        Me.H_SO.iBSFNr = 0
        Me.H_SO.iBSMerkmal01 = Nothing
        Me.H_SO.iBSMerkmal02 = Nothing
        Me.H_SO.iBSPruefStatus = Nothing
        Me.H_SO.iBSSMOD_ok = False
        Me.H_SO.Location = New System.Drawing.Point(108, 99)
        Me.H_SO.MaskInput = "nnn"
        Me.H_SO.Name = "H_SO"
        Me.H_SO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_SO.Size = New System.Drawing.Size(50, 25)
        Me.H_SO.TabIndex = 23
        Me.H_SO.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(18, 49)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel6.TabIndex = 407
        Me.IBSLabel6.Text = "Material"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_GE
        '
        Me.H_GE.AutoSize = False
        Me.H_GE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_GE.iBSAutoSelect = True
        Me.H_GE.iBSFNr = 0
        Me.H_GE.iBSMerkmal01 = Nothing
        Me.H_GE.iBSMerkmal02 = Nothing
        Me.H_GE.iBSPruefStatus = Nothing
        Me.H_GE.iBSSMOD_ok = False
        Me.H_GE.Location = New System.Drawing.Point(108, 74)
        Me.H_GE.MaskInput = "nnn"
        Me.H_GE.Name = "H_GE"
        Me.H_GE.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_GE.Size = New System.Drawing.Size(50, 25)
        Me.H_GE.TabIndex = 22
        Me.H_GE.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(18, 99)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel8.TabIndex = 409
        Me.IBSLabel8.Text = "SO"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_MA
        '
        Me.H_MA.AutoSize = False
        Me.H_MA.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_MA.iBSAutoSelect = True
        Me.H_MA.iBSFNr = 0
        Me.H_MA.iBSMerkmal01 = Nothing
        Me.H_MA.iBSMerkmal02 = Nothing
        Me.H_MA.iBSPruefStatus = Nothing
        Me.H_MA.iBSSMOD_ok = False
        Me.H_MA.Location = New System.Drawing.Point(108, 49)
        Me.H_MA.MaskInput = "nnn"
        Me.H_MA.Name = "H_MA"
        Me.H_MA.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_MA.Size = New System.Drawing.Size(50, 25)
        Me.H_MA.TabIndex = 21
        Me.H_MA.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(18, 74)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel7.TabIndex = 408
        Me.IBSLabel7.Text = "Gerät"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.iBSMerkmal01 = Nothing
        Me.LB_Druckvorlagen.iBSMerkmal02 = Nothing
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(3, 381)
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.LB_Druckvorlagen.Size = New System.Drawing.Size(314, 25)
        Me.LB_Druckvorlagen.TabIndex = 25
        Me.LB_Druckvorlagen.Text = "Druckvorlagen"
        Me.LB_Druckvorlagen.TextAlign = System.Drawing.ContentAlignment.BottomLeft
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
        Me.DRUVOR_KOM.Location = New System.Drawing.Point(337, 409)
        Me.DRUVOR_KOM.MaxLength = 255
        Me.DRUVOR_KOM.Name = "DRUVOR_KOM"
        Me.DRUVOR_KOM.Size = New System.Drawing.Size(160, 25)
        Me.DRUVOR_KOM.TabIndex = 31
        UltraToolTipInfo26.ToolTipTextFormatted = "Der hier eingegebene Text kann in die Druckvorlage übernommen werden."
        Me.UTOOLTIP.SetUltraToolTip(Me.DRUVOR_KOM, UltraToolTipInfo26)
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance43
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance44.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance44.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance44.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance44
        Appearance45.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance45
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance46.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance46.BackColor2 = System.Drawing.SystemColors.Control
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance46.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance46
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance47
        Appearance48.BackColor = System.Drawing.SystemColors.Highlight
        Appearance48.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance48
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance49
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Appearance50.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance50
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance51.BackColor = System.Drawing.SystemColors.Control
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance51
        Appearance52.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance52
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance53
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance54.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance54
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(3, 409)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(313, 25)
        Me.DD_DV.TabIndex = 40
        UltraToolTipInfo27.ToolTipTextFormatted = "Druckvorlage für die Ausgabe."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DV, UltraToolTipInfo27)
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(3, 450)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(100, 25)
        Me.UPB.TabIndex = 330
        Me.UPB.Text = "[Formatted]"
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(1023, 450)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(345, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo28.ToolTipTextFormatted = "Ausführung der Druckaufbereitung der Liste."
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo28)
        Me.F8.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'DD_DIFF
        '
        Me.DD_DIFF.AutoSize = False
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Appearance55.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DIFF.DisplayLayout.Appearance = Appearance55
        Me.DD_DIFF.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DIFF.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance56.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance56.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance56.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance56.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DIFF.DisplayLayout.GroupByBox.Appearance = Appearance56
        Appearance57.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DIFF.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance57
        Me.DD_DIFF.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance58.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance58.BackColor2 = System.Drawing.SystemColors.Control
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance58.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DIFF.DisplayLayout.GroupByBox.PromptAppearance = Appearance58
        Me.DD_DIFF.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DIFF.DisplayLayout.MaxRowScrollRegions = 1
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DIFF.DisplayLayout.Override.ActiveCellAppearance = Appearance59
        Appearance60.BackColor = System.Drawing.SystemColors.Highlight
        Appearance60.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DIFF.DisplayLayout.Override.ActiveRowAppearance = Appearance60
        Me.DD_DIFF.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DIFF.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DIFF.DisplayLayout.Override.CardAreaAppearance = Appearance61
        Appearance62.BorderColor = System.Drawing.Color.Silver
        Appearance62.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DIFF.DisplayLayout.Override.CellAppearance = Appearance62
        Me.DD_DIFF.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DIFF.DisplayLayout.Override.CellPadding = 0
        Appearance63.BackColor = System.Drawing.SystemColors.Control
        Appearance63.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance63.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance63.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance63.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DIFF.DisplayLayout.Override.GroupByRowAppearance = Appearance63
        Appearance64.TextHAlignAsString = "Left"
        Me.DD_DIFF.DisplayLayout.Override.HeaderAppearance = Appearance64
        Me.DD_DIFF.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DIFF.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.BorderColor = System.Drawing.Color.Silver
        Me.DD_DIFF.DisplayLayout.Override.RowAppearance = Appearance65
        Me.DD_DIFF.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance66.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DIFF.DisplayLayout.Override.TemplateAddRowAppearance = Appearance66
        Me.DD_DIFF.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DIFF.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DIFF.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DIFF.iBSMerkmal01 = Nothing
        Me.DD_DIFF.iBSMerkmal02 = Nothing
        Me.DD_DIFF.Location = New System.Drawing.Point(200, 100)
        Me.DD_DIFF.Name = "DD_DIFF"
        Me.DD_DIFF.Size = New System.Drawing.Size(147, 50)
        Me.DD_DIFF.TabIndex = 2
        UltraToolTipInfo29.ToolTipText = "Eventuelle Differenzen zwischen Angebotsumme und Kostenartensumme werden auf dies" &
    "e Kostenart umgelegt."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DIFF, UltraToolTipInfo29)
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(708, 450)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(315, 25)
        Me.F7.TabIndex = 101
        Me.F7.Text = "F7: Ende"
        UltraToolTipInfo30.ToolTipTextFormatted = "Programmende."
        Me.UTOOLTIP.SetUltraToolTip(Me.F7, UltraToolTipInfo30)
        Me.F7.UseVisualStyleBackColor = True
        '
        'F5
        '
        Me.F5.Location = New System.Drawing.Point(3, 450)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(315, 25)
        Me.F5.TabIndex = 102
        Me.F5.Text = "F5: Formulardesigner aufrufen"
        UltraToolTipInfo31.ToolTipTextFormatted = "Druckaufbereitung und anschließender Aufruf des Formulardesigners."
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo31)
        Me.F5.UseVisualStyleBackColor = True
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.ToolStripMenuItem2})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1382, 28)
        Me.mnuPGM.TabIndex = 264
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.tsm_QUICKY, Me.ToolStripSeparator14, Me.tsm_NORM, Me.tsm_CENTER, Me.ToolStripSeparator3, Me.tsm_ENDE, Me.ToolStripSeparator22})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(284, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(284, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen [1920 x 1080]"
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(281, 6)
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
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(281, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator4, Me.tsm_SCHRIST, Me.ToolStripSeparator5})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(204, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(201, 6)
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
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_CALC, Me.tsbHardCopy, Me.tsb_QUICKY, Me.ToolStripSeparator2, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1382, 25)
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
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = My.Resources.Resources.open_24
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(23, 22)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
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
        'KAL265
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1382, 515)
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
        Me.Name = "KAL265"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.[Show]
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KAL265 - Formblatt 221 [EFB 1a]"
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
        CType(Me.GB_2017, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_2017.ResumeLayout(False)
        CType(Me.A2017, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.BA_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_SON, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_SON.ResumeLayout(False)
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_TX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_VNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ZUS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ZUS.ResumeLayout(False)
        CType(Me.H_LN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_SK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_AUS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_AUS.ResumeLayout(False)
        CType(Me.H_LWA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BWA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_GEW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PRO.ResumeLayout(False)
        CType(Me.H_NU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_LO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_SO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_GE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_MA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_DIFF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
