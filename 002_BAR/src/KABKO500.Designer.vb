Partial Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABKO500))
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der Mengen... .", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeigezeitraum wählen, dann F3.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeigezeitraum wählen, dann F3.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeigezeitraum wählen, dann hier klicken.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es werden nur die Summen ausgegeben", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es werden nur die Summen ausgegeben", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aufrufen der Adressverwaltung", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeigezeitraum wählen, dann F3.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aufrufen der Adressverwaltung", Infragistics.Win.ToolTipImage.[Default], "Anschrift", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_KST = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.tst_VON = New System.Windows.Forms.ToolStripTextBox
        Me.tst_BIS = New System.Windows.Forms.ToolStripTextBox
        Me.tsb_OK = New System.Windows.Forms.ToolStripButton
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton
        Me.mnuPGM = New System.Windows.Forms.MenuStrip
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KST = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_JAHR = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem
        Me.tst_TLB = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton
        Me.DAT_VON = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor
        Me.DAT_BIS = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor
        Me.F3 = New Infragistics.Win.Misc.UltraButton
        Me.CB_KOS = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_ARS = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.B_LINR = New Infragistics.Win.Misc.UltraButton
        Me.H_DAT = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor
        Me.BX_LINR = New CYLARIA.ENTW.iBS.iBSButton
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer
        Me.PRANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.SPLITTER_VRE = New System.Windows.Forms.SplitContainer
        Me.SPLITTER_HMI = New System.Windows.Forms.SplitContainer
        Me.GB_EINZEL = New CYLARIA.ENTW.iBS.iBSuGroupBox
        Me.CB_SOL = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.DA_BIS = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor
        Me.DA_VON = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor
        Me.EPANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.CB_SOK = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.LB_DA = New CYLARIA.ENTW.iBS.iBSLabel
        Me.CB_SOA = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.KS_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.KS_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.LB_KS = New CYLARIA.ENTW.iBS.iBSLabel
        Me.B_OK1 = New CYLARIA.ENTW.iBS.iBSuButton
        Me.AR_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.AR_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.B_OK = New CYLARIA.ENTW.iBS.iBSuButton
        Me.LB_AR = New CYLARIA.ENTW.iBS.iBSLabel
        Me.KOANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.LINR_A = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.LINR = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.KA = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.H_EP = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.H_ME = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.MEN = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.LNR = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ANR = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.B_KA_ = New Infragistics.Win.Misc.UltraButton
        Me.BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.B_BEZ = New Infragistics.Win.Misc.UltraButton
        Me.UltraButton1 = New Infragistics.Win.Misc.UltraButton
        Me.B_EP_ = New Infragistics.Win.Misc.UltraButton
        Me.B_ME_ = New Infragistics.Win.Misc.UltraButton
        Me.B_MEN = New Infragistics.Win.Misc.UltraButton
        Me.B_LNR = New Infragistics.Win.Misc.UltraButton
        Me.B_ANR = New Infragistics.Win.Misc.UltraButton
        Me.B_KST = New Infragistics.Win.Misc.UltraButton
        Me.KST = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.SPLITTER_HRE = New System.Windows.Forms.SplitContainer
        Me.MAANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.KAANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.ColorDialog = New System.Windows.Forms.ColorDialog
        Me.IDENT = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DAT_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DAT_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_DAT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_VRE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VRE.Panel1.SuspendLayout()
        Me.SPLITTER_VRE.Panel2.SuspendLayout()
        Me.SPLITTER_VRE.SuspendLayout()
        CType(Me.SPLITTER_HMI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HMI.Panel1.SuspendLayout()
        Me.SPLITTER_HMI.Panel2.SuspendLayout()
        Me.SPLITTER_HMI.SuspendLayout()
        CType(Me.GB_EINZEL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_EINZEL.SuspendLayout()
        CType(Me.DA_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DA_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EPANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KS_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KS_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AR_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AR_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KOANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LINR_A, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LINR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_HRE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HRE.Panel1.SuspendLayout()
        Me.SPLITTER_HRE.Panel2.SuspendLayout()
        Me.SPLITTER_HRE.SuspendLayout()
        CType(Me.MAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IDENT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.AutoSize = False
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tsb_KST, Me.ToolStripSeparator1, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.ToolStripSeparator8, Me.tsb_QUICKY, Me.ToolStripSeparator19, Me.tst_VON, Me.tst_BIS, Me.tsb_OK, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1262, 30)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 30)
        '
        'tsb_KST
        '
        Me.tsb_KST.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KST.Image = CType(resources.GetObject("tsb_KST.Image"), System.Drawing.Image)
        Me.tsb_KST.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KST.Name = "tsb_KST"
        Me.tsb_KST.Size = New System.Drawing.Size(23, 27)
        Me.tsb_KST.Text = "Kostenstellenauswertung"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 30)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = CType(resources.GetObject("tsb_CALC.Image"), System.Drawing.Image)
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 27)
        Me.tsb_CALC.Text = "Rechner"
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = CType(resources.GetObject("tsb_EDITOR.Image"), System.Drawing.Image)
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 27)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 27)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 30)
        '
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = CType(resources.GetObject("tsb_QUICKY.Image"), System.Drawing.Image)
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(23, 27)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 30)
        '
        'tst_VON
        '
        Me.tst_VON.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_VON.Name = "tst_VON"
        Me.tst_VON.Size = New System.Drawing.Size(100, 30)
        Me.tst_VON.ToolTipText = "Die Projekte ab dieser Projektnummer werden eingelesen und angezeigt."
        '
        'tst_BIS
        '
        Me.tst_BIS.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_BIS.Name = "tst_BIS"
        Me.tst_BIS.Size = New System.Drawing.Size(100, 30)
        Me.tst_BIS.ToolTipText = "Die Projekte bis zu dieser Projektnummer werden eingelesen und angezeigt."
        '
        'tsb_OK
        '
        Me.tsb_OK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_OK.Image = My.Resources.Resources.forwd_24
        Me.tsb_OK.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_OK.Name = "tsb_OK"
        Me.tsb_OK.Size = New System.Drawing.Size(23, 27)
        Me.tsb_OK.Text = "Projekte einlesen"
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 27)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1262, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator24, Me.tsm_KST, Me.ToolStripSeparator5, Me.tsm_NORM, Me.ToolStripSeparator30, Me.tsm_QUICKY, Me.ToolStripSeparator20, Me.tsm_ENDE, Me.ToolStripSeparator11})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_KST
        '
        Me.tsm_KST.Name = "tsm_KST"
        Me.tsm_KST.Size = New System.Drawing.Size(242, 24)
        Me.tsm_KST.Text = "&Kostenstellenauswertung"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(242, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(242, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(242, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator10, Me.tsm_JAHR, Me.ToolStripSeparator9, Me.tsm_EXART, Me.tsm_SW, Me.tsm_GRAD, Me.tst_TLB, Me.ToolStripSeparator13, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator2})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(256, 6)
        '
        'tsm_JAHR
        '
        Me.tsm_JAHR.CheckOnClick = True
        Me.tsm_JAHR.Name = "tsm_JAHR"
        Me.tsm_JAHR.Size = New System.Drawing.Size(259, 24)
        Me.tsm_JAHR.Text = "Anzeigezeitraum Vormonat"
        Me.tsm_JAHR.ToolTipText = "Aktiviert: Als Anzeigezeitraum 'Von' wird immer der '01.' des Vormonats vorgegeb" & _
            "en."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(256, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.AutoSize = False
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator4, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator12})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(100, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'tsm_EXART_EXCEL
        '
        Me.tsm_EXART_EXCEL.CheckOnClick = True
        Me.tsm_EXART_EXCEL.Name = "tsm_EXART_EXCEL"
        Me.tsm_EXART_EXCEL.Size = New System.Drawing.Size(223, 24)
        Me.tsm_EXART_EXCEL.Text = "Excel"
        '
        'tsm_EXART_PDF
        '
        Me.tsm_EXART_PDF.CheckOnClick = True
        Me.tsm_EXART_PDF.Name = "tsm_EXART_PDF"
        Me.tsm_EXART_PDF.Size = New System.Drawing.Size(223, 24)
        Me.tsm_EXART_PDF.Text = "PDF"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(223, 24)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(259, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß"
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(259, 24)
        Me.tsm_GRAD.Text = "Schriftgrad"
        '
        'tsm_08
        '
        Me.tsm_08.CheckOnClick = True
        Me.tsm_08.Name = "tsm_08"
        Me.tsm_08.Size = New System.Drawing.Size(142, 24)
        Me.tsm_08.Text = "8 Punkte"
        '
        'tsm_09
        '
        Me.tsm_09.CheckOnClick = True
        Me.tsm_09.Name = "tsm_09"
        Me.tsm_09.Size = New System.Drawing.Size(142, 24)
        Me.tsm_09.Text = "9 Punkte"
        '
        'tsm_10
        '
        Me.tsm_10.CheckOnClick = True
        Me.tsm_10.Name = "tsm_10"
        Me.tsm_10.Size = New System.Drawing.Size(142, 24)
        Me.tsm_10.Text = "10 Punkte"
        '
        'tsm_11
        '
        Me.tsm_11.CheckOnClick = True
        Me.tsm_11.Name = "tsm_11"
        Me.tsm_11.Size = New System.Drawing.Size(142, 24)
        Me.tsm_11.Text = "11 Punkte"
        '
        'tsm_12
        '
        Me.tsm_12.CheckOnClick = True
        Me.tsm_12.Name = "tsm_12"
        Me.tsm_12.Size = New System.Drawing.Size(142, 24)
        Me.tsm_12.Text = "12 Punkte"
        '
        'tst_TLB
        '
        Me.tst_TLB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_TLB.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_TLB.ForeColor = System.Drawing.Color.Blue
        Me.tst_TLB.MaxLength = 2
        Me.tst_TLB.Name = "tst_TLB"
        Me.tst_TLB.Size = New System.Drawing.Size(50, 25)
        Me.tst_TLB.ToolTipText = "Textlängenbegrenzung für PDF Export" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(256, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(259, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(259, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(256, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator16, Me.tsm_FAVI, Me.ToolStripSeparator6})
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
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(157, 6)
        '
        'cmnAnzeige
        '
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
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(1154, 913)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(100, 25)
        Me.F8.TabIndex = 298
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo13.ToolTipText = "Speichern der Mengen... ."
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo13)
        Me.F8.UseVisualStyleBackColor = False
        '
        'DAT_VON
        '
        Me.DAT_VON.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DAT_VON.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.DAT_VON.AutoSize = False
        Me.DAT_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DAT_VON.iBSAutoSelect = True
        Me.DAT_VON.iBSFNr = 0
        Me.DAT_VON.iBSMerkmal01 = Nothing
        Me.DAT_VON.iBSMerkmal02 = Nothing
        Me.DAT_VON.iBSPruefStatus = Nothing
        Me.DAT_VON.iBSSMOD_ok = False
        Me.DAT_VON.Location = New System.Drawing.Point(8, 913)
        Me.DAT_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.DAT_VON.Name = "DAT_VON"
        Me.DAT_VON.Size = New System.Drawing.Size(110, 25)
        Me.DAT_VON.TabIndex = 893
        UltraToolTipInfo11.ToolTipText = "Anzeigezeitraum wählen, dann F3."
        Me.UTOOLTIP.SetUltraToolTip(Me.DAT_VON, UltraToolTipInfo11)
        '
        'DAT_BIS
        '
        Me.DAT_BIS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DAT_BIS.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.DAT_BIS.AutoSize = False
        Me.DAT_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DAT_BIS.iBSAutoSelect = True
        Me.DAT_BIS.iBSFNr = 0
        Me.DAT_BIS.iBSMerkmal01 = Nothing
        Me.DAT_BIS.iBSMerkmal02 = Nothing
        Me.DAT_BIS.iBSPruefStatus = Nothing
        Me.DAT_BIS.iBSSMOD_ok = False
        Me.DAT_BIS.Location = New System.Drawing.Point(118, 913)
        Me.DAT_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.DAT_BIS.Name = "DAT_BIS"
        Me.DAT_BIS.Size = New System.Drawing.Size(110, 25)
        Me.DAT_BIS.TabIndex = 894
        UltraToolTipInfo12.ToolTipText = "Anzeigezeitraum wählen, dann F3."
        Me.UTOOLTIP.SetUltraToolTip(Me.DAT_BIS, UltraToolTipInfo12)
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance1.TextHAlignAsString = "Center"
        Me.F3.Appearance = Appearance1
        Me.F3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007ButtonSeparatedLeft
        Me.F3.Location = New System.Drawing.Point(228, 913)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(150, 25)
        Me.F3.TabIndex = 893
        Me.F3.TabStop = False
        Me.F3.Text = "F3: Anzeigezeitraum"
        UltraToolTipInfo22.ToolTipText = "Anzeigezeitraum wählen, dann hier klicken."
        Me.UTOOLTIP.SetUltraToolTip(Me.F3, UltraToolTipInfo22)
        '
        'CB_KOS
        '
        Me.CB_KOS.iBSMerkmal01 = Nothing
        Me.CB_KOS.iBSMerkmal02 = Nothing
        Me.CB_KOS.Location = New System.Drawing.Point(369, 50)
        Me.CB_KOS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KOS.Name = "CB_KOS"
        Me.CB_KOS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KOS.Size = New System.Drawing.Size(30, 25)
        Me.CB_KOS.TabIndex = 112
        Me.CB_KOS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo23.ToolTipText = "Aktiviert: Es werden nur die Summen ausgegeben"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KOS, UltraToolTipInfo23)
        Me.CB_KOS.UseVisualStyleBackColor = True
        '
        'CB_ARS
        '
        Me.CB_ARS.iBSMerkmal01 = Nothing
        Me.CB_ARS.iBSMerkmal02 = Nothing
        Me.CB_ARS.Location = New System.Drawing.Point(369, 25)
        Me.CB_ARS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ARS.Name = "CB_ARS"
        Me.CB_ARS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ARS.Size = New System.Drawing.Size(30, 25)
        Me.CB_ARS.TabIndex = 102
        Me.CB_ARS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo3.ToolTipText = "Aktiviert: Es werden nur die Summen ausgegeben"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ARS, UltraToolTipInfo3)
        Me.CB_ARS.UseVisualStyleBackColor = True
        '
        'B_LINR
        '
        Appearance6.TextHAlignAsString = "Center"
        Me.B_LINR.Appearance = Appearance6
        Me.B_LINR.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007ButtonSeparatedLeft
        Me.B_LINR.Location = New System.Drawing.Point(108, 17)
        Me.B_LINR.Name = "B_LINR"
        Me.B_LINR.Size = New System.Drawing.Size(402, 25)
        Me.B_LINR.TabIndex = 893
        Me.B_LINR.TabStop = False
        Me.B_LINR.Text = "Lieferant"
        UltraToolTipInfo5.ToolTipText = "Aufrufen der Adressverwaltung"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_LINR, UltraToolTipInfo5)
        '
        'H_DAT
        '
        Me.H_DAT.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.H_DAT.AutoSize = False
        Me.H_DAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_DAT.iBSAutoSelect = True
        Me.H_DAT.iBSFNr = 0
        Me.H_DAT.iBSMerkmal01 = Nothing
        Me.H_DAT.iBSMerkmal02 = Nothing
        Me.H_DAT.iBSPruefStatus = Nothing
        Me.H_DAT.iBSSMOD_ok = False
        Me.H_DAT.Location = New System.Drawing.Point(543, 92)
        Me.H_DAT.Margin = New System.Windows.Forms.Padding(4)
        Me.H_DAT.Name = "H_DAT"
        Me.H_DAT.Size = New System.Drawing.Size(110, 25)
        Me.H_DAT.TabIndex = 9
        UltraToolTipInfo6.ToolTipText = "Anzeigezeitraum wählen, dann F3."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_DAT, UltraToolTipInfo6)
        '
        'BX_LINR
        '
        Me.BX_LINR.Image = My.Resources.Resources.forwd_16
        Me.BX_LINR.Location = New System.Drawing.Point(510, 17)
        Me.BX_LINR.Name = "BX_LINR"
        Me.BX_LINR.Size = New System.Drawing.Size(31, 25)
        Me.BX_LINR.TabIndex = 894
        UltraToolTipInfo4.ToolTipText = "Aufrufen der Adressverwaltung"
        UltraToolTipInfo4.ToolTipTitle = "Anschrift"
        Me.UTOOLTIP.SetUltraToolTip(Me.BX_LINR, UltraToolTipInfo4)
        Me.BX_LINR.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(5, 65)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1253, 840)
        Me.Panel1.TabIndex = 296
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.PRANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.SPLITTER_VRE)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1251, 838)
        Me.SPLITTER_VER.SplitterDistance = 399
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'PRANZ
        '
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PRANZ.DisplayLayout.Appearance = Appearance20
        Me.PRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance50.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance50.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.GroupByBox.Appearance = Appearance50
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.PRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.PRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.PRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PRANZ.DisplayLayout.Override.CellAppearance = Appearance9
        Me.PRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.PRANZ.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.PRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.PRANZ.DisplayLayout.Override.RowAppearance = Appearance12
        Me.PRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.PRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PRANZ.iBSHilfe_Einsprung = Nothing
        Me.PRANZ.iBSMerkmal01 = Nothing
        Me.PRANZ.iBSMerkmal02 = Nothing
        Me.PRANZ.Location = New System.Drawing.Point(17, 27)
        Me.PRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PRANZ.Name = "PRANZ"
        Me.PRANZ.Size = New System.Drawing.Size(221, 288)
        Me.PRANZ.TabIndex = 832
        '
        'SPLITTER_VRE
        '
        Me.SPLITTER_VRE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VRE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_VRE.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VRE.Name = "SPLITTER_VRE"
        '
        'SPLITTER_VRE.Panel1
        '
        Me.SPLITTER_VRE.Panel1.Controls.Add(Me.SPLITTER_HMI)
        '
        'SPLITTER_VRE.Panel2
        '
        Me.SPLITTER_VRE.Panel2.Controls.Add(Me.SPLITTER_HRE)
        Me.SPLITTER_VRE.Size = New System.Drawing.Size(847, 838)
        Me.SPLITTER_VRE.SplitterDistance = 700
        Me.SPLITTER_VRE.TabIndex = 0
        '
        'SPLITTER_HMI
        '
        Me.SPLITTER_HMI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_HMI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HMI.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HMI.Name = "SPLITTER_HMI"
        Me.SPLITTER_HMI.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HMI.Panel1
        '
        Me.SPLITTER_HMI.Panel1.Controls.Add(Me.GB_EINZEL)
        Me.SPLITTER_HMI.Panel1.Controls.Add(Me.KOANZ)
        '
        'SPLITTER_HMI.Panel2
        '
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.BX_LINR)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.H_DAT)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.LINR_A)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.LINR)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_LINR)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.KA)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.H_EP)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.H_ME)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.MEN)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.LNR)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.ANR)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_KA_)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.BEZ)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_BEZ)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.UltraButton1)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_EP_)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_ME_)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_MEN)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_LNR)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_ANR)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.B_KST)
        Me.SPLITTER_HMI.Panel2.Controls.Add(Me.KST)
        Me.SPLITTER_HMI.Size = New System.Drawing.Size(700, 838)
        Me.SPLITTER_HMI.SplitterDistance = 700
        Me.SPLITTER_HMI.TabIndex = 2
        Me.SPLITTER_HMI.TabStop = False
        '
        'GB_EINZEL
        '
        Me.GB_EINZEL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_EINZEL.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Rectangular
        Me.GB_EINZEL.Controls.Add(Me.CB_SOL)
        Me.GB_EINZEL.Controls.Add(Me.DA_BIS)
        Me.GB_EINZEL.Controls.Add(Me.DA_VON)
        Me.GB_EINZEL.Controls.Add(Me.EPANZ)
        Me.GB_EINZEL.Controls.Add(Me.CB_SOK)
        Me.GB_EINZEL.Controls.Add(Me.LB_DA)
        Me.GB_EINZEL.Controls.Add(Me.CB_SOA)
        Me.GB_EINZEL.Controls.Add(Me.CB_KOS)
        Me.GB_EINZEL.Controls.Add(Me.KS_BIS)
        Me.GB_EINZEL.Controls.Add(Me.KS_VON)
        Me.GB_EINZEL.Controls.Add(Me.LB_KS)
        Me.GB_EINZEL.Controls.Add(Me.CB_ARS)
        Me.GB_EINZEL.Controls.Add(Me.B_OK1)
        Me.GB_EINZEL.Controls.Add(Me.AR_BIS)
        Me.GB_EINZEL.Controls.Add(Me.AR_VON)
        Me.GB_EINZEL.Controls.Add(Me.B_OK)
        Me.GB_EINZEL.Controls.Add(Me.LB_AR)
        Me.GB_EINZEL.iBSHilfe_Einsprung = Nothing
        Me.GB_EINZEL.iBSMerkmal01 = Nothing
        Me.GB_EINZEL.iBSMerkmal02 = Nothing
        Me.GB_EINZEL.Location = New System.Drawing.Point(120, 93)
        Me.GB_EINZEL.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_EINZEL.Name = "GB_EINZEL"
        Me.GB_EINZEL.Size = New System.Drawing.Size(497, 346)
        Me.GB_EINZEL.TabIndex = 834
        Me.GB_EINZEL.Text = "Kostennachweis"
        '
        'CB_SOL
        '
        Me.CB_SOL.iBSMerkmal01 = Nothing
        Me.CB_SOL.iBSMerkmal02 = Nothing
        Me.CB_SOL.Location = New System.Drawing.Point(9, 161)
        Me.CB_SOL.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_SOL.Name = "CB_SOL"
        Me.CB_SOL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_SOL.Size = New System.Drawing.Size(390, 25)
        Me.CB_SOL.TabIndex = 897
        Me.CB_SOL.Text = "Sortierung Kostenstelle-->Lieferant-->Datum"
        Me.CB_SOL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_SOL.UseVisualStyleBackColor = True
        '
        'DA_BIS
        '
        Me.DA_BIS.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.DA_BIS.AutoSize = False
        Me.DA_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DA_BIS.iBSAutoSelect = True
        Me.DA_BIS.iBSFNr = 0
        Me.DA_BIS.iBSMerkmal01 = Nothing
        Me.DA_BIS.iBSMerkmal02 = Nothing
        Me.DA_BIS.iBSPruefStatus = Nothing
        Me.DA_BIS.iBSSMOD_ok = False
        Me.DA_BIS.Location = New System.Drawing.Point(249, 75)
        Me.DA_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.DA_BIS.Name = "DA_BIS"
        Me.DA_BIS.Size = New System.Drawing.Size(120, 25)
        Me.DA_BIS.TabIndex = 896
        '
        'DA_VON
        '
        Me.DA_VON.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.DA_VON.AutoSize = False
        Me.DA_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DA_VON.iBSAutoSelect = True
        Me.DA_VON.iBSFNr = 0
        Me.DA_VON.iBSMerkmal01 = Nothing
        Me.DA_VON.iBSMerkmal02 = Nothing
        Me.DA_VON.iBSPruefStatus = Nothing
        Me.DA_VON.iBSSMOD_ok = False
        Me.DA_VON.Location = New System.Drawing.Point(129, 75)
        Me.DA_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.DA_VON.Name = "DA_VON"
        Me.DA_VON.Size = New System.Drawing.Size(120, 25)
        Me.DA_VON.TabIndex = 895
        '
        'EPANZ
        '
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.EPANZ.DisplayLayout.Appearance = Appearance51
        Me.EPANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.EPANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance52.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance52.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance52.BorderColor = System.Drawing.SystemColors.Window
        Me.EPANZ.DisplayLayout.GroupByBox.Appearance = Appearance52
        Appearance53.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EPANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance53
        Me.EPANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance54.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance54.BackColor2 = System.Drawing.SystemColors.Control
        Appearance54.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance54.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EPANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance54
        Me.EPANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.EPANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Appearance55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EPANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance55
        Appearance56.BackColor = System.Drawing.SystemColors.Highlight
        Appearance56.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.EPANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance56
        Me.EPANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.EPANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Me.EPANZ.DisplayLayout.Override.CardAreaAppearance = Appearance57
        Appearance58.BorderColor = System.Drawing.Color.Silver
        Appearance58.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.EPANZ.DisplayLayout.Override.CellAppearance = Appearance58
        Me.EPANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.EPANZ.DisplayLayout.Override.CellPadding = 0
        Appearance59.BackColor = System.Drawing.SystemColors.Control
        Appearance59.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance59.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance59.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance59.BorderColor = System.Drawing.SystemColors.Window
        Me.EPANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance59
        Appearance60.TextHAlignAsString = "Left"
        Me.EPANZ.DisplayLayout.Override.HeaderAppearance = Appearance60
        Me.EPANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.EPANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.BorderColor = System.Drawing.Color.Silver
        Me.EPANZ.DisplayLayout.Override.RowAppearance = Appearance61
        Me.EPANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance62.BackColor = System.Drawing.SystemColors.ControlLight
        Me.EPANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance62
        Me.EPANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.EPANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.EPANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.EPANZ.iBSHilfe_Einsprung = Nothing
        Me.EPANZ.iBSMerkmal01 = Nothing
        Me.EPANZ.iBSMerkmal02 = Nothing
        Me.EPANZ.Location = New System.Drawing.Point(74, 188)
        Me.EPANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.EPANZ.Name = "EPANZ"
        Me.EPANZ.Size = New System.Drawing.Size(175, 89)
        Me.EPANZ.TabIndex = 843
        '
        'CB_SOK
        '
        Me.CB_SOK.iBSMerkmal01 = Nothing
        Me.CB_SOK.iBSMerkmal02 = Nothing
        Me.CB_SOK.Location = New System.Drawing.Point(9, 133)
        Me.CB_SOK.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_SOK.Name = "CB_SOK"
        Me.CB_SOK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_SOK.Size = New System.Drawing.Size(390, 25)
        Me.CB_SOK.TabIndex = 842
        Me.CB_SOK.Text = "Sortierung Kostenstelle-->Artikel-->Datum"
        Me.CB_SOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_SOK.UseVisualStyleBackColor = True
        '
        'LB_DA
        '
        Me.LB_DA.iBSMerkmal01 = Nothing
        Me.LB_DA.iBSMerkmal02 = Nothing
        Me.LB_DA.Location = New System.Drawing.Point(9, 75)
        Me.LB_DA.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_DA.Name = "LB_DA"
        Me.LB_DA.Size = New System.Drawing.Size(120, 25)
        Me.LB_DA.TabIndex = 841
        Me.LB_DA.Text = "Datum Von/Bis"
        Me.LB_DA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_SOA
        '
        Me.CB_SOA.iBSMerkmal01 = Nothing
        Me.CB_SOA.iBSMerkmal02 = Nothing
        Me.CB_SOA.Location = New System.Drawing.Point(9, 108)
        Me.CB_SOA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_SOA.Name = "CB_SOA"
        Me.CB_SOA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_SOA.Size = New System.Drawing.Size(390, 25)
        Me.CB_SOA.TabIndex = 840
        Me.CB_SOA.Text = "Sortierung Artikel-->Kostenstelle-->Datum"
        Me.CB_SOA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_SOA.UseVisualStyleBackColor = True
        '
        'KS_BIS
        '
        Me.KS_BIS.AutoSize = False
        Me.KS_BIS.iBSAutoSelect = False
        Me.KS_BIS.iBSFNr = 0
        Me.KS_BIS.iBSMerkmal01 = Nothing
        Me.KS_BIS.iBSMerkmal02 = Nothing
        Me.KS_BIS.iBSPruefStatus = Nothing
        Me.KS_BIS.iBSSMOD_ok = False
        Me.KS_BIS.Location = New System.Drawing.Point(249, 50)
        Me.KS_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.KS_BIS.MaxLength = 10
        Me.KS_BIS.Name = "KS_BIS"
        Me.KS_BIS.Size = New System.Drawing.Size(120, 25)
        Me.KS_BIS.TabIndex = 111
        '
        'KS_VON
        '
        Me.KS_VON.AutoSize = False
        Me.KS_VON.iBSAutoSelect = False
        Me.KS_VON.iBSFNr = 0
        Me.KS_VON.iBSMerkmal01 = Nothing
        Me.KS_VON.iBSMerkmal02 = Nothing
        Me.KS_VON.iBSPruefStatus = Nothing
        Me.KS_VON.iBSSMOD_ok = False
        Me.KS_VON.Location = New System.Drawing.Point(129, 50)
        Me.KS_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.KS_VON.MaxLength = 10
        Me.KS_VON.Name = "KS_VON"
        Me.KS_VON.Size = New System.Drawing.Size(120, 25)
        Me.KS_VON.TabIndex = 110
        '
        'LB_KS
        '
        Me.LB_KS.iBSMerkmal01 = Nothing
        Me.LB_KS.iBSMerkmal02 = Nothing
        Me.LB_KS.Location = New System.Drawing.Point(9, 50)
        Me.LB_KS.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_KS.Name = "LB_KS"
        Me.LB_KS.Size = New System.Drawing.Size(120, 25)
        Me.LB_KS.TabIndex = 838
        Me.LB_KS.Text = "Kst. Von/Bis"
        Me.LB_KS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_OK1
        '
        Me.B_OK1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_OK1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_OK1.iBSHilfe_Einsprung = Nothing
        Me.B_OK1.iBSMerkmal01 = Nothing
        Me.B_OK1.iBSMerkmal02 = Nothing
        Me.B_OK1.Location = New System.Drawing.Point(7, 315)
        Me.B_OK1.Margin = New System.Windows.Forms.Padding(4)
        Me.B_OK1.Name = "B_OK1"
        Me.B_OK1.Size = New System.Drawing.Size(200, 25)
        Me.B_OK1.TabIndex = 121
        Me.B_OK1.Text = "Abbruch"
        '
        'AR_BIS
        '
        Me.AR_BIS.AutoSize = False
        Me.AR_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AR_BIS.iBSAutoSelect = False
        Me.AR_BIS.iBSFNr = 0
        Me.AR_BIS.iBSMerkmal01 = Nothing
        Me.AR_BIS.iBSMerkmal02 = Nothing
        Me.AR_BIS.iBSPruefStatus = Nothing
        Me.AR_BIS.iBSSMOD_ok = False
        Me.AR_BIS.Location = New System.Drawing.Point(249, 25)
        Me.AR_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.AR_BIS.MaxLength = 15
        Me.AR_BIS.Name = "AR_BIS"
        Me.AR_BIS.Size = New System.Drawing.Size(120, 25)
        Me.AR_BIS.TabIndex = 101
        '
        'AR_VON
        '
        Me.AR_VON.AutoSize = False
        Me.AR_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.AR_VON.iBSAutoSelect = False
        Me.AR_VON.iBSFNr = 0
        Me.AR_VON.iBSMerkmal01 = Nothing
        Me.AR_VON.iBSMerkmal02 = Nothing
        Me.AR_VON.iBSPruefStatus = Nothing
        Me.AR_VON.iBSSMOD_ok = False
        Me.AR_VON.Location = New System.Drawing.Point(129, 25)
        Me.AR_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.AR_VON.MaxLength = 15
        Me.AR_VON.Name = "AR_VON"
        Me.AR_VON.Size = New System.Drawing.Size(120, 25)
        Me.AR_VON.TabIndex = 100
        '
        'B_OK
        '
        Me.B_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_OK.iBSHilfe_Einsprung = Nothing
        Me.B_OK.iBSMerkmal01 = Nothing
        Me.B_OK.iBSMerkmal02 = Nothing
        Me.B_OK.Location = New System.Drawing.Point(209, 315)
        Me.B_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.B_OK.Name = "B_OK"
        Me.B_OK.Size = New System.Drawing.Size(200, 25)
        Me.B_OK.TabIndex = 120
        Me.B_OK.Text = "OK"
        '
        'LB_AR
        '
        Me.LB_AR.iBSMerkmal01 = Nothing
        Me.LB_AR.iBSMerkmal02 = Nothing
        Me.LB_AR.Location = New System.Drawing.Point(9, 25)
        Me.LB_AR.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_AR.Name = "LB_AR"
        Me.LB_AR.Size = New System.Drawing.Size(120, 25)
        Me.LB_AR.TabIndex = 24
        Me.LB_AR.Text = "Artikel Von/Bis"
        Me.LB_AR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KOANZ
        '
        Appearance63.BackColor = System.Drawing.SystemColors.Window
        Appearance63.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KOANZ.DisplayLayout.Appearance = Appearance63
        Me.KOANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KOANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance64.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance64.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance64.BorderColor = System.Drawing.SystemColors.Window
        Me.KOANZ.DisplayLayout.GroupByBox.Appearance = Appearance64
        Appearance65.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KOANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance65
        Me.KOANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance66.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance66.BackColor2 = System.Drawing.SystemColors.Control
        Appearance66.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance66.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KOANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance66
        Me.KOANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.KOANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Appearance67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KOANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance67
        Appearance68.BackColor = System.Drawing.SystemColors.Highlight
        Appearance68.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KOANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance68
        Me.KOANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KOANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Me.KOANZ.DisplayLayout.Override.CardAreaAppearance = Appearance14
        Appearance15.BorderColor = System.Drawing.Color.Silver
        Appearance15.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KOANZ.DisplayLayout.Override.CellAppearance = Appearance15
        Me.KOANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KOANZ.DisplayLayout.Override.CellPadding = 0
        Appearance16.BackColor = System.Drawing.SystemColors.Control
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.KOANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance16
        Appearance17.TextHAlignAsString = "Left"
        Me.KOANZ.DisplayLayout.Override.HeaderAppearance = Appearance17
        Me.KOANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KOANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BorderColor = System.Drawing.Color.Silver
        Me.KOANZ.DisplayLayout.Override.RowAppearance = Appearance18
        Me.KOANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KOANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance19
        Me.KOANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KOANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KOANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KOANZ.iBSHilfe_Einsprung = Nothing
        Me.KOANZ.iBSMerkmal01 = Nothing
        Me.KOANZ.iBSMerkmal02 = Nothing
        Me.KOANZ.Location = New System.Drawing.Point(4, 4)
        Me.KOANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KOANZ.Name = "KOANZ"
        Me.KOANZ.Size = New System.Drawing.Size(521, 402)
        Me.KOANZ.TabIndex = 834
        '
        'LINR_A
        '
        Me.LINR_A.AcceptsReturn = True
        Me.LINR_A.AutoSize = False
        Me.LINR_A.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LINR_A.iBSAutoSelect = False
        Me.LINR_A.iBSFNr = 0
        Me.LINR_A.iBSMerkmal01 = Nothing
        Me.LINR_A.iBSMerkmal02 = Nothing
        Me.LINR_A.iBSPruefStatus = Nothing
        Me.LINR_A.iBSSMOD_ok = False
        Me.LINR_A.Location = New System.Drawing.Point(208, 42)
        Me.LINR_A.MaxLength = 80
        Me.LINR_A.Name = "LINR_A"
        Me.LINR_A.Size = New System.Drawing.Size(333, 25)
        Me.LINR_A.TabIndex = 2
        '
        'LINR
        '
        Me.LINR.AcceptsReturn = True
        Me.LINR.AutoSize = False
        Me.LINR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LINR.iBSAutoSelect = False
        Me.LINR.iBSFNr = 0
        Me.LINR.iBSMerkmal01 = Nothing
        Me.LINR.iBSMerkmal02 = Nothing
        Me.LINR.iBSPruefStatus = Nothing
        Me.LINR.iBSSMOD_ok = False
        Me.LINR.Location = New System.Drawing.Point(108, 42)
        Me.LINR.MaxLength = 10
        Me.LINR.Name = "LINR"
        Me.LINR.Size = New System.Drawing.Size(100, 25)
        Me.LINR.TabIndex = 1
        '
        'KA
        '
        Me.KA.AcceptsReturn = True
        Me.KA.AutoSize = False
        Me.KA.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA.iBSAutoSelect = False
        Me.KA.iBSFNr = 0
        Me.KA.iBSMerkmal01 = Nothing
        Me.KA.iBSMerkmal02 = Nothing
        Me.KA.iBSPruefStatus = Nothing
        Me.KA.iBSSMOD_ok = False
        Me.KA.Location = New System.Drawing.Point(653, 92)
        Me.KA.MaxLength = 10
        Me.KA.Name = "KA"
        Me.KA.Size = New System.Drawing.Size(50, 25)
        Me.KA.TabIndex = 10
        '
        'H_EP
        '
        Me.H_EP.AcceptsReturn = True
        Me.H_EP.AutoSize = False
        Me.H_EP.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_EP.iBSAutoSelect = False
        Me.H_EP.iBSFNr = 0
        Me.H_EP.iBSMerkmal01 = Nothing
        Me.H_EP.iBSMerkmal02 = Nothing
        Me.H_EP.iBSPruefStatus = Nothing
        Me.H_EP.iBSSMOD_ok = False
        Me.H_EP.Location = New System.Drawing.Point(443, 92)
        Me.H_EP.MaxLength = 15
        Me.H_EP.Name = "H_EP"
        Me.H_EP.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.H_EP.Size = New System.Drawing.Size(100, 25)
        Me.H_EP.TabIndex = 8
        '
        'H_ME
        '
        Me.H_ME.AcceptsReturn = True
        Me.H_ME.AutoSize = False
        Me.H_ME.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ME.iBSAutoSelect = False
        Me.H_ME.iBSFNr = 0
        Me.H_ME.iBSMerkmal01 = Nothing
        Me.H_ME.iBSMerkmal02 = Nothing
        Me.H_ME.iBSPruefStatus = Nothing
        Me.H_ME.iBSSMOD_ok = False
        Me.H_ME.Location = New System.Drawing.Point(393, 92)
        Me.H_ME.MaxLength = 4
        Me.H_ME.Name = "H_ME"
        Me.H_ME.Size = New System.Drawing.Size(50, 25)
        Me.H_ME.TabIndex = 7
        '
        'MEN
        '
        Me.MEN.AcceptsReturn = True
        Me.MEN.AutoSize = False
        Me.MEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MEN.iBSAutoSelect = False
        Me.MEN.iBSFNr = 0
        Me.MEN.iBSMerkmal01 = Nothing
        Me.MEN.iBSMerkmal02 = Nothing
        Me.MEN.iBSPruefStatus = Nothing
        Me.MEN.iBSSMOD_ok = False
        Me.MEN.Location = New System.Drawing.Point(293, 92)
        Me.MEN.MaxLength = 15
        Me.MEN.Name = "MEN"
        Me.MEN.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MEN.Size = New System.Drawing.Size(100, 25)
        Me.MEN.TabIndex = 6
        '
        'LNR
        '
        Me.LNR.AcceptsReturn = True
        Me.LNR.AutoSize = False
        Me.LNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LNR.iBSAutoSelect = False
        Me.LNR.iBSFNr = 0
        Me.LNR.iBSMerkmal01 = Nothing
        Me.LNR.iBSMerkmal02 = Nothing
        Me.LNR.iBSPruefStatus = Nothing
        Me.LNR.iBSSMOD_ok = False
        Me.LNR.Location = New System.Drawing.Point(542, 42)
        Me.LNR.MaxLength = 20
        Me.LNR.Name = "LNR"
        Me.LNR.Size = New System.Drawing.Size(100, 25)
        Me.LNR.TabIndex = 3
        '
        'ANR
        '
        Me.ANR.AcceptsReturn = True
        Me.ANR.AutoSize = False
        Me.ANR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ANR.iBSAutoSelect = False
        Me.ANR.iBSFNr = 0
        Me.ANR.iBSMerkmal01 = Nothing
        Me.ANR.iBSMerkmal02 = Nothing
        Me.ANR.iBSPruefStatus = Nothing
        Me.ANR.iBSSMOD_ok = False
        Me.ANR.Location = New System.Drawing.Point(9, 92)
        Me.ANR.MaxLength = 15
        Me.ANR.Name = "ANR"
        Me.ANR.Size = New System.Drawing.Size(100, 25)
        Me.ANR.TabIndex = 4
        '
        'B_KA_
        '
        Appearance2.TextHAlignAsString = "Center"
        Me.B_KA_.Appearance = Appearance2
        Me.B_KA_.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007ButtonSeparatedLeft
        Me.B_KA_.Location = New System.Drawing.Point(653, 67)
        Me.B_KA_.Name = "B_KA_"
        Me.B_KA_.Size = New System.Drawing.Size(50, 25)
        Me.B_KA_.TabIndex = 892
        Me.B_KA_.TabStop = False
        Me.B_KA_.Text = "KA"
        '
        'BEZ
        '
        Me.BEZ.AcceptsReturn = True
        Me.BEZ.AutoSize = False
        Me.BEZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BEZ.iBSAutoSelect = False
        Me.BEZ.iBSFNr = 0
        Me.BEZ.iBSMerkmal01 = Nothing
        Me.BEZ.iBSMerkmal02 = Nothing
        Me.BEZ.iBSPruefStatus = Nothing
        Me.BEZ.iBSSMOD_ok = False
        Me.BEZ.Location = New System.Drawing.Point(109, 92)
        Me.BEZ.MaxLength = 80
        Me.BEZ.Name = "BEZ"
        Me.BEZ.Size = New System.Drawing.Size(183, 25)
        Me.BEZ.TabIndex = 5
        '
        'B_BEZ
        '
        Appearance21.TextHAlignAsString = "Center"
        Me.B_BEZ.Appearance = Appearance21
        Me.B_BEZ.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007ButtonSeparatedLeft
        Me.B_BEZ.Location = New System.Drawing.Point(109, 67)
        Me.B_BEZ.Name = "B_BEZ"
        Me.B_BEZ.Size = New System.Drawing.Size(184, 25)
        Me.B_BEZ.TabIndex = 890
        Me.B_BEZ.TabStop = False
        Me.B_BEZ.Text = "Artikelbezeichnung"
        '
        'UltraButton1
        '
        Appearance34.TextHAlignAsString = "Center"
        Me.UltraButton1.Appearance = Appearance34
        Me.UltraButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007ButtonSeparatedLeft
        Me.UltraButton1.Location = New System.Drawing.Point(543, 67)
        Me.UltraButton1.Name = "UltraButton1"
        Me.UltraButton1.Size = New System.Drawing.Size(110, 25)
        Me.UltraButton1.TabIndex = 889
        Me.UltraButton1.TabStop = False
        Me.UltraButton1.Text = "Datum"
        '
        'B_EP_
        '
        Appearance35.TextHAlignAsString = "Center"
        Me.B_EP_.Appearance = Appearance35
        Me.B_EP_.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007ButtonSeparatedLeft
        Me.B_EP_.Location = New System.Drawing.Point(443, 67)
        Me.B_EP_.Name = "B_EP_"
        Me.B_EP_.Size = New System.Drawing.Size(100, 25)
        Me.B_EP_.TabIndex = 887
        Me.B_EP_.TabStop = False
        Me.B_EP_.Text = "EP €"
        '
        'B_ME_
        '
        Appearance36.TextHAlignAsString = "Center"
        Me.B_ME_.Appearance = Appearance36
        Me.B_ME_.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007ButtonSeparatedLeft
        Me.B_ME_.Location = New System.Drawing.Point(393, 67)
        Me.B_ME_.Name = "B_ME_"
        Me.B_ME_.Size = New System.Drawing.Size(50, 25)
        Me.B_ME_.TabIndex = 886
        Me.B_ME_.TabStop = False
        Me.B_ME_.Text = "ME"
        '
        'B_MEN
        '
        Appearance37.TextHAlignAsString = "Center"
        Me.B_MEN.Appearance = Appearance37
        Me.B_MEN.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007ButtonSeparatedLeft
        Me.B_MEN.Location = New System.Drawing.Point(293, 67)
        Me.B_MEN.Name = "B_MEN"
        Me.B_MEN.Size = New System.Drawing.Size(100, 25)
        Me.B_MEN.TabIndex = 885
        Me.B_MEN.TabStop = False
        Me.B_MEN.Text = "Menge"
        '
        'B_LNR
        '
        Appearance38.TextHAlignAsString = "Center"
        Me.B_LNR.Appearance = Appearance38
        Me.B_LNR.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007ButtonSeparatedLeft
        Me.B_LNR.Location = New System.Drawing.Point(542, 17)
        Me.B_LNR.Name = "B_LNR"
        Me.B_LNR.Size = New System.Drawing.Size(100, 25)
        Me.B_LNR.TabIndex = 884
        Me.B_LNR.TabStop = False
        Me.B_LNR.Text = "Lieferschein"
        '
        'B_ANR
        '
        Appearance39.TextHAlignAsString = "Center"
        Me.B_ANR.Appearance = Appearance39
        Me.B_ANR.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007ButtonSeparatedLeft
        Me.B_ANR.Location = New System.Drawing.Point(9, 67)
        Me.B_ANR.Name = "B_ANR"
        Me.B_ANR.Size = New System.Drawing.Size(100, 25)
        Me.B_ANR.TabIndex = 883
        Me.B_ANR.TabStop = False
        Me.B_ANR.Text = "Artikel"
        '
        'B_KST
        '
        Appearance40.TextHAlignAsString = "Center"
        Me.B_KST.Appearance = Appearance40
        Me.B_KST.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007ButtonSeparatedLeft
        Me.B_KST.Location = New System.Drawing.Point(8, 17)
        Me.B_KST.Name = "B_KST"
        Me.B_KST.Size = New System.Drawing.Size(100, 25)
        Me.B_KST.TabIndex = 882
        Me.B_KST.TabStop = False
        Me.B_KST.Text = "Kostenstelle"
        '
        'KST
        '
        Me.KST.AcceptsReturn = True
        Me.KST.AutoSize = False
        Me.KST.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KST.iBSAutoSelect = False
        Me.KST.iBSFNr = 0
        Me.KST.iBSMerkmal01 = Nothing
        Me.KST.iBSMerkmal02 = Nothing
        Me.KST.iBSPruefStatus = Nothing
        Me.KST.iBSSMOD_ok = False
        Me.KST.Location = New System.Drawing.Point(8, 42)
        Me.KST.MaxLength = 10
        Me.KST.Name = "KST"
        Me.KST.Size = New System.Drawing.Size(100, 25)
        Me.KST.TabIndex = 0
        '
        'SPLITTER_HRE
        '
        Me.SPLITTER_HRE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_HRE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HRE.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HRE.Name = "SPLITTER_HRE"
        Me.SPLITTER_HRE.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HRE.Panel1
        '
        Me.SPLITTER_HRE.Panel1.Controls.Add(Me.MAANZ)
        '
        'SPLITTER_HRE.Panel2
        '
        Me.SPLITTER_HRE.Panel2.Controls.Add(Me.KAANZ)
        Me.SPLITTER_HRE.Size = New System.Drawing.Size(143, 838)
        Me.SPLITTER_HRE.SplitterDistance = 688
        Me.SPLITTER_HRE.TabIndex = 1
        Me.SPLITTER_HRE.TabStop = False
        '
        'MAANZ
        '
        Appearance69.BackColor = System.Drawing.SystemColors.Window
        Appearance69.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.MAANZ.DisplayLayout.Appearance = Appearance69
        Me.MAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.MAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance70.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance70.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance70.BorderColor = System.Drawing.SystemColors.Window
        Me.MAANZ.DisplayLayout.GroupByBox.Appearance = Appearance70
        Appearance71.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance71
        Me.MAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance72.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance72.BackColor2 = System.Drawing.SystemColors.Control
        Appearance72.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance72.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance72
        Me.MAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.MAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Appearance73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance73
        Appearance74.BackColor = System.Drawing.SystemColors.Highlight
        Appearance74.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.MAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance74
        Me.MAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.MAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance75.BackColor = System.Drawing.SystemColors.Window
        Me.MAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance75
        Appearance76.BorderColor = System.Drawing.Color.Silver
        Appearance76.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.MAANZ.DisplayLayout.Override.CellAppearance = Appearance76
        Me.MAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.MAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance77.BackColor = System.Drawing.SystemColors.Control
        Appearance77.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance77.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance77.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance77.BorderColor = System.Drawing.SystemColors.Window
        Me.MAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance77
        Appearance78.TextHAlignAsString = "Left"
        Me.MAANZ.DisplayLayout.Override.HeaderAppearance = Appearance78
        Me.MAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.MAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Appearance79.BorderColor = System.Drawing.Color.Silver
        Me.MAANZ.DisplayLayout.Override.RowAppearance = Appearance79
        Me.MAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance80.BackColor = System.Drawing.SystemColors.ControlLight
        Me.MAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance80
        Me.MAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.MAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.MAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.MAANZ.iBSHilfe_Einsprung = Nothing
        Me.MAANZ.iBSMerkmal01 = Nothing
        Me.MAANZ.iBSMerkmal02 = Nothing
        Me.MAANZ.Location = New System.Drawing.Point(17, 13)
        Me.MAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.MAANZ.Name = "MAANZ"
        Me.MAANZ.Size = New System.Drawing.Size(146, 178)
        Me.MAANZ.TabIndex = 833
        '
        'KAANZ
        '
        Appearance81.BackColor = System.Drawing.SystemColors.Window
        Appearance81.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KAANZ.DisplayLayout.Appearance = Appearance81
        Me.KAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance82.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance82.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance82.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance82.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.GroupByBox.Appearance = Appearance82
        Appearance83.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance83
        Me.KAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance84.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance84.BackColor2 = System.Drawing.SystemColors.Control
        Appearance84.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance84.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance84
        Me.KAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.KAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance85.BackColor = System.Drawing.SystemColors.Window
        Appearance85.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance85
        Appearance86.BackColor = System.Drawing.SystemColors.Highlight
        Appearance86.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance86
        Me.KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance87.BackColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance87
        Appearance88.BorderColor = System.Drawing.Color.Silver
        Appearance88.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KAANZ.DisplayLayout.Override.CellAppearance = Appearance88
        Me.KAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance89.BackColor = System.Drawing.SystemColors.Control
        Appearance89.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance89.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance89.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance89.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance89
        Appearance90.TextHAlignAsString = "Left"
        Me.KAANZ.DisplayLayout.Override.HeaderAppearance = Appearance90
        Me.KAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance91.BackColor = System.Drawing.SystemColors.Window
        Appearance91.BorderColor = System.Drawing.Color.Silver
        Me.KAANZ.DisplayLayout.Override.RowAppearance = Appearance91
        Me.KAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance92.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance92
        Me.KAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KAANZ.iBSHilfe_Einsprung = Nothing
        Me.KAANZ.iBSMerkmal01 = Nothing
        Me.KAANZ.iBSMerkmal02 = Nothing
        Me.KAANZ.Location = New System.Drawing.Point(17, 4)
        Me.KAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KAANZ.Name = "KAANZ"
        Me.KAANZ.Size = New System.Drawing.Size(146, 110)
        Me.KAANZ.TabIndex = 834
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(1054, 913)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(100, 25)
        Me.F7.TabIndex = 299
        Me.F7.Text = "F7: Ende"
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(8, 913)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(200, 25)
        Me.UPB.TabIndex = 300
        Me.UPB.Text = "[Formatted]"
        '
        'IDENT
        '
        Me.IDENT.AcceptsReturn = True
        Me.IDENT.AutoSize = False
        Me.IDENT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.IDENT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IDENT.iBSAutoSelect = False
        Me.IDENT.iBSFNr = 0
        Me.IDENT.iBSMerkmal01 = Nothing
        Me.IDENT.iBSMerkmal02 = Nothing
        Me.IDENT.iBSPruefStatus = Nothing
        Me.IDENT.iBSSMOD_ok = False
        Me.IDENT.Location = New System.Drawing.Point(719, 913)
        Me.IDENT.MaxLength = 10
        Me.IDENT.Name = "IDENT"
        Me.IDENT.Size = New System.Drawing.Size(50, 25)
        Me.IDENT.TabIndex = 893
        Me.IDENT.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(220, 6)
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(220, 6)
        '
        'KABKO500
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1262, 977)
        Me.Controls.Add(Me.IDENT)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.DAT_BIS)
        Me.Controls.Add(Me.DAT_VON)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "KABKO500"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABKO500 - Kostenerfassung"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.DAT_VON, 0)
        Me.Controls.SetChildIndex(Me.DAT_BIS, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.Controls.SetChildIndex(Me.IDENT, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DAT_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DAT_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_DAT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VRE.Panel1.ResumeLayout(False)
        Me.SPLITTER_VRE.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VRE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VRE.ResumeLayout(False)
        Me.SPLITTER_HMI.Panel1.ResumeLayout(False)
        Me.SPLITTER_HMI.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HMI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HMI.ResumeLayout(False)
        CType(Me.GB_EINZEL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_EINZEL.ResumeLayout(False)
        CType(Me.DA_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DA_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KS_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KS_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AR_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AR_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KOANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LINR_A, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LINR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KST, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HRE.Panel1.ResumeLayout(False)
        Me.SPLITTER_HRE.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HRE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HRE.ResumeLayout(False)
        CType(Me.MAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IDENT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
