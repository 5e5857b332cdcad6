Partial Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Zeilenanzeige in den Explorerdarstellungen [Grids] erfolgt in wechselnden Farben.", Infragistics.Win.ToolTipImage.[Default], "Grid", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Position 1")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Position 2")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Titel/Los", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2})
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KADFA900))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_ZEBRA_EIN = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbF2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.F8_TASTE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.SAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.B_SAANZ_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_SAANZ_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_STATUS_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_STATUS_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_F8_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12_TASTE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_F8_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_F7_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_F7_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_F12_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_F12_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRID_ZA_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRID_ZA_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F7_TASTE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRID3_Z1_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRID3_Z1_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRID2_Z2_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRID2_Z2_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRID2_Z1_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRID2_Z1_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRID1_Z3_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRID1_Z3_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRID1_Z2_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRID1_Z2_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRID1_Z1_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_GRID1_Z1_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_OZANZ_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_OZANZ_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.OZANZ = New System.Windows.Forms.TreeView()
        Me.B_HIS_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_HIS_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_HIG_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_HIR_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_HIL_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_NOTIZ_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_PRO_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_WIF_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ANZ_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_HIG_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_HIR_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_HIL_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_NOTIZ_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_PRO_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_WIF_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_ANZ_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_AKT_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_AKT_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_FRANZ = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.UD_SS = New System.Windows.Forms.NumericUpDown()
        Me.EPZI_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_TT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_AUTO = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.PR_BIS5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PR_VON5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PR_BIS4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PR_VON4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PR_BIS3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PR_VON3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PR_BIS2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PR_VON2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PR_BIS1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PR_VON1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_STA1 = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.DD_STA2 = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.DD_STA3 = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.DD_STA4 = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.DD_STA5 = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.B_EMAIL = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_ADMIN = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.F3 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.IBSButton1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_WV = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.TT_DELAY = New System.Windows.Forms.NumericUpDown()
        Me.CB_SUZEI = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.USER_NEU = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_KAT = New System.Windows.Forms.ComboBox()
        Me.PR_GRUPPE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_AUS = New System.Windows.Forms.GroupBox()
        Me.DD_V20 = New System.Windows.Forms.ComboBox()
        Me.DD_V19 = New System.Windows.Forms.ComboBox()
        Me.DD_V18 = New System.Windows.Forms.ComboBox()
        Me.DD_V15 = New System.Windows.Forms.ComboBox()
        Me.DD_V14 = New System.Windows.Forms.ComboBox()
        Me.DD_V17 = New System.Windows.Forms.ComboBox()
        Me.DD_V13 = New System.Windows.Forms.ComboBox()
        Me.DD_V10 = New System.Windows.Forms.ComboBox()
        Me.DD_V16 = New System.Windows.Forms.ComboBox()
        Me.DD_V09 = New System.Windows.Forms.ComboBox()
        Me.DD_V12 = New System.Windows.Forms.ComboBox()
        Me.DD_V08 = New System.Windows.Forms.ComboBox()
        Me.DD_V07 = New System.Windows.Forms.ComboBox()
        Me.DD_V05 = New System.Windows.Forms.ComboBox()
        Me.DD_V04 = New System.Windows.Forms.ComboBox()
        Me.DD_V11 = New System.Windows.Forms.ComboBox()
        Me.DD_V03 = New System.Windows.Forms.ComboBox()
        Me.DD_V02 = New System.Windows.Forms.ComboBox()
        Me.DD_V01 = New System.Windows.Forms.ComboBox()
        Me.DD_V06 = New System.Windows.Forms.ComboBox()
        Me.B_NEU = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UD_PA = New System.Windows.Forms.NumericUpDown()
        Me.CB_BOLD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_UPB = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_PAK = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_TMP = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_LOESCH = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_KAL_L = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DD_LKA = New System.Windows.Forms.ComboBox()
        Me.CB_WORD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_PDFVIEWER = New CYLARIA.ENTW.iBS.iBSButton()
        Me.PDFVIEWER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GB_MODULE = New System.Windows.Forms.GroupBox()
        Me.CB_ALF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_MAS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_AUS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KAL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.GB_ADMIN = New System.Windows.Forms.GroupBox()
        Me.USER_NEU_NAME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.USER_NEU_LB = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_USER = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.GB_PROJEKT = New System.Windows.Forms.GroupBox()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KUBEZ1_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_FARBE = New System.Windows.Forms.GroupBox()
        Me.LB_PDFVIEWER = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.FELD_UPB = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_UPB_H = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_UPB_V = New CYLARIA.ENTW.iBS.iBSButton()
        Me.FELD_STATUS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GRID_ZA = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GRID3_Z1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GRID2_Z2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GRID2_Z1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GRID1_Z3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GRID1_Z2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GRID1_Z1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.FELD_HIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.FELD_HIG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.FELD_HIR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.FELD_HIL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.FELD_NOTIZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.FELD_PRO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.FELD_WIF = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.FELD_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.FELD_AKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_ALLGEMEIN = New System.Windows.Forms.GroupBox()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.PR_GRUPPE_N = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.SAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UD_SS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PR_BIS5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PR_VON5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PR_BIS4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PR_VON4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PR_BIS3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PR_VON3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PR_BIS2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PR_VON2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PR_BIS1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PR_VON1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_STA1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_STA2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_STA3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_STA4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_STA5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TT_DELAY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.USER_NEU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PR_GRUPPE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_AUS.SuspendLayout()
        CType(Me.UD_PA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PDFVIEWER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GB_MODULE.SuspendLayout()
        Me.GB_ADMIN.SuspendLayout()
        CType(Me.USER_NEU_NAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_USER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PROJEKT.SuspendLayout()
        Me.GB_FARBE.SuspendLayout()
        CType(Me.FELD_UPB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FELD_STATUS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRID_ZA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRID3_Z1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRID2_Z2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRID2_Z1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRID1_Z3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRID1_Z2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRID1_Z1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FELD_HIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FELD_HIG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FELD_HIR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FELD_HIL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FELD_NOTIZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FELD_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FELD_WIF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FELD_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FELD_AKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ALLGEMEIN.SuspendLayout()
        CType(Me.PR_GRUPPE_N, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.F8.Location = New System.Drawing.Point(993, 788)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(269, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8: OK"
        Me.tipFTaste.SetToolTip(Me.F8, "Speichern der eingegebenen Daten")
        Me.F8.UseVisualStyleBackColor = True
        '
        'CB_ZEBRA_EIN
        '
        Me.CB_ZEBRA_EIN.iBSMerkmal01 = Nothing
        Me.CB_ZEBRA_EIN.iBSMerkmal02 = Nothing
        Me.CB_ZEBRA_EIN.Location = New System.Drawing.Point(20, 27)
        Me.CB_ZEBRA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ZEBRA_EIN.Name = "CB_ZEBRA_EIN"
        Me.CB_ZEBRA_EIN.Size = New System.Drawing.Size(267, 25)
        Me.CB_ZEBRA_EIN.TabIndex = 10
        Me.CB_ZEBRA_EIN.Text = "Zebra Anzeige bei Listdarstellung"
        UltraToolTipInfo1.ToolTipText = "Aktiviert: Die Zeilenanzeige in den Explorerdarstellungen [Grids] erfolgt in wech" &
    "selnden Farben."
        UltraToolTipInfo1.ToolTipTitle = "Grid"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ZEBRA_EIN, UltraToolTipInfo1)
        Me.CB_ZEBRA_EIN.UseVisualStyleBackColor = True
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.ToolStripSeparator5, Me.tsb_CALC, Me.ToolStripSeparator7, Me.tsbHardCopy, Me.ToolStripSeparator1, Me.tsbF2, Me.ToolStripSeparator2, Me.ToolStripSeparator30, Me.tsb_NORM, Me.ToolStripSeparator31})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 0)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 25)
        Me.toolstripPGM.TabIndex = 275
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator4, Me.tsm_NORM, Me.ToolStripSeparator3, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 25)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(200, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(203, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen [1920 x 1080]"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(200, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(203, 22)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(200, 6)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbF2
        '
        Me.tsbF2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbF2.Image = My.Resources.Resources.confg_16
        Me.tsbF2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbF2.Name = "tsbF2"
        Me.tsbF2.Size = New System.Drawing.Size(23, 22)
        Me.tsbF2.Text = "F2"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(6, 25)
        '
        'F8_TASTE
        '
        Me.F8_TASTE.Location = New System.Drawing.Point(1077, 54)
        Me.F8_TASTE.Margin = New System.Windows.Forms.Padding(4)
        Me.F8_TASTE.Name = "F8_TASTE"
        Me.F8_TASTE.Size = New System.Drawing.Size(90, 25)
        Me.F8_TASTE.TabIndex = 298
        Me.F8_TASTE.TabStop = False
        Me.F8_TASTE.Text = "F8 Taste"
        Me.F8_TASTE.UseVisualStyleBackColor = True
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.F2.iBSHilfe_Einsprung = Nothing
        Me.F2.iBSMerkmal01 = Nothing
        Me.F2.iBSMerkmal02 = Nothing
        Me.F2.Location = New System.Drawing.Point(7, 788)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(352, 25)
        Me.F2.TabIndex = 103
        Me.F2.Text = "F2: Standardfarben einstellen [4 Farbschemen]"
        '
        'SAANZ
        '
        Me.SAANZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.SAANZ.DisplayLayout.Appearance = Appearance1
        Me.SAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.SAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.SAANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.SAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.SAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.SAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.SAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.SAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.SAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.SAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.SAANZ.DisplayLayout.Override.CellAppearance = Appearance8
        Me.SAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.SAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.SAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.SAANZ.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.SAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.SAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.SAANZ.DisplayLayout.Override.RowAppearance = Appearance11
        Me.SAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.SAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.SAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.SAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.SAANZ.iBSHilfe_Einsprung = Nothing
        Me.SAANZ.iBSMerkmal01 = Nothing
        Me.SAANZ.iBSMerkmal02 = Nothing
        Me.SAANZ.Location = New System.Drawing.Point(1077, 146)
        Me.SAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.SAANZ.Name = "SAANZ"
        Me.SAANZ.Size = New System.Drawing.Size(77, 157)
        Me.SAANZ.TabIndex = 297
        Me.SAANZ.TabStop = False
        '
        'B_SAANZ_H
        '
        Me.B_SAANZ_H.Location = New System.Drawing.Point(1194, 146)
        Me.B_SAANZ_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_SAANZ_H.Name = "B_SAANZ_H"
        Me.B_SAANZ_H.Size = New System.Drawing.Size(40, 25)
        Me.B_SAANZ_H.TabIndex = 296
        Me.B_SAANZ_H.TabStop = False
        Me.B_SAANZ_H.Text = "H"
        Me.B_SAANZ_H.UseVisualStyleBackColor = True
        '
        'B_SAANZ_V
        '
        Me.B_SAANZ_V.Location = New System.Drawing.Point(1154, 146)
        Me.B_SAANZ_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_SAANZ_V.Name = "B_SAANZ_V"
        Me.B_SAANZ_V.Size = New System.Drawing.Size(40, 25)
        Me.B_SAANZ_V.TabIndex = 295
        Me.B_SAANZ_V.TabStop = False
        Me.B_SAANZ_V.Text = "V"
        Me.B_SAANZ_V.UseVisualStyleBackColor = True
        '
        'B_STATUS_H
        '
        Me.B_STATUS_H.Location = New System.Drawing.Point(657, 278)
        Me.B_STATUS_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_STATUS_H.Name = "B_STATUS_H"
        Me.B_STATUS_H.Size = New System.Drawing.Size(40, 25)
        Me.B_STATUS_H.TabIndex = 62
        Me.B_STATUS_H.TabStop = False
        Me.B_STATUS_H.Text = "H"
        Me.B_STATUS_H.UseVisualStyleBackColor = True
        '
        'B_STATUS_V
        '
        Me.B_STATUS_V.Location = New System.Drawing.Point(619, 278)
        Me.B_STATUS_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_STATUS_V.Name = "B_STATUS_V"
        Me.B_STATUS_V.Size = New System.Drawing.Size(40, 25)
        Me.B_STATUS_V.TabIndex = 61
        Me.B_STATUS_V.TabStop = False
        Me.B_STATUS_V.Text = "V"
        Me.B_STATUS_V.UseVisualStyleBackColor = True
        '
        'B_F8_H
        '
        Me.B_F8_H.Location = New System.Drawing.Point(1207, 54)
        Me.B_F8_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_F8_H.Name = "B_F8_H"
        Me.B_F8_H.Size = New System.Drawing.Size(40, 25)
        Me.B_F8_H.TabIndex = 59
        Me.B_F8_H.TabStop = False
        Me.B_F8_H.Text = "H"
        Me.B_F8_H.UseVisualStyleBackColor = True
        '
        'F12_TASTE
        '
        Me.F12_TASTE.Location = New System.Drawing.Point(1077, 86)
        Me.F12_TASTE.Margin = New System.Windows.Forms.Padding(4)
        Me.F12_TASTE.Name = "F12_TASTE"
        Me.F12_TASTE.Size = New System.Drawing.Size(90, 25)
        Me.F12_TASTE.TabIndex = 51
        Me.F12_TASTE.TabStop = False
        Me.F12_TASTE.Text = "F12 Taste"
        Me.F12_TASTE.UseVisualStyleBackColor = True
        '
        'B_F8_V
        '
        Me.B_F8_V.Location = New System.Drawing.Point(1167, 54)
        Me.B_F8_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_F8_V.Name = "B_F8_V"
        Me.B_F8_V.Size = New System.Drawing.Size(40, 25)
        Me.B_F8_V.TabIndex = 58
        Me.B_F8_V.TabStop = False
        Me.B_F8_V.Text = "V"
        Me.B_F8_V.UseVisualStyleBackColor = True
        '
        'B_F7_H
        '
        Me.B_F7_H.Location = New System.Drawing.Point(1207, 22)
        Me.B_F7_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_F7_H.Name = "B_F7_H"
        Me.B_F7_H.Size = New System.Drawing.Size(40, 25)
        Me.B_F7_H.TabIndex = 57
        Me.B_F7_H.TabStop = False
        Me.B_F7_H.Text = "H"
        Me.B_F7_H.UseVisualStyleBackColor = True
        '
        'B_F7_V
        '
        Me.B_F7_V.Location = New System.Drawing.Point(1167, 22)
        Me.B_F7_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_F7_V.Name = "B_F7_V"
        Me.B_F7_V.Size = New System.Drawing.Size(40, 25)
        Me.B_F7_V.TabIndex = 56
        Me.B_F7_V.TabStop = False
        Me.B_F7_V.Text = "V"
        Me.B_F7_V.UseVisualStyleBackColor = True
        '
        'B_F12_H
        '
        Me.B_F12_H.Location = New System.Drawing.Point(1207, 86)
        Me.B_F12_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_F12_H.Name = "B_F12_H"
        Me.B_F12_H.Size = New System.Drawing.Size(40, 25)
        Me.B_F12_H.TabIndex = 55
        Me.B_F12_H.TabStop = False
        Me.B_F12_H.Text = "H"
        Me.B_F12_H.UseVisualStyleBackColor = True
        '
        'B_F12_V
        '
        Me.B_F12_V.Location = New System.Drawing.Point(1167, 86)
        Me.B_F12_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_F12_V.Name = "B_F12_V"
        Me.B_F12_V.Size = New System.Drawing.Size(40, 25)
        Me.B_F12_V.TabIndex = 54
        Me.B_F12_V.TabStop = False
        Me.B_F12_V.Text = "V"
        Me.B_F12_V.UseVisualStyleBackColor = True
        '
        'B_GRID_ZA_H
        '
        Me.B_GRID_ZA_H.Location = New System.Drawing.Point(1021, 278)
        Me.B_GRID_ZA_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GRID_ZA_H.Name = "B_GRID_ZA_H"
        Me.B_GRID_ZA_H.Size = New System.Drawing.Size(40, 25)
        Me.B_GRID_ZA_H.TabIndex = 53
        Me.B_GRID_ZA_H.TabStop = False
        Me.B_GRID_ZA_H.Text = "H"
        Me.B_GRID_ZA_H.UseVisualStyleBackColor = True
        '
        'B_GRID_ZA_V
        '
        Me.B_GRID_ZA_V.Location = New System.Drawing.Point(981, 278)
        Me.B_GRID_ZA_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GRID_ZA_V.Name = "B_GRID_ZA_V"
        Me.B_GRID_ZA_V.Size = New System.Drawing.Size(40, 25)
        Me.B_GRID_ZA_V.TabIndex = 52
        Me.B_GRID_ZA_V.TabStop = False
        Me.B_GRID_ZA_V.Text = "V"
        Me.B_GRID_ZA_V.UseVisualStyleBackColor = True
        '
        'F7_TASTE
        '
        Me.F7_TASTE.Location = New System.Drawing.Point(1077, 22)
        Me.F7_TASTE.Margin = New System.Windows.Forms.Padding(4)
        Me.F7_TASTE.Name = "F7_TASTE"
        Me.F7_TASTE.Size = New System.Drawing.Size(90, 25)
        Me.F7_TASTE.TabIndex = 49
        Me.F7_TASTE.TabStop = False
        Me.F7_TASTE.Text = "F7 Taste"
        Me.F7_TASTE.UseVisualStyleBackColor = True
        '
        'B_GRID3_Z1_H
        '
        Me.B_GRID3_Z1_H.Location = New System.Drawing.Point(1021, 246)
        Me.B_GRID3_Z1_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GRID3_Z1_H.Name = "B_GRID3_Z1_H"
        Me.B_GRID3_Z1_H.Size = New System.Drawing.Size(40, 25)
        Me.B_GRID3_Z1_H.TabIndex = 48
        Me.B_GRID3_Z1_H.TabStop = False
        Me.B_GRID3_Z1_H.Text = "H"
        Me.B_GRID3_Z1_H.UseVisualStyleBackColor = True
        '
        'B_GRID3_Z1_V
        '
        Me.B_GRID3_Z1_V.Location = New System.Drawing.Point(981, 246)
        Me.B_GRID3_Z1_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GRID3_Z1_V.Name = "B_GRID3_Z1_V"
        Me.B_GRID3_Z1_V.Size = New System.Drawing.Size(40, 25)
        Me.B_GRID3_Z1_V.TabIndex = 47
        Me.B_GRID3_Z1_V.TabStop = False
        Me.B_GRID3_Z1_V.Text = "V"
        Me.B_GRID3_Z1_V.UseVisualStyleBackColor = True
        '
        'B_GRID2_Z2_H
        '
        Me.B_GRID2_Z2_H.Location = New System.Drawing.Point(1021, 182)
        Me.B_GRID2_Z2_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GRID2_Z2_H.Name = "B_GRID2_Z2_H"
        Me.B_GRID2_Z2_H.Size = New System.Drawing.Size(40, 25)
        Me.B_GRID2_Z2_H.TabIndex = 46
        Me.B_GRID2_Z2_H.TabStop = False
        Me.B_GRID2_Z2_H.Text = "H"
        Me.B_GRID2_Z2_H.UseVisualStyleBackColor = True
        '
        'B_GRID2_Z2_V
        '
        Me.B_GRID2_Z2_V.Location = New System.Drawing.Point(981, 182)
        Me.B_GRID2_Z2_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GRID2_Z2_V.Name = "B_GRID2_Z2_V"
        Me.B_GRID2_Z2_V.Size = New System.Drawing.Size(40, 25)
        Me.B_GRID2_Z2_V.TabIndex = 45
        Me.B_GRID2_Z2_V.TabStop = False
        Me.B_GRID2_Z2_V.Text = "V"
        Me.B_GRID2_Z2_V.UseVisualStyleBackColor = True
        '
        'B_GRID2_Z1_H
        '
        Me.B_GRID2_Z1_H.Location = New System.Drawing.Point(1021, 150)
        Me.B_GRID2_Z1_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GRID2_Z1_H.Name = "B_GRID2_Z1_H"
        Me.B_GRID2_Z1_H.Size = New System.Drawing.Size(40, 25)
        Me.B_GRID2_Z1_H.TabIndex = 44
        Me.B_GRID2_Z1_H.TabStop = False
        Me.B_GRID2_Z1_H.Text = "H"
        Me.B_GRID2_Z1_H.UseVisualStyleBackColor = True
        '
        'B_GRID2_Z1_V
        '
        Me.B_GRID2_Z1_V.Location = New System.Drawing.Point(981, 150)
        Me.B_GRID2_Z1_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GRID2_Z1_V.Name = "B_GRID2_Z1_V"
        Me.B_GRID2_Z1_V.Size = New System.Drawing.Size(40, 25)
        Me.B_GRID2_Z1_V.TabIndex = 43
        Me.B_GRID2_Z1_V.TabStop = False
        Me.B_GRID2_Z1_V.Text = "V"
        Me.B_GRID2_Z1_V.UseVisualStyleBackColor = True
        '
        'B_GRID1_Z3_H
        '
        Me.B_GRID1_Z3_H.Location = New System.Drawing.Point(1021, 86)
        Me.B_GRID1_Z3_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GRID1_Z3_H.Name = "B_GRID1_Z3_H"
        Me.B_GRID1_Z3_H.Size = New System.Drawing.Size(40, 25)
        Me.B_GRID1_Z3_H.TabIndex = 39
        Me.B_GRID1_Z3_H.TabStop = False
        Me.B_GRID1_Z3_H.Text = "H"
        Me.B_GRID1_Z3_H.UseVisualStyleBackColor = True
        '
        'B_GRID1_Z3_V
        '
        Me.B_GRID1_Z3_V.Location = New System.Drawing.Point(981, 86)
        Me.B_GRID1_Z3_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GRID1_Z3_V.Name = "B_GRID1_Z3_V"
        Me.B_GRID1_Z3_V.Size = New System.Drawing.Size(40, 25)
        Me.B_GRID1_Z3_V.TabIndex = 38
        Me.B_GRID1_Z3_V.TabStop = False
        Me.B_GRID1_Z3_V.Text = "V"
        Me.B_GRID1_Z3_V.UseVisualStyleBackColor = True
        '
        'B_GRID1_Z2_H
        '
        Me.B_GRID1_Z2_H.Location = New System.Drawing.Point(1021, 54)
        Me.B_GRID1_Z2_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GRID1_Z2_H.Name = "B_GRID1_Z2_H"
        Me.B_GRID1_Z2_H.Size = New System.Drawing.Size(40, 25)
        Me.B_GRID1_Z2_H.TabIndex = 37
        Me.B_GRID1_Z2_H.TabStop = False
        Me.B_GRID1_Z2_H.Text = "H"
        Me.B_GRID1_Z2_H.UseVisualStyleBackColor = True
        '
        'B_GRID1_Z2_V
        '
        Me.B_GRID1_Z2_V.Location = New System.Drawing.Point(981, 54)
        Me.B_GRID1_Z2_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GRID1_Z2_V.Name = "B_GRID1_Z2_V"
        Me.B_GRID1_Z2_V.Size = New System.Drawing.Size(40, 25)
        Me.B_GRID1_Z2_V.TabIndex = 36
        Me.B_GRID1_Z2_V.TabStop = False
        Me.B_GRID1_Z2_V.Text = "V"
        Me.B_GRID1_Z2_V.UseVisualStyleBackColor = True
        '
        'B_GRID1_Z1_H
        '
        Me.B_GRID1_Z1_H.Location = New System.Drawing.Point(1021, 22)
        Me.B_GRID1_Z1_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GRID1_Z1_H.Name = "B_GRID1_Z1_H"
        Me.B_GRID1_Z1_H.Size = New System.Drawing.Size(40, 25)
        Me.B_GRID1_Z1_H.TabIndex = 35
        Me.B_GRID1_Z1_H.TabStop = False
        Me.B_GRID1_Z1_H.Text = "H"
        Me.B_GRID1_Z1_H.UseVisualStyleBackColor = True
        '
        'B_GRID1_Z1_V
        '
        Me.B_GRID1_Z1_V.Location = New System.Drawing.Point(981, 22)
        Me.B_GRID1_Z1_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GRID1_Z1_V.Name = "B_GRID1_Z1_V"
        Me.B_GRID1_Z1_V.Size = New System.Drawing.Size(40, 25)
        Me.B_GRID1_Z1_V.TabIndex = 34
        Me.B_GRID1_Z1_V.TabStop = False
        Me.B_GRID1_Z1_V.Text = "V"
        Me.B_GRID1_Z1_V.UseVisualStyleBackColor = True
        '
        'B_OZANZ_H
        '
        Me.B_OZANZ_H.Location = New System.Drawing.Point(657, 23)
        Me.B_OZANZ_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_OZANZ_H.Name = "B_OZANZ_H"
        Me.B_OZANZ_H.Size = New System.Drawing.Size(40, 25)
        Me.B_OZANZ_H.TabIndex = 29
        Me.B_OZANZ_H.TabStop = False
        Me.B_OZANZ_H.Text = "H"
        Me.B_OZANZ_H.UseVisualStyleBackColor = True
        '
        'B_OZANZ_V
        '
        Me.B_OZANZ_V.Location = New System.Drawing.Point(617, 23)
        Me.B_OZANZ_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_OZANZ_V.Name = "B_OZANZ_V"
        Me.B_OZANZ_V.Size = New System.Drawing.Size(40, 25)
        Me.B_OZANZ_V.TabIndex = 28
        Me.B_OZANZ_V.TabStop = False
        Me.B_OZANZ_V.Text = "V"
        Me.B_OZANZ_V.UseVisualStyleBackColor = True
        '
        'OZANZ
        '
        Me.OZANZ.Location = New System.Drawing.Point(371, 23)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        TreeNode1.Name = "Knoten1"
        TreeNode1.Text = "Position 1"
        TreeNode2.Name = "Knoten2"
        TreeNode2.Text = "Position 2"
        TreeNode3.Name = "Knoten0"
        TreeNode3.Text = "Titel/Los"
        Me.OZANZ.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode3})
        Me.OZANZ.Size = New System.Drawing.Size(245, 210)
        Me.OZANZ.TabIndex = 27
        Me.OZANZ.TabStop = False
        '
        'B_HIS_H
        '
        Me.B_HIS_H.Location = New System.Drawing.Point(313, 278)
        Me.B_HIS_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_HIS_H.Name = "B_HIS_H"
        Me.B_HIS_H.Size = New System.Drawing.Size(40, 25)
        Me.B_HIS_H.TabIndex = 26
        Me.B_HIS_H.TabStop = False
        Me.B_HIS_H.Text = "H"
        Me.B_HIS_H.UseVisualStyleBackColor = True
        '
        'B_HIS_V
        '
        Me.B_HIS_V.Location = New System.Drawing.Point(273, 278)
        Me.B_HIS_V.Margin = New System.Windows.Forms.Padding(4)
        Me.B_HIS_V.Name = "B_HIS_V"
        Me.B_HIS_V.Size = New System.Drawing.Size(40, 25)
        Me.B_HIS_V.TabIndex = 25
        Me.B_HIS_V.TabStop = False
        Me.B_HIS_V.Text = "V"
        Me.B_HIS_V.UseVisualStyleBackColor = True
        '
        'B_HIG_H
        '
        Me.B_HIG_H.Location = New System.Drawing.Point(313, 246)
        Me.B_HIG_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_HIG_H.Name = "B_HIG_H"
        Me.B_HIG_H.Size = New System.Drawing.Size(40, 25)
        Me.B_HIG_H.TabIndex = 23
        Me.B_HIG_H.TabStop = False
        Me.B_HIG_H.Text = "H"
        Me.B_HIG_H.UseVisualStyleBackColor = True
        '
        'B_HIR_H
        '
        Me.B_HIR_H.Location = New System.Drawing.Point(313, 214)
        Me.B_HIR_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_HIR_H.Name = "B_HIR_H"
        Me.B_HIR_H.Size = New System.Drawing.Size(40, 25)
        Me.B_HIR_H.TabIndex = 22
        Me.B_HIR_H.TabStop = False
        Me.B_HIR_H.Text = "H"
        Me.B_HIR_H.UseVisualStyleBackColor = True
        '
        'B_HIL_H
        '
        Me.B_HIL_H.Location = New System.Drawing.Point(313, 182)
        Me.B_HIL_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_HIL_H.Name = "B_HIL_H"
        Me.B_HIL_H.Size = New System.Drawing.Size(40, 25)
        Me.B_HIL_H.TabIndex = 21
        Me.B_HIL_H.TabStop = False
        Me.B_HIL_H.Text = "H"
        Me.B_HIL_H.UseVisualStyleBackColor = True
        '
        'B_NOTIZ_H
        '
        Me.B_NOTIZ_H.Location = New System.Drawing.Point(313, 150)
        Me.B_NOTIZ_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_NOTIZ_H.Name = "B_NOTIZ_H"
        Me.B_NOTIZ_H.Size = New System.Drawing.Size(40, 25)
        Me.B_NOTIZ_H.TabIndex = 20
        Me.B_NOTIZ_H.TabStop = False
        Me.B_NOTIZ_H.Text = "H"
        Me.B_NOTIZ_H.UseVisualStyleBackColor = True
        '
        'B_PRO_H
        '
        Me.B_PRO_H.Location = New System.Drawing.Point(313, 118)
        Me.B_PRO_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_PRO_H.Name = "B_PRO_H"
        Me.B_PRO_H.Size = New System.Drawing.Size(40, 25)
        Me.B_PRO_H.TabIndex = 19
        Me.B_PRO_H.TabStop = False
        Me.B_PRO_H.Text = "H"
        Me.B_PRO_H.UseVisualStyleBackColor = True
        '
        'B_WIF_H
        '
        Me.B_WIF_H.Location = New System.Drawing.Point(313, 86)
        Me.B_WIF_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_WIF_H.Name = "B_WIF_H"
        Me.B_WIF_H.Size = New System.Drawing.Size(40, 25)
        Me.B_WIF_H.TabIndex = 18
        Me.B_WIF_H.TabStop = False
        Me.B_WIF_H.Text = "H"
        Me.B_WIF_H.UseVisualStyleBackColor = True
        '
        'B_ANZ_H
        '
        Me.B_ANZ_H.Location = New System.Drawing.Point(313, 54)
        Me.B_ANZ_H.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ANZ_H.Name = "B_ANZ_H"
        Me.B_ANZ_H.Size = New System.Drawing.Size(40, 25)
        Me.B_ANZ_H.TabIndex = 17
        Me.B_ANZ_H.TabStop = False
        Me.B_ANZ_H.Text = "H"
        Me.B_ANZ_H.UseVisualStyleBackColor = True
        '
        'B_HIG_V
        '
        Me.B_HIG_V.Location = New System.Drawing.Point(273, 246)
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

End Class
