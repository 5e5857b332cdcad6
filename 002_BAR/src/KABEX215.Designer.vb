Partial Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABEX215))
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Alle TL der angezeigten Position werden in die Zielposition kopiert", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die markierten TL kopieren [=Doppelklick auf TL]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("EP der Quellposition", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("LV Menge der Quellposition", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen in Positionen, TL und EKT's in allen Referenz-LV's nach eingegebenem Suchbegriff [keine Berücksichtigung von Groß- bzw. Kleinschreibung]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach dem eingegebenen Suchbegriff [in allen Positionen der Referenzprojekte]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird in 'allen' Projekten nach Positionen mit diesem Suchbegriff gesucht und nicht nur in den Referenzprojekten.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Mit diesem Faktor werden die zu kopierenden TL multipliziert.", Infragistics.Win.ToolTipImage.Default, "Faktor", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ausblenden [Minimieren] des TL Explorers.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_Umschalten = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EXPAND = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_PRSUCH = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_XMAL = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PRSUCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_REF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TL_ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SUEIN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUF_PRANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUF_ROANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_VERDI = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SYNC = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KOA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NOTIZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator93 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_POLI = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator94 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_UETL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_UEEKT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXPAND = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_TLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PROREF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator102 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator103 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Valnolio = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator104 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Miberen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_I_Fenrivia = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator105 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Beck = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator106 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.ANZ_EP = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_LV = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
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
        Me.SPLITTER_HOR = New System.Windows.Forms.SplitContainer()
        Me.PRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SPLITTER_HOU = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.CB_UEBALL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.ROANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_LTNO = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.SPLITTER_LTN = New System.Windows.Forms.SplitContainer()
        Me.LTANZ = New CYLARIA.ENTW.iBS.iBSTextBox()
        Me.NOTIZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_TL_FAK = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.TL_FAK = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.TLEKT = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_LV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HOR.Panel1.SuspendLayout()
        Me.SPLITTER_HOR.Panel2.SuspendLayout()
        Me.SPLITTER_HOR.SuspendLayout()
        CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_HOU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HOU.Panel1.SuspendLayout()
        Me.SPLITTER_HOU.Panel2.SuspendLayout()
        Me.SPLITTER_HOU.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.ROANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_LTNO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_LTNO.SuspendLayout()
        CType(Me.SPLITTER_LTN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_LTN.Panel1.SuspendLayout()
        Me.SPLITTER_LTN.Panel2.SuspendLayout()
        Me.SPLITTER_LTN.SuspendLayout()
        CType(Me.NOTIZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TL_FAK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TLEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_Umschalten, Me.tsb_EXPAND, Me.ToolStripSeparator3, Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator2, Me.tsb_PRSUCH, Me.ToolStripSeparator14, Me.tsb_XMAL, Me.ToolStripSeparator19, Me.tsb_NORM, Me.ToolStripSeparator13})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(672, 27)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_Umschalten
        '
        Me.tsb_Umschalten.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_Umschalten.Image = Global.BAR.My.Resources.Resources.ref_32
        Me.tsb_Umschalten.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Umschalten.Name = "tsb_Umschalten"
        Me.tsb_Umschalten.Size = New System.Drawing.Size(23, 24)
        Me.tsb_Umschalten.ToolTipText = "Umschalten zwischen Explorer- und Listenanzeige der Positionen"
        '
        'tsb_EXPAND
        '
        Me.tsb_EXPAND.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EXPAND.Image = Global.BAR.My.Resources.Resources.open_24
        Me.tsb_EXPAND.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EXPAND.Name = "tsb_EXPAND"
        Me.tsb_EXPAND.Size = New System.Drawing.Size(23, 24)
        Me.tsb_EXPAND.ToolTipText = "Anzeige/Nichtanzeige der EKT's"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = Global.BAR.My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 24)
        Me.tsb_CALC.Text = "Rechner"
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 24)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_PRSUCH
        '
        Me.tsb_PRSUCH.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_PRSUCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_PRSUCH.Image = CType(resources.GetObject("tsb_PRSUCH.Image"), System.Drawing.Image)
        Me.tsb_PRSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_PRSUCH.Name = "tsb_PRSUCH"
        Me.tsb_PRSUCH.Size = New System.Drawing.Size(191, 24)
        Me.tsb_PRSUCH.Text = "Referenzprojekt auswählen"
        Me.tsb_PRSUCH.ToolTipText = "Neues Referenzprojekt auswählen"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_XMAL
        '
        Me.tsb_XMAL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_XMAL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_XMAL.Image = CType(resources.GetObject("tsb_XMAL.Image"), System.Drawing.Image)
        Me.tsb_XMAL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_XMAL.Name = "tsb_XMAL"
        Me.tsb_XMAL.Size = New System.Drawing.Size(120, 24)
        Me.tsb_XMAL.Text = "Mehrfachkopien"
        Me.tsb_XMAL.ToolTipText = "Die Ansätze der Quellposition können in x Zielpositionen übertragen werden."
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = Global.BAR.My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 27)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFunktion, Me.tsm_AUF, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(672, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmFunktion
        '
        Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.tsm_PRSUCH, Me.ToolStripSeparator15, Me.tsm_REF, Me.tsm_POS, Me.tsm_TL_, Me.ToolStripSeparator16, Me.tsm_SUEIN, Me.ToolStripSeparator7, Me.tsm_NORM, Me.ToolStripSeparator20, Me.tsm_ENDE, Me.ToolStripSeparator22})
        Me.tsmFunktion.Name = "tsmFunktion"
        Me.tsmFunktion.Size = New System.Drawing.Size(93, 24)
        Me.tsmFunktion.Text = "Funktionen"
        Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(309, 6)
        '
        'tsm_PRSUCH
        '
        Me.tsm_PRSUCH.Name = "tsm_PRSUCH"
        Me.tsm_PRSUCH.Size = New System.Drawing.Size(312, 24)
        Me.tsm_PRSUCH.Text = "&Referenzprojekte"
        Me.tsm_PRSUCH.ToolTipText = "Neues Referenzprojekte definieren oder hinzufügen"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(309, 6)
        '
        'tsm_REF
        '
        Me.tsm_REF.Name = "tsm_REF"
        Me.tsm_REF.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsm_REF.Size = New System.Drawing.Size(312, 24)
        Me.tsm_REF.Text = "In Re&ferenz navigieren"
        '
        'tsm_POS
        '
        Me.tsm_POS.Name = "tsm_POS"
        Me.tsm_POS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_POS.Size = New System.Drawing.Size(312, 24)
        Me.tsm_POS.Text = "In &Positionen navigieren"
        '
        'tsm_TL_
        '
        Me.tsm_TL_.Name = "tsm_TL_"
        Me.tsm_TL_.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.tsm_TL_.Size = New System.Drawing.Size(312, 24)
        Me.tsm_TL_.Text = "In &Teilleistungen navigieren"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(309, 6)
        '
        'tsm_SUEIN
        '
        Me.tsm_SUEIN.Name = "tsm_SUEIN"
        Me.tsm_SUEIN.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsm_SUEIN.Size = New System.Drawing.Size(312, 24)
        Me.tsm_SUEIN.Text = "&Suchbegriff eingeben"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(309, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(312, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(309, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(312, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(309, 6)
        '
        'tsm_AUF
        '
        Me.tsm_AUF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator24, Me.tsm_AUF_PRANZ, Me.tsm_AUF_ROANZ, Me.ToolStripSeparator17})
        Me.tsm_AUF.Name = "tsm_AUF"
        Me.tsm_AUF.Size = New System.Drawing.Size(121, 24)
        Me.tsm_AUF.Text = "Aufsetzen mit..."
        Me.tsm_AUF.ToolTipText = "Beim Starten aufsetzen mit ..."
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(180, 6)
        '
        'tsm_AUF_PRANZ
        '
        Me.tsm_AUF_PRANZ.CheckOnClick = True
        Me.tsm_AUF_PRANZ.Name = "tsm_AUF_PRANZ"
        Me.tsm_AUF_PRANZ.Size = New System.Drawing.Size(183, 24)
        Me.tsm_AUF_PRANZ.Text = "Referenzprojekt"
        '
        'tsm_AUF_ROANZ
        '
        Me.tsm_AUF_ROANZ.CheckOnClick = True
        Me.tsm_AUF_ROANZ.Name = "tsm_AUF_ROANZ"
        Me.tsm_AUF_ROANZ.Size = New System.Drawing.Size(183, 24)
        Me.tsm_AUF_ROANZ.Text = "Positionen"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(180, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator23, Me.tsm_VERDI, Me.tsm_SYNC, Me.tsm_KOA, Me.tsm_HT, Me.tsm_NOTIZ, Me.ToolStripSeparator5, Me.tsm_POLI, Me.ToolStripSeparator18, Me.tsm_UETL, Me.tsm_UEEKT, Me.tsm_EXPAND, Me.ToolStripSeparator4, Me.tsm_TLE, Me.tsm_NFE, Me.ToolStripSeparator12, Me.tsm_PROREF, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(435, 6)
        '
        'tsm_VERDI
        '
        Me.tsm_VERDI.CheckOnClick = True
        Me.tsm_VERDI.Name = "tsm_VERDI"
        Me.tsm_VERDI.Size = New System.Drawing.Size(438, 24)
        Me.tsm_VERDI.Text = "&Verdichtung Geräte"
        Me.tsm_VERDI.ToolTipText = "Aktiviert: Bei der Anzeige der EKT's werden Gerätekosten zu einer Zeile verdichte" &
    "t"
        '
        'tsm_SYNC
        '
        Me.tsm_SYNC.CheckOnClick = True
        Me.tsm_SYNC.Name = "tsm_SYNC"
        Me.tsm_SYNC.Size = New System.Drawing.Size(438, 24)
        Me.tsm_SYNC.Text = "Interne &Geräteverbindungen entfernen"
        Me.tsm_SYNC.ToolTipText = "Aktiviert: Beim Kopieren von Gerätekosten werden die 'internen' Gerätenummern ent" &
    "fernt"
        '
        'tsm_KOA
        '
        Me.tsm_KOA.CheckOnClick = True
        Me.tsm_KOA.Name = "tsm_KOA"
        Me.tsm_KOA.Size = New System.Drawing.Size(438, 24)
        Me.tsm_KOA.Text = "Kein Hinweis bei fehlender Kostenart"
        Me.tsm_KOA.ToolTipText = "Aktiviert: Bei der Anzeige der Positionen aus dem Referenzprojekt werden fehlende " &
    "Kostenarten nicht angezeigt."
        '
        'tsm_HT
        '
        Me.tsm_HT.CheckOnClick = True
        Me.tsm_HT.Name = "tsm_HT"
        Me.tsm_HT.Size = New System.Drawing.Size(438, 24)
        Me.tsm_HT.Text = "Kein Anzeige von Hinweistextpositionen"
        Me.tsm_HT.ToolTipText = "Aktiviert: Hinweistextpositionen werden überlesen."
        '
        'tsm_NOTIZ
        '
        Me.tsm_NOTIZ.CheckOnClick = True
        Me.tsm_NOTIZ.Name = "tsm_NOTIZ"
        Me.tsm_NOTIZ.Size = New System.Drawing.Size(438, 24)
        Me.tsm_NOTIZ.Text = "Beim Kopieren aller TL: Notiz-->Zwischenablage"
        Me.tsm_NOTIZ.ToolTipText = "Aktiviert: Beim Kopieren aller TL wird eine vorhandene Positionsnotiz in die Zwis" &
    "chenablage kopiert."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(435, 6)
        '
        'tsm_POLI
        '
        Me.tsm_POLI.CheckOnClick = True
        Me.tsm_POLI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator93, Me.tscb_POLI, Me.ToolStripSeparator94})
        Me.tsm_POLI.Name = "tsm_POLI"
        Me.tsm_POLI.Size = New System.Drawing.Size(438, 24)
        Me.tsm_POLI.Text = "Anzeige LV als Liste"
        Me.tsm_POLI.ToolTipText = "Aktiviert: Das LV wird generell als Liste angezeigt."
        '
        'ToolStripSeparator93
        '
        Me.ToolStripSeparator93.Name = "ToolStripSeparator93"
        Me.ToolStripSeparator93.Size = New System.Drawing.Size(257, 6)
        '
        'tscb_POLI
        '
        Me.tscb_POLI.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tscb_POLI.Items.AddRange(New Object() {"Beige", "Blau", "Dunkelrot", "Gelb", "Grün", "Rot", "Standard"})
        Me.tscb_POLI.Name = "tscb_POLI"
        Me.tscb_POLI.Size = New System.Drawing.Size(200, 27)
        Me.tscb_POLI.Sorted = True
        Me.tscb_POLI.Text = "LV"
        Me.tscb_POLI.ToolTipText = "Hintergrundfarbe der aktiven Position."
        '
        'ToolStripSeparator94
        '
        Me.ToolStripSeparator94.Name = "ToolStripSeparator94"
        Me.ToolStripSeparator94.Size = New System.Drawing.Size(257, 6)
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(435, 6)
        '
        'tsm_UETL
        '
        Me.tsm_UETL.CheckOnClick = True
        Me.tsm_UETL.Name = "tsm_UETL"
        Me.tsm_UETL.Size = New System.Drawing.Size(438, 24)
        Me.tsm_UETL.Text = "Anzeige TL: Überschrift anzeigen"
        '
        'tsm_UEEKT
        '
        Me.tsm_UEEKT.CheckOnClick = True
        Me.tsm_UEEKT.Name = "tsm_UEEKT"
        Me.tsm_UEEKT.Size = New System.Drawing.Size(438, 24)
        Me.tsm_UEEKT.Text = "Anzeige EKT: Überschrift anzeigen"
        '
        'tsm_EXPAND
        '
        Me.tsm_EXPAND.CheckOnClick = True
        Me.tsm_EXPAND.Name = "tsm_EXPAND"
        Me.tsm_EXPAND.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_EXPAND.Size = New System.Drawing.Size(438, 24)
        Me.tsm_EXPAND.Text = "Alle EKT's aller TL [nicht] anzeigen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(435, 6)
        '
        'tsm_TLE
        '
        Me.tsm_TLE.CheckOnClick = True
        Me.tsm_TLE.Name = "tsm_TLE"
        Me.tsm_TLE.Size = New System.Drawing.Size(438, 24)
        Me.tsm_TLE.Text = "Zu kopierende TL immer anfügen"
        Me.tsm_TLE.ToolTipText = "Aktiviert: Die kopierenden TL werden in der Zielposition an bereits vorhandene TL" &
    " angefügt."
        '
        'tsm_NFE
        '
        Me.tsm_NFE.CheckOnClick = True
        Me.tsm_NFE.Name = "tsm_NFE"
        Me.tsm_NFE.Size = New System.Drawing.Size(438, 24)
        Me.tsm_NFE.Text = "Nach dem Kopieren: Ausblenden"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(435, 6)
        '
        'tsm_PROREF
        '
        Me.tsm_PROREF.CheckOnClick = True
        Me.tsm_PROREF.Name = "tsm_PROREF"
        Me.tsm_PROREF.Size = New System.Drawing.Size(438, 24)
        Me.tsm_PROREF.Text = "Bei Programmstart : Referenzprojekt=Aktuelles Projekt"
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(438, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(438, 24)
        Me.tsm_TT.Text = "Quicktipps anzeigen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(435, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator25, Me.tsm_INFO, Me.ToolStripSeparator8, Me.tsm_FAVI, Me.ToolStripSeparator10})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(28, 24)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_INFO
        '
        Me.tsm_INFO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator102, Me.tsm_INFO_I, Me.ToolStripSeparator103, Me.tsm_I_Valnolio, Me.ToolStripSeparator104, Me.tsm_I_Miberen, Me.tsm_I_Fenrivia, Me.ToolStripSeparator105, Me.tsm_I_Beck, Me.ToolStripSeparator106})
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator102
        '
        Me.ToolStripSeparator102.Name = "ToolStripSeparator102"
        Me.ToolStripSeparator102.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_INFO_I
        '
        Me.tsm_INFO_I.Image = Global.BAR.My.Resources.Resources.about_16
        Me.tsm_INFO_I.Name = "tsm_INFO_I"
        Me.tsm_INFO_I.Size = New System.Drawing.Size(459, 24)
        Me.tsm_INFO_I.Text = "Programminformation"
        '
        'ToolStripSeparator103
        '
        Me.ToolStripSeparator103.Name = "ToolStripSeparator103"
        Me.ToolStripSeparator103.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Valnolio
        '
        Me.tsm_I_Valnolio.Image = CType(resources.GetObject("tsm_I_Valnolio.Image"), System.Drawing.Image)
        Me.tsm_I_Valnolio.Name = "tsm_I_Valnolio"
        Me.tsm_I_Valnolio.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Valnolio.Text = "EDV-Service Musterstadt · 00000 00 000 · www.service.example/"
        Me.tsm_I_Valnolio.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator104
        '
        Me.ToolStripSeparator104.Name = "ToolStripSeparator104"
        Me.ToolStripSeparator104.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Miberen
        '
        Me.tsm_I_Miberen.Image = CType(resources.GetObject("tsm_I_Miberen.Image"), System.Drawing.Image)
        Me.tsm_I_Miberen.Name = "tsm_I_Miberen"
        Me.tsm_I_Miberen.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Miberen.Text = "M. Muster · 0000 000000 · kontakt@entwickler.example"
        Me.tsm_I_Miberen.ToolTipText = "Bauauftragsrechnung"
        '
        'tsm_I_Fenrivia
        '
        Me.tsm_I_Fenrivia.Image = CType(resources.GetObject("tsm_I_Fenrivia.Image"), System.Drawing.Image)
        Me.tsm_I_Fenrivia.Name = "tsm_I_Fenrivia"
        Me.tsm_I_Fenrivia.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Fenrivia.Text = "M. Beispiel · 00000 00000 · m_beispiel@service.example"
        Me.tsm_I_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        '
        'ToolStripSeparator105
        '
        Me.ToolStripSeparator105.Name = "ToolStripSeparator105"
        Me.ToolStripSeparator105.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Beck
        '
        Me.tsm_I_Beck.Image = CType(resources.GetObject("tsm_I_Beck.Image"), System.Drawing.Image)
        Me.tsm_I_Beck.Name = "tsm_I_Beck"
        Me.tsm_I_Beck.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Beck.Text = "U. Mustermann · 00000 0000000 · u_mustermann@service.example"
        Me.tsm_I_Beck.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator106
        '
        Me.ToolStripSeparator106.Name = "ToolStripSeparator106"
        Me.ToolStripSeparator106.Size = New System.Drawing.Size(456, 6)
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(157, 6)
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
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(511, 781)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(150, 25)
        Me.F8.TabIndex = 17
        Me.F8.Text = "F8:  Alle TL kopieren"
        UltraToolTipInfo30.ToolTipText = "Alle TL der angezeigten Position werden in die Zielposition kopiert"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo30)
        Me.F8.UseVisualStyleBackColor = False
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.Location = New System.Drawing.Point(181, 781)
        Me.F3.Margin = New System.Windows.Forms.Padding(4)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(180, 25)
        Me.F3.TabIndex = 15
        Me.F3.Text = "F3: Mark. TL kopieren"
        UltraToolTipInfo17.ToolTipText = "Die markierten TL kopieren [=Doppelklick auf TL]"
        Me.UTOOLTIP.SetUltraToolTip(Me.F3, UltraToolTipInfo17)
        '
        'ANZ_EP
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance2.TextHAlignAsString = "Right"
        Me.ANZ_EP.Appearance = Appearance2
        Me.ANZ_EP.AutoSize = False
        Me.ANZ_EP.BackColor = System.Drawing.Color.White
        Me.ANZ_EP.Dock = System.Windows.Forms.DockStyle.Top
        Me.ANZ_EP.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ANZ_EP.iBSAutoSelect = False
        Me.ANZ_EP.iBSFNr = 0
        Me.ANZ_EP.iBSMerkmal01 = Nothing
        Me.ANZ_EP.iBSMerkmal02 = Nothing
        Me.ANZ_EP.iBSPruefStatus = Nothing
        Me.ANZ_EP.iBSSMOD_ok = False
        Me.ANZ_EP.Location = New System.Drawing.Point(0, 0)
        Me.ANZ_EP.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_EP.Name = "ANZ_EP"
        Me.ANZ_EP.ReadOnly = True
        Me.ANZ_EP.Size = New System.Drawing.Size(259, 25)
        Me.ANZ_EP.TabIndex = 299
        UltraToolTipInfo4.ToolTipText = "EP der Quellposition"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_EP, UltraToolTipInfo4)
        '
        'ANZ_LV
        '
        Appearance3.BackColor = System.Drawing.Color.White
        Appearance3.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance3.TextHAlignAsString = "Right"
        Me.ANZ_LV.Appearance = Appearance3
        Me.ANZ_LV.AutoSize = False
        Me.ANZ_LV.BackColor = System.Drawing.Color.White
        Me.ANZ_LV.Dock = System.Windows.Forms.DockStyle.Top
        Me.ANZ_LV.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ANZ_LV.iBSAutoSelect = False
        Me.ANZ_LV.iBSFNr = 0
        Me.ANZ_LV.iBSMerkmal01 = Nothing
        Me.ANZ_LV.iBSMerkmal02 = Nothing
        Me.ANZ_LV.iBSPruefStatus = Nothing
        Me.ANZ_LV.iBSSMOD_ok = False
        Me.ANZ_LV.Location = New System.Drawing.Point(0, 25)
        Me.ANZ_LV.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_LV.Name = "ANZ_LV"
        Me.ANZ_LV.ReadOnly = True
        Me.ANZ_LV.Size = New System.Drawing.Size(259, 25)
        Me.ANZ_LV.TabIndex = 300
        UltraToolTipInfo5.ToolTipText = "LV Menge der Quellposition"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_LV, UltraToolTipInfo5)
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.Location = New System.Drawing.Point(5, 251)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(315, 24)
        Me.SUEIN.TabIndex = 308
        UltraToolTipInfo24.ToolTipText = "Suchen in Positionen, TL und EKT's in allen Referenz-LV's nach eingegebenem Such" &
    "begriff [keine Berücksichtigung von Groß- bzw. Kleinschreibung]"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo24)
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = Global.BAR.My.Resources.Resources.forwd_16
        Me.B_SUCH.Location = New System.Drawing.Point(320, 251)
        Me.B_SUCH.Margin = New System.Windows.Forms.Padding(4)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(35, 24)
        Me.B_SUCH.TabIndex = 309
        UltraToolTipInfo25.ToolTipText = "Suchen nach dem eingegebenen Suchbegriff [in allen Positionen der Referenzprojekt" &
    "e]"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo25)
        Me.B_SUCH.UseVisualStyleBackColor = True
        '
        'cnm218
        '
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(169, 160)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = Global.BAR.My.Resources.Resources.calc_32
        Me.cnm218_Rechner.Name = "cnm218_Rechner"
        Me.cnm218_Rechner.Size = New System.Drawing.Size(168, 24)
        Me.cnm218_Rechner.Text = "Rechner"
        '
        'cnm218_Editor
        '
        Me.cnm218_Editor.Name = "cnm218_Editor"
        Me.cnm218_Editor.Size = New System.Drawing.Size(168, 24)
        Me.cnm218_Editor.Text = "Editor"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(165, 6)
        '
        'cnm_CUT
        '
        Me.cnm_CUT.Image = Global.BAR.My.Resources.Resources.cut_32
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(168, 24)
        Me.cnm_CUT.Text = "Ausschneiden"
        '
        'cnm_COPY
        '
        Me.cnm_COPY.Image = Global.BAR.My.Resources.Resources.copy_32
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(168, 24)
        Me.cnm_COPY.Text = "Kopieren"
        '
        'cnm_PASTE
        '
        Me.cnm_PASTE.Image = Global.BAR.My.Resources.Resources.docs_32
        Me.cnm_PASTE.Name = "cnm_PASTE"
        Me.cnm_PASTE.Size = New System.Drawing.Size(168, 24)
        Me.cnm_PASTE.Text = "Einfügen"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(165, 6)
        '
        'tsmFernwartung
        '
        Me.tsmFernwartung.Name = "tsmFernwartung"
        Me.tsmFernwartung.Size = New System.Drawing.Size(168, 24)
        Me.tsmFernwartung.Text = "Fernwartung"
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 1104)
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
        Me.F7.Location = New System.Drawing.Point(361, 781)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(150, 25)
        Me.F7.TabIndex = 16
        Me.F7.Text = "F7: Ende"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SPLITTER_HOR)
        Me.Panel1.Location = New System.Drawing.Point(0, 60)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(663, 710)
        Me.Panel1.TabIndex = 283
        '
        'SPLITTER_HOR
        '
        Me.SPLITTER_HOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HOR.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HOR.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_HOR.Name = "SPLITTER_HOR"
        Me.SPLITTER_HOR.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HOR.Panel1
        '
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.PRANZ)
        '
        'SPLITTER_HOR.Panel2
        '
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.SPLITTER_HOU)
        Me.SPLITTER_HOR.Size = New System.Drawing.Size(661, 708)
        Me.SPLITTER_HOR.SplitterDistance = 159
        Me.SPLITTER_HOR.SplitterWidth = 5
        Me.SPLITTER_HOR.TabIndex = 0
        '
        'PRANZ
        '
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PRANZ.DisplayLayout.Appearance = Appearance6
        Me.PRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance7.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance7.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.GroupByBox.Appearance = Appearance7
        Appearance21.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance21
        Me.PRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance1.BackColor2 = System.Drawing.SystemColors.Control
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance1
        Me.PRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance8
        Appearance9.BackColor = System.Drawing.SystemColors.Highlight
        Appearance9.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance9
        Me.PRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance10
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Appearance11.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PRANZ.DisplayLayout.Override.CellAppearance = Appearance11
        Me.PRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance12.BackColor = System.Drawing.SystemColors.Control
        Appearance12.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance12.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance12.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance12
        Appearance13.TextHAlignAsString = "Left"
        Me.PRANZ.DisplayLayout.Override.HeaderAppearance = Appearance13
        Me.PRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.Color.Silver
        Me.PRANZ.DisplayLayout.Override.RowAppearance = Appearance14
        Me.PRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance15
        Me.PRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PRANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PRANZ.iBSHilfe_Einsprung = Nothing
        Me.PRANZ.iBSMerkmal01 = Nothing
        Me.PRANZ.iBSMerkmal02 = Nothing
        Me.PRANZ.Location = New System.Drawing.Point(0, 0)
        Me.PRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PRANZ.Name = "PRANZ"
        Me.PRANZ.Size = New System.Drawing.Size(661, 159)
        Me.PRANZ.TabIndex = 299
        '
        'SPLITTER_HOU
        '
        Me.SPLITTER_HOU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HOU.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HOU.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_HOU.Name = "SPLITTER_HOU"
        Me.SPLITTER_HOU.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HOU.Panel1
        '
        Me.SPLITTER_HOU.Panel1.Controls.Add(Me.SPLITTER_VER)
        '
        'SPLITTER_HOU.Panel2
        '
        Me.SPLITTER_HOU.Panel2.Controls.Add(Me.OZANZ)
        Me.SPLITTER_HOU.Panel2.Controls.Add(Me.TLEKT)
        Me.SPLITTER_HOU.Size = New System.Drawing.Size(661, 544)
        Me.SPLITTER_HOU.SplitterDistance = 280
        Me.SPLITTER_HOU.SplitterWidth = 5
        Me.SPLITTER_HOU.TabIndex = 0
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
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.CB_UEBALL)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.B_SUCH)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SUEIN)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.ROANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_LTNO)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.LB_TL_FAK)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.TL_FAK)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.ANZ_LV)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.ANZ_EP)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(661, 280)
        Me.SPLITTER_VER.SplitterDistance = 395
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 0
        '
        'CB_UEBALL
        '
        Me.CB_UEBALL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_UEBALL.iBSMerkmal01 = Nothing
        Me.CB_UEBALL.iBSMerkmal02 = Nothing
        Me.CB_UEBALL.Location = New System.Drawing.Point(363, 251)
        Me.CB_UEBALL.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_UEBALL.Name = "CB_UEBALL"
        Me.CB_UEBALL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_UEBALL.Size = New System.Drawing.Size(21, 24)
        Me.CB_UEBALL.TabIndex = 463
        UltraToolTipInfo27.ToolTipText = "Aktiviert: Es wird in 'allen' Projekten nach Positionen mit diesem Suchbegriff ge" &
    "sucht und nicht nur in den Referenzprojekten."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_UEBALL, UltraToolTipInfo27)
        Me.CB_UEBALL.UseVisualStyleBackColor = True
        '
        'ROANZ
        '
        Me.ROANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ROANZ.DisplayLayout.Appearance = Appearance17
        Me.ROANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ROANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance18.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.ROANZ.DisplayLayout.GroupByBox.Appearance = Appearance18
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ROANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance19
        Me.ROANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance20.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance20.BackColor2 = System.Drawing.SystemColors.Control
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance20.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ROANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance20
        Me.ROANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.ROANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ROANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance23
        Appearance24.BackColor = System.Drawing.SystemColors.Highlight
        Appearance24.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ROANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance24
        Me.ROANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ROANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Me.ROANZ.DisplayLayout.Override.CardAreaAppearance = Appearance25
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Appearance26.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ROANZ.DisplayLayout.Override.CellAppearance = Appearance26
        Me.ROANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ROANZ.DisplayLayout.Override.CellPadding = 0
        Appearance27.BackColor = System.Drawing.SystemColors.Control
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.ROANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance27
        Appearance28.TextHAlignAsString = "Left"
        Me.ROANZ.DisplayLayout.Override.HeaderAppearance = Appearance28
        Me.ROANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ROANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.BorderColor = System.Drawing.Color.Silver
        Me.ROANZ.DisplayLayout.Override.RowAppearance = Appearance29
        Me.ROANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ROANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance30
        Me.ROANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ROANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ROANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ROANZ.iBSHilfe_Einsprung = Nothing
        Me.ROANZ.iBSMerkmal01 = Nothing
        Me.ROANZ.iBSMerkmal02 = Nothing
        Me.ROANZ.Location = New System.Drawing.Point(0, 0)
        Me.ROANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ROANZ.Name = "ROANZ"
        Me.ROANZ.Size = New System.Drawing.Size(390, 243)
        Me.ROANZ.TabIndex = 18
        '
        'GB_LTNO
        '
        Me.GB_LTNO.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_LTNO.Controls.Add(Me.SPLITTER_LTN)
        Me.GB_LTNO.iBSHilfe_Einsprung = Nothing
        Me.GB_LTNO.iBSMerkmal01 = Nothing
        Me.GB_LTNO.iBSMerkmal02 = Nothing
        Me.GB_LTNO.Location = New System.Drawing.Point(4, 55)
        Me.GB_LTNO.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_LTNO.Name = "GB_LTNO"
        Me.GB_LTNO.Size = New System.Drawing.Size(239, 190)
        Me.GB_LTNO.TabIndex = 883
        '
        'SPLITTER_LTN
        '
        Me.SPLITTER_LTN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_LTN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_LTN.Location = New System.Drawing.Point(3, 3)
        Me.SPLITTER_LTN.Name = "SPLITTER_LTN"
        '
        'SPLITTER_LTN.Panel1
        '
        Me.SPLITTER_LTN.Panel1.Controls.Add(Me.LTANZ)
        '
        'SPLITTER_LTN.Panel2
        '
        Me.SPLITTER_LTN.Panel2.Controls.Add(Me.NOTIZ)
        Me.SPLITTER_LTN.Size = New System.Drawing.Size(233, 184)
        Me.SPLITTER_LTN.SplitterDistance = 110
        Me.SPLITTER_LTN.TabIndex = 882
        '
        'LTANZ
        '
        Me.LTANZ.AcceptsReturn = True
        Me.LTANZ.AcceptsTab = True
        Me.LTANZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LTANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LTANZ.iBSAutoSelect = False
        Me.LTANZ.iBSDisplayFormat = Nothing
        Me.LTANZ.iBSFNr = 0
        Me.LTANZ.iBSMerkmal01 = Nothing
        Me.LTANZ.iBSMerkmal02 = Nothing
        Me.LTANZ.iBSPruefStatus = Nothing
        Me.LTANZ.iBSSMOD_ok = False
        Me.LTANZ.Location = New System.Drawing.Point(0, 0)
        Me.LTANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.LTANZ.Multiline = True
        Me.LTANZ.Name = "LTANZ"
        Me.LTANZ.ReadOnly = True
        Me.LTANZ.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.LTANZ.Size = New System.Drawing.Size(108, 182)
        Me.LTANZ.TabIndex = 298
        '
        'NOTIZ
        '
        Appearance40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Appearance40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.NOTIZ.Appearance = Appearance40
        Me.NOTIZ.AutoSize = False
        Me.NOTIZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NOTIZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NOTIZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NOTIZ.iBSAutoSelect = False
        Me.NOTIZ.iBSFNr = 0
        Me.NOTIZ.iBSMerkmal01 = Nothing
        Me.NOTIZ.iBSMerkmal02 = Nothing
        Me.NOTIZ.iBSPruefStatus = Nothing
        Me.NOTIZ.iBSSMOD_ok = False
        Me.NOTIZ.Location = New System.Drawing.Point(0, 0)
        Me.NOTIZ.Margin = New System.Windows.Forms.Padding(4)
        Me.NOTIZ.Multiline = True
        Me.NOTIZ.Name = "NOTIZ"
        Me.NOTIZ.ReadOnly = True
        Me.NOTIZ.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.NOTIZ.Size = New System.Drawing.Size(117, 182)
        Me.NOTIZ.TabIndex = 11
        '
        'LB_TL_FAK
        '
        Me.LB_TL_FAK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LB_TL_FAK.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_TL_FAK.iBSMerkmal01 = Nothing
        Me.LB_TL_FAK.iBSMerkmal02 = Nothing
        Me.LB_TL_FAK.Location = New System.Drawing.Point(48, 251)
        Me.LB_TL_FAK.Name = "LB_TL_FAK"
        Me.LB_TL_FAK.Size = New System.Drawing.Size(90, 25)
        Me.LB_TL_FAK.TabIndex = 302
        Me.LB_TL_FAK.Text = "Faktor TL"
        Me.LB_TL_FAK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TL_FAK
        '
        Me.TL_FAK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance41.BackColor = System.Drawing.Color.White
        Appearance41.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance41.TextHAlignAsString = "Right"
        Me.TL_FAK.Appearance = Appearance41
        Me.TL_FAK.AutoSize = False
        Me.TL_FAK.BackColor = System.Drawing.Color.White
        Me.TL_FAK.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TL_FAK.iBSAutoSelect = False
        Me.TL_FAK.iBSFNr = 0
        Me.TL_FAK.iBSMerkmal01 = Nothing
        Me.TL_FAK.iBSMerkmal02 = Nothing
        Me.TL_FAK.iBSPruefStatus = Nothing
        Me.TL_FAK.iBSSMOD_ok = False
        Me.TL_FAK.Location = New System.Drawing.Point(138, 251)
        Me.TL_FAK.Margin = New System.Windows.Forms.Padding(4)
        Me.TL_FAK.Name = "TL_FAK"
        Me.TL_FAK.Size = New System.Drawing.Size(100, 25)
        Me.TL_FAK.TabIndex = 301
        UltraToolTipInfo36.ToolTipText = "Mit diesem Faktor werden die zu kopierenden TL multipliziert."
        UltraToolTipInfo36.ToolTipTitle = "Faktor"
        Me.UTOOLTIP.SetUltraToolTip(Me.TL_FAK, UltraToolTipInfo36)
        '
        'OZANZ
        '
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance32
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance33.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance33
        Appearance34.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance34
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance35.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance35.BackColor2 = System.Drawing.SystemColors.Control
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance35.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance35
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance36
        Appearance37.BackColor = System.Drawing.SystemColors.Highlight
        Appearance37.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance37
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance38
        Appearance39.BorderColor = System.Drawing.Color.Silver
        Appearance39.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance39
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance42.BackColor = System.Drawing.SystemColors.Control
        Appearance42.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance42.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance42.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance42
        Appearance43.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance43
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance44
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance45.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance45
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.Location = New System.Drawing.Point(0, 0)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(661, 259)
        Me.OZANZ.TabIndex = 7
        Me.OZANZ.Visible = False
        '
        'TLEKT
        '
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Appearance46.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.TLEKT.DisplayLayout.Appearance = Appearance46
        Me.TLEKT.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.TLEKT.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance47.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance47.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance47.BorderColor = System.Drawing.SystemColors.Window
        Me.TLEKT.DisplayLayout.GroupByBox.Appearance = Appearance47
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TLEKT.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance16
        Me.TLEKT.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance31.BackColor2 = System.Drawing.SystemColors.Control
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TLEKT.DisplayLayout.GroupByBox.PromptAppearance = Appearance31
        Me.TLEKT.DisplayLayout.MaxColScrollRegions = 1
        Me.TLEKT.DisplayLayout.MaxRowScrollRegions = 1
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Appearance22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TLEKT.DisplayLayout.Override.ActiveCellAppearance = Appearance22
        Appearance5.BackColor = System.Drawing.SystemColors.Highlight
        Appearance5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.TLEKT.DisplayLayout.Override.ActiveRowAppearance = Appearance5
        Me.TLEKT.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.TLEKT.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance48.BackColor = System.Drawing.SystemColors.Window
        Me.TLEKT.DisplayLayout.Override.CardAreaAppearance = Appearance48
        Appearance49.BorderColor = System.Drawing.Color.Silver
        Appearance49.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.TLEKT.DisplayLayout.Override.CellAppearance = Appearance49
        Me.TLEKT.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.TLEKT.DisplayLayout.Override.CellPadding = 0
        Appearance50.BackColor = System.Drawing.SystemColors.Control
        Appearance50.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance50.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance50.BorderColor = System.Drawing.SystemColors.Window
        Me.TLEKT.DisplayLayout.Override.GroupByRowAppearance = Appearance50
        Appearance51.TextHAlignAsString = "Left"
        Me.TLEKT.DisplayLayout.Override.HeaderAppearance = Appearance51
        Me.TLEKT.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.TLEKT.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance52.BackColor = System.Drawing.SystemColors.Window
        Appearance52.BorderColor = System.Drawing.Color.Silver
        Me.TLEKT.DisplayLayout.Override.RowAppearance = Appearance52
        Me.TLEKT.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance53.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TLEKT.DisplayLayout.Override.TemplateAddRowAppearance = Appearance53
        Me.TLEKT.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.TLEKT.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.TLEKT.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.TLEKT.iBSHilfe_Einsprung = Nothing
        Me.TLEKT.iBSMerkmal01 = Nothing
        Me.TLEKT.iBSMerkmal02 = Nothing
        Me.TLEKT.Location = New System.Drawing.Point(0, 0)
        Me.TLEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.TLEKT.Name = "TLEKT"
        Me.TLEKT.Size = New System.Drawing.Size(497, 146)
        Me.TLEKT.TabIndex = 6
        Me.TLEKT.Visible = False
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(13, 781)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(100, 25)
        Me.UPB.TabIndex = 300
        Me.UPB.Text = "[Formatted]"
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(31, 781)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(150, 25)
        Me.F2.TabIndex = 284
        Me.F2.Text = "F2:Ausblenden"
        UltraToolTipInfo41.ToolTipText = "Ausblenden [Minimieren] des TL Explorers."
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo41)
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'KABEX215
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(672, 853)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.F8)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KABEX215"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABEX215 - TeilleistungsEXplorer"
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_LV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.ResumeLayout(False)
        CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOU.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOU.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HOU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOU.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.PerformLayout()
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.ROANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_LTNO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_LTNO.ResumeLayout(False)
        Me.SPLITTER_LTN.Panel1.ResumeLayout(False)
        Me.SPLITTER_LTN.Panel1.PerformLayout()
        Me.SPLITTER_LTN.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_LTN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_LTN.ResumeLayout(False)
        CType(Me.NOTIZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TL_FAK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TLEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
