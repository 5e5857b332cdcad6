Partial Friend Class KASEU020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KASEU020))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Positionen werden eingelesen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Starten von Excel mit der gewünschten Vorlage [Achtung: Der Pfadname darf nicht enthalten: Leerzeichen, Punkte!]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Verzeichnissen/Dateien", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Diese Kostenart wird in dei Artikel übernommen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Diese Kostenart wird in dei Artikel übernommen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.NEU_DIREKT = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_DIREKT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_EXCEL = New CYLARIA.ENTW.iBS.iBSButton()
        Me.cnm218 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cnm218_Rechner = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm218_Editor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cnm_CUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm_COPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm_PASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmFernwartung = New System.Windows.Forms.ToolStripMenuItem()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.GB_NEU = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.NEU_SP9 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NEU_SP8 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NEU_SP7 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.NEU_NR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel40 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.NEU_SP2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel39 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.NEU_SP3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel38 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.NEU_SP4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel37 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.NEU_SP5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel36 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.NEU_SP6 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel33 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.NEU_SP1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel32 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel29 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.NEU_ZBIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NEU_ZVON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.IBSLabel30 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel31 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.NEU_B_EIN = New CYLARIA.ENTW.iBS.iBSButton()
        Me.NEU_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.REBU_LB_VON = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.NEU_AB = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.NEU_OK = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.EXANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.DD_WG = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_KA = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_KT = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.NEU_SP2L = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.GB_NEU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_NEU.SuspendLayout()
        CType(Me.NEU_SP9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_SP8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_SP7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_SP2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_SP3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_SP4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_SP5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_SP6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_SP1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_ZBIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_ZVON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EXANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_WG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NEU_SP2L, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.tsb_CALC, Me.ToolStripSeparator7, Me.tsbHardCopy, Me.ToolStripSeparator3, Me.ToolStripSeparator26, Me.tsb_NORM, Me.ToolStripSeparator24, Me.NEU_DIREKT, Me.ToolStripSeparator8})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 27)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(29, 24)
        Me.tsb_CALC.Text = "Rechner"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 27)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(29, 24)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(29, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 27)
        '
        'NEU_DIREKT
        '
        Me.NEU_DIREKT.AutoSize = False
        Me.NEU_DIREKT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NEU_DIREKT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NEU_DIREKT.Name = "NEU_DIREKT"
        Me.NEU_DIREKT.Size = New System.Drawing.Size(130, 24)
        Me.NEU_DIREKT.Text = "Arbeitsblatt direkt"
        Me.NEU_DIREKT.ToolTipText = "Direktes Lesen eines Excelarbeitsblattes (Worksheet)."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 27)
        '
        'mnuPGM
        '
        Me.mnuPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFunktion, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1272, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmFunktion
        '
        Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_DIREKT, Me.ToolStripSeparator11, Me.tsm_NORM, Me.ToolStripSeparator4, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsmFunktion.Name = "tsmFunktion"
        Me.tsmFunktion.Size = New System.Drawing.Size(95, 24)
        Me.tsmFunktion.Text = "Funktionen"
        Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(279, 6)
        '
        'tsm_DIREKT
        '
        Me.tsm_DIREKT.Name = "tsm_DIREKT"
        Me.tsm_DIREKT.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_DIREKT.Size = New System.Drawing.Size(282, 26)
        Me.tsm_DIREKT.Text = "Arbeitsblatt einlesen"
        Me.tsm_DIREKT.ToolTipText = "Einlesen aus einem kompletten Excelarbeitsblatt."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(279, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(282, 26)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(279, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(282, 26)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(279, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator12, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator5})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(85, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(215, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(218, 26)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(218, 26)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(215, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_INFO, Me.ToolStripSeparator1, Me.tsm_FAVI, Me.ToolStripSeparator2})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(30, 24)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(174, 26)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(174, 26)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(171, 6)
        '
        'cmnAnzeige
        '
        Me.cmnAnzeige.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.cmnAnzeige.Name = "cmnAnzeige"
        Me.cmnAnzeige.Size = New System.Drawing.Size(161, 28)
        '
        'tsmiLoeschen
        '
        Me.tsmiLoeschen.Name = "tsmiLoeschen"
        Me.tsmiLoeschen.Size = New System.Drawing.Size(160, 24)
        Me.tsmiLoeschen.Text = "Satz löschen"
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(1000, 778)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(265, 25)
        Me.F8.TabIndex = 820
        Me.F8.Text = "F8:  Import"
        UltraToolTipInfo1.ToolTipText = "Die Positionen werden eingelesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F8.UseVisualStyleBackColor = False
        '
        'B_EXCEL
        '
        Me.B_EXCEL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_EXCEL.Location = New System.Drawing.Point(0, 511)
        Me.B_EXCEL.Margin = New System.Windows.Forms.Padding(4)
        Me.B_EXCEL.Name = "B_EXCEL"
        Me.B_EXCEL.Size = New System.Drawing.Size(350, 59)
        Me.B_EXCEL.TabIndex = 52
        Me.B_EXCEL.Text = "Excelvorlage aufrufen"
        UltraToolTipInfo2.ToolTipText = "Starten von Excel mit der gewünschten Vorlage [Achtung: Der Pfadname darf nicht enthalten: Leerzeichen, Punkte!]"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EXCEL, UltraToolTipInfo2)
        '
        'cnm218
        '
        Me.cnm218.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(173, 172)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = My.Resources.Resources.calc_32
        Me.cnm218_Rechner.Name = "cnm218_Rechner"
        Me.cnm218_Rechner.Size = New System.Drawing.Size(172, 26)
        Me.cnm218_Rechner.Text = "Rechner"
        '
        'cnm218_Editor
        '
        Me.cnm218_Editor.Name = "cnm218_Editor"
        Me.cnm218_Editor.Size = New System.Drawing.Size(172, 26)
        Me.cnm218_Editor.Text = "Editor"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(169, 6)
        '
        'cnm_CUT
        '
        Me.cnm_CUT.Image = My.Resources.Resources.cut_32
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(172, 26)
        Me.cnm_CUT.Text = "Ausschneiden"
        '
        'cnm_COPY
        '
        Me.cnm_COPY.Image = My.Resources.Resources.copy_32
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(172, 26)
        Me.cnm_COPY.Text = "Kopieren"
        '
        'cnm_PASTE
        '
        Me.cnm_PASTE.Image = My.Resources.Resources.docs_32
        Me.cnm_PASTE.Name = "cnm_PASTE"
        Me.cnm_PASTE.Size = New System.Drawing.Size(172, 26)
        Me.cnm_PASTE.Text = "Einfügen"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(169, 6)
        '
        'tsmFernwartung
        '
        Me.tsmFernwartung.Name = "tsmFernwartung"
        Me.tsmFernwartung.Size = New System.Drawing.Size(172, 26)
        Me.tsmFernwartung.Text = "Fernwartung"
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 1075)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(800, 778)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(200, 25)
        Me.F7.TabIndex = 3
        Me.F7.Text = "F7: Ende"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(0, 57)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1270, 718)
        Me.Panel1.TabIndex = 295
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.GB_NEU)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.EXANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.DD_WG)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel2)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.DD_KA)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel1)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel7)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.DD_KT)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.B_EXCEL)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1010, 574)
        Me.SPLITTER_VER.SplitterDistance = 639
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 284
        '
        'GB_NEU
        '
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GB_NEU.Appearance = Appearance1
        Me.GB_NEU.BorderStyle = CType(5, Infragistics.Win.Misc.GroupBoxBorderStyle)
        Me.GB_NEU.Controls.Add(Me.NEU_SP2L)
        Me.GB_NEU.Controls.Add(Me.GroupBox1)
        Me.GB_NEU.Controls.Add(Me.NEU_SP9)
        Me.GB_NEU.Controls.Add(Me.NEU_SP8)
        Me.GB_NEU.Controls.Add(Me.NEU_SP7)
        Me.GB_NEU.Controls.Add(Me.IBSLabel5)
        Me.GB_NEU.Controls.Add(Me.IBSLabel4)
        Me.GB_NEU.Controls.Add(Me.IBSLabel3)
        Me.GB_NEU.Controls.Add(Me.NEU_NR)
        Me.GB_NEU.Controls.Add(Me.IBSLabel40)
        Me.GB_NEU.Controls.Add(Me.UPB)
        Me.GB_NEU.Controls.Add(Me.NEU_SP2)
        Me.GB_NEU.Controls.Add(Me.IBSLabel39)
        Me.GB_NEU.Controls.Add(Me.NEU_SP3)
        Me.GB_NEU.Controls.Add(Me.IBSLabel38)
        Me.GB_NEU.Controls.Add(Me.NEU_SP4)
        Me.GB_NEU.Controls.Add(Me.IBSLabel37)
        Me.GB_NEU.Controls.Add(Me.NEU_SP5)
        Me.GB_NEU.Controls.Add(Me.IBSLabel36)
        Me.GB_NEU.Controls.Add(Me.NEU_SP6)
        Me.GB_NEU.Controls.Add(Me.IBSLabel33)
        Me.GB_NEU.Controls.Add(Me.NEU_SP1)
        Me.GB_NEU.Controls.Add(Me.IBSLabel32)
        Me.GB_NEU.Controls.Add(Me.IBSLabel29)
        Me.GB_NEU.Controls.Add(Me.NEU_ZBIS)
        Me.GB_NEU.Controls.Add(Me.NEU_ZVON)
        Me.GB_NEU.Controls.Add(Me.GroupBox2)
        Me.GB_NEU.Controls.Add(Me.IBSLabel30)
        Me.GB_NEU.Controls.Add(Me.IBSLabel31)
        Me.GB_NEU.Controls.Add(Me.NEU_B_EIN)
        Me.GB_NEU.Controls.Add(Me.NEU_EIN)
        Me.GB_NEU.Controls.Add(Me.REBU_LB_VON)
        Me.GB_NEU.Controls.Add(Me.NEU_AB)
        Me.GB_NEU.Controls.Add(Me.NEU_OK)
        Me.GB_NEU.iBSHilfe_Einsprung = Nothing
        Me.GB_NEU.iBSMerkmal01 = Nothing
        Me.GB_NEU.iBSMerkmal02 = Nothing
        Me.GB_NEU.Location = New System.Drawing.Point(63, 45)
        Me.GB_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_NEU.Name = "GB_NEU"
        Me.GB_NEU.Size = New System.Drawing.Size(798, 408)
        Me.GB_NEU.TabIndex = 904
        Me.GB_NEU.Text = "Einlesen aus Excel direkt:"
        Me.GB_NEU.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 369)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(781, 2)
        Me.GroupBox1.TabIndex = 877
        Me.GroupBox1.TabStop = False
        '
        'NEU_SP9
        '
        Me.NEU_SP9.AutoSize = False
        Me.NEU_SP9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP9.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP9.iBSAutoSelect = True
        Me.NEU_SP9.iBSFNr = 0
        Me.NEU_SP9.iBSMerkmal01 = Nothing
        Me.NEU_SP9.iBSMerkmal02 = Nothing
        Me.NEU_SP9.iBSPruefStatus = Nothing
        Me.NEU_SP9.iBSSMOD_ok = False
        Me.NEU_SP9.Location = New System.Drawing.Point(181, 340)
        Me.NEU_SP9.MaxLength = 1
        Me.NEU_SP9.Name = "NEU_SP9"
        Me.NEU_SP9.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP9.TabIndex = 910
        UltraToolTipInfo3.ToolTipTextFormatted = "Aus eingegebener Spalte (A,B,...) des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP9, UltraToolTipInfo3)
        Me.NEU_SP9.WordWrap = False
        '
        'NEU_SP8
        '
        Me.NEU_SP8.AutoSize = False
        Me.NEU_SP8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP8.iBSAutoSelect = True
        Me.NEU_SP8.iBSFNr = 0
        Me.NEU_SP8.iBSMerkmal01 = Nothing
        Me.NEU_SP8.iBSMerkmal02 = Nothing
        Me.NEU_SP8.iBSPruefStatus = Nothing
        Me.NEU_SP8.iBSSMOD_ok = False
        Me.NEU_SP8.Location = New System.Drawing.Point(181, 315)
        Me.NEU_SP8.MaxLength = 1
        Me.NEU_SP8.Name = "NEU_SP8"
        Me.NEU_SP8.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP8.TabIndex = 909
        UltraToolTipInfo4.ToolTipTextFormatted = "Aus eingegebener Spalte (A,B,...) des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP8, UltraToolTipInfo4)
        Me.NEU_SP8.WordWrap = False
        '
        'NEU_SP7
        '
        Me.NEU_SP7.AutoSize = False
        Me.NEU_SP7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP7.iBSAutoSelect = True
        Me.NEU_SP7.iBSFNr = 0
        Me.NEU_SP7.iBSMerkmal01 = Nothing
        Me.NEU_SP7.iBSMerkmal02 = Nothing
        Me.NEU_SP7.iBSPruefStatus = Nothing
        Me.NEU_SP7.iBSSMOD_ok = False
        Me.NEU_SP7.Location = New System.Drawing.Point(181, 290)
        Me.NEU_SP7.MaxLength = 1
        Me.NEU_SP7.Name = "NEU_SP7"
        Me.NEU_SP7.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP7.TabIndex = 908
        UltraToolTipInfo5.ToolTipTextFormatted = "Aus eingegebener Spalte (A,B,...) des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP7, UltraToolTipInfo5)
        Me.NEU_SP7.WordWrap = False
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(9, 290)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel5.TabIndex = 907
        Me.IBSLabel5.Text = "Sachkonto"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(9, 315)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel4.TabIndex = 906
        Me.IBSLabel4.Text = "Erlöskonto"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(9, 340)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel3.TabIndex = 905
        Me.IBSLabel3.Text = "Kostenstelle"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NEU_NR
        '
        Me.NEU_NR.AutoSize = False
        Me.NEU_NR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_NR.iBSAutoSelect = True
        Me.NEU_NR.iBSFNr = 0
        Me.NEU_NR.iBSMerkmal01 = Nothing
        Me.NEU_NR.iBSMerkmal02 = Nothing
        Me.NEU_NR.iBSPruefStatus = Nothing
        Me.NEU_NR.iBSSMOD_ok = False
        Me.NEU_NR.Location = New System.Drawing.Point(595, 51)
        Me.NEU_NR.MaxLength = 6
        Me.NEU_NR.Name = "NEU_NR"
        Me.NEU_NR.Size = New System.Drawing.Size(50, 25)
        Me.NEU_NR.TabIndex = 904
        UltraToolTipInfo6.ToolTipTextFormatted = "Nummer des Arbeitsblattes (Worksheet 1,2,...)."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_NR, UltraToolTipInfo6)
        Me.NEU_NR.WordWrap = False
        '
        'IBSLabel40
        '
        Me.IBSLabel40.iBSMerkmal01 = Nothing
        Me.IBSLabel40.iBSMerkmal02 = Nothing
        Me.IBSLabel40.Location = New System.Drawing.Point(465, 51)
        Me.IBSLabel40.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel40.Name = "IBSLabel40"
        Me.IBSLabel40.Size = New System.Drawing.Size(130, 25)
        Me.IBSLabel40.TabIndex = 903
        Me.IBSLabel40.Text = "Arbeitsblatt (1,2,...)"
        Me.IBSLabel40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance2.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        Me.UPB.FillAppearance = Appearance2
        Me.UPB.Location = New System.Drawing.Point(427, 373)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(210, 25)
        Me.UPB.TabIndex = 899
        Me.UPB.Text = "[Formatted]"
        '
        'NEU_SP2
        '
        Me.NEU_SP2.AutoSize = False
        Me.NEU_SP2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP2.iBSAutoSelect = True
        Me.NEU_SP2.iBSFNr = 0
        Me.NEU_SP2.iBSMerkmal01 = Nothing
        Me.NEU_SP2.iBSMerkmal02 = Nothing
        Me.NEU_SP2.iBSPruefStatus = Nothing
        Me.NEU_SP2.iBSSMOD_ok = False
        Me.NEU_SP2.Location = New System.Drawing.Point(181, 165)
        Me.NEU_SP2.MaxLength = 1
        Me.NEU_SP2.Name = "NEU_SP2"
        Me.NEU_SP2.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP2.TabIndex = 895
        UltraToolTipInfo7.ToolTipTextFormatted = "Aus eingegebener Spalte (A,B,...) des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP2, UltraToolTipInfo7)
        Me.NEU_SP2.WordWrap = False
        '
        'IBSLabel39
        '
        Me.IBSLabel39.iBSMerkmal01 = Nothing
        Me.IBSLabel39.iBSMerkmal02 = Nothing
        Me.IBSLabel39.Location = New System.Drawing.Point(9, 165)
        Me.IBSLabel39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel39.Name = "IBSLabel39"
        Me.IBSLabel39.Size = New System.Drawing.Size(160, 25)
        Me.IBSLabel39.TabIndex = 894
        Me.IBSLabel39.Text = "Kurztext/Langtext"
        Me.IBSLabel39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NEU_SP3
        '
        Me.NEU_SP3.AutoSize = False
        Me.NEU_SP3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP3.iBSAutoSelect = True
        Me.NEU_SP3.iBSFNr = 0
        Me.NEU_SP3.iBSMerkmal01 = Nothing
        Me.NEU_SP3.iBSMerkmal02 = Nothing
        Me.NEU_SP3.iBSPruefStatus = Nothing
        Me.NEU_SP3.iBSSMOD_ok = False
        Me.NEU_SP3.Location = New System.Drawing.Point(181, 190)
        Me.NEU_SP3.MaxLength = 1
        Me.NEU_SP3.Name = "NEU_SP3"
        Me.NEU_SP3.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP3.TabIndex = 893
        UltraToolTipInfo8.ToolTipTextFormatted = "Aus eingegebener Spalte (A,B,...) des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP3, UltraToolTipInfo8)
        Me.NEU_SP3.WordWrap = False
        '
        'IBSLabel38
        '
        Me.IBSLabel38.iBSMerkmal01 = Nothing
        Me.IBSLabel38.iBSMerkmal02 = Nothing
        Me.IBSLabel38.Location = New System.Drawing.Point(9, 265)
        Me.IBSLabel38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel38.Name = "IBSLabel38"
        Me.IBSLabel38.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel38.TabIndex = 892
        Me.IBSLabel38.Text = "Kostenart (KA)"
        Me.IBSLabel38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NEU_SP4
        '
        Me.NEU_SP4.AutoSize = False
        Me.NEU_SP4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP4.iBSAutoSelect = True
        Me.NEU_SP4.iBSFNr = 0
        Me.NEU_SP4.iBSMerkmal01 = Nothing
        Me.NEU_SP4.iBSMerkmal02 = Nothing
        Me.NEU_SP4.iBSPruefStatus = Nothing
        Me.NEU_SP4.iBSSMOD_ok = False
        Me.NEU_SP4.Location = New System.Drawing.Point(181, 215)
        Me.NEU_SP4.MaxLength = 1
        Me.NEU_SP4.Name = "NEU_SP4"
        Me.NEU_SP4.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP4.TabIndex = 891
        UltraToolTipInfo9.ToolTipTextFormatted = "Aus eingegebener Spalte (A,B,...) des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP4, UltraToolTipInfo9)
        Me.NEU_SP4.WordWrap = False
        '
        'IBSLabel37
        '
        Me.IBSLabel37.iBSMerkmal01 = Nothing
        Me.IBSLabel37.iBSMerkmal02 = Nothing
        Me.IBSLabel37.Location = New System.Drawing.Point(9, 240)
        Me.IBSLabel37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel37.Name = "IBSLabel37"
        Me.IBSLabel37.Size = New System.Drawing.Size(140, 25)
        Me.IBSLabel37.TabIndex = 890
        Me.IBSLabel37.Text = "Warengruppe (WG)"
        Me.IBSLabel37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NEU_SP5
        '
        Me.NEU_SP5.AutoSize = False
        Me.NEU_SP5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP5.iBSAutoSelect = True
        Me.NEU_SP5.iBSFNr = 0
        Me.NEU_SP5.iBSMerkmal01 = Nothing
        Me.NEU_SP5.iBSMerkmal02 = Nothing
        Me.NEU_SP5.iBSPruefStatus = Nothing
        Me.NEU_SP5.iBSSMOD_ok = False
        Me.NEU_SP5.Location = New System.Drawing.Point(181, 240)
        Me.NEU_SP5.MaxLength = 1
        Me.NEU_SP5.Name = "NEU_SP5"
        Me.NEU_SP5.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP5.TabIndex = 889
        UltraToolTipInfo10.ToolTipTextFormatted = "Aus eingegebener Spalte (A,B,...) des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP5, UltraToolTipInfo10)
        Me.NEU_SP5.WordWrap = False
        '
        'IBSLabel36
        '
        Me.IBSLabel36.iBSMerkmal01 = Nothing
        Me.IBSLabel36.iBSMerkmal02 = Nothing
        Me.IBSLabel36.Location = New System.Drawing.Point(9, 215)
        Me.IBSLabel36.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel36.Name = "IBSLabel36"
        Me.IBSLabel36.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel36.TabIndex = 888
        Me.IBSLabel36.Text = "Preis"
        Me.IBSLabel36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NEU_SP6
        '
        Me.NEU_SP6.AutoSize = False
        Me.NEU_SP6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP6.iBSAutoSelect = True
        Me.NEU_SP6.iBSFNr = 0
        Me.NEU_SP6.iBSMerkmal01 = Nothing
        Me.NEU_SP6.iBSMerkmal02 = Nothing
        Me.NEU_SP6.iBSPruefStatus = Nothing
        Me.NEU_SP6.iBSSMOD_ok = False
        Me.NEU_SP6.Location = New System.Drawing.Point(181, 265)
        Me.NEU_SP6.MaxLength = 1
        Me.NEU_SP6.Name = "NEU_SP6"
        Me.NEU_SP6.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP6.TabIndex = 887
        UltraToolTipInfo11.ToolTipTextFormatted = "Aus eingegebener Spalte (A,B,...) des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP6, UltraToolTipInfo11)
        Me.NEU_SP6.WordWrap = False
        '
        'IBSLabel33
        '
        Me.IBSLabel33.iBSMerkmal01 = Nothing
        Me.IBSLabel33.iBSMerkmal02 = Nothing
        Me.IBSLabel33.Location = New System.Drawing.Point(9, 190)
        Me.IBSLabel33.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel33.Name = "IBSLabel33"
        Me.IBSLabel33.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel33.TabIndex = 882
        Me.IBSLabel33.Text = "Mengeneinheit"
        Me.IBSLabel33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NEU_SP1
        '
        Me.NEU_SP1.AutoSize = False
        Me.NEU_SP1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP1.iBSAutoSelect = True
        Me.NEU_SP1.iBSFNr = 0
        Me.NEU_SP1.iBSMerkmal01 = Nothing
        Me.NEU_SP1.iBSMerkmal02 = Nothing
        Me.NEU_SP1.iBSPruefStatus = Nothing
        Me.NEU_SP1.iBSSMOD_ok = False
        Me.NEU_SP1.Location = New System.Drawing.Point(181, 140)
        Me.NEU_SP1.MaxLength = 1
        Me.NEU_SP1.Name = "NEU_SP1"
        Me.NEU_SP1.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP1.TabIndex = 881
        UltraToolTipInfo12.ToolTipTextFormatted = "Aus eingegebener Spalte (A,B,...) des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP1, UltraToolTipInfo12)
        Me.NEU_SP1.WordWrap = False
        '
        'IBSLabel32
        '
        Me.IBSLabel32.iBSMerkmal01 = Nothing
        Me.IBSLabel32.iBSMerkmal02 = Nothing
        Me.IBSLabel32.Location = New System.Drawing.Point(181, 108)
        Me.IBSLabel32.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel32.Name = "IBSLabel32"
        Me.IBSLabel32.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel32.TabIndex = 880
        Me.IBSLabel32.Text = "Spalte [A,B,...,Z]"
        Me.IBSLabel32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel29
        '
        Me.IBSLabel29.iBSMerkmal01 = Nothing
        Me.IBSLabel29.iBSMerkmal02 = Nothing
        Me.IBSLabel29.Location = New System.Drawing.Point(244, 51)
        Me.IBSLabel29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel29.Name = "IBSLabel29"
        Me.IBSLabel29.Size = New System.Drawing.Size(20, 25)
        Me.IBSLabel29.TabIndex = 879
        Me.IBSLabel29.Text = " ▪ "
        Me.IBSLabel29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NEU_ZBIS
        '
        Me.NEU_ZBIS.AutoSize = False
        Me.NEU_ZBIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_ZBIS.iBSAutoSelect = True
        Me.NEU_ZBIS.iBSFNr = 0
        Me.NEU_ZBIS.iBSMerkmal01 = Nothing
        Me.NEU_ZBIS.iBSMerkmal02 = Nothing
        Me.NEU_ZBIS.iBSPruefStatus = Nothing
        Me.NEU_ZBIS.iBSSMOD_ok = False
        Me.NEU_ZBIS.Location = New System.Drawing.Point(277, 51)
        Me.NEU_ZBIS.MaxLength = 6
        Me.NEU_ZBIS.Name = "NEU_ZBIS"
        Me.NEU_ZBIS.Size = New System.Drawing.Size(50, 25)
        Me.NEU_ZBIS.TabIndex = 878
        UltraToolTipInfo13.ToolTipTextFormatted = "Bis zu dieser Zeilennummer des Excelsheets wird eingelesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_ZBIS, UltraToolTipInfo13)
        Me.NEU_ZBIS.WordWrap = False
        '
        'NEU_ZVON
        '
        Me.NEU_ZVON.AutoSize = False
        Me.NEU_ZVON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_ZVON.iBSAutoSelect = True
        Me.NEU_ZVON.iBSFNr = 0
        Me.NEU_ZVON.iBSMerkmal01 = Nothing
        Me.NEU_ZVON.iBSMerkmal02 = Nothing
        Me.NEU_ZVON.iBSPruefStatus = Nothing
        Me.NEU_ZVON.iBSSMOD_ok = False
        Me.NEU_ZVON.Location = New System.Drawing.Point(181, 51)
        Me.NEU_ZVON.MaxLength = 6
        Me.NEU_ZVON.Name = "NEU_ZVON"
        Me.NEU_ZVON.Size = New System.Drawing.Size(50, 25)
        Me.NEU_ZVON.TabIndex = 877
        UltraToolTipInfo14.ToolTipTextFormatted = "Ab dieser Zeilennummer des Excelsheets wird eingelesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_ZVON, UltraToolTipInfo14)
        Me.NEU_ZVON.WordWrap = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 103)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(781, 2)
        Me.GroupBox2.TabIndex = 876
        Me.GroupBox2.TabStop = False
        '
        'IBSLabel30
        '
        Me.IBSLabel30.iBSMerkmal01 = Nothing
        Me.IBSLabel30.iBSMerkmal02 = Nothing
        Me.IBSLabel30.Location = New System.Drawing.Point(9, 140)
        Me.IBSLabel30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel30.Name = "IBSLabel30"
        Me.IBSLabel30.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel30.TabIndex = 850
        Me.IBSLabel30.Text = "Nummer"
        Me.IBSLabel30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel31
        '
        Me.IBSLabel31.iBSMerkmal01 = Nothing
        Me.IBSLabel31.iBSMerkmal02 = Nothing
        Me.IBSLabel31.Location = New System.Drawing.Point(9, 51)
        Me.IBSLabel31.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel31.Name = "IBSLabel31"
        Me.IBSLabel31.Size = New System.Drawing.Size(160, 25)
        Me.IBSLabel31.TabIndex = 847
        Me.IBSLabel31.Text = "Einlesen Zeile Von/Bis"
        Me.IBSLabel31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NEU_B_EIN
        '
        Me.NEU_B_EIN.Image = My.Resources.Resources.srch_16
        Me.NEU_B_EIN.Location = New System.Drawing.Point(643, 26)
        Me.NEU_B_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_B_EIN.Name = "NEU_B_EIN"
        Me.NEU_B_EIN.Size = New System.Drawing.Size(36, 25)
        Me.NEU_B_EIN.TabIndex = 846
        UltraToolTipInfo15.ToolTipText = "Suchen nach Verzeichnissen/Dateien"
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_B_EIN, UltraToolTipInfo15)
        Me.NEU_B_EIN.UseVisualStyleBackColor = True
        '
        'NEU_EIN
        '
        Me.NEU_EIN.AutoSize = False
        Me.NEU_EIN.iBSAutoSelect = False
        Me.NEU_EIN.iBSFNr = 0
        Me.NEU_EIN.iBSMerkmal01 = Nothing
        Me.NEU_EIN.iBSMerkmal02 = Nothing
        Me.NEU_EIN.iBSPruefStatus = Nothing
        Me.NEU_EIN.iBSSMOD_ok = False
        Me.NEU_EIN.Location = New System.Drawing.Point(181, 26)
        Me.NEU_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_EIN.MaxLength = 255
        Me.NEU_EIN.Name = "NEU_EIN"
        Me.NEU_EIN.Size = New System.Drawing.Size(465, 25)
        Me.NEU_EIN.TabIndex = 845
        UltraToolTipInfo16.ToolTipTextFormatted = "Die Excel Eingabedatei."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_EIN, UltraToolTipInfo16)
        Me.NEU_EIN.WordWrap = False
        '
        'REBU_LB_VON
        '
        Me.REBU_LB_VON.iBSMerkmal01 = Nothing
        Me.REBU_LB_VON.iBSMerkmal02 = Nothing
        Me.REBU_LB_VON.Location = New System.Drawing.Point(9, 26)
        Me.REBU_LB_VON.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.REBU_LB_VON.Name = "REBU_LB_VON"
        Me.REBU_LB_VON.Size = New System.Drawing.Size(120, 25)
        Me.REBU_LB_VON.TabIndex = 841
        Me.REBU_LB_VON.Text = "Eingabedatei"
        Me.REBU_LB_VON.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NEU_AB
        '
        Me.NEU_AB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NEU_AB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_AB.iBSHilfe_Einsprung = Nothing
        Me.NEU_AB.iBSMerkmal01 = Nothing
        Me.NEU_AB.iBSMerkmal02 = Nothing
        Me.NEU_AB.Location = New System.Drawing.Point(7, 373)
        Me.NEU_AB.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_AB.Name = "NEU_AB"
        Me.NEU_AB.Size = New System.Drawing.Size(210, 25)
        Me.NEU_AB.TabIndex = 121
        Me.NEU_AB.Text = "Abbruch"
        '
        'NEU_OK
        '
        Me.NEU_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NEU_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_OK.iBSHilfe_Einsprung = Nothing
        Me.NEU_OK.iBSMerkmal01 = Nothing
        Me.NEU_OK.iBSMerkmal02 = Nothing
        Me.NEU_OK.Location = New System.Drawing.Point(217, 373)
        Me.NEU_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.NEU_OK.Name = "NEU_OK"
        Me.NEU_OK.Size = New System.Drawing.Size(210, 25)
        Me.NEU_OK.TabIndex = 120
        Me.NEU_OK.Text = "OK"
        '
        'EXANZ
        '
        Me.EXANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.EXANZ.DisplayLayout.Appearance = Appearance3
        Me.EXANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.EXANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.EXANZ.DisplayLayout.GroupByBox.Appearance = Appearance4
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EXANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance5
        Me.EXANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance6.BackColor2 = System.Drawing.SystemColors.Control
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EXANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance6
        Me.EXANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.EXANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EXANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance7
        Appearance8.BackColor = System.Drawing.SystemColors.Highlight
        Appearance8.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.EXANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance8
        Me.EXANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.EXANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Me.EXANZ.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.EXANZ.DisplayLayout.Override.CellAppearance = Appearance10
        Me.EXANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.EXANZ.DisplayLayout.Override.CellPadding = 0
        Appearance11.BackColor = System.Drawing.SystemColors.Control
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.EXANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance11
        Appearance12.TextHAlignAsString = "Left"
        Me.EXANZ.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.EXANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.EXANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Me.EXANZ.DisplayLayout.Override.RowAppearance = Appearance13
        Me.EXANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.EXANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.EXANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.EXANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.EXANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.EXANZ.iBSHilfe_Einsprung = Nothing
        Me.EXANZ.iBSMerkmal01 = Nothing
        Me.EXANZ.iBSMerkmal02 = Nothing
        Me.EXANZ.Location = New System.Drawing.Point(0, 0)
        Me.EXANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.EXANZ.Name = "EXANZ"
        Me.EXANZ.Size = New System.Drawing.Size(637, 570)
        Me.EXANZ.TabIndex = 284
        '
        'DD_WG
        '
        Me.DD_WG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_WG.AutoSize = False
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_WG.DisplayLayout.Appearance = Appearance15
        Me.DD_WG.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_WG.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_WG.DisplayLayout.GroupByBox.Appearance = Appearance16
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_WG.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance17
        Me.DD_WG.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_WG.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.DD_WG.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_WG.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_WG.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_WG.DisplayLayout.Override.ActiveRowAppearance = Appearance20
        Me.DD_WG.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_WG.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Me.DD_WG.DisplayLayout.Override.CardAreaAppearance = Appearance21
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_WG.DisplayLayout.Override.CellAppearance = Appearance22
        Me.DD_WG.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_WG.DisplayLayout.Override.CellPadding = 0
        Appearance23.BackColor = System.Drawing.SystemColors.Control
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_WG.DisplayLayout.Override.GroupByRowAppearance = Appearance23
        Appearance24.TextHAlignAsString = "Left"
        Me.DD_WG.DisplayLayout.Override.HeaderAppearance = Appearance24
        Me.DD_WG.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_WG.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Me.DD_WG.DisplayLayout.Override.RowAppearance = Appearance25
        Me.DD_WG.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_WG.DisplayLayout.Override.TemplateAddRowAppearance = Appearance26
        Me.DD_WG.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_WG.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_WG.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_WG.iBSMerkmal01 = Nothing
        Me.DD_WG.iBSMerkmal02 = Nothing
        Me.DD_WG.Location = New System.Drawing.Point(120, 80)
        Me.DD_WG.MaxLength = 10
        Me.DD_WG.Name = "DD_WG"
        Me.DD_WG.Size = New System.Drawing.Size(213, 25)
        Me.DD_WG.TabIndex = 318
        UltraToolTipInfo17.ToolTipText = "Diese Kostenart wird in dei Artikel übernommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_WG, UltraToolTipInfo17)
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(8, 80)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(100, 25)
        Me.IBSLabel2.TabIndex = 317
        Me.IBSLabel2.Text = "Warengruppe"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_KA
        '
        Me.DD_KA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_KA.AutoSize = False
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA.DisplayLayout.Appearance = Appearance27
        Me.DD_KA.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance28.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance28.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.GroupByBox.Appearance = Appearance28
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance29
        Me.DD_KA.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance30.BackColor2 = System.Drawing.SystemColors.Control
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.PromptAppearance = Appearance30
        Me.DD_KA.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA.DisplayLayout.MaxRowScrollRegions = 1
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA.DisplayLayout.Override.ActiveCellAppearance = Appearance31
        Appearance32.BackColor = System.Drawing.SystemColors.Highlight
        Appearance32.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA.DisplayLayout.Override.ActiveRowAppearance = Appearance32
        Me.DD_KA.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.CardAreaAppearance = Appearance33
        Appearance34.BorderColor = System.Drawing.Color.Silver
        Appearance34.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA.DisplayLayout.Override.CellAppearance = Appearance34
        Me.DD_KA.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KA.DisplayLayout.Override.CellPadding = 0
        Appearance35.BackColor = System.Drawing.SystemColors.Control
        Appearance35.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance35.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance35.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.GroupByRowAppearance = Appearance35
        Appearance36.TextHAlignAsString = "Left"
        Me.DD_KA.DisplayLayout.Override.HeaderAppearance = Appearance36
        Me.DD_KA.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA.DisplayLayout.Override.RowAppearance = Appearance37
        Me.DD_KA.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA.DisplayLayout.Override.TemplateAddRowAppearance = Appearance38
        Me.DD_KA.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA.iBSMerkmal01 = Nothing
        Me.DD_KA.iBSMerkmal02 = Nothing
        Me.DD_KA.Location = New System.Drawing.Point(120, 42)
        Me.DD_KA.MaxLength = 10
        Me.DD_KA.Name = "DD_KA"
        Me.DD_KA.Size = New System.Drawing.Size(213, 25)
        Me.DD_KA.TabIndex = 316
        UltraToolTipInfo18.ToolTipText = "Diese Kostenart wird in dei Artikel übernommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_KA, UltraToolTipInfo18)
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(8, 42)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(85, 25)
        Me.IBSLabel1.TabIndex = 300
        Me.IBSLabel1.Text = "Kostenart"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(8, 4)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(85, 25)
        Me.IBSLabel7.TabIndex = 299
        Me.IBSLabel7.Text = "In Katalog"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_KT
        '
        Me.DD_KT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance39.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance39.FontData.BoldAsString = "True"
        Appearance39.ForeColor = System.Drawing.Color.Blue
        Me.DD_KT.Appearance = Appearance39
        Me.DD_KT.AutoSize = False
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KT.DisplayLayout.Appearance = Appearance40
        Me.DD_KT.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KT.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance41.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance41.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance41.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KT.DisplayLayout.GroupByBox.Appearance = Appearance41
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KT.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance42
        Me.DD_KT.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance43.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance43.BackColor2 = System.Drawing.SystemColors.Control
        Appearance43.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance43.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KT.DisplayLayout.GroupByBox.PromptAppearance = Appearance43
        Me.DD_KT.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KT.DisplayLayout.MaxRowScrollRegions = 1
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KT.DisplayLayout.Override.ActiveCellAppearance = Appearance44
        Appearance45.BackColor = System.Drawing.SystemColors.Highlight
        Appearance45.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KT.DisplayLayout.Override.ActiveRowAppearance = Appearance45
        Me.DD_KT.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KT.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KT.DisplayLayout.Override.CardAreaAppearance = Appearance46
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Appearance47.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KT.DisplayLayout.Override.CellAppearance = Appearance47
        Me.DD_KT.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KT.DisplayLayout.Override.CellPadding = 0
        Appearance48.BackColor = System.Drawing.SystemColors.Control
        Appearance48.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance48.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance48.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KT.DisplayLayout.Override.GroupByRowAppearance = Appearance48
        Appearance49.TextHAlignAsString = "Left"
        Me.DD_KT.DisplayLayout.Override.HeaderAppearance = Appearance49
        Me.DD_KT.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KT.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Me.DD_KT.DisplayLayout.Override.RowAppearance = Appearance50
        Me.DD_KT.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance51.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KT.DisplayLayout.Override.TemplateAddRowAppearance = Appearance51
        Me.DD_KT.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KT.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KT.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KT.iBSMerkmal01 = Nothing
        Me.DD_KT.iBSMerkmal02 = Nothing
        Me.DD_KT.Location = New System.Drawing.Point(120, 4)
        Me.DD_KT.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KT.MaxLength = 1
        Me.DD_KT.Name = "DD_KT"
        Me.DD_KT.Size = New System.Drawing.Size(213, 25)
        Me.DD_KT.TabIndex = 53
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'NEU_SP2L
        '
        Me.NEU_SP2L.AutoSize = False
        Me.NEU_SP2L.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NEU_SP2L.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NEU_SP2L.iBSAutoSelect = True
        Me.NEU_SP2L.iBSFNr = 0
        Me.NEU_SP2L.iBSMerkmal01 = Nothing
        Me.NEU_SP2L.iBSMerkmal02 = Nothing
        Me.NEU_SP2L.iBSPruefStatus = Nothing
        Me.NEU_SP2L.iBSSMOD_ok = False
        Me.NEU_SP2L.Location = New System.Drawing.Point(217, 164)
        Me.NEU_SP2L.MaxLength = 1
        Me.NEU_SP2L.Name = "NEU_SP2L"
        Me.NEU_SP2L.Size = New System.Drawing.Size(25, 25)
        Me.NEU_SP2L.TabIndex = 911
        UltraToolTipInfo19.ToolTipTextFormatted = "Aus eingegebener Spalte (A,B,...) des Excelsheets."
        Me.UTOOLTIP.SetUltraToolTip(Me.NEU_SP2L, UltraToolTipInfo19)
        Me.NEU_SP2L.WordWrap = False
        '
        'KASEU020
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 840)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MinimizeBox = False
        Me.Name = "KASEU020"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KASEU020 - Artikelimport Excel"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.GB_NEU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_NEU.ResumeLayout(False)
        CType(Me.NEU_SP9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_NR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_ZBIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_ZVON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EXANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_WG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NEU_SP2L, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
