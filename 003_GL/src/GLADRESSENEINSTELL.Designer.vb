Partial Class GLADRESSENEINSTELL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GLADRESSENEINSTELL))
        Me.UltraTabPageControl8 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ugASInaktiv = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ugASAktiv = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.ugUntergruppen = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ugGruppen = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.uosKZ_LAND = New CYLARIA.ENTW.iBS.iBSuOptionSet
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.ugLand = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpSprache = New System.Windows.Forms.GroupBox
        Me.ugSprache = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.ugAnrede = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.ugBranche = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.UltraTabPageControl14 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.ugTAETIG = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.UltraTabPageControl16 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.uosSO_MC_DUPLIKAT = New CYLARIA.ENTW.iBS.iBSuOptionSet
        Me.btnSpeichern = New System.Windows.Forms.Button
        Me.btnEnde = New System.Windows.Forms.Button
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteADR_VL_KAIBS = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteADR_VL_GEIBS = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.UltraTabPageControl15 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.ugXI = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.fbd = New System.Windows.Forms.FolderBrowserDialog
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraTabPageControl8.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ugASInaktiv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ugASAktiv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.ugUntergruppen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.ugGruppen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl12.SuspendLayout()
        CType(Me.uosKZ_LAND, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.ugLand, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl11.SuspendLayout()
        Me.grpSprache.SuspendLayout()
        CType(Me.ugSprache, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl10.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.ugAnrede, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl13.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.ugBranche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl14.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.ugTAETIG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl16.SuspendLayout()
        CType(Me.uosSO_MC_DUPLIKAT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl9.SuspendLayout()
        CType(Me.uteADR_VL_KAIBS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteADR_VL_GEIBS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl15.SuspendLayout()
        CType(Me.ugXI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl8
        '
        Me.UltraTabPageControl8.Controls.Add(Me.GroupBox2)
        Me.UltraTabPageControl8.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl8.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl8.Name = "UltraTabPageControl8"
        Me.UltraTabPageControl8.Size = New System.Drawing.Size(786, 396)
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.ugASInaktiv)
        Me.GroupBox2.Location = New System.Drawing.Point(358, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(419, 359)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Bezeichnungen für inaktive Stati"
        '
        'ugASInaktiv
        '
        Me.ugASInaktiv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugASInaktiv.iBSHilfe_Einsprung = Nothing
        Me.ugASInaktiv.iBSMerkmal01 = Nothing
        Me.ugASInaktiv.iBSMerkmal02 = Nothing
        Me.ugASInaktiv.Location = New System.Drawing.Point(26, 19)
        Me.ugASInaktiv.Name = "ugASInaktiv"
        Me.ugASInaktiv.Size = New System.Drawing.Size(387, 334)
        Me.ugASInaktiv.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.ugASAktiv)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(349, 359)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bezeichnungen für aktive Stati"
        '
        'ugASAktiv
        '
        Me.ugASAktiv.iBSHilfe_Einsprung = Nothing
        Me.ugASAktiv.iBSMerkmal01 = Nothing
        Me.ugASAktiv.iBSMerkmal02 = Nothing
        Me.ugASAktiv.Location = New System.Drawing.Point(22, 19)
        Me.ugASAktiv.Name = "ugASAktiv"
        Me.ugASAktiv.Size = New System.Drawing.Size(302, 334)
        Me.ugASAktiv.TabIndex = 0
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.GroupBox4)
        Me.UltraTabPageControl4.Controls.Add(Me.GroupBox3)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(786, 396)
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.ugUntergruppen)
        Me.GroupBox4.Location = New System.Drawing.Point(358, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(425, 359)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Untergruppen zur aktiven Gruppe"
        '
        'ugUntergruppen
        '
        Me.ugUntergruppen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugUntergruppen.iBSHilfe_Einsprung = Nothing
        Me.ugUntergruppen.iBSMerkmal01 = Nothing
        Me.ugUntergruppen.iBSMerkmal02 = Nothing
        Me.ugUntergruppen.Location = New System.Drawing.Point(26, 19)
        Me.ugUntergruppen.Name = "ugUntergruppen"
        Me.ugUntergruppen.Size = New System.Drawing.Size(376, 334)
        Me.ugUntergruppen.TabIndex = 4
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.ugGruppen)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(349, 359)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Gruppen"
        '
        'ugGruppen
        '
        Me.ugGruppen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugGruppen.iBSHilfe_Einsprung = Nothing
        Me.ugGruppen.iBSMerkmal01 = Nothing
        Me.ugGruppen.iBSMerkmal02 = Nothing
        Me.ugGruppen.Location = New System.Drawing.Point(22, 19)
        Me.ugGruppen.Name = "ugGruppen"
        Me.ugGruppen.Size = New System.Drawing.Size(302, 334)
        Me.ugGruppen.TabIndex = 3
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Controls.Add(Me.uosKZ_LAND)
        Me.UltraTabPageControl12.Controls.Add(Me.GroupBox6)
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(786, 396)
        '
        'uosKZ_LAND
        '
        Me.uosKZ_LAND.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosKZ_LAND.iBSHilfe_Einsprung = Nothing
        Me.uosKZ_LAND.iBSMerkmal01 = Nothing
        Me.uosKZ_LAND.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = 1
        ValueListItem1.DisplayText = "Inland"
        ValueListItem2.DataValue = 2
        ValueListItem2.DisplayText = "EU-Land"
        ValueListItem3.DataValue = 3
        ValueListItem3.DisplayText = "Ausland"
        Me.uosKZ_LAND.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.uosKZ_LAND.ItemSpacingHorizontal = 10
        Me.uosKZ_LAND.ItemSpacingVertical = 3
        Me.uosKZ_LAND.Location = New System.Drawing.Point(25, 372)
        Me.uosKZ_LAND.Name = "uosKZ_LAND"
        Me.uosKZ_LAND.Size = New System.Drawing.Size(214, 21)
        Me.uosKZ_LAND.TabIndex = 9
        Me.uosKZ_LAND.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.ugLand)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(780, 359)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Länderkennzeichen"
        '
        'ugLand
        '
        Me.ugLand.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugLand.iBSHilfe_Einsprung = Nothing
        Me.ugLand.iBSMerkmal01 = Nothing
        Me.ugLand.iBSMerkmal02 = Nothing
        Me.ugLand.Location = New System.Drawing.Point(22, 19)
        Me.ugLand.Name = "ugLand"
        Me.ugLand.Size = New System.Drawing.Size(733, 334)
        Me.ugLand.TabIndex = 3
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.grpSprache)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(786, 396)
        '
        'grpSprache
        '
        Me.grpSprache.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSprache.Controls.Add(Me.ugSprache)
        Me.grpSprache.Location = New System.Drawing.Point(3, 3)
        Me.grpSprache.Name = "grpSprache"
        Me.grpSprache.Size = New System.Drawing.Size(780, 359)
        Me.grpSprache.TabIndex = 7
        Me.grpSprache.TabStop = False
        Me.grpSprache.Text = "Sprache"
        '
        'ugSprache
        '
        Me.ugSprache.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugSprache.iBSHilfe_Einsprung = Nothing
        Me.ugSprache.iBSMerkmal01 = Nothing
        Me.ugSprache.iBSMerkmal02 = Nothing
        Me.ugSprache.Location = New System.Drawing.Point(22, 19)
        Me.ugSprache.Name = "ugSprache"
        Me.ugSprache.Size = New System.Drawing.Size(733, 334)
        Me.ugSprache.TabIndex = 3
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.GroupBox5)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(786, 396)
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.ugAnrede)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(780, 359)
        Me.GroupBox5.TabIndex = 6
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Anreden"
        '
        'ugAnrede
        '
        Me.ugAnrede.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugAnrede.iBSHilfe_Einsprung = Nothing
        Me.ugAnrede.iBSMerkmal01 = Nothing
        Me.ugAnrede.iBSMerkmal02 = Nothing
        Me.ugAnrede.Location = New System.Drawing.Point(22, 19)
        Me.ugAnrede.Name = "ugAnrede"
        Me.ugAnrede.Size = New System.Drawing.Size(733, 334)
        Me.ugAnrede.TabIndex = 3
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Controls.Add(Me.GroupBox7)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(786, 396)
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.ugBranche)
        Me.GroupBox7.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(780, 359)
        Me.GroupBox7.TabIndex = 8
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Branchen"
        '
        'ugBranche
        '
        Me.ugBranche.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugBranche.iBSHilfe_Einsprung = Nothing
        Me.ugBranche.iBSMerkmal01 = Nothing
        Me.ugBranche.iBSMerkmal02 = Nothing
        Me.ugBranche.Location = New System.Drawing.Point(22, 19)
        Me.ugBranche.Name = "ugBranche"
        Me.ugBranche.Size = New System.Drawing.Size(733, 334)
        Me.ugBranche.TabIndex = 3
        '
        'UltraTabPageControl14
        '
        Me.UltraTabPageControl14.Controls.Add(Me.GroupBox8)
        Me.UltraTabPageControl14.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl14.Name = "UltraTabPageControl14"
        Me.UltraTabPageControl14.Size = New System.Drawing.Size(786, 396)
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.ugTAETIG)
        Me.GroupBox8.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(780, 359)
        Me.GroupBox8.TabIndex = 9
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Tätigkeiten"
        '
        'ugTAETIG
        '
        Me.ugTAETIG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugTAETIG.iBSHilfe_Einsprung = Nothing
        Me.ugTAETIG.iBSMerkmal01 = Nothing
        Me.ugTAETIG.iBSMerkmal02 = Nothing
        Me.ugTAETIG.Location = New System.Drawing.Point(22, 19)
        Me.ugTAETIG.Name = "ugTAETIG"
        Me.ugTAETIG.Size = New System.Drawing.Size(733, 334)
        Me.ugTAETIG.TabIndex = 3
        '
        'UltraTabPageControl16
        '
        Me.UltraTabPageControl16.Controls.Add(Me.uosSO_MC_DUPLIKAT)
        Me.UltraTabPageControl16.Controls.Add(Me.btnSpeichern)
        Me.UltraTabPageControl16.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl16.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl16.Name = "UltraTabPageControl16"
        Me.UltraTabPageControl16.Size = New System.Drawing.Size(786, 396)
        '
        'uosSO_MC_DUPLIKAT
        '
        Me.uosSO_MC_DUPLIKAT.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosSO_MC_DUPLIKAT.iBSHilfe_Einsprung = Nothing
        Me.uosSO_MC_DUPLIKAT.iBSMerkmal01 = Nothing
        Me.uosSO_MC_DUPLIKAT.iBSMerkmal02 = Nothing
        ValueListItem4.DataValue = "J"
        ValueListItem4.DisplayText = "Feld 'Matchcode' auf Duplikate prüfen - alle Adressen"
        ValueListItem5.DataValue = "A"
        ValueListItem5.DisplayText = "Feld 'Matchcode' auf Duplikate prüfen - aktive Adressen"
        ValueListItem6.DataValue = "N"
        ValueListItem6.DisplayText = "Feld 'Matchcode' nicht auf Duplikate prüfen"
        Me.uosSO_MC_DUPLIKAT.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5, ValueListItem6})
        Me.uosSO_MC_DUPLIKAT.ItemSpacingVertical = 5
        Me.uosSO_MC_DUPLIKAT.Location = New System.Drawing.Point(11, 15)
        Me.uosSO_MC_DUPLIKAT.Name = "uosSO_MC_DUPLIKAT"
        Me.uosSO_MC_DUPLIKAT.Size = New System.Drawing.Size(431, 63)
        Me.uosSO_MC_DUPLIKAT.TabIndex = 4
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(702, 368)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 2
        Me.btnSpeichern.Text = "Speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(621, 368)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(75, 23)
        Me.btnEnde.TabIndex = 1
        Me.btnEnde.Text = "Ende"
        Me.btnEnde.UseVisualStyleBackColor = True
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel3)
        Me.UltraTabPageControl9.Controls.Add(Me.uteADR_VL_KAIBS)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel4)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel2)
        Me.UltraTabPageControl9.Controls.Add(Me.uteADR_VL_GEIBS)
        Me.UltraTabPageControl9.Controls.Add(Me.IBSLabel1)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(786, 396)
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(310, 59)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(159, 13)
        Me.IBSLabel3.TabIndex = 8
        Me.IBSLabel3.Text = "(nur eintragen, falls nicht KAIBS)"
        '
        'uteADR_VL_KAIBS
        '
        Me.uteADR_VL_KAIBS.iBSAutoSelect = True
        Me.uteADR_VL_KAIBS.iBSFNr = 0
        Me.uteADR_VL_KAIBS.iBSMerkmal01 = Nothing
        Me.uteADR_VL_KAIBS.iBSMerkmal02 = Nothing
        Me.uteADR_VL_KAIBS.iBSPruefStatus = Nothing
        Me.uteADR_VL_KAIBS.iBSSMOD_ok = False
        Me.uteADR_VL_KAIBS.Location = New System.Drawing.Point(207, 55)
        Me.uteADR_VL_KAIBS.Name = "uteADR_VL_KAIBS"
        Me.uteADR_VL_KAIBS.Size = New System.Drawing.Size(97, 21)
        Me.uteADR_VL_KAIBS.TabIndex = 7
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(11, 59)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(189, 13)
        Me.IBSLabel4.TabIndex = 6
        Me.IBSLabel4.Text = "Datenbankbenutzer für Verfahren Kalk"
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(310, 19)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(160, 13)
        Me.IBSLabel2.TabIndex = 5
        Me.IBSLabel2.Text = "(nur eintragen, falls nicht GEIBS)"
        '
        'uteADR_VL_GEIBS
        '
        Me.uteADR_VL_GEIBS.iBSAutoSelect = True
        Me.uteADR_VL_GEIBS.iBSFNr = 0
        Me.uteADR_VL_GEIBS.iBSMerkmal01 = Nothing
        Me.uteADR_VL_GEIBS.iBSMerkmal02 = Nothing
        Me.uteADR_VL_GEIBS.iBSPruefStatus = Nothing
        Me.uteADR_VL_GEIBS.iBSSMOD_ok = False
        Me.uteADR_VL_GEIBS.Location = New System.Drawing.Point(207, 15)
        Me.uteADR_VL_GEIBS.Name = "uteADR_VL_GEIBS"
        Me.uteADR_VL_GEIBS.Size = New System.Drawing.Size(97, 21)
        Me.uteADR_VL_GEIBS.TabIndex = 4
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(11, 19)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(190, 13)
        Me.IBSLabel1.TabIndex = 3
        Me.IBSLabel1.Text = "Datenbankbenutzer für Verfahren Gela"
        '
        'UltraTabPageControl15
        '
        Me.UltraTabPageControl15.Controls.Add(Me.ugXI)
        Me.UltraTabPageControl15.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl15.Name = "UltraTabPageControl15"
        Me.UltraTabPageControl15.Size = New System.Drawing.Size(786, 396)
        '
        'ugXI
        '
        Me.ugXI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugXI.iBSHilfe_Einsprung = Nothing
        Me.ugXI.iBSMerkmal01 = Nothing
        Me.ugXI.iBSMerkmal02 = Nothing
        Me.ugXI.Location = New System.Drawing.Point(11, 14)
        Me.ugXI.Name = "ugXI"
        Me.ugXI.Size = New System.Drawing.Size(766, 348)
        Me.ugXI.TabIndex = 4
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(718, 351)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(640, 417)
        '
        'fbd
        '
        Me.fbd.RootFolder = System.Environment.SpecialFolder.MyComputer
        Me.fbd.ShowNewFolderButton = False
        '
        'utcPGM
        '
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl8)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl4)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl9)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl10)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl11)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl12)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl13)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl14)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl15)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl16)
        Me.utcPGM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.utcPGM.Location = New System.Drawing.Point(0, 0)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnSpeichern, Me.btnEnde})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(790, 422)
        Me.utcPGM.TabIndex = 6
        UltraTab1.Key = "ADR_STATUS"
        UltraTab1.TabPage = Me.UltraTabPageControl8
        UltraTab1.Text = "Status"
        UltraTab2.Key = "ADR_GRUPPEN"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        UltraTab2.Text = "Gruppen und Untergruppen"
        UltraTab3.Key = "LAND"
        UltraTab3.TabPage = Me.UltraTabPageControl12
        UltraTab3.Text = "Länderkennzeichen"
        UltraTab4.Key = "SPRACHE"
        UltraTab4.TabPage = Me.UltraTabPageControl11
        UltraTab4.Text = "Sprachen"
        UltraTab5.Key = "ANREDE"
        UltraTab5.TabPage = Me.UltraTabPageControl10
        UltraTab5.Text = "Anreden"
        UltraTab6.Key = "BRANCHE"
        UltraTab6.TabPage = Me.UltraTabPageControl13
        UltraTab6.Text = "Branchen"
        UltraTab7.Key = "TAETIG"
        UltraTab7.TabPage = Me.UltraTabPageControl14
        UltraTab7.Text = "Tätigkeiten"
        UltraTab8.Key = "SONST"
        UltraTab8.TabPage = Me.UltraTabPageControl16
        UltraTab8.Text = "Sonstiges"
        UltraTab9.Key = "ADR_VL"
        UltraTab9.TabPage = Me.UltraTabPageControl9
        UltraTab9.Text = "Verdichten und Löschen"
        UltraTab10.Key = "XI"
        UltraTab10.TabPage = Me.UltraTabPageControl15
        UltraTab10.Text = "Mustermann spezial"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7, UltraTab8, UltraTab9, UltraTab10})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnSpeichern)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(786, 396)
        '
        'GLADRESSENEINSTELL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 448)
        Me.Controls.Add(Me.utcPGM)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "GLADRESSENEINSTELL"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Einstellungen für die Adressverwaltung"
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl8.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.ugASInaktiv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.ugASAktiv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.ugUntergruppen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.ugGruppen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl12.ResumeLayout(False)
        CType(Me.uosKZ_LAND, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.ugLand, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.grpSprache.ResumeLayout(False)
        CType(Me.ugSprache, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.ugAnrede, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl13.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.ugBranche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl14.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.ugTAETIG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl16.ResumeLayout(False)
        CType(Me.uosSO_MC_DUPLIKAT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl9.PerformLayout()
        CType(Me.uteADR_VL_KAIBS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteADR_VL_GEIBS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl15.ResumeLayout(False)
        CType(Me.ugXI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
