Partial Class KABPS115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPS115))
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Bei der Übergabe in die Kalkulation wird der Bietername unterdrückt und nu" & _
                "r die Identnummer übergeben.", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Es werden die markierten Preise übenommen [Strg+Click]", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wechsel der Schriftgrösse", Infragistics.Win.ToolTipImage.Info, "Font", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Es werden die Preise des 'Idealen Bieters' übenommen", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Mit diesem Faktor werden die einzulesenden Bieterpreise multipliziert!", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktuelles Projekt", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wählen Sie einen Bieter, für den Preise erfasst werden sollen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("In diese Kostenart werden die Bieterpreise übernommen", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gewerk, für das Preise erfasst werden sollen", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EX_EIN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BILI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EP_EP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EP_KO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EP_LO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EP_MA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FP_NEIN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FP_HOCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FP_MITT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FP_TIEF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ANZ_IB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KZ_HOCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KZ_HOCH_K = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KZ_HOCH_B = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KZ_HOCH_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KZ_HOCH_P = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KZ_TIEF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KZ_TIEF_K = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KZ_TIEF_B = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KZ_TIEF_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KZ_TIEF_M = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TLB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_TLB_U = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_TLB_40 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TLB_30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TLB_20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TLB_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TLB_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BIEANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BIEUEB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FAUTO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BIANZ = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssb_MH = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MH_LV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MH_VA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CB_BINA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.B_FONT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F4 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_EIN = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_FAK = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_BIE = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.KA_UEB = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.DD_GW = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.PR_EIN_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator77 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator78 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Valnolio = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator79 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Miberen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_I_Fenrivia = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator80 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Galdavel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator81 = New System.Windows.Forms.ToolStripSeparator()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip2.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_EIN.SuspendLayout()
        CType(Me.H_FAK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_BIE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA_UEB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_GW, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.START_GE.Location = New System.Drawing.Point(258, 1175)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(75, 23)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'MenuStrip2
        '
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_EP, Me.tsm_FP, Me.tsm_OPTIONEN, Me.tssb_MH, Me.tsm_HILFE, Me.ToolStripMenuItem1})
        Me.MenuStrip2.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Size = New System.Drawing.Size(1272, 31)
        Me.MenuStrip2.TabIndex = 289
        Me.MenuStrip2.Text = "MenuStrip2"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.tsm_EXCEL, Me.tsm_EX_EIN, Me.ToolStripSeparator12, Me.tsm_BILI, Me.ToolStripSeparator1, Me.tsm_NORM, Me.ToolStripSeparator21, Me.tsm_ENDE, Me.ToolStripSeparator35})
        Me.tsm_FUNKTIONEN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(88, 27)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EXCEL.Text = "Export --> Excel|PDF"
        '
        'tsm_EX_EIN
        '
        Me.tsm_EX_EIN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_EX_EIN.Name = "tsm_EX_EIN"
        Me.tsm_EX_EIN.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.tsm_EX_EIN.Size = New System.Drawing.Size(260, 22)
        Me.tsm_EX_EIN.Text = "Excelexport [Einzeilig]"
        Me.tsm_EX_EIN.Visible = False
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_BILI
        '
        Me.tsm_BILI.Name = "tsm_BILI"
        Me.tsm_BILI.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsm_BILI.Size = New System.Drawing.Size(260, 22)
        Me.tsm_BILI.Text = "Bieterliste"
        Me.tsm_BILI.ToolTipText = "Liste aller Bieter"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Image = CType(resources.GetObject("tsm_NORM.Image"), System.Drawing.Image)
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(260, 22)
        Me.tsm_NORM.Text = "Maske  normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(260, 22)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_EP
        '
        Me.tsm_EP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_EP_EP, Me.tsm_EP_KO, Me.ToolStripSeparator6, Me.tsm_EP_LO, Me.tsm_EP_MA, Me.ToolStripSeparator16})
        Me.tsm_EP.Name = "tsm_EP"
        Me.tsm_EP.Size = New System.Drawing.Size(109, 27)
        Me.tsm_EP.Text = "Eigene Preise"
        '
        'tsm_EP_EP
        '
        Me.tsm_EP_EP.CheckOnClick = True
        Me.tsm_EP_EP.Name = "tsm_EP_EP"
        Me.tsm_EP_EP.Size = New System.Drawing.Size(153, 24)
        Me.tsm_EP_EP.Text = "EP"
        Me.tsm_EP_EP.ToolTipText = "Aktiviert: Der EP [mit Gemeinkosten] der Position wird ausgewiesen."
        '
        'tsm_EP_KO
        '
        Me.tsm_EP_KO.CheckOnClick = True
        Me.tsm_EP_KO.Name = "tsm_EP_KO"
        Me.tsm_EP_KO.Size = New System.Drawing.Size(153, 24)
        Me.tsm_EP_KO.Text = "EP [Kosten]"
        Me.tsm_EP_KO.ToolTipText = "Aktiviert: Der EP [Ohne Gemeinkosten=BGK x AGK x W+G] der Position wird ausgewies" & _
            "en."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(150, 6)
        '
        'tsm_EP_LO
        '
        Me.tsm_EP_LO.CheckOnClick = True
        Me.tsm_EP_LO.Name = "tsm_EP_LO"
        Me.tsm_EP_LO.Size = New System.Drawing.Size(153, 24)
        Me.tsm_EP_LO.Text = "Lohn"
        Me.tsm_EP_LO.ToolTipText = "Aktiviert: Der Lohnanteil der Position wird ausgewiesen."
        '
        'tsm_EP_MA
        '
        Me.tsm_EP_MA.CheckOnClick = True
        Me.tsm_EP_MA.Name = "tsm_EP_MA"
        Me.tsm_EP_MA.Size = New System.Drawing.Size(153, 24)
        Me.tsm_EP_MA.Text = "Material"
        Me.tsm_EP_MA.ToolTipText = "Aktiviert: Der Materialanteil der Position wird ausgewiesen."
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(150, 6)
        '
        'tsm_FP
        '
        Me.tsm_FP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FP_NEIN, Me.ToolStripSeparator17, Me.tsm_FP_HOCH, Me.tsm_FP_MITT, Me.tsm_FP_TIEF, Me.ToolStripSeparator18})
        Me.tsm_FP.Name = "tsm_FP"
        Me.tsm_FP.Size = New System.Drawing.Size(124, 27)
        Me.tsm_FP.Text = "Fehlende &Preise"
        '
        'tsm_FP_NEIN
        '
        Me.tsm_FP_NEIN.CheckOnClick = True
        Me.tsm_FP_NEIN.Name = "tsm_FP_NEIN"
        Me.tsm_FP_NEIN.Size = New System.Drawing.Size(286, 24)
        Me.tsm_FP_NEIN.Text = "Keine Ersetzung"
        Me.tsm_FP_NEIN.ToolTipText = "Fehlende Bieterpreise werden nicht ersetzt"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(283, 6)
        '
        'tsm_FP_HOCH
        '
        Me.tsm_FP_HOCH.CheckOnClick = True
        Me.tsm_FP_HOCH.Name = "tsm_FP_HOCH"
        Me.tsm_FP_HOCH.Size = New System.Drawing.Size(286, 24)
        Me.tsm_FP_HOCH.Text = "Ersetzung mit höchstem Preis"
        Me.tsm_FP_HOCH.ToolTipText = "Fehlende Bieterpreise werden dem höchsten Preis ersetzt"
        '
        'tsm_FP_MITT
        '
        Me.tsm_FP_MITT.CheckOnClick = True
        Me.tsm_FP_MITT.Name = "tsm_FP_MITT"
        Me.tsm_FP_MITT.Size = New System.Drawing.Size(286, 24)
        Me.tsm_FP_MITT.Text = "Ersetzung mit mittlerem Preis"
        Me.tsm_FP_MITT.ToolTipText = "Fehlende Bieterpreise werden mit dem mittleren Preis ersetzt"
        '
        'tsm_FP_TIEF
        '
        Me.tsm_FP_TIEF.CheckOnClick = True
        Me.tsm_FP_TIEF.Name = "tsm_FP_TIEF"
        Me.tsm_FP_TIEF.Size = New System.Drawing.Size(286, 24)
        Me.tsm_FP_TIEF.Text = "Ersetzung mit niedrigstem Preis"
        Me.tsm_FP_TIEF.ToolTipText = "Fehlende Bieterpreise werden mit dem niedrigsten Preis ersetzt"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(283, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator19, Me.tsm_ANZ_IB, Me.ToolStripSeparator13, Me.tsm_KZ_HOCH, Me.tsm_KZ_TIEF, Me.ToolStripSeparator7, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_TLB, Me.tsm_SCHRIST, Me.ToolStripSeparator2, Me.tsm_BIEANZ, Me.tsm_BIEUEB, Me.ToolStripSeparator22, Me.tsm_SW, Me.tsm_FAUTO, Me.tsm_TT, Me.ToolStripSeparator4, Me.tsm_BIANZ, Me.ToolStripSeparator20})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 27)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(285, 6)
        '
        'tsm_ANZ_IB
        '
        Me.tsm_ANZ_IB.CheckOnClick = True
        Me.tsm_ANZ_IB.Name = "tsm_ANZ_IB"
        Me.tsm_ANZ_IB.Size = New System.Drawing.Size(288, 24)
        Me.tsm_ANZ_IB.Text = "Anzeige '&Idealer Bieter'"
        Me.tsm_ANZ_IB.ToolTipText = "Aktiviert: Der Ideale Bieter wird angezeigt. Deaktiviert: Der mittlere Preis wird" & _
            " angezeigt."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(285, 6)
        '
        'tsm_KZ_HOCH
        '
        Me.tsm_KZ_HOCH.CheckOnClick = True
        Me.tsm_KZ_HOCH.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_KZ_HOCH_K, Me.ToolStripSeparator5, Me.tsm_KZ_HOCH_B, Me.tsm_KZ_HOCH_I, Me.tsm_KZ_HOCH_P})
        Me.tsm_KZ_HOCH.Name = "tsm_KZ_HOCH"
        Me.tsm_KZ_HOCH.Size = New System.Drawing.Size(288, 24)
        Me.tsm_KZ_HOCH.Text = "Kennzeichnung höchster Preis"
        Me.tsm_KZ_HOCH.ToolTipText = "Fehlende Bieterpreise werden mit dem mittleren Preis ersetzt"
        '
        'tsm_KZ_HOCH_K
        '
        Me.tsm_KZ_HOCH_K.CheckOnClick = True
        Me.tsm_KZ_HOCH_K.Name = "tsm_KZ_HOCH_K"
        Me.tsm_KZ_HOCH_K.Size = New System.Drawing.Size(219, 24)
        Me.tsm_KZ_HOCH_K.Text = "Keine Kennzeichnung"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(216, 6)
        '
        'tsm_KZ_HOCH_B
        '
        Me.tsm_KZ_HOCH_B.CheckOnClick = True
        Me.tsm_KZ_HOCH_B.Name = "tsm_KZ_HOCH_B"
        Me.tsm_KZ_HOCH_B.Size = New System.Drawing.Size(219, 24)
        Me.tsm_KZ_HOCH_B.Text = "Anzeige Fett"
        '
        'tsm_KZ_HOCH_I
        '
        Me.tsm_KZ_HOCH_I.CheckOnClick = True
        Me.tsm_KZ_HOCH_I.Name = "tsm_KZ_HOCH_I"
        Me.tsm_KZ_HOCH_I.Size = New System.Drawing.Size(219, 24)
        Me.tsm_KZ_HOCH_I.Text = "Anzeige Kursiv"
        '
        'tsm_KZ_HOCH_P
        '
        Me.tsm_KZ_HOCH_P.CheckOnClick = True
        Me.tsm_KZ_HOCH_P.Name = "tsm_KZ_HOCH_P"
        Me.tsm_KZ_HOCH_P.Size = New System.Drawing.Size(219, 24)
        Me.tsm_KZ_HOCH_P.Text = "Anzeige: '+++++'"
        Me.tsm_KZ_HOCH_P.ToolTipText = "Vor dem Preis wird die Zeichenfolge: +++++ angezeigt."
        '
        'tsm_KZ_TIEF
        '
        Me.tsm_KZ_TIEF.CheckOnClick = True
        Me.tsm_KZ_TIEF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_KZ_TIEF_K, Me.ToolStripSeparator9, Me.tsm_KZ_TIEF_B, Me.tsm_KZ_TIEF_I, Me.tsm_KZ_TIEF_M})
        Me.tsm_KZ_TIEF.Name = "tsm_KZ_TIEF"
        Me.tsm_KZ_TIEF.Size = New System.Drawing.Size(288, 24)
        Me.tsm_KZ_TIEF.Text = "Kennzeichnung niedrigster Preis"
        Me.tsm_KZ_TIEF.ToolTipText = "Fehlende Bieterpreise werden mit dem mittleren Preis ersetzt"
        '
        'tsm_KZ_TIEF_K
        '
        Me.tsm_KZ_TIEF_K.CheckOnClick = True
        Me.tsm_KZ_TIEF_K.Name = "tsm_KZ_TIEF_K"
        Me.tsm_KZ_TIEF_K.Size = New System.Drawing.Size(219, 24)
        Me.tsm_KZ_TIEF_K.Text = "Keine Kennzeichnung"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(216, 6)
        '
        'tsm_KZ_TIEF_B
        '
        Me.tsm_KZ_TIEF_B.CheckOnClick = True
        Me.tsm_KZ_TIEF_B.Name = "tsm_KZ_TIEF_B"
        Me.tsm_KZ_TIEF_B.Size = New System.Drawing.Size(219, 24)
        Me.tsm_KZ_TIEF_B.Text = "Anzeige Fett"
        '
        'tsm_KZ_TIEF_I
        '
        Me.tsm_KZ_TIEF_I.CheckOnClick = True
        Me.tsm_KZ_TIEF_I.Name = "tsm_KZ_TIEF_I"
        Me.tsm_KZ_TIEF_I.Size = New System.Drawing.Size(219, 24)
        Me.tsm_KZ_TIEF_I.Text = "Anzeige Kursiv"
        '
        'tsm_KZ_TIEF_M
        '
        Me.tsm_KZ_TIEF_M.CheckOnClick = True
        Me.tsm_KZ_TIEF_M.Name = "tsm_KZ_TIEF_M"
        Me.tsm_KZ_TIEF_M.Size = New System.Drawing.Size(219, 24)
        Me.tsm_KZ_TIEF_M.Text = "Anzeige '---->'"
        Me.tsm_KZ_TIEF_M.ToolTipText = "Vor dem Preis wird die Zeichenfolge: ----> angezeigt."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(285, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator10, Me.tsm_QUER})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(288, 24)
        Me.tsm_EXART.Text = "Exportart [Excel|PDF]"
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
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(223, 24)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(288, 24)
        Me.tsm_GRAD.Text = "Schriftgrad [Export]"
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
        'tsm_TLB
        '
        Me.tsm_TLB.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator25, Me.tsm_TLB_U, Me.ToolStripSeparator11, Me.tsm_TLB_40, Me.tsm_TLB_30, Me.tsm_TLB_20, Me.tsm_TLB_10, Me.tsm_TLB_0, Me.ToolStripSeparator26})
        Me.tsm_TLB.Name = "tsm_TLB"
        Me.tsm_TLB.Size = New System.Drawing.Size(288, 24)
        Me.tsm_TLB.Text = "Textlängenbegrenzung [PDF]"
        Me.tsm_TLB.ToolTipText = "Verkürzung von Text- und Rechenzeilen bei der PDF Ausgabe"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(195, 6)
        '
        'tsm_TLB_U
        '
        Me.tsm_TLB_U.CheckOnClick = True
        Me.tsm_TLB_U.Name = "tsm_TLB_U"
        Me.tsm_TLB_U.Size = New System.Drawing.Size(198, 24)
        Me.tsm_TLB_U.Text = "Keine Begrenzung"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(195, 6)
        '
        'tsm_TLB_40
        '
        Me.tsm_TLB_40.CheckOnClick = True
        Me.tsm_TLB_40.Name = "tsm_TLB_40"
        Me.tsm_TLB_40.Size = New System.Drawing.Size(198, 24)
        Me.tsm_TLB_40.Text = "Auf 40 Stellen"
        '
        'tsm_TLB_30
        '
        Me.tsm_TLB_30.CheckOnClick = True
        Me.tsm_TLB_30.Name = "tsm_TLB_30"
        Me.tsm_TLB_30.Size = New System.Drawing.Size(198, 24)
        Me.tsm_TLB_30.Text = "Auf 30 Stellen"
        '
        'tsm_TLB_20
        '
        Me.tsm_TLB_20.CheckOnClick = True
        Me.tsm_TLB_20.Name = "tsm_TLB_20"
        Me.tsm_TLB_20.Size = New System.Drawing.Size(198, 24)
        Me.tsm_TLB_20.Text = "Auf 20 Stellen"
        '
        'tsm_TLB_10
        '
        Me.tsm_TLB_10.CheckOnClick = True
        Me.tsm_TLB_10.Name = "tsm_TLB_10"
        Me.tsm_TLB_10.Size = New System.Drawing.Size(198, 24)
        Me.tsm_TLB_10.Text = "Auf 10 Stellen"
        '
        'tsm_TLB_0
        '
        Me.tsm_TLB_0.CheckOnClick = True
        Me.tsm_TLB_0.Name = "tsm_TLB_0"
        Me.tsm_TLB_0.Size = New System.Drawing.Size(198, 24)
        Me.tsm_TLB_0.Text = "Auf 0 Stellen"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(195, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(288, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(285, 6)
        '
        'tsm_BIEANZ
        '
        Me.tsm_BIEANZ.CheckOnClick = True
        Me.tsm_BIEANZ.Name = "tsm_BIEANZ"
        Me.tsm_BIEANZ.Size = New System.Drawing.Size(288, 24)
        Me.tsm_BIEANZ.Text = "Bieternamen anzeigen"
        '
        'tsm_BIEUEB
        '
        Me.tsm_BIEUEB.CheckOnClick = True
        Me.tsm_BIEUEB.Name = "tsm_BIEUEB"
        Me.tsm_BIEUEB.Size = New System.Drawing.Size(288, 24)
        Me.tsm_BIEUEB.Text = "Bieternamen übergeben"
        Me.tsm_BIEUEB.ToolTipText = "Deaktiviert: Statt des Bieternamens wird der Gewerkename bei der Übergabe an die " & _
            "Kalkulation übergeben." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(285, 6)
        '
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(288, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß"
        Me.tsm_SW.ToolTipText = "Umwandlung in Schwarz/Weiß für Druckausgabe"
        '
        'tsm_FAUTO
        '
        Me.tsm_FAUTO.CheckOnClick = True
        Me.tsm_FAUTO.Name = "tsm_FAUTO"
        Me.tsm_FAUTO.Size = New System.Drawing.Size(288, 24)
        Me.tsm_FAUTO.Text = "Automatische Fontanpassung"
        Me.tsm_FAUTO.ToolTipText = "Aktiviert: Bei Zeilenhöhenänderung wird der Font automatisch angepasst."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(288, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(285, 6)
        '
        'tsm_BIANZ
        '
        Me.tsm_BIANZ.AcceptsReturn = True
        Me.tsm_BIANZ.AcceptsTab = True
        Me.tsm_BIANZ.AccessibleName = ""
        Me.tsm_BIANZ.AutoToolTip = True
        Me.tsm_BIANZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tsm_BIANZ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsm_BIANZ.MaxLength = 2
        Me.tsm_BIANZ.Name = "tsm_BIANZ"
        Me.tsm_BIANZ.Size = New System.Drawing.Size(30, 27)
        Me.tsm_BIANZ.Tag = ""
        Me.tsm_BIANZ.ToolTipText = "Ab dieser Anzahl der Bieter erfolgt eine automatische Maskenverbreiterung"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(285, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(12, 27)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator14, Me.tsm_FAVI})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(28, 27)
        Me.ToolStripMenuItem1.Text = "?"
        Me.ToolStripMenuItem1.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator77, Me.tsm_INFO_I, Me.ToolStripSeparator78, Me.tsm_I_Valnolio, Me.ToolStripSeparator79, Me.tsm_I_Miberen, Me.tsm_I_Fenrivia, Me.ToolStripSeparator80, Me.tsm_I_Galdavel, Me.ToolStripSeparator81})
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'tssb_MH
        '
        Me.tssb_MH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssb_MH.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator23, Me.tsm_MH_LV, Me.tsm_MH_VA, Me.ToolStripSeparator24})
        Me.tssb_MH.Image = CType(resources.GetObject("tssb_MH.Image"), System.Drawing.Image)
        Me.tssb_MH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_MH.Name = "tssb_MH"
        Me.tssb_MH.Size = New System.Drawing.Size(133, 24)
        Me.tssb_MH.Text = "Mengenherkunft"
        Me.tssb_MH.ToolTipText = "Mengenherkunft: LV-Mengen oder Geleistete Mengen!"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(153, 6)
        '
        'tsm_MH_LV
        '
        Me.tsm_MH_LV.CheckOnClick = True
        Me.tsm_MH_LV.Name = "tsm_MH_LV"
        Me.tsm_MH_LV.Size = New System.Drawing.Size(156, 24)
        Me.tsm_MH_LV.Text = "LV-Mengen"
        '
        'tsm_MH_VA
        '
        Me.tsm_MH_VA.CheckOnClick = True
        Me.tsm_MH_VA.Name = "tsm_MH_VA"
        Me.tsm_MH_VA.Size = New System.Drawing.Size(156, 24)
        Me.tsm_MH_VA.Text = "VA-Mengen"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(153, 6)
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator15, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 31)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 25)
        Me.toolstripPGM.TabIndex = 290
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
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
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.CB_BINA)
        Me.Panel1.Controls.Add(Me.F7)
        Me.Panel1.Controls.Add(Me.F5)
        Me.Panel1.Controls.Add(Me.B_FONT)
        Me.Panel1.Controls.Add(Me.F4)
        Me.Panel1.Controls.Add(Me.DRANZ)
        Me.Panel1.Controls.Add(Me.OZANZ)
        Me.Panel1.Controls.Add(Me.GB_EIN)
        Me.Panel1.Controls.Add(Me.UPB)
        Me.Panel1.Location = New System.Drawing.Point(0, 52)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1271, 901)
        Me.Panel1.TabIndex = 292
        '
        'CB_BINA
        '
        Me.CB_BINA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CB_BINA.iBSMerkmal01 = Nothing
        Me.CB_BINA.iBSMerkmal02 = Nothing
        Me.CB_BINA.Location = New System.Drawing.Point(3, 871)
        Me.CB_BINA.Name = "CB_BINA"
        Me.CB_BINA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BINA.Size = New System.Drawing.Size(320, 25)
        Me.CB_BINA.TabIndex = 321
        Me.CB_BINA.Text = "Preisübergabe: Unterdrückung Bietername"
        Me.CB_BINA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo6.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo6.ToolTipText = "Aktiviert: Bei der Übergabe in die Kalkulation wird der Bietername unterdrückt u" & _
            "nd nur die Identnummer übergeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BINA, UltraToolTipInfo6)
        Me.CB_BINA.UseVisualStyleBackColor = True
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.iBSHilfe_Einsprung = Nothing
        Me.F7.iBSMerkmal01 = Nothing
        Me.F7.iBSMerkmal02 = Nothing
        Me.F7.Location = New System.Drawing.Point(1138, 871)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(128, 25)
        Me.F7.TabIndex = 296
        Me.F7.Text = "F7: Ende"
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.iBSHilfe_Einsprung = Nothing
        Me.F5.iBSMerkmal01 = Nothing
        Me.F5.iBSMerkmal02 = Nothing
        Me.F5.Location = New System.Drawing.Point(838, 871)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(300, 25)
        Me.F5.TabIndex = 319
        Me.F5.Text = "F5: Markiert"
        UltraToolTipInfo3.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo3.ToolTipText = "Es werden die markierten Preise übenommen [Strg+Click]"
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo3)
        '
        'B_FONT
        '
        Me.B_FONT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_FONT.Location = New System.Drawing.Point(451, 871)
        Me.B_FONT.Name = "B_FONT"
        Me.B_FONT.Size = New System.Drawing.Size(87, 25)
        Me.B_FONT.TabIndex = 320
        Me.B_FONT.Text = "Font 10"
        UltraToolTipInfo2.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2.ToolTipText = "Wechsel der Schriftgrösse"
        UltraToolTipInfo2.ToolTipTitle = "Font"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_FONT, UltraToolTipInfo2)
        '
        'F4
        '
        Me.F4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F4.iBSHilfe_Einsprung = Nothing
        Me.F4.iBSMerkmal01 = Nothing
        Me.F4.iBSMerkmal02 = Nothing
        Me.F4.Location = New System.Drawing.Point(538, 871)
        Me.F4.Name = "F4"
        Me.F4.Size = New System.Drawing.Size(300, 25)
        Me.F4.TabIndex = 318
        Me.F4.Text = "F4: Idealer Bieter"
        UltraToolTipInfo4.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo4.ToolTipText = "Es werden die Preise des 'Idealen Bieters' übenommen"
        Me.UTOOLTIP.SetUltraToolTip(Me.F4, UltraToolTipInfo4)
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance10
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance17.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance17
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance18
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance19.BackColor2 = System.Drawing.SystemColors.Control
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance19
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance20
        Appearance21.BackColor = System.Drawing.SystemColors.Highlight
        Appearance21.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance21
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance22
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Appearance23.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance23
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance1.BackColor = System.Drawing.SystemColors.Control
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientAlignment = Infragistics.Win.GradientAlignment.[Element]
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance1
        Appearance2.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance2
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance5
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance6
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(319, 159)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(97, 176)
        Me.DRANZ.TabIndex = 309
        Me.DRANZ.Visible = False
        '
        'OZANZ
        '
        Me.OZANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance7
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance8
        Appearance9.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance9
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance11.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance11.BackColor2 = System.Drawing.SystemColors.Control
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance11
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance12
        Appearance14.BackColor = System.Drawing.SystemColors.Highlight
        Appearance14.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance14
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance15
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Appearance16.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance16
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance24.BackColor = System.Drawing.SystemColors.Control
        Appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance24.BackGradientAlignment = Infragistics.Win.GradientAlignment.[Element]
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance24.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance24
        Appearance25.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance25
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance26
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance27
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.Location = New System.Drawing.Point(0, 48)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(1272, 820)
        Me.OZANZ.TabIndex = 263
        '
        'GB_EIN
        '
        Me.GB_EIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_EIN.Controls.Add(Me.IBSLabel2)
        Me.GB_EIN.Controls.Add(Me.H_FAK)
        Me.GB_EIN.Controls.Add(Me.IBSLabel1)
        Me.GB_EIN.Controls.Add(Me.A_PROJEKT)
        Me.GB_EIN.Controls.Add(Me.H_BIE)
        Me.GB_EIN.Controls.Add(Me.KA_UEB)
        Me.GB_EIN.Controls.Add(Me.DD_GW)
        Me.GB_EIN.Controls.Add(Me.PR_EIN_Label)
        Me.GB_EIN.iBSHilfe_Einsprung = Nothing
        Me.GB_EIN.iBSMerkmal01 = Nothing
        Me.GB_EIN.iBSMerkmal02 = Nothing
        Me.GB_EIN.Location = New System.Drawing.Point(0, 0)
        Me.GB_EIN.Name = "GB_EIN"
        Me.GB_EIN.Size = New System.Drawing.Size(1268, 45)
        Me.GB_EIN.TabIndex = 262
        '
        'IBSLabel2
        '
        Me.IBSLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(525, 10)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(106, 25)
        Me.IBSLabel2.TabIndex = 319
        Me.IBSLabel2.Text = "Übernahme in"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_FAK
        '
        Me.H_FAK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.H_FAK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_FAK.iBSAutoSelect = False
        Me.H_FAK.iBSFNr = 0
        Me.H_FAK.iBSMerkmal01 = Nothing
        Me.H_FAK.iBSMerkmal02 = Nothing
        Me.H_FAK.iBSPruefStatus = Nothing
        Me.H_FAK.iBSSMOD_ok = False
        Me.H_FAK.Location = New System.Drawing.Point(1206, 10)
        Me.H_FAK.MaxLength = 10
        Me.H_FAK.Name = "H_FAK"
        Me.H_FAK.Size = New System.Drawing.Size(50, 25)
        Me.H_FAK.TabIndex = 318
        UltraToolTipInfo5.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo5.ToolTipText = "Mit diesem Faktor werden die einzulesenden Bieterpreise multipliziert!"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_FAK, UltraToolTipInfo5)
        Me.H_FAK.WordWrap = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(1115, 10)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(85, 25)
        Me.IBSLabel1.TabIndex = 317
        Me.IBSLabel1.Text = "Preisfaktor"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'A_PROJEKT
        '
        Appearance13.BackColor = System.Drawing.Color.White
        Appearance13.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.A_PROJEKT.Appearance = Appearance13
        Me.A_PROJEKT.AutoSize = False
        Me.A_PROJEKT.BackColor = System.Drawing.Color.White
        Me.A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.A_PROJEKT.iBSAutoSelect = False
        Me.A_PROJEKT.iBSFNr = 0
        Me.A_PROJEKT.iBSMerkmal01 = Nothing
        Me.A_PROJEKT.iBSMerkmal02 = Nothing
        Me.A_PROJEKT.iBSPruefStatus = Nothing
        Me.A_PROJEKT.iBSSMOD_ok = False
        Me.A_PROJEKT.Location = New System.Drawing.Point(5, 10)
        Me.A_PROJEKT.Name = "A_PROJEKT"
        Me.A_PROJEKT.ReadOnly = True
        Me.A_PROJEKT.Size = New System.Drawing.Size(500, 25)
        Me.A_PROJEKT.TabIndex = 275
        Me.A_PROJEKT.Text = " "
        UltraToolTipInfo15.ToolTipText = "Aktuelles Projekt"
        Me.UTOOLTIP.SetUltraToolTip(Me.A_PROJEKT, UltraToolTipInfo15)
        '
        'H_BIE
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.H_BIE.DisplayLayout.Appearance = Appearance3
        Me.H_BIE.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.H_BIE.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.H_BIE.DisplayLayout.GroupByBox.Appearance = Appearance4
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.H_BIE.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance28
        Me.H_BIE.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance29.BackColor2 = System.Drawing.SystemColors.Control
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.H_BIE.DisplayLayout.GroupByBox.PromptAppearance = Appearance29
        Me.H_BIE.DisplayLayout.MaxColScrollRegions = 1
        Me.H_BIE.DisplayLayout.MaxRowScrollRegions = 1
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.H_BIE.DisplayLayout.Override.ActiveCellAppearance = Appearance30
        Appearance31.BackColor = System.Drawing.SystemColors.Highlight
        Appearance31.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.H_BIE.DisplayLayout.Override.ActiveRowAppearance = Appearance31
        Me.H_BIE.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.H_BIE.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Me.H_BIE.DisplayLayout.Override.CardAreaAppearance = Appearance32
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Appearance33.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.H_BIE.DisplayLayout.Override.CellAppearance = Appearance33
        Me.H_BIE.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.H_BIE.DisplayLayout.Override.CellPadding = 0
        Appearance34.BackColor = System.Drawing.SystemColors.Control
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientAlignment = Infragistics.Win.GradientAlignment.[Element]
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.H_BIE.DisplayLayout.Override.GroupByRowAppearance = Appearance34
        Appearance35.TextHAlignAsString = "Left"
        Me.H_BIE.DisplayLayout.Override.HeaderAppearance = Appearance35
        Me.H_BIE.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.H_BIE.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Me.H_BIE.DisplayLayout.Override.RowAppearance = Appearance36
        Me.H_BIE.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLight
        Me.H_BIE.DisplayLayout.Override.TemplateAddRowAppearance = Appearance37
        Me.H_BIE.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.H_BIE.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.H_BIE.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.H_BIE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_BIE.iBSMerkmal01 = Nothing
        Me.H_BIE.iBSMerkmal02 = Nothing
        Me.H_BIE.Location = New System.Drawing.Point(400, 10)
        Me.H_BIE.Name = "H_BIE"
        Me.H_BIE.Size = New System.Drawing.Size(59, 26)
        Me.H_BIE.TabIndex = 28
        UltraToolTipInfo16.ToolTipText = "Wählen Sie einen Bieter, für den Preise erfasst werden sollen"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_BIE, UltraToolTipInfo16)
        Me.H_BIE.Visible = False
        '
        'KA_UEB
        '
        Me.KA_UEB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.KA_UEB.AutoSize = False
        Me.KA_UEB.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KA_UEB.DisplayLayout.Appearance = Appearance47
        Me.KA_UEB.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KA_UEB.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance48.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance48.BorderColor = System.Drawing.SystemColors.Window
        Me.KA_UEB.DisplayLayout.GroupByBox.Appearance = Appearance48
        Appearance49.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KA_UEB.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance49
        Me.KA_UEB.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance50.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance50.BackColor2 = System.Drawing.SystemColors.Control
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance50.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KA_UEB.DisplayLayout.GroupByBox.PromptAppearance = Appearance50
        Me.KA_UEB.DisplayLayout.MaxColScrollRegions = 1
        Me.KA_UEB.DisplayLayout.MaxRowScrollRegions = 1
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KA_UEB.DisplayLayout.Override.ActiveCellAppearance = Appearance51
        Appearance52.BackColor = System.Drawing.SystemColors.Highlight
        Appearance52.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KA_UEB.DisplayLayout.Override.ActiveRowAppearance = Appearance52
        Me.KA_UEB.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KA_UEB.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Me.KA_UEB.DisplayLayout.Override.CardAreaAppearance = Appearance53
        Appearance54.BorderColor = System.Drawing.Color.Silver
        Appearance54.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KA_UEB.DisplayLayout.Override.CellAppearance = Appearance54
        Me.KA_UEB.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KA_UEB.DisplayLayout.Override.CellPadding = 0
        Appearance55.BackColor = System.Drawing.SystemColors.Control
        Appearance55.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance55.BackGradientAlignment = Infragistics.Win.GradientAlignment.[Element]
        Appearance55.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance55.BorderColor = System.Drawing.SystemColors.Window
        Me.KA_UEB.DisplayLayout.Override.GroupByRowAppearance = Appearance55
        Appearance56.TextHAlignAsString = "Left"
        Me.KA_UEB.DisplayLayout.Override.HeaderAppearance = Appearance56
        Me.KA_UEB.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KA_UEB.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Appearance57.BorderColor = System.Drawing.Color.Silver
        Me.KA_UEB.DisplayLayout.Override.RowAppearance = Appearance57
        Me.KA_UEB.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance58.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KA_UEB.DisplayLayout.Override.TemplateAddRowAppearance = Appearance58
        Me.KA_UEB.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KA_UEB.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KA_UEB.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KA_UEB.iBSMerkmal01 = Nothing
        Me.KA_UEB.iBSMerkmal02 = Nothing
        Me.KA_UEB.Location = New System.Drawing.Point(636, 10)
        Me.KA_UEB.MaxLength = 4
        Me.KA_UEB.Name = "KA_UEB"
        Me.KA_UEB.Size = New System.Drawing.Size(137, 25)
        Me.KA_UEB.TabIndex = 315
        UltraToolTipInfo17.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo17.ToolTipText = "In diese Kostenart werden die Bieterpreise übernommen"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA_UEB, UltraToolTipInfo17)
        '
        'DD_GW
        '
        Me.DD_GW.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_GW.AutoSize = False
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_GW.DisplayLayout.Appearance = Appearance59
        Me.DD_GW.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_GW.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance60.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance60.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance60.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance60.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.GroupByBox.Appearance = Appearance60
        Appearance61.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GW.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance61
        Me.DD_GW.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance62.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance62.BackColor2 = System.Drawing.SystemColors.Control
        Appearance62.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance62.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GW.DisplayLayout.GroupByBox.PromptAppearance = Appearance62
        Me.DD_GW.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_GW.DisplayLayout.MaxRowScrollRegions = 1
        Appearance63.BackColor = System.Drawing.SystemColors.Window
        Appearance63.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_GW.DisplayLayout.Override.ActiveCellAppearance = Appearance63
        Appearance64.BackColor = System.Drawing.SystemColors.Highlight
        Appearance64.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_GW.DisplayLayout.Override.ActiveRowAppearance = Appearance64
        Me.DD_GW.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_GW.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.Override.CardAreaAppearance = Appearance65
        Appearance66.BorderColor = System.Drawing.Color.Silver
        Appearance66.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_GW.DisplayLayout.Override.CellAppearance = Appearance66
        Me.DD_GW.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_GW.DisplayLayout.Override.CellPadding = 0
        Appearance67.BackColor = System.Drawing.SystemColors.Control
        Appearance67.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance67.BackGradientAlignment = Infragistics.Win.GradientAlignment.[Element]
        Appearance67.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance67.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.Override.GroupByRowAppearance = Appearance67
        Appearance68.TextHAlignAsString = "Left"
        Me.DD_GW.DisplayLayout.Override.HeaderAppearance = Appearance68
        Me.DD_GW.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_GW.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance69.BackColor = System.Drawing.SystemColors.Window
        Appearance69.BorderColor = System.Drawing.Color.Silver
        Me.DD_GW.DisplayLayout.Override.RowAppearance = Appearance69
        Me.DD_GW.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance70.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_GW.DisplayLayout.Override.TemplateAddRowAppearance = Appearance70
        Me.DD_GW.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_GW.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_GW.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_GW.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_GW.iBSMerkmal01 = Nothing
        Me.DD_GW.iBSMerkmal02 = Nothing
        Me.DD_GW.Location = New System.Drawing.Point(851, 10)
        Me.DD_GW.Name = "DD_GW"
        Me.DD_GW.Size = New System.Drawing.Size(250, 25)
        Me.DD_GW.TabIndex = 26
        UltraToolTipInfo18.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo18.ToolTipText = "Gewerk, für das Preise erfasst werden sollen"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_GW, UltraToolTipInfo18)
        '
        'PR_EIN_Label
        '
        Me.PR_EIN_Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PR_EIN_Label.iBSMerkmal01 = Nothing
        Me.PR_EIN_Label.iBSMerkmal02 = Nothing
        Me.PR_EIN_Label.Location = New System.Drawing.Point(781, 10)
        Me.PR_EIN_Label.Name = "PR_EIN_Label"
        Me.PR_EIN_Label.Size = New System.Drawing.Size(64, 25)
        Me.PR_EIN_Label.TabIndex = 24
        Me.PR_EIN_Label.Text = "Gewerk"
        Me.PR_EIN_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(3, 871)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(250, 25)
        Me.UPB.TabIndex = 304
        Me.UPB.Text = "[Formatted]"
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(32, 19)
        '
        'ToolStripSeparator77
        '
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.ToolStripSeparator77.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_INFO_I
        '
        Me.tsm_INFO_I.Image = My.Resources.Resources.about_16
        Me.tsm_INFO_I.Name = "tsm_INFO_I"
        Me.tsm_INFO_I.Size = New System.Drawing.Size(459, 24)
        Me.tsm_INFO_I.Text = "Programminformation"
        '
        'ToolStripSeparator78
        '
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Valnolio
        '
        Me.tsm_I_Valnolio.Image = CType(resources.GetObject("tsm_I_Valnolio.Image"), System.Drawing.Image)
        Me.tsm_I_Valnolio.Name = "tsm_I_Valnolio"
        Me.tsm_I_Valnolio.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Valnolio.Text = "EDV-Service Musterstadt · 000 00 000 · www.service.example/"
        Me.tsm_I_Valnolio.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator79
        '
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Miberen
        '
        Me.tsm_I_Miberen.Image = CType(resources.GetObject("tsm_I_Miberen.Image"), System.Drawing.Image)
        Me.tsm_I_Miberen.Name = "tsm_I_Miberen"
        Me.tsm_I_Miberen.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Miberen.Text = "M. Muster · 0000 000000 · support@entwickler.example"
        Me.tsm_I_Miberen.ToolTipText = "Bauauftragsrechnung"
        '
        'tsm_I_Fenrivia
        '
        Me.tsm_I_Fenrivia.Image = CType(resources.GetObject("tsm_I_Fenrivia.Image"), System.Drawing.Image)
        Me.tsm_I_Fenrivia.Name = "tsm_I_Fenrivia"
        Me.tsm_I_Fenrivia.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Fenrivia.Text = "M. Beispiel · 000 00000 · m_beispiel@service.example"
        Me.tsm_I_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        '
        'ToolStripSeparator80
        '
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.ToolStripSeparator80.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Galdavel
        '
        Me.tsm_I_Galdavel.Image = CType(resources.GetObject("tsm_I_Galdavel.Image"), System.Drawing.Image)
        Me.tsm_I_Galdavel.Name = "tsm_I_Galdavel"
        Me.tsm_I_Galdavel.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Galdavel.Text = "U. Exempel · 00000 0000000 · u_exempel@service.example"
        Me.tsm_I_Galdavel.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator81
        '
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(456, 6)
        '
        'KABPS115
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.ClientSize = New System.Drawing.Size(1272, 984)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.MenuStrip2)
        Me.Controls.Add(Me.START_GE)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MinimizeBox = False
        Me.Name = "KABPS115"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABPS115 - Preisspiegel"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip2, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_EIN.ResumeLayout(False)
        Me.GB_EIN.PerformLayout()
        CType(Me.H_FAK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BIE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA_UEB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_GW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
