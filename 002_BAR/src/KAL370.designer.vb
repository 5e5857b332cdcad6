Partial Class KAL370
   Inherits CYLARIA.ENTW.iBS.iBSForm

   'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
   'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
   'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
   <System.Diagnostics.DebuggerStepThrough()>
   Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container()
      Dim IBSAppearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
      Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
      Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
      Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Weitere Optionen zum Drucken einer Position", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
      Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL370))
      Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
      Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
      Me.H_KOM1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.H_KOM2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.H_KOM3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.DD_KTR = New CYLARIA.ENTW.iBS.iBSuCombo()
      Me.DD_BL = New CYLARIA.ENTW.iBS.iBSuCombo()
      Me.H_SEITE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.H_UZEI = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
      Me.Panel1 = New System.Windows.Forms.Panel()
      Me.CB_GRAFIK = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.L_SEITE = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.B_OPTIONEN = New CYLARIA.ENTW.iBS.iBSButton()
      Me.GB_OPTIONEN = New System.Windows.Forms.GroupBox()
      Me.B_DD_BL = New CYLARIA.ENTW.iBS.iBSButton()
      Me.IBSuGroupBox9 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
      Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.IBSuTextEditor1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.IBSCheckBox6 = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.CB_EP = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
      Me.CB_1OZ = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.CB_UNZ = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.CB_1BL = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.IND_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.IND_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.LIUEB = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.CB_ERG = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.LB_LEADR = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.LB_Drucker = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.DD_DRU = New System.Windows.Forms.ComboBox()
      Me.B_EM = New CYLARIA.ENTW.iBS.iBSButton()
      Me.B_VT = New CYLARIA.ENTW.iBS.iBSButton()
      Me.BAUHERR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.B_TB_LOE = New CYLARIA.ENTW.iBS.iBSButton()
      Me.TXANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
      Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.H_TB = New System.Windows.Forms.RichTextBox()
      Me.B_TB = New CYLARIA.ENTW.iBS.iBSButton()
      Me.DRANZ_PANEL = New System.Windows.Forms.Panel()
      Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
      Me.LB_KOM3 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.LB_KOM2 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.LB_KOM1 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.IBSuGroupBox7 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
      Me.IBSuGroupBox8 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
      Me.CB_EINBLA = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.FILTER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.CB_ZUWACHS = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.IBSuGroupBox5 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
      Me.IBSuGroupBox6 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
      Me.CB_VORTRAG = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.ADR_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.ADR_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.B_BIS = New CYLARIA.ENTW.iBS.iBSButton()
      Me.B_VON = New CYLARIA.ENTW.iBS.iBSButton()
      Me.POS_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.ST1_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.ST2_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.ST3_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.ST4_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.ST5_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.POS_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.ST1_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.ST2_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.ST3_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.ST4_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.ST5_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.OZ_Label = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
      Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
      Me.IBSuGroupBox4 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
      Me.CB_WARTEN = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
      Me.SB_VT = New System.Windows.Forms.NumericUpDown()
      Me.CB_EM = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.H_BLBIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.H_BLVON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.BLANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
      Me.GB_AUS = New System.Windows.Forms.GroupBox()
      Me.CB_PFAD = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.CB_DRW = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.BA_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.CB_EXL = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.CB_BA = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.RTB = New System.Windows.Forms.RichTextBox()
      Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.H_DATUM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
      Me.IBSuGroupBox3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
      Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.LB_Druckvorlagen = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.DRUVOR_KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo()
      Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
      Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
      Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
      Me.mnuPGM = New System.Windows.Forms.MenuStrip()
      Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_KABKT111 = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_KAL113 = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_KASTX009 = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_HVAB = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_VT = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_CENTER = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_MTEXTE = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
      Me.tst_KOM1 = New System.Windows.Forms.ToolStripTextBox()
      Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
      Me.tst_KOM2 = New System.Windows.Forms.ToolStripTextBox()
      Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
      Me.tst_KOM3 = New System.Windows.Forms.ToolStripTextBox()
      Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_UEBER = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
      Me.tst_LU01 = New System.Windows.Forms.ToolStripTextBox()
      Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
      Me.tst_LU02 = New System.Windows.Forms.ToolStripTextBox()
      Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
      Me.tst_LU03 = New System.Windows.Forms.ToolStripTextBox()
      Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
      Me.tst_LU04 = New System.Windows.Forms.ToolStripTextBox()
      Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
      Me.tst_LU05 = New System.Windows.Forms.ToolStripTextBox()
      Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
      Me.tssb_MÜ = New System.Windows.Forms.ToolStripSplitButton()
      Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_MÜ_LV = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_MÜ_VA = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_MÜ_SF = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_ZUSA = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_DRUBLA = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_ADRINF = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_DRUADR = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_DRUFOR = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
      Me.CB_ENDE = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_OZ = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_OZANZ = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_STUFE1 = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_STUFE2 = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_STUFE3 = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_STUFE4 = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
      Me.tst_SLEEP = New System.Windows.Forms.ToolStripTextBox()
      Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
      Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
      Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
      Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsb_KAL113 = New System.Windows.Forms.ToolStripButton()
      Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
      Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
      Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
      Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
      Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
      Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
      Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
      Me.OFD = New System.Windows.Forms.OpenFileDialog()
      Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
      Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
      Me.FBD = New System.Windows.Forms.FolderBrowserDialog()
      Me.tsm_Menge_0 = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_MITKBZ1 = New System.Windows.Forms.ToolStripMenuItem()
      CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.H_KOM1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.H_KOM2, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.H_KOM3, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.DD_KTR, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.DD_BL, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.H_SEITE, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.H_UZEI, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Panel1.SuspendLayout()
      Me.GB_OPTIONEN.SuspendLayout()
      CType(Me.IBSuGroupBox9, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.IBSuTextEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.IND_VON, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.IND_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.LIUEB, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.BAUHERR, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.TXANZ, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.DRANZ_PANEL.SuspendLayout()
      CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.IBSuGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.IBSuGroupBox7.SuspendLayout()
      CType(Me.IBSuGroupBox8, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.FILTER, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.IBSuGroupBox5.SuspendLayout()
      CType(Me.IBSuGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ADR_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ADR_VON, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.POS_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ST1_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ST2_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ST3_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ST4_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ST5_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.POS_VON, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ST1_VON, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ST2_VON, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ST3_VON, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ST4_VON, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ST5_VON, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.IBSuGroupBox2.SuspendLayout()
      CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.SB_VT, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.H_BLBIS, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.H_BLVON, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.GB_AUS.SuspendLayout()
      CType(Me.BA_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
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
      'H_KOM1
      '
      Me.H_KOM1.AutoSize = False
      Me.H_KOM1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.H_KOM1.iBSAutoSelect = False
      Me.H_KOM1.iBSFNr = 0
      Me.H_KOM1.iBSMerkmal01 = Nothing
      Me.H_KOM1.iBSMerkmal02 = Nothing
      Me.H_KOM1.iBSPruefStatus = Nothing
      Me.H_KOM1.iBSSMOD_ok = False
      Me.H_KOM1.Location = New System.Drawing.Point(141, 355)
      Me.H_KOM1.Margin = New System.Windows.Forms.Padding(4)
      Me.H_KOM1.MaxLength = 255
      Me.H_KOM1.Multiline = True
      Me.H_KOM1.Name = "H_KOM1"
      Me.H_KOM1.Size = New System.Drawing.Size(406, 25)
      Me.H_KOM1.TabIndex = 30
      Me.tipFTaste.SetToolTip(Me.H_KOM1, "Freier Kommentar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
      '
      'H_KOM2
      '
      Me.H_KOM2.AutoSize = False
      Me.H_KOM2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.H_KOM2.iBSAutoSelect = False
      Me.H_KOM2.iBSFNr = 0
      Me.H_KOM2.iBSMerkmal01 = Nothing
      Me.H_KOM2.iBSMerkmal02 = Nothing
      Me.H_KOM2.iBSPruefStatus = Nothing
      Me.H_KOM2.iBSSMOD_ok = False
      Me.H_KOM2.Location = New System.Drawing.Point(141, 380)
      Me.H_KOM2.Margin = New System.Windows.Forms.Padding(4)
      Me.H_KOM2.MaxLength = 255
      Me.H_KOM2.Multiline = True
      Me.H_KOM2.Name = "H_KOM2"
      Me.H_KOM2.Size = New System.Drawing.Size(406, 25)
      Me.H_KOM2.TabIndex = 31
      Me.tipFTaste.SetToolTip(Me.H_KOM2, "Freier Kommentar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
      '
      'H_KOM3
      '
      Me.H_KOM3.AutoSize = False
      Me.H_KOM3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.H_KOM3.iBSAutoSelect = False
      Me.H_KOM3.iBSFNr = 0
      Me.H_KOM3.iBSMerkmal01 = Nothing
      Me.H_KOM3.iBSMerkmal02 = Nothing
      Me.H_KOM3.iBSPruefStatus = Nothing
      Me.H_KOM3.iBSSMOD_ok = False
      Me.H_KOM3.Location = New System.Drawing.Point(141, 405)
      Me.H_KOM3.Margin = New System.Windows.Forms.Padding(4)
      Me.H_KOM3.MaxLength = 255
      Me.H_KOM3.Multiline = True
      Me.H_KOM3.Name = "H_KOM3"
      Me.H_KOM3.Size = New System.Drawing.Size(406, 25)
      Me.H_KOM3.TabIndex = 32
      Me.tipFTaste.SetToolTip(Me.H_KOM3, "Freier Kommentar" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
      '
      'DD_KTR
      '
      Me.DD_KTR.AutoSize = False
      Me.DD_KTR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
      IBSAppearance1.BackColor = System.Drawing.SystemColors.Window
      IBSAppearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
      Me.DD_KTR.DisplayLayout.Appearance = IBSAppearance1
      Me.DD_KTR.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
      Me.DD_KTR.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
      Appearance24.BackColor = System.Drawing.SystemColors.ActiveBorder
      Appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark
      Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
      Appearance24.BorderColor = System.Drawing.SystemColors.Window
      Me.DD_KTR.DisplayLayout.GroupByBox.Appearance = Appearance24
      Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
      Me.DD_KTR.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance31
      Me.DD_KTR.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
      Appearance29.BackColor = System.Drawing.SystemColors.ControlLightLight
      Appearance29.BackColor2 = System.Drawing.SystemColors.Control
      Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
      Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
      Me.DD_KTR.DisplayLayout.GroupByBox.PromptAppearance = Appearance29
      Me.DD_KTR.DisplayLayout.MaxColScrollRegions = 1
      Me.DD_KTR.DisplayLayout.MaxRowScrollRegions = 1
      Appearance28.BackColor = System.Drawing.SystemColors.Window
      Appearance28.ForeColor = System.Drawing.SystemColors.ControlText
      Me.DD_KTR.DisplayLayout.Override.ActiveCellAppearance = Appearance28
      Appearance25.BackColor = System.Drawing.SystemColors.Highlight
      Appearance25.ForeColor = System.Drawing.SystemColors.HighlightText
      Me.DD_KTR.DisplayLayout.Override.ActiveRowAppearance = Appearance25
      Me.DD_KTR.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
      Me.DD_KTR.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
      Appearance26.BackColor = System.Drawing.SystemColors.Window
      Me.DD_KTR.DisplayLayout.Override.CardAreaAppearance = Appearance26
      Appearance34.BorderColor = System.Drawing.Color.Silver
      Appearance34.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
      Me.DD_KTR.DisplayLayout.Override.CellAppearance = Appearance34
      Me.DD_KTR.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
      Me.DD_KTR.DisplayLayout.Override.CellPadding = 0
      Appearance33.BackColor = System.Drawing.SystemColors.Control
      Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
      Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
      Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
      Appearance33.BorderColor = System.Drawing.SystemColors.Window
      Me.DD_KTR.DisplayLayout.Override.GroupByRowAppearance = Appearance33
      Appearance30.TextHAlignAsString = "Left"
      Me.DD_KTR.DisplayLayout.Override.HeaderAppearance = Appearance30
      Me.DD_KTR.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
      Me.DD_KTR.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
      Appearance32.BackColor = System.Drawing.SystemColors.Window
      Appearance32.BorderColor = System.Drawing.Color.Silver
      Me.DD_KTR.DisplayLayout.Override.RowAppearance = Appearance32
      Me.DD_KTR.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
      Appearance5.BackColor = System.Drawing.SystemColors.ControlLight
      Me.DD_KTR.DisplayLayout.Override.TemplateAddRowAppearance = Appearance5
      Me.DD_KTR.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
      Me.DD_KTR.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
      Me.DD_KTR.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
      Me.DD_KTR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.DD_KTR.iBSMerkmal01 = Nothing
      Me.DD_KTR.iBSMerkmal02 = Nothing
      Me.DD_KTR.Location = New System.Drawing.Point(670, 285)
      Me.DD_KTR.MaxLength = 10
      Me.DD_KTR.Name = "DD_KTR"
      Me.DD_KTR.Size = New System.Drawing.Size(306, 25)
      Me.DD_KTR.TabIndex = 870
      Me.tipFTaste.SetToolTip(Me.DD_KTR, "Kostenträger")
      '
      'DD_BL
      '
      Me.DD_BL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.DD_BL.AutoSize = False
      Appearance2.BackColor = System.Drawing.SystemColors.Window
      Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
      Me.DD_BL.DisplayLayout.Appearance = Appearance2
      Me.DD_BL.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
      Me.DD_BL.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
      Appearance6.BackColor = System.Drawing.SystemColors.ActiveBorder
      Appearance6.BackColor2 = System.Drawing.SystemColors.ControlDark
      Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
      Appearance6.BorderColor = System.Drawing.SystemColors.Window
      Me.DD_BL.DisplayLayout.GroupByBox.Appearance = Appearance6
      Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
      Me.DD_BL.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance7
      Me.DD_BL.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
      Appearance8.BackColor = System.Drawing.SystemColors.ControlLightLight
      Appearance8.BackColor2 = System.Drawing.SystemColors.Control
      Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
      Appearance8.ForeColor = System.Drawing.SystemColors.GrayText
      Me.DD_BL.DisplayLayout.GroupByBox.PromptAppearance = Appearance8
      Me.DD_BL.DisplayLayout.MaxColScrollRegions = 1
      Me.DD_BL.DisplayLayout.MaxRowScrollRegions = 1
      Appearance3.BackColor = System.Drawing.SystemColors.Window
      Appearance3.ForeColor = System.Drawing.SystemColors.ControlText
      Me.DD_BL.DisplayLayout.Override.ActiveCellAppearance = Appearance3
      Appearance4.BackColor = System.Drawing.SystemColors.Highlight
      Appearance4.ForeColor = System.Drawing.SystemColors.HighlightText
      Me.DD_BL.DisplayLayout.Override.ActiveRowAppearance = Appearance4
      Me.DD_BL.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
      Me.DD_BL.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
      Appearance9.BackColor = System.Drawing.SystemColors.Window
      Me.DD_BL.DisplayLayout.Override.CardAreaAppearance = Appearance9
      Appearance10.BorderColor = System.Drawing.Color.Silver
      Appearance10.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
      Me.DD_BL.DisplayLayout.Override.CellAppearance = Appearance10
      Me.DD_BL.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
      Me.DD_BL.DisplayLayout.Override.CellPadding = 0
      Appearance11.BackColor = System.Drawing.SystemColors.Control
      Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
      Appearance11.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
      Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
      Appearance11.BorderColor = System.Drawing.SystemColors.Window
      Me.DD_BL.DisplayLayout.Override.GroupByRowAppearance = Appearance11
      Appearance12.TextHAlignAsString = "Left"
      Me.DD_BL.DisplayLayout.Override.HeaderAppearance = Appearance12
      Me.DD_BL.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
      Me.DD_BL.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
      Appearance13.BackColor = System.Drawing.SystemColors.Window
      Appearance13.BorderColor = System.Drawing.Color.Silver
      Me.DD_BL.DisplayLayout.Override.RowAppearance = Appearance13
      Me.DD_BL.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
      Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
      Me.DD_BL.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
      Me.DD_BL.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
      Me.DD_BL.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
      Me.DD_BL.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
      Me.DD_BL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.DD_BL.iBSMerkmal01 = Nothing
      Me.DD_BL.iBSMerkmal02 = Nothing
      Me.DD_BL.Location = New System.Drawing.Point(14, 144)
      Me.DD_BL.MaxLength = 255
      Me.DD_BL.Name = "DD_BL"
      Me.DD_BL.Size = New System.Drawing.Size(270, 25)
      Me.DD_BL.TabIndex = 884
      UltraToolTipInfo1.ToolTipTextFormatted = "Unterschrift des Bauleiters (BMP Format)(Druckgruppe=455)."
      Me.UTOOLTIP.SetUltraToolTip(Me.DD_BL, UltraToolTipInfo1)
      '
      'H_SEITE
      '
      Me.H_SEITE.AutoSize = False
      Me.H_SEITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.H_SEITE.iBSAutoSelect = False
      Me.H_SEITE.iBSFNr = 0
      Me.H_SEITE.iBSMerkmal01 = Nothing
      Me.H_SEITE.iBSMerkmal02 = Nothing
      Me.H_SEITE.iBSPruefStatus = Nothing
      Me.H_SEITE.iBSSMOD_ok = False
      Me.H_SEITE.Location = New System.Drawing.Point(277, 252)
      Me.H_SEITE.Margin = New System.Windows.Forms.Padding(4)
      Me.H_SEITE.MaxLength = 5
      Me.H_SEITE.Name = "H_SEITE"
      Me.H_SEITE.Size = New System.Drawing.Size(56, 25)
      Me.H_SEITE.TabIndex = 28
      UltraToolTipInfo2.ToolTipTextFormatted = "Eventuell abweichender Seitenzähler."
      Me.UTOOLTIP.SetUltraToolTip(Me.H_SEITE, UltraToolTipInfo2)
      '
      'H_UZEI
      '
      Me.H_UZEI.AutoSize = False
      Me.H_UZEI.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.H_UZEI.iBSAutoSelect = False
      Me.H_UZEI.iBSFNr = 0
      Me.H_UZEI.iBSMerkmal01 = Nothing
      Me.H_UZEI.iBSMerkmal02 = Nothing
      Me.H_UZEI.iBSPruefStatus = Nothing
      Me.H_UZEI.iBSSMOD_ok = False
      Me.H_UZEI.Location = New System.Drawing.Point(141, 330)
      Me.H_UZEI.Margin = New System.Windows.Forms.Padding(4)
      Me.H_UZEI.MaxLength = 255
      Me.H_UZEI.Name = "H_UZEI"
      Me.H_UZEI.Size = New System.Drawing.Size(406, 25)
      Me.H_UZEI.TabIndex = 29
      '
      'START_GE
      '
      Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.START_GE.Location = New System.Drawing.Point(344, 1045)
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
      Me.Panel1.AutoScroll = True
      Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.Panel1.Controls.Add(Me.CB_GRAFIK)
      Me.Panel1.Controls.Add(Me.L_SEITE)
      Me.Panel1.Controls.Add(Me.H_SEITE)
      Me.Panel1.Controls.Add(Me.B_OPTIONEN)
      Me.Panel1.Controls.Add(Me.GB_OPTIONEN)
      Me.Panel1.Controls.Add(Me.IND_VON)
      Me.Panel1.Controls.Add(Me.IND_BIS)
      Me.Panel1.Controls.Add(Me.LIUEB)
      Me.Panel1.Controls.Add(Me.IBSLabel2)
      Me.Panel1.Controls.Add(Me.CB_ERG)
      Me.Panel1.Controls.Add(Me.LB_LEADR)
      Me.Panel1.Controls.Add(Me.IBSLabel12)
      Me.Panel1.Controls.Add(Me.DD_KTR)
      Me.Panel1.Controls.Add(Me.LB_Drucker)
      Me.Panel1.Controls.Add(Me.DD_DRU)
      Me.Panel1.Controls.Add(Me.B_EM)
      Me.Panel1.Controls.Add(Me.B_VT)
      Me.Panel1.Controls.Add(Me.BAUHERR)
      Me.Panel1.Controls.Add(Me.B_TB_LOE)
      Me.Panel1.Controls.Add(Me.TXANZ)
      Me.Panel1.Controls.Add(Me.IBSLabel5)
      Me.Panel1.Controls.Add(Me.H_TB)
      Me.Panel1.Controls.Add(Me.B_TB)
      Me.Panel1.Controls.Add(Me.DRANZ_PANEL)
      Me.Panel1.Controls.Add(Me.LB_KOM3)
      Me.Panel1.Controls.Add(Me.H_KOM3)
      Me.Panel1.Controls.Add(Me.LB_KOM2)
      Me.Panel1.Controls.Add(Me.H_KOM2)
      Me.Panel1.Controls.Add(Me.LB_KOM1)
      Me.Panel1.Controls.Add(Me.H_KOM1)
      Me.Panel1.Controls.Add(Me.IBSuGroupBox7)
      Me.Panel1.Controls.Add(Me.CB_EINBLA)
      Me.Panel1.Controls.Add(Me.FILTER)
      Me.Panel1.Controls.Add(Me.IBSLabel4)
      Me.Panel1.Controls.Add(Me.CB_ZUWACHS)
      Me.Panel1.Controls.Add(Me.IBSuGroupBox5)
      Me.Panel1.Controls.Add(Me.CB_VORTRAG)
      Me.Panel1.Controls.Add(Me.ADR_BIS)
      Me.Panel1.Controls.Add(Me.ADR_VON)
      Me.Panel1.Controls.Add(Me.IBSLabel3)
      Me.Panel1.Controls.Add(Me.B_BIS)
      Me.Panel1.Controls.Add(Me.B_VON)
      Me.Panel1.Controls.Add(Me.POS_BIS)
      Me.Panel1.Controls.Add(Me.ST1_BIS)
      Me.Panel1.Controls.Add(Me.ST2_BIS)
      Me.Panel1.Controls.Add(Me.ST3_BIS)
      Me.Panel1.Controls.Add(Me.ST4_BIS)
      Me.Panel1.Controls.Add(Me.ST5_BIS)
      Me.Panel1.Controls.Add(Me.IBSLabel1)
      Me.Panel1.Controls.Add(Me.POS_VON)
      Me.Panel1.Controls.Add(Me.ST1_VON)
      Me.Panel1.Controls.Add(Me.ST2_VON)
      Me.Panel1.Controls.Add(Me.ST3_VON)
      Me.Panel1.Controls.Add(Me.ST4_VON)
      Me.Panel1.Controls.Add(Me.ST5_VON)
      Me.Panel1.Controls.Add(Me.OZ_Label)
      Me.Panel1.Controls.Add(Me.OZANZ)
      Me.Panel1.Controls.Add(Me.IBSuGroupBox2)
      Me.Panel1.Controls.Add(Me.CB_WARTEN)
      Me.Panel1.Controls.Add(Me.IBSuGroupBox1)
      Me.Panel1.Controls.Add(Me.SB_VT)
      Me.Panel1.Controls.Add(Me.CB_EM)
      Me.Panel1.Controls.Add(Me.H_BLBIS)
      Me.Panel1.Controls.Add(Me.H_BLVON)
      Me.Panel1.Controls.Add(Me.IBSLabel7)
      Me.Panel1.Controls.Add(Me.BLANZ)
      Me.Panel1.Controls.Add(Me.GB_AUS)
      Me.Panel1.Controls.Add(Me.IBSLabel13)
      Me.Panel1.Controls.Add(Me.H_UZEI)
      Me.Panel1.Controls.Add(Me.H_DATUM)
      Me.Panel1.Controls.Add(Me.IBSuGroupBox3)
      Me.Panel1.Controls.Add(Me.IBSLabel11)
      Me.Panel1.Controls.Add(Me.LB_Druckvorlagen)
      Me.Panel1.Controls.Add(Me.DRUVOR_KOM)
      Me.Panel1.Controls.Add(Me.DD_DV)
      Me.Panel1.Location = New System.Drawing.Point(0, 5)
      Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
      Me.Panel1.Name = "Panel1"
      Me.Panel1.Size = New System.Drawing.Size(992, 716)
      Me.Panel1.TabIndex = 263
      '
      'CB_GRAFIK
      '
      Me.CB_GRAFIK.AutoEllipsis = True
      Me.CB_GRAFIK.iBSMerkmal01 = Nothing
      Me.CB_GRAFIK.iBSMerkmal02 = Nothing
      Me.CB_GRAFIK.Location = New System.Drawing.Point(357, 252)
      Me.CB_GRAFIK.Name = "CB_GRAFIK"
      Me.CB_GRAFIK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
      Me.CB_GRAFIK.Size = New System.Drawing.Size(190, 25)
      Me.CB_GRAFIK.TabIndex = 458
      Me.CB_GRAFIK.TabStop = False
      Me.CB_GRAFIK.Text = "Grafikausgabe Formel 22"
      Me.CB_GRAFIK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      UltraToolTipInfo3.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo2.ToolTipTextFormatted")
      Me.UTOOLTIP.SetUltraToolTip(Me.CB_GRAFIK, UltraToolTipInfo3)
      Me.CB_GRAFIK.UseVisualStyleBackColor = True
      '
      'L_SEITE
      '
      Me.L_SEITE.iBSMerkmal01 = Nothing
      Me.L_SEITE.iBSMerkmal02 = Nothing
      Me.L_SEITE.Location = New System.Drawing.Point(277, 224)
      Me.L_SEITE.Name = "L_SEITE"
      Me.L_SEITE.Size = New System.Drawing.Size(50, 25)
      Me.L_SEITE.TabIndex = 883
      Me.L_SEITE.Text = "Seite"
      Me.L_SEITE.TextAlign = System.Drawing.ContentAlignment.BottomCenter
      '
      'B_OPTIONEN
      '
      Me.B_OPTIONEN.Image = My.Resources.Resources.down_16
      Me.B_OPTIONEN.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
      Me.B_OPTIONEN.Location = New System.Drawing.Point(4, 224)
      Me.B_OPTIONEN.Margin = New System.Windows.Forms.Padding(4)
      Me.B_OPTIONEN.Name = "B_OPTIONEN"
      Me.B_OPTIONEN.Size = New System.Drawing.Size(257, 25)
      Me.B_OPTIONEN.TabIndex = 881
      Me.B_OPTIONEN.Text = "Verschiedene Positionsoptionen"
      Me.B_OPTIONEN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      UltraToolTipInfo4.ToolTipText = "Weitere Optionen zum Drucken einer Position"
      Me.UTOOLTIP.SetUltraToolTip(Me.B_OPTIONEN, UltraToolTipInfo4)
      Me.B_OPTIONEN.UseVisualStyleBackColor = True
      '
      'GB_OPTIONEN
      '
      Me.GB_OPTIONEN.Controls.Add(Me.B_DD_BL)
      Me.GB_OPTIONEN.Controls.Add(Me.IBSuGroupBox9)
      Me.GB_OPTIONEN.Controls.Add(Me.DD_BL)
      Me.GB_OPTIONEN.Controls.Add(Me.IBSLabel10)
      Me.GB_OPTIONEN.Controls.Add(Me.IBSLabel9)
      Me.GB_OPTIONEN.Controls.Add(Me.IBSLabel8)
      Me.GB_OPTIONEN.Controls.Add(Me.IBSLabel6)
      Me.GB_OPTIONEN.Controls.Add(Me.IBSuTextEditor1)
      Me.GB_OPTIONEN.Controls.Add(Me.IBSCheckBox6)
      Me.GB_OPTIONEN.Controls.Add(Me.CB_EP)
      Me.GB_OPTIONEN.Controls.Add(Me.RichTextBox1)
      Me.GB_OPTIONEN.Controls.Add(Me.CB_1OZ)
      Me.GB_OPTIONEN.Controls.Add(Me.CB_UNZ)
      Me.GB_OPTIONEN.Controls.Add(Me.CB_1BL)
      Me.GB_OPTIONEN.Location = New System.Drawing.Point(181, 467)
      Me.GB_OPTIONEN.Name = "GB_OPTIONEN"
      Me.GB_OPTIONEN.Size = New System.Drawing.Size(327, 180)
      Me.GB_OPTIONEN.TabIndex = 880
      Me.GB_OPTIONEN.TabStop = False
      Me.GB_OPTIONEN.Text = "Optionen"
      '
      'B_DD_BL
      '
      Me.B_DD_BL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.B_DD_BL.Image = CType(resources.GetObject("B_DD_BL.Image"), System.Drawing.Image)
      Me.B_DD_BL.Location = New System.Drawing.Point(287, 144)
      Me.B_DD_BL.Name = "B_DD_BL"
      Me.B_DD_BL.Size = New System.Drawing.Size(27, 25)
      Me.B_DD_BL.TabIndex = 886
      UltraToolTipInfo5.ToolTipTextFormatted = "Unterschriftenverzeichnis festlegen."
      Me.UTOOLTIP.SetUltraToolTip(Me.B_DD_BL, UltraToolTipInfo5)
      Me.B_DD_BL.UseVisualStyleBackColor = True
      '
      'IBSuGroupBox9
      '
      Me.IBSuGroupBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.IBSuGroupBox9.iBSHilfe_Einsprung = Nothing
      Me.IBSuGroupBox9.iBSMerkmal01 = Nothing
      Me.IBSuGroupBox9.iBSMerkmal02 = Nothing
      Me.IBSuGroupBox9.Location = New System.Drawing.Point(14, 130)
      Me.IBSuGroupBox9.Name = "IBSuGroupBox9"
      Me.IBSuGroupBox9.Size = New System.Drawing.Size(300, 2)
      Me.IBSuGroupBox9.TabIndex = 885
      '
      'IBSLabel10
      '
      Me.IBSLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.IBSLabel10.iBSMerkmal01 = Nothing
      Me.IBSLabel10.iBSMerkmal02 = Nothing
      Me.IBSLabel10.Location = New System.Drawing.Point(174, 95)
      Me.IBSLabel10.Name = "IBSLabel10"
      Me.IBSLabel10.Size = New System.Drawing.Size(193, 25)
      Me.IBSLabel10.TabIndex = 883
      Me.IBSLabel10.Text = "EP_Optional Ausgabe"
      Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'IBSLabel9
      '
      Me.IBSLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.IBSLabel9.iBSMerkmal01 = Nothing
      Me.IBSLabel9.iBSMerkmal02 = Nothing
      Me.IBSLabel9.Location = New System.Drawing.Point(174, 70)
      Me.IBSLabel9.Name = "IBSLabel9"
      Me.IBSLabel9.Size = New System.Drawing.Size(193, 25)
      Me.IBSLabel9.TabIndex = 882
      Me.IBSLabel9.Text = "Unterschrift [=Gruppe 160]"
      Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'IBSLabel8
      '
      Me.IBSLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.IBSLabel8.iBSMerkmal01 = Nothing
      Me.IBSLabel8.iBSMerkmal02 = Nothing
      Me.IBSLabel8.Location = New System.Drawing.Point(174, 45)
      Me.IBSLabel8.Name = "IBSLabel8"
      Me.IBSLabel8.Size = New System.Drawing.Size(193, 25)
      Me.IBSLabel8.TabIndex = 881
      Me.IBSLabel8.Text = "Nur '1' (REB!) Blatt/Seite"
      Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'IBSLabel6
      '
      Me.IBSLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.IBSLabel6.iBSMerkmal01 = Nothing
      Me.IBSLabel6.iBSMerkmal02 = Nothing
      Me.IBSLabel6.Location = New System.Drawing.Point(174, 20)
      Me.IBSLabel6.Name = "IBSLabel6"
      Me.IBSLabel6.Size = New System.Drawing.Size(193, 25)
      Me.IBSLabel6.TabIndex = 880
      Me.IBSLabel6.Text = "Nur '1' Position auf einer Seite."
      Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'IBSuTextEditor1
      '
      Me.IBSuTextEditor1.AutoSize = False
      Me.IBSuTextEditor1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.IBSuTextEditor1.iBSAutoSelect = False
      Me.IBSuTextEditor1.iBSFNr = 0
      Me.IBSuTextEditor1.iBSMerkmal01 = Nothing
      Me.IBSuTextEditor1.iBSMerkmal02 = Nothing
      InitializeComponentPart2()
      InitializeComponentPart3()
      InitializeComponentPart4()
   End Sub
End Class
