Partial Class KAL350VT
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird gedruckt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird nur das Deckblatt ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird gedruckt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird nur das Deckblatt ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird gedruckt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird nur das Deckblatt ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird gedruckt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird nur das Deckblatt ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird gedruckt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird nur das Deckblatt ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird gedruckt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird nur das Deckblatt ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird gedruckt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird nur das Deckblatt ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird gedruckt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird nur das Deckblatt ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird gedruckt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird nur das Deckblatt ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird gedruckt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird nur das Deckblatt ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL350VT))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GB_ART = New CYLARIA.ENTW.iBS.iBSuGroupBox
        Me.VT10_DRA = New System.Windows.Forms.ComboBox
        Me.VT10_DRU = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.VT10_NDB = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.LB10 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.VT10 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.VT09_DRA = New System.Windows.Forms.ComboBox
        Me.VT09_DRU = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.VT09_NDB = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.LB09 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.VT09 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.VT08_DRA = New System.Windows.Forms.ComboBox
        Me.VT08_DRU = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.VT08_NDB = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.LB08 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.VT08 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.VT07_DRA = New System.Windows.Forms.ComboBox
        Me.VT07_DRU = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.VT07_NDB = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.LB07 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.VT07 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.VT06_DRA = New System.Windows.Forms.ComboBox
        Me.VT06_DRU = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.VT06_NDB = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.LB06 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.VT06 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.VT05_DRA = New System.Windows.Forms.ComboBox
        Me.VT05_DRU = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.VT05_NDB = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.LB05 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.VT05 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.VT04_DRA = New System.Windows.Forms.ComboBox
        Me.VT04_DRU = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.VT04_NDB = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.LB04 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.VT04 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.VT03_DRA = New System.Windows.Forms.ComboBox
        Me.VT03_DRU = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.VT03_NDB = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.LB03 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.VT03 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.VT02_DRA = New System.Windows.Forms.ComboBox
        Me.VT02_DRU = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.VT02_NDB = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.LB02 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.VT02 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.VT01_DRA = New System.Windows.Forms.ComboBox
        Me.VT01_DRU = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.VT01_NDB = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.LB01 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSuGroupBox3 = New CYLARIA.ENTW.iBS.iBSuGroupBox
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox
        Me.VT01 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F7 = New CYLARIA.ENTW.iBS.iBSuButton
        Me.mnuPGM = New System.Windows.Forms.MenuStrip
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator82 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton
        Me.F8 = New CYLARIA.ENTW.iBS.iBSuButton
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GB_ART, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ART.SuspendLayout()
        CType(Me.VT10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VT09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VT08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VT07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VT06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VT05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VT04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VT03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VT02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox3.SuspendLayout()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VT01, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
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
        Me.START_GE.Location = New System.Drawing.Point(344, 662)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GB_ART)
        Me.Panel1.Location = New System.Drawing.Point(0, 30)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(902, 299)
        Me.Panel1.TabIndex = 263
        '
        'GB_ART
        '
        Me.GB_ART.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ART.Controls.Add(Me.VT10_DRA)
        Me.GB_ART.Controls.Add(Me.VT10_DRU)
        Me.GB_ART.Controls.Add(Me.VT10_NDB)
        Me.GB_ART.Controls.Add(Me.LB10)
        Me.GB_ART.Controls.Add(Me.VT10)
        Me.GB_ART.Controls.Add(Me.VT09_DRA)
        Me.GB_ART.Controls.Add(Me.VT09_DRU)
        Me.GB_ART.Controls.Add(Me.VT09_NDB)
        Me.GB_ART.Controls.Add(Me.LB09)
        Me.GB_ART.Controls.Add(Me.VT09)
        Me.GB_ART.Controls.Add(Me.VT08_DRA)
        Me.GB_ART.Controls.Add(Me.VT08_DRU)
        Me.GB_ART.Controls.Add(Me.VT08_NDB)
        Me.GB_ART.Controls.Add(Me.LB08)
        Me.GB_ART.Controls.Add(Me.VT08)
        Me.GB_ART.Controls.Add(Me.VT07_DRA)
        Me.GB_ART.Controls.Add(Me.VT07_DRU)
        Me.GB_ART.Controls.Add(Me.VT07_NDB)
        Me.GB_ART.Controls.Add(Me.LB07)
        Me.GB_ART.Controls.Add(Me.VT07)
        Me.GB_ART.Controls.Add(Me.VT06_DRA)
        Me.GB_ART.Controls.Add(Me.VT06_DRU)
        Me.GB_ART.Controls.Add(Me.VT06_NDB)
        Me.GB_ART.Controls.Add(Me.LB06)
        Me.GB_ART.Controls.Add(Me.VT06)
        Me.GB_ART.Controls.Add(Me.VT05_DRA)
        Me.GB_ART.Controls.Add(Me.VT05_DRU)
        Me.GB_ART.Controls.Add(Me.VT05_NDB)
        Me.GB_ART.Controls.Add(Me.LB05)
        Me.GB_ART.Controls.Add(Me.VT05)
        Me.GB_ART.Controls.Add(Me.VT04_DRA)
        Me.GB_ART.Controls.Add(Me.VT04_DRU)
        Me.GB_ART.Controls.Add(Me.VT04_NDB)
        Me.GB_ART.Controls.Add(Me.LB04)
        Me.GB_ART.Controls.Add(Me.VT04)
        Me.GB_ART.Controls.Add(Me.VT03_DRA)
        Me.GB_ART.Controls.Add(Me.VT03_DRU)
        Me.GB_ART.Controls.Add(Me.VT03_NDB)
        Me.GB_ART.Controls.Add(Me.LB03)
        Me.GB_ART.Controls.Add(Me.VT03)
        Me.GB_ART.Controls.Add(Me.VT02_DRA)
        Me.GB_ART.Controls.Add(Me.VT02_DRU)
        Me.GB_ART.Controls.Add(Me.VT02_NDB)
        Me.GB_ART.Controls.Add(Me.LB02)
        Me.GB_ART.Controls.Add(Me.VT02)
        Me.GB_ART.Controls.Add(Me.VT01_DRA)
        Me.GB_ART.Controls.Add(Me.VT01_DRU)
        Me.GB_ART.Controls.Add(Me.VT01_NDB)
        Me.GB_ART.Controls.Add(Me.LB01)
        Me.GB_ART.Controls.Add(Me.IBSLabel2)
        Me.GB_ART.Controls.Add(Me.IBSLabel1)
        Me.GB_ART.Controls.Add(Me.IBSuGroupBox3)
        Me.GB_ART.Controls.Add(Me.VT01)
        Me.GB_ART.Controls.Add(Me.IBSLabel7)
        Me.GB_ART.Controls.Add(Me.IBSLabel6)
        Me.GB_ART.Controls.Add(Me.IBSLabel5)
        Me.GB_ART.iBSHilfe_Einsprung = Nothing
        Me.GB_ART.iBSMerkmal01 = Nothing
        Me.GB_ART.iBSMerkmal02 = Nothing
        Me.GB_ART.Location = New System.Drawing.Point(11, 12)
        Me.GB_ART.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ART.Name = "GB_ART"
        Me.GB_ART.Size = New System.Drawing.Size(903, 286)
        Me.GB_ART.TabIndex = 263
        '
        'VT10_DRA
        '
        Me.VT10_DRA.FormattingEnabled = True
        Me.VT10_DRA.Location = New System.Drawing.Point(248, 247)
        Me.VT10_DRA.MaxLength = 255
        Me.VT10_DRA.Name = "VT10_DRA"
        Me.VT10_DRA.Size = New System.Drawing.Size(422, 24)
        Me.VT10_DRA.TabIndex = 38
        '
        'VT10_DRU
        '
        Me.VT10_DRU.BackColor = System.Drawing.SystemColors.Control
        Me.VT10_DRU.iBSMerkmal01 = Nothing
        Me.VT10_DRU.iBSMerkmal02 = Nothing
        Me.VT10_DRU.Location = New System.Drawing.Point(794, 247)
        Me.VT10_DRU.Name = "VT10_DRU"
        Me.VT10_DRU.Size = New System.Drawing.Size(80, 24)
        Me.VT10_DRU.TabIndex = 40
        Me.VT10_DRU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo1.ToolTipText = "Aktiviert: Es wird gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT10_DRU, UltraToolTipInfo1)
        Me.VT10_DRU.UseVisualStyleBackColor = False
        '
        'VT10_NDB
        '
        Me.VT10_NDB.iBSMerkmal01 = Nothing
        Me.VT10_NDB.iBSMerkmal02 = Nothing
        Me.VT10_NDB.Location = New System.Drawing.Point(684, 247)
        Me.VT10_NDB.Name = "VT10_NDB"
        Me.VT10_NDB.Size = New System.Drawing.Size(80, 24)
        Me.VT10_NDB.TabIndex = 39
        Me.VT10_NDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo2.ToolTipText = "Aktiviert: Es wird nur das Deckblatt ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT10_NDB, UltraToolTipInfo2)
        Me.VT10_NDB.UseVisualStyleBackColor = True
        '
        'LB10
        '
        Me.LB10.iBSMerkmal01 = Nothing
        Me.LB10.iBSMerkmal02 = Nothing
        Me.LB10.Location = New System.Drawing.Point(8, 247)
        Me.LB10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB10.Name = "LB10"
        Me.LB10.Size = New System.Drawing.Size(40, 24)
        Me.LB10.TabIndex = 420
        Me.LB10.Text = "10"
        Me.LB10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VT10
        '
        Me.VT10.AutoSize = False
        Me.VT10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VT10.iBSAutoSelect = False
        Me.VT10.iBSFNr = 0
        Me.VT10.iBSMerkmal01 = Nothing
        Me.VT10.iBSMerkmal02 = Nothing
        Me.VT10.iBSPruefStatus = Nothing
        Me.VT10.iBSSMOD_ok = False
        Me.VT10.Location = New System.Drawing.Point(48, 247)
        Me.VT10.Margin = New System.Windows.Forms.Padding(4)
        Me.VT10.MaxLength = 255
        Me.VT10.Name = "VT10"
        Me.VT10.Size = New System.Drawing.Size(200, 24)
        Me.VT10.TabIndex = 37
        Me.VT10.WordWrap = False
        '
        'VT09_DRA
        '
        Me.VT09_DRA.FormattingEnabled = True
        Me.VT09_DRA.Location = New System.Drawing.Point(248, 223)
        Me.VT09_DRA.MaxLength = 255
        Me.VT09_DRA.Name = "VT09_DRA"
        Me.VT09_DRA.Size = New System.Drawing.Size(422, 24)
        Me.VT09_DRA.TabIndex = 34
        '
        'VT09_DRU
        '
        Me.VT09_DRU.BackColor = System.Drawing.SystemColors.Control
        Me.VT09_DRU.iBSMerkmal01 = Nothing
        Me.VT09_DRU.iBSMerkmal02 = Nothing
        Me.VT09_DRU.Location = New System.Drawing.Point(794, 223)
        Me.VT09_DRU.Name = "VT09_DRU"
        Me.VT09_DRU.Size = New System.Drawing.Size(80, 24)
        Me.VT09_DRU.TabIndex = 36
        Me.VT09_DRU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo3.ToolTipText = "Aktiviert: Es wird gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT09_DRU, UltraToolTipInfo3)
        Me.VT09_DRU.UseVisualStyleBackColor = False
        '
        'VT09_NDB
        '
        Me.VT09_NDB.iBSMerkmal01 = Nothing
        Me.VT09_NDB.iBSMerkmal02 = Nothing
        Me.VT09_NDB.Location = New System.Drawing.Point(684, 223)
        Me.VT09_NDB.Name = "VT09_NDB"
        Me.VT09_NDB.Size = New System.Drawing.Size(80, 24)
        Me.VT09_NDB.TabIndex = 35
        Me.VT09_NDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo4.ToolTipText = "Aktiviert: Es wird nur das Deckblatt ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT09_NDB, UltraToolTipInfo4)
        Me.VT09_NDB.UseVisualStyleBackColor = True
        '
        'LB09
        '
        Me.LB09.iBSMerkmal01 = Nothing
        Me.LB09.iBSMerkmal02 = Nothing
        Me.LB09.Location = New System.Drawing.Point(8, 223)
        Me.LB09.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB09.Name = "LB09"
        Me.LB09.Size = New System.Drawing.Size(40, 24)
        Me.LB09.TabIndex = 415
        Me.LB09.Text = "9 "
        Me.LB09.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VT09
        '
        Me.VT09.AutoSize = False
        Me.VT09.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VT09.iBSAutoSelect = False
        Me.VT09.iBSFNr = 0
        Me.VT09.iBSMerkmal01 = Nothing
        Me.VT09.iBSMerkmal02 = Nothing
        Me.VT09.iBSPruefStatus = Nothing
        Me.VT09.iBSSMOD_ok = False
        Me.VT09.Location = New System.Drawing.Point(48, 223)
        Me.VT09.Margin = New System.Windows.Forms.Padding(4)
        Me.VT09.MaxLength = 255
        Me.VT09.Name = "VT09"
        Me.VT09.Size = New System.Drawing.Size(200, 24)
        Me.VT09.TabIndex = 33
        Me.VT09.WordWrap = False
        '
        'VT08_DRA
        '
        Me.VT08_DRA.FormattingEnabled = True
        Me.VT08_DRA.Location = New System.Drawing.Point(248, 199)
        Me.VT08_DRA.MaxLength = 255
        Me.VT08_DRA.Name = "VT08_DRA"
        Me.VT08_DRA.Size = New System.Drawing.Size(422, 24)
        Me.VT08_DRA.TabIndex = 30
        '
        'VT08_DRU
        '
        Me.VT08_DRU.BackColor = System.Drawing.SystemColors.Control
        Me.VT08_DRU.iBSMerkmal01 = Nothing
        Me.VT08_DRU.iBSMerkmal02 = Nothing
        Me.VT08_DRU.Location = New System.Drawing.Point(794, 199)
        Me.VT08_DRU.Name = "VT08_DRU"
        Me.VT08_DRU.Size = New System.Drawing.Size(80, 24)
        Me.VT08_DRU.TabIndex = 32
        Me.VT08_DRU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo5.ToolTipText = "Aktiviert: Es wird gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT08_DRU, UltraToolTipInfo5)
        Me.VT08_DRU.UseVisualStyleBackColor = False
        '
        'VT08_NDB
        '
        Me.VT08_NDB.iBSMerkmal01 = Nothing
        Me.VT08_NDB.iBSMerkmal02 = Nothing
        Me.VT08_NDB.Location = New System.Drawing.Point(684, 199)
        Me.VT08_NDB.Name = "VT08_NDB"
        Me.VT08_NDB.Size = New System.Drawing.Size(80, 24)
        Me.VT08_NDB.TabIndex = 31
        Me.VT08_NDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo6.ToolTipText = "Aktiviert: Es wird nur das Deckblatt ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT08_NDB, UltraToolTipInfo6)
        Me.VT08_NDB.UseVisualStyleBackColor = True
        '
        'LB08
        '
        Me.LB08.iBSMerkmal01 = Nothing
        Me.LB08.iBSMerkmal02 = Nothing
        Me.LB08.Location = New System.Drawing.Point(8, 199)
        Me.LB08.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB08.Name = "LB08"
        Me.LB08.Size = New System.Drawing.Size(40, 24)
        Me.LB08.TabIndex = 410
        Me.LB08.Text = "8 "
        Me.LB08.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VT08
        '
        Me.VT08.AutoSize = False
        Me.VT08.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VT08.iBSAutoSelect = False
        Me.VT08.iBSFNr = 0
        Me.VT08.iBSMerkmal01 = Nothing
        Me.VT08.iBSMerkmal02 = Nothing
        Me.VT08.iBSPruefStatus = Nothing
        Me.VT08.iBSSMOD_ok = False
        Me.VT08.Location = New System.Drawing.Point(48, 199)
        Me.VT08.Margin = New System.Windows.Forms.Padding(4)
        Me.VT08.MaxLength = 255
        Me.VT08.Name = "VT08"
        Me.VT08.Size = New System.Drawing.Size(200, 24)
        Me.VT08.TabIndex = 29
        Me.VT08.WordWrap = False
        '
        'VT07_DRA
        '
        Me.VT07_DRA.FormattingEnabled = True
        Me.VT07_DRA.Location = New System.Drawing.Point(248, 175)
        Me.VT07_DRA.MaxLength = 255
        Me.VT07_DRA.Name = "VT07_DRA"
        Me.VT07_DRA.Size = New System.Drawing.Size(422, 24)
        Me.VT07_DRA.TabIndex = 26
        '
        'VT07_DRU
        '
        Me.VT07_DRU.BackColor = System.Drawing.SystemColors.Control
        Me.VT07_DRU.iBSMerkmal01 = Nothing
        Me.VT07_DRU.iBSMerkmal02 = Nothing
        Me.VT07_DRU.Location = New System.Drawing.Point(794, 175)
        Me.VT07_DRU.Name = "VT07_DRU"
        Me.VT07_DRU.Size = New System.Drawing.Size(80, 24)
        Me.VT07_DRU.TabIndex = 28
        Me.VT07_DRU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo7.ToolTipText = "Aktiviert: Es wird gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT07_DRU, UltraToolTipInfo7)
        Me.VT07_DRU.UseVisualStyleBackColor = False
        '
        'VT07_NDB
        '
        Me.VT07_NDB.iBSMerkmal01 = Nothing
        Me.VT07_NDB.iBSMerkmal02 = Nothing
        Me.VT07_NDB.Location = New System.Drawing.Point(684, 175)
        Me.VT07_NDB.Name = "VT07_NDB"
        Me.VT07_NDB.Size = New System.Drawing.Size(80, 24)
        Me.VT07_NDB.TabIndex = 27
        Me.VT07_NDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo8.ToolTipText = "Aktiviert: Es wird nur das Deckblatt ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT07_NDB, UltraToolTipInfo8)
        Me.VT07_NDB.UseVisualStyleBackColor = True
        '
        'LB07
        '
        Me.LB07.iBSMerkmal01 = Nothing
        Me.LB07.iBSMerkmal02 = Nothing
        Me.LB07.Location = New System.Drawing.Point(8, 175)
        Me.LB07.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB07.Name = "LB07"
        Me.LB07.Size = New System.Drawing.Size(40, 24)
        Me.LB07.TabIndex = 405
        Me.LB07.Text = "7 "
        Me.LB07.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VT07
        '
        Me.VT07.AutoSize = False
        Me.VT07.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VT07.iBSAutoSelect = False
        Me.VT07.iBSFNr = 0
        Me.VT07.iBSMerkmal01 = Nothing
        Me.VT07.iBSMerkmal02 = Nothing
        Me.VT07.iBSPruefStatus = Nothing
        Me.VT07.iBSSMOD_ok = False
        Me.VT07.Location = New System.Drawing.Point(48, 175)
        Me.VT07.Margin = New System.Windows.Forms.Padding(4)
        Me.VT07.MaxLength = 255
        Me.VT07.Name = "VT07"
        Me.VT07.Size = New System.Drawing.Size(200, 24)
        Me.VT07.TabIndex = 25
        Me.VT07.WordWrap = False
        '
        'VT06_DRA
        '
        Me.VT06_DRA.FormattingEnabled = True
        Me.VT06_DRA.Location = New System.Drawing.Point(248, 151)
        Me.VT06_DRA.MaxLength = 255
        Me.VT06_DRA.Name = "VT06_DRA"
        Me.VT06_DRA.Size = New System.Drawing.Size(422, 24)
        Me.VT06_DRA.TabIndex = 22
        '
        'VT06_DRU
        '
        Me.VT06_DRU.BackColor = System.Drawing.SystemColors.Control
        Me.VT06_DRU.iBSMerkmal01 = Nothing
        Me.VT06_DRU.iBSMerkmal02 = Nothing
        Me.VT06_DRU.Location = New System.Drawing.Point(794, 151)
        Me.VT06_DRU.Name = "VT06_DRU"
        Me.VT06_DRU.Size = New System.Drawing.Size(80, 24)
        Me.VT06_DRU.TabIndex = 24
        Me.VT06_DRU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo9.ToolTipText = "Aktiviert: Es wird gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT06_DRU, UltraToolTipInfo9)
        Me.VT06_DRU.UseVisualStyleBackColor = False
        '
        'VT06_NDB
        '
        Me.VT06_NDB.iBSMerkmal01 = Nothing
        Me.VT06_NDB.iBSMerkmal02 = Nothing
        Me.VT06_NDB.Location = New System.Drawing.Point(684, 151)
        Me.VT06_NDB.Name = "VT06_NDB"
        Me.VT06_NDB.Size = New System.Drawing.Size(80, 24)
        Me.VT06_NDB.TabIndex = 23
        Me.VT06_NDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo10.ToolTipText = "Aktiviert: Es wird nur das Deckblatt ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT06_NDB, UltraToolTipInfo10)
        Me.VT06_NDB.UseVisualStyleBackColor = True
        '
        'LB06
        '
        Me.LB06.iBSMerkmal01 = Nothing
        Me.LB06.iBSMerkmal02 = Nothing
        Me.LB06.Location = New System.Drawing.Point(8, 151)
        Me.LB06.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB06.Name = "LB06"
        Me.LB06.Size = New System.Drawing.Size(40, 24)
        Me.LB06.TabIndex = 400
        Me.LB06.Text = "6 "
        Me.LB06.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VT06
        '
        Me.VT06.AutoSize = False
        Me.VT06.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VT06.iBSAutoSelect = False
        Me.VT06.iBSFNr = 0
        Me.VT06.iBSMerkmal01 = Nothing
        Me.VT06.iBSMerkmal02 = Nothing
        Me.VT06.iBSPruefStatus = Nothing
        Me.VT06.iBSSMOD_ok = False
        Me.VT06.Location = New System.Drawing.Point(48, 151)
        Me.VT06.Margin = New System.Windows.Forms.Padding(4)
        Me.VT06.MaxLength = 255
        Me.VT06.Name = "VT06"
        Me.VT06.Size = New System.Drawing.Size(200, 24)
        Me.VT06.TabIndex = 21
        Me.VT06.WordWrap = False
        '
        'VT05_DRA
        '
        Me.VT05_DRA.FormattingEnabled = True
        Me.VT05_DRA.Location = New System.Drawing.Point(248, 127)
        Me.VT05_DRA.MaxLength = 255
        Me.VT05_DRA.Name = "VT05_DRA"
        Me.VT05_DRA.Size = New System.Drawing.Size(422, 24)
        Me.VT05_DRA.TabIndex = 18
        '
        'VT05_DRU
        '
        Me.VT05_DRU.BackColor = System.Drawing.SystemColors.Control
        Me.VT05_DRU.iBSMerkmal01 = Nothing
        Me.VT05_DRU.iBSMerkmal02 = Nothing
        Me.VT05_DRU.Location = New System.Drawing.Point(794, 127)
        Me.VT05_DRU.Name = "VT05_DRU"
        Me.VT05_DRU.Size = New System.Drawing.Size(80, 24)
        Me.VT05_DRU.TabIndex = 20
        Me.VT05_DRU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo11.ToolTipText = "Aktiviert: Es wird gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT05_DRU, UltraToolTipInfo11)
        Me.VT05_DRU.UseVisualStyleBackColor = False
        '
        'VT05_NDB
        '
        Me.VT05_NDB.iBSMerkmal01 = Nothing
        Me.VT05_NDB.iBSMerkmal02 = Nothing
        Me.VT05_NDB.Location = New System.Drawing.Point(684, 127)
        Me.VT05_NDB.Name = "VT05_NDB"
        Me.VT05_NDB.Size = New System.Drawing.Size(80, 24)
        Me.VT05_NDB.TabIndex = 19
        Me.VT05_NDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo12.ToolTipText = "Aktiviert: Es wird nur das Deckblatt ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT05_NDB, UltraToolTipInfo12)
        Me.VT05_NDB.UseVisualStyleBackColor = True
        '
        'LB05
        '
        Me.LB05.iBSMerkmal01 = Nothing
        Me.LB05.iBSMerkmal02 = Nothing
        Me.LB05.Location = New System.Drawing.Point(8, 127)
        Me.LB05.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB05.Name = "LB05"
        Me.LB05.Size = New System.Drawing.Size(40, 24)
        Me.LB05.TabIndex = 395
        Me.LB05.Text = "5 "
        Me.LB05.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VT05
        '
        Me.VT05.AutoSize = False
        Me.VT05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VT05.iBSAutoSelect = False
        Me.VT05.iBSFNr = 0
        Me.VT05.iBSMerkmal01 = Nothing
        Me.VT05.iBSMerkmal02 = Nothing
        Me.VT05.iBSPruefStatus = Nothing
        Me.VT05.iBSSMOD_ok = False
        Me.VT05.Location = New System.Drawing.Point(48, 127)
        Me.VT05.Margin = New System.Windows.Forms.Padding(4)
        Me.VT05.MaxLength = 255
        Me.VT05.Name = "VT05"
        Me.VT05.Size = New System.Drawing.Size(200, 24)
        Me.VT05.TabIndex = 17
        Me.VT05.WordWrap = False
        '
        'VT04_DRA
        '
        Me.VT04_DRA.FormattingEnabled = True
        Me.VT04_DRA.Location = New System.Drawing.Point(248, 103)
        Me.VT04_DRA.MaxLength = 255
        Me.VT04_DRA.Name = "VT04_DRA"
        Me.VT04_DRA.Size = New System.Drawing.Size(422, 24)
        Me.VT04_DRA.TabIndex = 14
        '
        'VT04_DRU
        '
        Me.VT04_DRU.BackColor = System.Drawing.SystemColors.Control
        Me.VT04_DRU.iBSMerkmal01 = Nothing
        Me.VT04_DRU.iBSMerkmal02 = Nothing
        Me.VT04_DRU.Location = New System.Drawing.Point(794, 103)
        Me.VT04_DRU.Name = "VT04_DRU"
        Me.VT04_DRU.Size = New System.Drawing.Size(80, 24)
        Me.VT04_DRU.TabIndex = 16
        Me.VT04_DRU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo13.ToolTipText = "Aktiviert: Es wird gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT04_DRU, UltraToolTipInfo13)
        Me.VT04_DRU.UseVisualStyleBackColor = False
        '
        'VT04_NDB
        '
        Me.VT04_NDB.iBSMerkmal01 = Nothing
        Me.VT04_NDB.iBSMerkmal02 = Nothing
        Me.VT04_NDB.Location = New System.Drawing.Point(684, 103)
        Me.VT04_NDB.Name = "VT04_NDB"
        Me.VT04_NDB.Size = New System.Drawing.Size(80, 24)
        Me.VT04_NDB.TabIndex = 15
        Me.VT04_NDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo14.ToolTipText = "Aktiviert: Es wird nur das Deckblatt ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT04_NDB, UltraToolTipInfo14)
        Me.VT04_NDB.UseVisualStyleBackColor = True
        '
        'LB04
        '
        Me.LB04.iBSMerkmal01 = Nothing
        Me.LB04.iBSMerkmal02 = Nothing
        Me.LB04.Location = New System.Drawing.Point(8, 103)
        Me.LB04.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB04.Name = "LB04"
        Me.LB04.Size = New System.Drawing.Size(40, 24)
        Me.LB04.TabIndex = 390
        Me.LB04.Text = "4 "
        Me.LB04.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VT04
        '
        Me.VT04.AutoSize = False
        Me.VT04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VT04.iBSAutoSelect = False
        Me.VT04.iBSFNr = 0
        Me.VT04.iBSMerkmal01 = Nothing
        Me.VT04.iBSMerkmal02 = Nothing
        Me.VT04.iBSPruefStatus = Nothing
        Me.VT04.iBSSMOD_ok = False
        Me.VT04.Location = New System.Drawing.Point(48, 103)
        Me.VT04.Margin = New System.Windows.Forms.Padding(4)
        Me.VT04.MaxLength = 255
        Me.VT04.Name = "VT04"
        Me.VT04.Size = New System.Drawing.Size(200, 24)
        Me.VT04.TabIndex = 13
        Me.VT04.WordWrap = False
        '
        'VT03_DRA
        '
        Me.VT03_DRA.FormattingEnabled = True
        Me.VT03_DRA.Location = New System.Drawing.Point(248, 79)
        Me.VT03_DRA.MaxLength = 255
        Me.VT03_DRA.Name = "VT03_DRA"
        Me.VT03_DRA.Size = New System.Drawing.Size(422, 24)
        Me.VT03_DRA.TabIndex = 10
        '
        'VT03_DRU
        '
        Me.VT03_DRU.BackColor = System.Drawing.SystemColors.Control
        Me.VT03_DRU.iBSMerkmal01 = Nothing
        Me.VT03_DRU.iBSMerkmal02 = Nothing
        Me.VT03_DRU.Location = New System.Drawing.Point(794, 79)
        Me.VT03_DRU.Name = "VT03_DRU"
        Me.VT03_DRU.Size = New System.Drawing.Size(80, 24)
        Me.VT03_DRU.TabIndex = 12
        Me.VT03_DRU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo15.ToolTipText = "Aktiviert: Es wird gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT03_DRU, UltraToolTipInfo15)
        Me.VT03_DRU.UseVisualStyleBackColor = False
        '
        'VT03_NDB
        '
        Me.VT03_NDB.iBSMerkmal01 = Nothing
        Me.VT03_NDB.iBSMerkmal02 = Nothing
        Me.VT03_NDB.Location = New System.Drawing.Point(684, 79)
        Me.VT03_NDB.Name = "VT03_NDB"
        Me.VT03_NDB.Size = New System.Drawing.Size(80, 24)
        Me.VT03_NDB.TabIndex = 11
        Me.VT03_NDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo16.ToolTipText = "Aktiviert: Es wird nur das Deckblatt ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT03_NDB, UltraToolTipInfo16)
        Me.VT03_NDB.UseVisualStyleBackColor = True
        '
        'LB03
        '
        Me.LB03.iBSMerkmal01 = Nothing
        Me.LB03.iBSMerkmal02 = Nothing
        Me.LB03.Location = New System.Drawing.Point(8, 79)
        Me.LB03.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB03.Name = "LB03"
        Me.LB03.Size = New System.Drawing.Size(40, 24)
        Me.LB03.TabIndex = 385
        Me.LB03.Text = "3 "
        Me.LB03.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VT03
        '
        Me.VT03.AutoSize = False
        Me.VT03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VT03.iBSAutoSelect = False
        Me.VT03.iBSFNr = 0
        Me.VT03.iBSMerkmal01 = Nothing
        Me.VT03.iBSMerkmal02 = Nothing
        Me.VT03.iBSPruefStatus = Nothing
        Me.VT03.iBSSMOD_ok = False
        Me.VT03.Location = New System.Drawing.Point(48, 79)
        Me.VT03.Margin = New System.Windows.Forms.Padding(4)
        Me.VT03.MaxLength = 255
        Me.VT03.Name = "VT03"
        Me.VT03.Size = New System.Drawing.Size(200, 24)
        Me.VT03.TabIndex = 9
        Me.VT03.WordWrap = False
        '
        'VT02_DRA
        '
        Me.VT02_DRA.FormattingEnabled = True
        Me.VT02_DRA.Location = New System.Drawing.Point(248, 55)
        Me.VT02_DRA.MaxLength = 255
        Me.VT02_DRA.Name = "VT02_DRA"
        Me.VT02_DRA.Size = New System.Drawing.Size(422, 24)
        Me.VT02_DRA.TabIndex = 6
        '
        'VT02_DRU
        '
        Me.VT02_DRU.BackColor = System.Drawing.SystemColors.Control
        Me.VT02_DRU.iBSMerkmal01 = Nothing
        Me.VT02_DRU.iBSMerkmal02 = Nothing
        Me.VT02_DRU.Location = New System.Drawing.Point(794, 55)
        Me.VT02_DRU.Name = "VT02_DRU"
        Me.VT02_DRU.Size = New System.Drawing.Size(80, 24)
        Me.VT02_DRU.TabIndex = 8
        Me.VT02_DRU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo17.ToolTipText = "Aktiviert: Es wird gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT02_DRU, UltraToolTipInfo17)
        Me.VT02_DRU.UseVisualStyleBackColor = False
        '
        'VT02_NDB
        '
        Me.VT02_NDB.iBSMerkmal01 = Nothing
        Me.VT02_NDB.iBSMerkmal02 = Nothing
        Me.VT02_NDB.Location = New System.Drawing.Point(684, 55)
        Me.VT02_NDB.Name = "VT02_NDB"
        Me.VT02_NDB.Size = New System.Drawing.Size(80, 24)
        Me.VT02_NDB.TabIndex = 7
        Me.VT02_NDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo18.ToolTipText = "Aktiviert: Es wird nur das Deckblatt ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT02_NDB, UltraToolTipInfo18)
        Me.VT02_NDB.UseVisualStyleBackColor = True
        '
        'LB02
        '
        Me.LB02.iBSMerkmal01 = Nothing
        Me.LB02.iBSMerkmal02 = Nothing
        Me.LB02.Location = New System.Drawing.Point(8, 55)
        Me.LB02.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB02.Name = "LB02"
        Me.LB02.Size = New System.Drawing.Size(40, 24)
        Me.LB02.TabIndex = 380
        Me.LB02.Text = "2 "
        Me.LB02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VT02
        '
        Me.VT02.AutoSize = False
        Me.VT02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VT02.iBSAutoSelect = False
        Me.VT02.iBSFNr = 0
        Me.VT02.iBSMerkmal01 = Nothing
        Me.VT02.iBSMerkmal02 = Nothing
        Me.VT02.iBSPruefStatus = Nothing
        Me.VT02.iBSSMOD_ok = False
        Me.VT02.Location = New System.Drawing.Point(48, 55)
        Me.VT02.Margin = New System.Windows.Forms.Padding(4)
        Me.VT02.MaxLength = 255
        Me.VT02.Name = "VT02"
        Me.VT02.Size = New System.Drawing.Size(200, 24)
        Me.VT02.TabIndex = 5
        Me.VT02.WordWrap = False
        '
        'VT01_DRA
        '
        Me.VT01_DRA.FormattingEnabled = True
        Me.VT01_DRA.Location = New System.Drawing.Point(248, 31)
        Me.VT01_DRA.MaxLength = 255
        Me.VT01_DRA.Name = "VT01_DRA"
        Me.VT01_DRA.Size = New System.Drawing.Size(422, 24)
        Me.VT01_DRA.TabIndex = 2
        '
        'VT01_DRU
        '
        Me.VT01_DRU.BackColor = System.Drawing.SystemColors.Control
        Me.VT01_DRU.iBSMerkmal01 = Nothing
        Me.VT01_DRU.iBSMerkmal02 = Nothing
        Me.VT01_DRU.Location = New System.Drawing.Point(794, 31)
        Me.VT01_DRU.Name = "VT01_DRU"
        Me.VT01_DRU.Size = New System.Drawing.Size(80, 24)
        Me.VT01_DRU.TabIndex = 4
        Me.VT01_DRU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo19.ToolTipText = "Aktiviert: Es wird gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT01_DRU, UltraToolTipInfo19)
        Me.VT01_DRU.UseVisualStyleBackColor = False
        '
        'VT01_NDB
        '
        Me.VT01_NDB.iBSMerkmal01 = Nothing
        Me.VT01_NDB.iBSMerkmal02 = Nothing
        Me.VT01_NDB.Location = New System.Drawing.Point(684, 31)
        Me.VT01_NDB.Name = "VT01_NDB"
        Me.VT01_NDB.Size = New System.Drawing.Size(80, 24)
        Me.VT01_NDB.TabIndex = 3
        Me.VT01_NDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo20.ToolTipText = "Aktiviert: Es wird nur das Deckblatt ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.VT01_NDB, UltraToolTipInfo20)
        Me.VT01_NDB.UseVisualStyleBackColor = True
        '
        'LB01
        '
        Me.LB01.iBSMerkmal01 = Nothing
        Me.LB01.iBSMerkmal02 = Nothing
        Me.LB01.Location = New System.Drawing.Point(8, 31)
        Me.LB01.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB01.Name = "LB01"
        Me.LB01.Size = New System.Drawing.Size(40, 24)
        Me.LB01.TabIndex = 375
        Me.LB01.Text = "1 "
        Me.LB01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(684, 2)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(112, 25)
        Me.IBSLabel2.TabIndex = 374
        Me.IBSLabel2.Text = "Nur Deckblatt"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(794, 2)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(112, 25)
        Me.IBSLabel1.TabIndex = 373
        Me.IBSLabel1.Text = "Ausgabe"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSuGroupBox3
        '
        Me.IBSuGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox3.Controls.Add(Me.IBSuGroupBox1)
        Me.IBSuGroupBox3.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox3.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox3.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox3.Location = New System.Drawing.Point(9, 27)
        Me.IBSuGroupBox3.Name = "IBSuGroupBox3"
        Me.IBSuGroupBox3.Size = New System.Drawing.Size(898, 2)
        Me.IBSuGroupBox3.TabIndex = 372
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(0, 164)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(916, 2)
        Me.IBSuGroupBox1.TabIndex = 372
        '
        'VT01
        '
        Me.VT01.AutoSize = False
        Me.VT01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VT01.iBSAutoSelect = False
        Me.VT01.iBSFNr = 0
        Me.VT01.iBSMerkmal01 = Nothing
        Me.VT01.iBSMerkmal02 = Nothing
        Me.VT01.iBSPruefStatus = Nothing
        Me.VT01.iBSSMOD_ok = False
        Me.VT01.Location = New System.Drawing.Point(48, 31)
        Me.VT01.Margin = New System.Windows.Forms.Padding(4)
        Me.VT01.MaxLength = 255
        Me.VT01.Name = "VT01"
        Me.VT01.Size = New System.Drawing.Size(200, 24)
        Me.VT01.TabIndex = 1
        Me.VT01.WordWrap = False
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(248, 2)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(320, 25)
        Me.IBSLabel7.TabIndex = 334
        Me.IBSLabel7.Text = "Drucker"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(48, 2)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(200, 25)
        Me.IBSLabel6.TabIndex = 333
        Me.IBSLabel6.Text = "Verteilername"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(8, 2)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(40, 25)
        Me.IBSLabel5.TabIndex = 332
        Me.IBSLabel5.Text = "Nr."
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.iBSHilfe_Einsprung = Nothing
        Me.F7.iBSMerkmal01 = Nothing
        Me.F7.iBSMerkmal02 = Nothing
        Me.F7.Location = New System.Drawing.Point(492, 343)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(200, 25)
        Me.F7.TabIndex = 303
        Me.F7.Text = "F7: Abbruch"
        '
        'mnuPGM
        '
        Me.mnuPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsb_NORM})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(902, 31)
        Me.mnuPGM.TabIndex = 302
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator82, Me.tsm_NORM, Me.ToolStripSeparator31, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(95, 27)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator82
        '
        Me.ToolStripSeparator82.Name = "ToolStripSeparator82"
        Me.ToolStripSeparator82.Size = New System.Drawing.Size(250, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Image = CType(resources.GetObject("tsm_NORM.Image"), System.Drawing.Image)
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(253, 26)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(250, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(253, 26)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(250, 6)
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
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.iBSHilfe_Einsprung = Nothing
        Me.F8.iBSMerkmal01 = Nothing
        Me.F8.iBSMerkmal02 = Nothing
        Me.F8.Location = New System.Drawing.Point(693, 343)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(200, 25)
        Me.F8.TabIndex = 304
        Me.F8.Text = "F8: OK"
        '
        'KAL350VT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(902, 413)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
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
        Me.Name = "KAL350VT"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KAL350VT - Verteilersteuerung"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GB_ART, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ART.ResumeLayout(False)
        CType(Me.VT10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VT09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VT08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VT07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VT06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VT05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VT04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VT03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VT02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox3.ResumeLayout(False)
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VT01, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
