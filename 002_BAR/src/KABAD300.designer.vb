<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KABAD300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABAD300))
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Maske normieren (Grundeinstellungen der Maske einstellen)", Infragistics.Win.ToolTipImage.Info, "Normieren", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern", Infragistics.Win.ToolTipImage.Info, "F8 Taste", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abbruch", Infragistics.Win.ToolTipImage.Info, "F7 Taste", Infragistics.Win.DefaultableBoolean.[Default])
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.B_12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_PL = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.PL_ORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PL_PLZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PL_LKZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PL_STR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PL_NAME4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PL_NAME3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PL_NAME2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PL_NAME1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel22 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel23 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel24 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel25 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel26 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel27 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.PL_ANREDE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel28 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_AG = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AG_MAIL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuGroupBox3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_NORM = New CYLARIA.ENTW.iBS.iBSButton()
        Me.AG_ORT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.AG_PLZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.AG_LKZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.AG_STR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.AG_NAME4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.AG_NAME3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.AG_NAME2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.AG_NAME1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AG_ANREDE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GB_PL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PL.SuspendLayout()
        CType(Me.PL_ORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PL_PLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PL_LKZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PL_STR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PL_NAME4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PL_NAME3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PL_NAME2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PL_NAME1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PL_ANREDE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_AG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_AG.SuspendLayout()
        CType(Me.AG_MAIL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_ORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_PLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_LKZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_STR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_NAME4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_NAME3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_NAME2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_NAME1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AG_ANREDE, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.START_GE.Location = New System.Drawing.Point(344, 588)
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
        Me.Panel1.Controls.Add(Me.mnuPGM)
        Me.Panel1.Controls.Add(Me.B_12)
        Me.Panel1.Controls.Add(Me.GB_PL)
        Me.Panel1.Controls.Add(Me.GB_AG)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(974, 317)
        Me.Panel1.TabIndex = 263
        '
        'B_12
        '
        Me.B_12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_12.Image = CType(resources.GetObject("B_12.Image"), System.Drawing.Image)
        Me.B_12.Location = New System.Drawing.Point(466, 25)
        Me.B_12.Name = "B_12"
        Me.B_12.Size = New System.Drawing.Size(27, 25)
        Me.B_12.TabIndex = 845
        UltraToolTipInfo4.ToolTipTextFormatted = "Vertauschen der Adressen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_12, UltraToolTipInfo4)
        Me.B_12.UseVisualStyleBackColor = True
        '
        'GB_PL
        '
        Me.GB_PL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_PL.Controls.Add(Me.PL_ORT)
        Me.GB_PL.Controls.Add(Me.PL_PLZ)
        Me.GB_PL.Controls.Add(Me.PL_LKZ)
        Me.GB_PL.Controls.Add(Me.PL_STR)
        Me.GB_PL.Controls.Add(Me.PL_NAME4)
        Me.GB_PL.Controls.Add(Me.PL_NAME3)
        Me.GB_PL.Controls.Add(Me.PL_NAME2)
        Me.GB_PL.Controls.Add(Me.PL_NAME1)
        Me.GB_PL.Controls.Add(Me.IBSLabel22)
        Me.GB_PL.Controls.Add(Me.IBSLabel23)
        Me.GB_PL.Controls.Add(Me.IBSLabel24)
        Me.GB_PL.Controls.Add(Me.IBSLabel25)
        Me.GB_PL.Controls.Add(Me.IBSLabel26)
        Me.GB_PL.Controls.Add(Me.IBSLabel27)
        Me.GB_PL.Controls.Add(Me.PL_ANREDE)
        Me.GB_PL.Controls.Add(Me.IBSLabel28)
        Me.GB_PL.iBSHilfe_Einsprung = Nothing
        Me.GB_PL.iBSMerkmal01 = Nothing
        Me.GB_PL.iBSMerkmal02 = Nothing
        Me.GB_PL.Location = New System.Drawing.Point(498, 12)
        Me.GB_PL.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PL.Name = "GB_PL"
        Me.GB_PL.Size = New System.Drawing.Size(470, 260)
        Me.GB_PL.TabIndex = 264
        Me.GB_PL.Text = "Planung"
        '
        'PL_ORT
        '
        Me.PL_ORT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_ORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_ORT.iBSAutoSelect = False
        Me.PL_ORT.iBSFNr = 0
        Me.PL_ORT.iBSMerkmal01 = Nothing
        Me.PL_ORT.iBSMerkmal02 = Nothing
        Me.PL_ORT.iBSPruefStatus = Nothing
        Me.PL_ORT.iBSSMOD_ok = False
        Me.PL_ORT.Location = New System.Drawing.Point(203, 180)
        Me.PL_ORT.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_ORT.MaxLength = 40
        Me.PL_ORT.Name = "PL_ORT"
        Me.PL_ORT.Size = New System.Drawing.Size(205, 21)
        Me.PL_ORT.TabIndex = 8
        Me.PL_ORT.WordWrap = False
        '
        'PL_PLZ
        '
        Me.PL_PLZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_PLZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PL_PLZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_PLZ.iBSAutoSelect = False
        Me.PL_PLZ.iBSFNr = 0
        Me.PL_PLZ.iBSMerkmal01 = Nothing
        Me.PL_PLZ.iBSMerkmal02 = Nothing
        Me.PL_PLZ.iBSPruefStatus = Nothing
        Me.PL_PLZ.iBSSMOD_ok = False
        Me.PL_PLZ.Location = New System.Drawing.Point(133, 180)
        Me.PL_PLZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_PLZ.MaxLength = 5
        Me.PL_PLZ.Name = "PL_PLZ"
        Me.PL_PLZ.Size = New System.Drawing.Size(70, 21)
        Me.PL_PLZ.TabIndex = 7
        Me.PL_PLZ.WordWrap = False
        '
        'PL_LKZ
        '
        Me.PL_LKZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_LKZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PL_LKZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_LKZ.iBSAutoSelect = False
        Me.PL_LKZ.iBSFNr = 0
        Me.PL_LKZ.iBSMerkmal01 = Nothing
        Me.PL_LKZ.iBSMerkmal02 = Nothing
        Me.PL_LKZ.iBSPruefStatus = Nothing
        Me.PL_LKZ.iBSSMOD_ok = False
        Me.PL_LKZ.Location = New System.Drawing.Point(88, 180)
        Me.PL_LKZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_LKZ.MaxLength = 3
        Me.PL_LKZ.Name = "PL_LKZ"
        Me.PL_LKZ.Size = New System.Drawing.Size(45, 21)
        Me.PL_LKZ.TabIndex = 6
        Me.PL_LKZ.WordWrap = False
        '
        'PL_STR
        '
        Me.PL_STR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_STR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_STR.iBSAutoSelect = False
        Me.PL_STR.iBSFNr = 0
        Me.PL_STR.iBSMerkmal01 = Nothing
        Me.PL_STR.iBSMerkmal02 = Nothing
        Me.PL_STR.iBSPruefStatus = Nothing
        Me.PL_STR.iBSSMOD_ok = False
        Me.PL_STR.Location = New System.Drawing.Point(88, 155)
        Me.PL_STR.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_STR.MaxLength = 40
        Me.PL_STR.Name = "PL_STR"
        Me.PL_STR.Size = New System.Drawing.Size(320, 21)
        Me.PL_STR.TabIndex = 5
        Me.PL_STR.WordWrap = False
        '
        'PL_NAME4
        '
        Me.PL_NAME4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_NAME4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_NAME4.iBSAutoSelect = False
        Me.PL_NAME4.iBSFNr = 0
        Me.PL_NAME4.iBSMerkmal01 = Nothing
        Me.PL_NAME4.iBSMerkmal02 = Nothing
        Me.PL_NAME4.iBSPruefStatus = Nothing
        Me.PL_NAME4.iBSSMOD_ok = False
        Me.PL_NAME4.Location = New System.Drawing.Point(88, 130)
        Me.PL_NAME4.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_NAME4.MaxLength = 40
        Me.PL_NAME4.Name = "PL_NAME4"
        Me.PL_NAME4.Size = New System.Drawing.Size(320, 21)
        Me.PL_NAME4.TabIndex = 4
        Me.PL_NAME4.WordWrap = False
        '
        'PL_NAME3
        '
        Me.PL_NAME3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_NAME3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_NAME3.iBSAutoSelect = False
        Me.PL_NAME3.iBSFNr = 0
        Me.PL_NAME3.iBSMerkmal01 = Nothing
        Me.PL_NAME3.iBSMerkmal02 = Nothing
        Me.PL_NAME3.iBSPruefStatus = Nothing
        Me.PL_NAME3.iBSSMOD_ok = False
        Me.PL_NAME3.Location = New System.Drawing.Point(88, 105)
        Me.PL_NAME3.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_NAME3.MaxLength = 40
        Me.PL_NAME3.Name = "PL_NAME3"
        Me.PL_NAME3.Size = New System.Drawing.Size(320, 21)
        Me.PL_NAME3.TabIndex = 3
        Me.PL_NAME3.WordWrap = False
        '
        'PL_NAME2
        '
        Me.PL_NAME2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_NAME2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_NAME2.iBSAutoSelect = False
        Me.PL_NAME2.iBSFNr = 0
        Me.PL_NAME2.iBSMerkmal01 = Nothing
        Me.PL_NAME2.iBSMerkmal02 = Nothing
        Me.PL_NAME2.iBSPruefStatus = Nothing
        Me.PL_NAME2.iBSSMOD_ok = False
        Me.PL_NAME2.Location = New System.Drawing.Point(88, 80)
        Me.PL_NAME2.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_NAME2.MaxLength = 40
        Me.PL_NAME2.Name = "PL_NAME2"
        Me.PL_NAME2.Size = New System.Drawing.Size(320, 21)
        Me.PL_NAME2.TabIndex = 2
        Me.PL_NAME2.WordWrap = False
        '
        'PL_NAME1
        '
        Me.PL_NAME1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_NAME1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_NAME1.iBSAutoSelect = False
        Me.PL_NAME1.iBSFNr = 0
        Me.PL_NAME1.iBSMerkmal01 = Nothing
        Me.PL_NAME1.iBSMerkmal02 = Nothing
        Me.PL_NAME1.iBSPruefStatus = Nothing
        Me.PL_NAME1.iBSSMOD_ok = False
        Me.PL_NAME1.Location = New System.Drawing.Point(88, 55)
        Me.PL_NAME1.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_NAME1.MaxLength = 40
        Me.PL_NAME1.Name = "PL_NAME1"
        Me.PL_NAME1.Size = New System.Drawing.Size(320, 21)
        Me.PL_NAME1.TabIndex = 1
        Me.PL_NAME1.WordWrap = False
        '
        'IBSLabel22
        '
        Me.IBSLabel22.iBSMerkmal01 = Nothing
        Me.IBSLabel22.iBSMerkmal02 = Nothing
        Me.IBSLabel22.Location = New System.Drawing.Point(8, 180)
        Me.IBSLabel22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel22.Name = "IBSLabel22"
        Me.IBSLabel22.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel22.TabIndex = 337
        Me.IBSLabel22.Text = "Lkz/Plz/Ort"
        Me.IBSLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel23
        '
        Me.IBSLabel23.iBSMerkmal01 = Nothing
        Me.IBSLabel23.iBSMerkmal02 = Nothing
        Me.IBSLabel23.Location = New System.Drawing.Point(8, 155)
        Me.IBSLabel23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel23.Name = "IBSLabel23"
        Me.IBSLabel23.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel23.TabIndex = 336
        Me.IBSLabel23.Text = "Straße"
        Me.IBSLabel23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel24
        '
        Me.IBSLabel24.iBSMerkmal01 = Nothing
        Me.IBSLabel24.iBSMerkmal02 = Nothing
        Me.IBSLabel24.Location = New System.Drawing.Point(8, 130)
        Me.IBSLabel24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel24.Name = "IBSLabel24"
        Me.IBSLabel24.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel24.TabIndex = 335
        Me.IBSLabel24.Text = "Name 4"
        Me.IBSLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel25
        '
        Me.IBSLabel25.iBSMerkmal01 = Nothing
        Me.IBSLabel25.iBSMerkmal02 = Nothing
        Me.IBSLabel25.Location = New System.Drawing.Point(8, 105)
        Me.IBSLabel25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel25.Name = "IBSLabel25"
        Me.IBSLabel25.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel25.TabIndex = 334
        Me.IBSLabel25.Text = "Name 3"
        Me.IBSLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel26
        '
        Me.IBSLabel26.iBSMerkmal01 = Nothing
        Me.IBSLabel26.iBSMerkmal02 = Nothing
        Me.IBSLabel26.Location = New System.Drawing.Point(8, 80)
        Me.IBSLabel26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel26.Name = "IBSLabel26"
        Me.IBSLabel26.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel26.TabIndex = 333
        Me.IBSLabel26.Text = "Name 2"
        Me.IBSLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel27
        '
        Me.IBSLabel27.iBSMerkmal01 = Nothing
        Me.IBSLabel27.iBSMerkmal02 = Nothing
        Me.IBSLabel27.Location = New System.Drawing.Point(8, 55)
        Me.IBSLabel27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel27.Name = "IBSLabel27"
        Me.IBSLabel27.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel27.TabIndex = 332
        Me.IBSLabel27.Text = "Name 1"
        Me.IBSLabel27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PL_ANREDE
        '
        Me.PL_ANREDE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PL_ANREDE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL_ANREDE.iBSAutoSelect = False
        Me.PL_ANREDE.iBSFNr = 0
        Me.PL_ANREDE.iBSMerkmal01 = Nothing
        Me.PL_ANREDE.iBSMerkmal02 = Nothing
        Me.PL_ANREDE.iBSPruefStatus = Nothing
        Me.PL_ANREDE.iBSSMOD_ok = False
        Me.PL_ANREDE.Location = New System.Drawing.Point(88, 30)
        Me.PL_ANREDE.Margin = New System.Windows.Forms.Padding(4)
        Me.PL_ANREDE.MaxLength = 10
        Me.PL_ANREDE.Name = "PL_ANREDE"
        Me.PL_ANREDE.Size = New System.Drawing.Size(133, 21)
        Me.PL_ANREDE.TabIndex = 0
        Me.PL_ANREDE.WordWrap = False
        '
        'IBSLabel28
        '
        Me.IBSLabel28.iBSMerkmal01 = Nothing
        Me.IBSLabel28.iBSMerkmal02 = Nothing
        Me.IBSLabel28.Location = New System.Drawing.Point(8, 30)
        Me.IBSLabel28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel28.Name = "IBSLabel28"
        Me.IBSLabel28.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel28.TabIndex = 319
        Me.IBSLabel28.Text = "Anrede"
        Me.IBSLabel28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_AG
        '
        Me.GB_AG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_AG.Controls.Add(Me.IBSLabel1)
        Me.GB_AG.Controls.Add(Me.AG_MAIL)
        Me.GB_AG.Controls.Add(Me.IBSuGroupBox3)
        Me.GB_AG.Controls.Add(Me.B_NORM)
        Me.GB_AG.Controls.Add(Me.AG_ORT)
        Me.GB_AG.Controls.Add(Me.AG_PLZ)
        Me.GB_AG.Controls.Add(Me.AG_LKZ)
        Me.GB_AG.Controls.Add(Me.AG_STR)
        Me.GB_AG.Controls.Add(Me.AG_NAME4)
        Me.GB_AG.Controls.Add(Me.AG_NAME3)
        Me.GB_AG.Controls.Add(Me.AG_NAME2)
        Me.GB_AG.Controls.Add(Me.AG_NAME1)
        Me.GB_AG.Controls.Add(Me.IBSLabel10)
        Me.GB_AG.Controls.Add(Me.IBSLabel9)
        Me.GB_AG.Controls.Add(Me.IBSLabel8)
        Me.GB_AG.Controls.Add(Me.IBSLabel7)
        Me.GB_AG.Controls.Add(Me.IBSLabel6)
        Me.GB_AG.Controls.Add(Me.IBSLabel5)
        Me.GB_AG.Controls.Add(Me.AG_ANREDE)
        Me.GB_AG.Controls.Add(Me.IBSLabel4)
        Me.GB_AG.iBSHilfe_Einsprung = Nothing
        Me.GB_AG.iBSMerkmal01 = Nothing
        Me.GB_AG.iBSMerkmal02 = Nothing
        Me.GB_AG.Location = New System.Drawing.Point(11, 12)
        Me.GB_AG.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_AG.Name = "GB_AG"
        Me.GB_AG.Size = New System.Drawing.Size(450, 260)
        Me.GB_AG.TabIndex = 263
        Me.GB_AG.Text = "AG"
        UltraToolTipInfo2.ToolTipTextFormatted = "Auftraggeberdaten."
        Me.UTOOLTIP.SetUltraToolTip(Me.GB_AG, UltraToolTipInfo2)
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(8, 225)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel1.TabIndex = 889
        Me.IBSLabel1.Text = "eMail"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AG_MAIL
        '
        Me.AG_MAIL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_MAIL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_MAIL.iBSAutoSelect = False
        Me.AG_MAIL.iBSFNr = 0
        Me.AG_MAIL.iBSMerkmal01 = Nothing
        Me.AG_MAIL.iBSMerkmal02 = Nothing
        Me.AG_MAIL.iBSPruefStatus = Nothing
        Me.AG_MAIL.iBSSMOD_ok = False
        Me.AG_MAIL.Location = New System.Drawing.Point(88, 225)
        Me.AG_MAIL.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_MAIL.MaxLength = 255
        Me.AG_MAIL.Name = "AG_MAIL"
        Me.AG_MAIL.Size = New System.Drawing.Size(320, 21)
        Me.AG_MAIL.TabIndex = 9
        UltraToolTipInfo5.ToolTipTextFormatted = "eMailadresse des AG."
        Me.UTOOLTIP.SetUltraToolTip(Me.AG_MAIL, UltraToolTipInfo5)
        Me.AG_MAIL.WordWrap = False
        '
        'IBSuGroupBox3
        '
        Me.IBSuGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox3.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox3.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox3.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox3.Location = New System.Drawing.Point(11, 212)
        Me.IBSuGroupBox3.Name = "IBSuGroupBox3"
        Me.IBSuGroupBox3.Size = New System.Drawing.Size(395, 2)
        Me.IBSuGroupBox3.TabIndex = 887
        '
        'B_NORM
        '
        Me.B_NORM.Image = CType(resources.GetObject("B_NORM.Image"), System.Drawing.Image)
        Me.B_NORM.Location = New System.Drawing.Point(381, 14)
        Me.B_NORM.Name = "B_NORM"
        Me.B_NORM.Size = New System.Drawing.Size(27, 25)
        Me.B_NORM.TabIndex = 886
        UltraToolTipInfo8.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo8.ToolTipText = "Maske normieren (Grundeinstellungen der Maske einstellen)"
        UltraToolTipInfo8.ToolTipTitle = "Normieren"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_NORM, UltraToolTipInfo8)
        Me.B_NORM.UseVisualStyleBackColor = True
        '
        'AG_ORT
        '
        Me.AG_ORT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_ORT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_ORT.iBSAutoSelect = False
        Me.AG_ORT.iBSFNr = 0
        Me.AG_ORT.iBSMerkmal01 = Nothing
        Me.AG_ORT.iBSMerkmal02 = Nothing
        Me.AG_ORT.iBSPruefStatus = Nothing
        Me.AG_ORT.iBSSMOD_ok = False
        Me.AG_ORT.Location = New System.Drawing.Point(203, 180)
        Me.AG_ORT.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_ORT.MaxLength = 40
        Me.AG_ORT.Name = "AG_ORT"
        Me.AG_ORT.Size = New System.Drawing.Size(205, 21)
        Me.AG_ORT.TabIndex = 8
        Me.AG_ORT.WordWrap = False
        '
        'AG_PLZ
        '
        Me.AG_PLZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_PLZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AG_PLZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_PLZ.iBSAutoSelect = False
        Me.AG_PLZ.iBSFNr = 0
        Me.AG_PLZ.iBSMerkmal01 = Nothing
        Me.AG_PLZ.iBSMerkmal02 = Nothing
        Me.AG_PLZ.iBSPruefStatus = Nothing
        Me.AG_PLZ.iBSSMOD_ok = False
        Me.AG_PLZ.Location = New System.Drawing.Point(133, 180)
        Me.AG_PLZ.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_PLZ.MaxLength = 5
        Me.AG_PLZ.Name = "AG_PLZ"
        Me.AG_PLZ.Size = New System.Drawing.Size(70, 21)
        Me.AG_PLZ.TabIndex = 7
        Me.AG_PLZ.WordWrap = False
        '
        'AG_LKZ
        '
        Me.AG_LKZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_LKZ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AG_LKZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_LKZ.iBSAutoSelect = False
        Me.AG_LKZ.iBSFNr = 0
        Me.AG_LKZ.iBSMerkmal01 = Nothing
        Me.AG_LKZ.iBSMerkmal02 = Nothing
        Me.AG_LKZ.iBSPruefStatus = Nothing
        Me.AG_LKZ.iBSSMOD_ok = False
        Me.AG_LKZ.Location = New System.Drawing.Point(88, 180)
        Me.AG_LKZ.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_LKZ.MaxLength = 3
        Me.AG_LKZ.Name = "AG_LKZ"
        Me.AG_LKZ.Size = New System.Drawing.Size(45, 21)
        Me.AG_LKZ.TabIndex = 6
        Me.AG_LKZ.WordWrap = False
        '
        'AG_STR
        '
        Me.AG_STR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_STR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_STR.iBSAutoSelect = False
        Me.AG_STR.iBSFNr = 0
        Me.AG_STR.iBSMerkmal01 = Nothing
        Me.AG_STR.iBSMerkmal02 = Nothing
        Me.AG_STR.iBSPruefStatus = Nothing
        Me.AG_STR.iBSSMOD_ok = False
        Me.AG_STR.Location = New System.Drawing.Point(88, 155)
        Me.AG_STR.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_STR.MaxLength = 40
        Me.AG_STR.Name = "AG_STR"
        Me.AG_STR.Size = New System.Drawing.Size(320, 21)
        Me.AG_STR.TabIndex = 5
        Me.AG_STR.WordWrap = False
        '
        'AG_NAME4
        '
        Me.AG_NAME4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_NAME4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_NAME4.iBSAutoSelect = False
        Me.AG_NAME4.iBSFNr = 0
        Me.AG_NAME4.iBSMerkmal01 = Nothing
        Me.AG_NAME4.iBSMerkmal02 = Nothing
        Me.AG_NAME4.iBSPruefStatus = Nothing
        Me.AG_NAME4.iBSSMOD_ok = False
        Me.AG_NAME4.Location = New System.Drawing.Point(88, 130)
        Me.AG_NAME4.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_NAME4.MaxLength = 40
        Me.AG_NAME4.Name = "AG_NAME4"
        Me.AG_NAME4.Size = New System.Drawing.Size(320, 21)
        Me.AG_NAME4.TabIndex = 4
        Me.AG_NAME4.WordWrap = False
        '
        'AG_NAME3
        '
        Me.AG_NAME3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_NAME3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_NAME3.iBSAutoSelect = False
        Me.AG_NAME3.iBSFNr = 0
        Me.AG_NAME3.iBSMerkmal01 = Nothing
        Me.AG_NAME3.iBSMerkmal02 = Nothing
        Me.AG_NAME3.iBSPruefStatus = Nothing
        Me.AG_NAME3.iBSSMOD_ok = False
        Me.AG_NAME3.Location = New System.Drawing.Point(88, 105)
        Me.AG_NAME3.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_NAME3.MaxLength = 40
        Me.AG_NAME3.Name = "AG_NAME3"
        Me.AG_NAME3.Size = New System.Drawing.Size(320, 21)
        Me.AG_NAME3.TabIndex = 3
        Me.AG_NAME3.WordWrap = False
        '
        'AG_NAME2
        '
        Me.AG_NAME2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_NAME2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_NAME2.iBSAutoSelect = False
        Me.AG_NAME2.iBSFNr = 0
        Me.AG_NAME2.iBSMerkmal01 = Nothing
        Me.AG_NAME2.iBSMerkmal02 = Nothing
        Me.AG_NAME2.iBSPruefStatus = Nothing
        Me.AG_NAME2.iBSSMOD_ok = False
        Me.AG_NAME2.Location = New System.Drawing.Point(88, 80)
        Me.AG_NAME2.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_NAME2.MaxLength = 40
        Me.AG_NAME2.Name = "AG_NAME2"
        Me.AG_NAME2.Size = New System.Drawing.Size(320, 21)
        Me.AG_NAME2.TabIndex = 2
        Me.AG_NAME2.WordWrap = False
        '
        'AG_NAME1
        '
        Me.AG_NAME1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_NAME1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_NAME1.iBSAutoSelect = False
        Me.AG_NAME1.iBSFNr = 0
        Me.AG_NAME1.iBSMerkmal01 = Nothing
        Me.AG_NAME1.iBSMerkmal02 = Nothing
        Me.AG_NAME1.iBSPruefStatus = Nothing
        Me.AG_NAME1.iBSSMOD_ok = False
        Me.AG_NAME1.Location = New System.Drawing.Point(88, 55)
        Me.AG_NAME1.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_NAME1.MaxLength = 40
        Me.AG_NAME1.Name = "AG_NAME1"
        Me.AG_NAME1.Size = New System.Drawing.Size(320, 21)
        Me.AG_NAME1.TabIndex = 1
        Me.AG_NAME1.WordWrap = False
        '
        'IBSLabel10
        '
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(8, 180)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel10.TabIndex = 337
        Me.IBSLabel10.Text = "Lkz/Plz/Ort"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(8, 155)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel9.TabIndex = 336
        Me.IBSLabel9.Text = "Straße"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(8, 130)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel8.TabIndex = 335
        Me.IBSLabel8.Text = "Name 4"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(8, 105)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel7.TabIndex = 334
        Me.IBSLabel7.Text = "Name 3"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(8, 80)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel6.TabIndex = 333
        Me.IBSLabel6.Text = "Name 2"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(8, 55)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel5.TabIndex = 332
        Me.IBSLabel5.Text = "Name 1"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AG_ANREDE
        '
        Me.AG_ANREDE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AG_ANREDE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AG_ANREDE.iBSAutoSelect = False
        Me.AG_ANREDE.iBSFNr = 0
        Me.AG_ANREDE.iBSMerkmal01 = Nothing
        Me.AG_ANREDE.iBSMerkmal02 = Nothing
        Me.AG_ANREDE.iBSPruefStatus = Nothing
        Me.AG_ANREDE.iBSSMOD_ok = False
        Me.AG_ANREDE.Location = New System.Drawing.Point(88, 30)
        Me.AG_ANREDE.Margin = New System.Windows.Forms.Padding(4)
        Me.AG_ANREDE.MaxLength = 10
        Me.AG_ANREDE.Name = "AG_ANREDE"
        Me.AG_ANREDE.Size = New System.Drawing.Size(133, 21)
        Me.AG_ANREDE.TabIndex = 0
        Me.AG_ANREDE.WordWrap = False
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(8, 30)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(80, 25)
        Me.IBSLabel4.TabIndex = 319
        Me.IBSLabel4.Text = "Anrede"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F8
        '
        Me.F8.Location = New System.Drawing.Point(237, 283)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(200, 25)
        Me.F8.TabIndex = 11
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo3.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo3.ToolTipText = "Speichern"
        UltraToolTipInfo3.ToolTipTitle = "F8 Taste"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo3)
        Me.F8.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F7
        '
        Me.F7.Location = New System.Drawing.Point(12, 283)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(200, 25)
        Me.F7.TabIndex = 10
        Me.F7.Text = "F7: Abbruch"
        UltraToolTipInfo1.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo1.ToolTipText = "Abbruch"
        UltraToolTipInfo1.ToolTipTitle = "F7 Taste"
        Me.UTOOLTIP.SetUltraToolTip(Me.F7, UltraToolTipInfo1)
        Me.F7.UseVisualStyleBackColor = True
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFunktion})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(972, 24)
        Me.mnuPGM.TabIndex = 846
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmFunktion
        '
        Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsm_NORM, Me.ToolStripSeparator4})
        Me.tsmFunktion.Name = "tsmFunktion"
        Me.tsmFunktion.Size = New System.Drawing.Size(79, 20)
        Me.tsmFunktion.Text = "Funktionen"
        Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(200, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(203, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(200, 6)
        '
        'KABAD300
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(982, 353)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KABAD300"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABAD300 - Anschriften"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.GB_PL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PL.ResumeLayout(False)
        Me.GB_PL.PerformLayout()
        CType(Me.PL_ORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_PLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_LKZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_STR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_NAME4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_NAME3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_NAME2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_NAME1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL_ANREDE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_AG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_AG.ResumeLayout(False)
        Me.GB_AG.PerformLayout()
        CType(Me.AG_MAIL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_ORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_PLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_LKZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_STR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_NAME4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_NAME3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_NAME2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_NAME1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AG_ANREDE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents GB_AG As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents AG_ANREDE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AG_ORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_PLZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_LKZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_STR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_NAME4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_NAME3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_NAME2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents AG_NAME1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_NORM As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GB_PL As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents PL_ORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PL_PLZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PL_LKZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PL_STR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PL_NAME4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PL_NAME3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PL_NAME2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PL_NAME1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel22 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel23 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel24 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel25 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel26 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel27 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents PL_ANREDE As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel28 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_12 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AG_MAIL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSuGroupBox3 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmFunktion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
End Class
