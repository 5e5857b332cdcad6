Partial Class KASFT001
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Sie kann mit dem Windows Form-Designer bearbeitet werden.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KASFT001))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übergabe und Anzeige in Excel/PDF", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Stichwörtern", Infragistics.Win.ToolTipImage.Default, "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Starten der Suche. Keine Eingabe: Es wird alles angezeigt.", Infragistics.Win.ToolTipImage.Default, "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Bauakte", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den vorigen Datensatz anzeigen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den nächsten Datensatz anzeigen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Exportieren nach Excel oder PDF (--> Option: Exportart).", Infragistics.Win.ToolTipImage.Default, "Export", Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_380 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_PANRELI = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.H_BAUAKTE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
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
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.Panel_LI = New System.Windows.Forms.Panel()
        Me.FAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel_RE = New System.Windows.Forms.Panel()
        Me.GB_KA_NR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.H_NUMMER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_ALG = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox5 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_BAUAKTE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.LB_BAUAKTE = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KUERZEL_WE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.PR_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UV_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.SD_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GW_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.US_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ZB_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.EH_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.TL_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LO_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GE_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.MA_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KT_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KA_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.PA_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ST_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.FA_FIRMA_EIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KOMMENTAR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.FBD = New System.Windows.Forms.FolderBrowserDialog()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_BAUAKTE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        Me.Panel_LI.SuspendLayout()
        CType(Me.FAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_RE.SuspendLayout()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_KA_NR.SuspendLayout()
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ALG.SuspendLayout()
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KUERZEL_WE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PR_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UV_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SD_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GW_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.US_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZB_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EH_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TL_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LO_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GE_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MA_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KT_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PA_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FA_FIRMA_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KOMMENTAR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsb_380, Me.ToolStripSeparator15, Me.tsb_CALC, Me.ToolStripSeparator16, Me.tsb_EDITOR, Me.ToolStripSeparator17, Me.tsbHardCopy, Me.ToolStripSeparator12, Me.tsb_QUICKY, Me.ToolStripSeparator7, Me.ToolStripSeparator24, Me.tsb_PANRELI, Me.ToolStripSeparator26, Me.tsb_NORM, Me.ToolStripSeparator22})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_380
        '
        Me.tsb_380.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_380.Image = CType(resources.GetObject("tsb_380.Image"), System.Drawing.Image)
        Me.tsb_380.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_380.Name = "tsb_380"
        Me.tsb_380.Size = New System.Drawing.Size(23, 22)
        Me.tsb_380.Text = "Drucken"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = CType(resources.GetObject("tsb_EDITOR.Image"), System.Drawing.Image)
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_PANRELI
        '
        Me.tsb_PANRELI.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_PANRELI.CheckOnClick = True
        Me.tsb_PANRELI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_PANRELI.Image = My.Resources.Resources.redo_16
        Me.tsb_PANRELI.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_PANRELI.Name = "tsb_PANRELI"
        Me.tsb_PANRELI.Size = New System.Drawing.Size(23, 22)
        Me.tsb_PANRELI.ToolTipText = "Vertauschen: Liste <> Anzeige"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 25)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1272, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_QUICKY, Me.ToolStripSeparator19, Me.tsm_NORM, Me.ToolStripSeparator20, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(269, 24)
        Me.tsm_EXCEL.Text = "Export --> Excel|PDF"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(269, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(269, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(269, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator8})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator18, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator11})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(228, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(220, 6)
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
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(228, 24)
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
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(228, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(228, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(228, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator23, Me.tsm_INFO, Me.ToolStripSeparator4, Me.tsm_FAVI, Me.ToolStripSeparator5})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(28, 24)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(157, 6)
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
        'H_BAUAKTE
        '
        Me.H_BAUAKTE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.H_BAUAKTE.AutoSize = False
        Me.H_BAUAKTE.iBSAutoSelect = False
        Me.H_BAUAKTE.iBSFNr = 0
        Me.H_BAUAKTE.iBSMerkmal01 = Nothing
        Me.H_BAUAKTE.iBSMerkmal02 = Nothing
        Me.H_BAUAKTE.iBSPruefStatus = Nothing
        Me.H_BAUAKTE.iBSSMOD_ok = False
        Me.H_BAUAKTE.Location = New System.Drawing.Point(165, 400)
        Me.H_BAUAKTE.MaxLength = 255
        Me.H_BAUAKTE.Name = "H_BAUAKTE"
        Me.H_BAUAKTE.Size = New System.Drawing.Size(400, 25)
        Me.H_BAUAKTE.TabIndex = 329
        Me.tipFTaste.SetToolTip(Me.H_BAUAKTE, "In dieses Verzeichnis werden die Listen des angezeigten Projektes gespeichert")
        Me.H_BAUAKTE.WordWrap = False
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(996, 646)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 25)
        Me.F8.TabIndex = 50
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo1.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F8.UseVisualStyleBackColor = False
        '
        'B_EXCEL
        '
        Me.B_EXCEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_EXCEL.Image = CType(resources.GetObject("B_EXCEL.Image"), System.Drawing.Image)
        Me.B_EXCEL.Location = New System.Drawing.Point(516, 545)
        Me.B_EXCEL.Margin = New System.Windows.Forms.Padding(4)
        Me.B_EXCEL.Name = "B_EXCEL"
        Me.B_EXCEL.Size = New System.Drawing.Size(29, 25)
        Me.B_EXCEL.TabIndex = 58
        UltraToolTipInfo3.ToolTipText = "Übergabe und Anzeige in Excel/PDF"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EXCEL, UltraToolTipInfo3)
        Me.B_EXCEL.UseVisualStyleBackColor = True
        '
        'cnm218
        '
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(169, 160)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = My.Resources.Resources.calc_32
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
        Me.cnm_CUT.Image = My.Resources.Resources.cut_32
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(168, 24)
        Me.cnm_CUT.Text = "Ausschneiden"
        '
        'cnm_COPY
        '
        Me.cnm_COPY.Image = My.Resources.Resources.copy_32
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(168, 24)
        Me.cnm_COPY.Text = "Kopieren"
        '
        'cnm_PASTE
        '
        Me.cnm_PASTE.Image = My.Resources.Resources.docs_32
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
        Me.START_GE.Location = New System.Drawing.Point(344, 945)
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
        Me.F7.Location = New System.Drawing.Point(863, 646)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(133, 25)
        Me.F7.TabIndex = 51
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
        Me.Panel1.Size = New System.Drawing.Size(1272, 580)
        Me.Panel1.TabIndex = 295
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_VER.Location = New System.Drawing.Point(1, 1)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.Panel_LI)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.Panel_RE)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1268, 578)
        Me.SPLITTER_VER.SplitterDistance = 550
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'Panel_LI
        '
        Me.Panel_LI.Controls.Add(Me.FAANZ)
        Me.Panel_LI.Controls.Add(Me.SUEIN)
        Me.Panel_LI.Controls.Add(Me.B_EXCEL)
        Me.Panel_LI.Controls.Add(Me.B_SUCH)
        Me.Panel_LI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_LI.Location = New System.Drawing.Point(0, 0)
        Me.Panel_LI.Name = "Panel_LI"
        Me.Panel_LI.Size = New System.Drawing.Size(546, 574)
        Me.Panel_LI.TabIndex = 818
        '
        'FAANZ
        '
        Me.FAANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.FAANZ.DisplayLayout.Appearance = Appearance24
        Me.FAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.FAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance25.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance25.BorderColor = System.Drawing.SystemColors.Window
        Me.FAANZ.DisplayLayout.GroupByBox.Appearance = Appearance25
        Appearance26.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance26
        Me.FAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance27.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance27.BackColor2 = System.Drawing.SystemColors.Control
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.FAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance27
        Me.FAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.FAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance28
        Appearance29.BackColor = System.Drawing.SystemColors.Highlight
        Appearance29.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.FAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance29
        Me.FAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.FAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Me.FAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance30
        Appearance31.BorderColor = System.Drawing.Color.Silver
        Appearance31.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.FAANZ.DisplayLayout.Override.CellAppearance = Appearance31
        Me.FAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.FAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance32.BackColor = System.Drawing.SystemColors.Control
        Appearance32.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance32.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance32.BorderColor = System.Drawing.SystemColors.Window
        Me.FAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance32
        Appearance33.TextHAlignAsString = "Left"
        Me.FAANZ.DisplayLayout.Override.HeaderAppearance = Appearance33
        Me.FAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.FAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Appearance34.BorderColor = System.Drawing.Color.Silver
        Me.FAANZ.DisplayLayout.Override.RowAppearance = Appearance34
        Me.FAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance35.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance35
        Me.FAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.FAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.FAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.FAANZ.iBSHilfe_Einsprung = Nothing
        Me.FAANZ.iBSMerkmal01 = Nothing
        Me.FAANZ.iBSMerkmal02 = Nothing
        Me.FAANZ.Location = New System.Drawing.Point(0, 0)
        Me.FAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.FAANZ.Name = "FAANZ"
        Me.FAANZ.Size = New System.Drawing.Size(546, 541)
        Me.FAANZ.TabIndex = 60
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.Location = New System.Drawing.Point(1, 545)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(486, 25)
        Me.SUEIN.TabIndex = 816
        UltraToolTipInfo4.ToolTipText = "Suchen nach Stichwörtern"
        UltraToolTipInfo4.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo4)
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = My.Resources.Resources.forwd_16
        Me.B_SUCH.Location = New System.Drawing.Point(489, 545)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(27, 25)
        Me.B_SUCH.TabIndex = 817
        UltraToolTipInfo5.ToolTipText = "Starten der Suche. Keine Eingabe: Es wird alles angezeigt."
        UltraToolTipInfo5.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo5)
        Me.B_SUCH.UseVisualStyleBackColor = True
        '
        'Panel_RE
        '
        Me.Panel_RE.Controls.Add(Me.GB_KA_NR)
        Me.Panel_RE.Controls.Add(Me.GB_ALG)
        Me.Panel_RE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_RE.Location = New System.Drawing.Point(0, 0)
        Me.Panel_RE.Name = "Panel_RE"
        Me.Panel_RE.Size = New System.Drawing.Size(709, 574)
        Me.Panel_RE.TabIndex = 292
        '
        'GB_KA_NR
        '
        Me.GB_KA_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_KA_NR.Controls.Add(Me.H_NUMMER)
        Me.GB_KA_NR.Controls.Add(Me.IBSLabel1)
        Me.GB_KA_NR.iBSHilfe_Einsprung = Nothing
        Me.GB_KA_NR.iBSMerkmal01 = Nothing
        Me.GB_KA_NR.iBSMerkmal02 = Nothing
        Me.GB_KA_NR.Location = New System.Drawing.Point(4, 4)
        Me.GB_KA_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_KA_NR.Name = "GB_KA_NR"
        Me.GB_KA_NR.Size = New System.Drawing.Size(694, 58)
        Me.GB_KA_NR.TabIndex = 290
        '
        'H_NUMMER
        '
        Me.H_NUMMER.AutoSize = False
        Me.H_NUMMER.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_NUMMER.iBSAutoSelect = True
        Me.H_NUMMER.iBSFNr = 0
        Me.H_NUMMER.iBSMerkmal01 = Nothing
        Me.H_NUMMER.iBSMerkmal02 = Nothing
        Me.H_NUMMER.iBSPruefStatus = Nothing
        Me.H_NUMMER.iBSSMOD_ok = False
        Me.H_NUMMER.Location = New System.Drawing.Point(165, 15)
        Me.H_NUMMER.Margin = New System.Windows.Forms.Padding(4)
        Me.H_NUMMER.MaxLength = 3
        Me.H_NUMMER.Name = "H_NUMMER"
        Me.H_NUMMER.Size = New System.Drawing.Size(50, 25)
        Me.H_NUMMER.TabIndex = 0
        Me.H_NUMMER.WordWrap = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(9, 15)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel1.TabIndex = 293
        Me.IBSLabel1.Text = "Firmennummer"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_ALG
        '
        Me.GB_ALG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ALG.Controls.Add(Me.IBSuGroupBox5)
        Me.GB_ALG.Controls.Add(Me.B_BAUAKTE)
        Me.GB_ALG.Controls.Add(Me.LB_BAUAKTE)
        Me.GB_ALG.Controls.Add(Me.H_BAUAKTE)
        Me.GB_ALG.Controls.Add(Me.KUERZEL_WE)
        Me.GB_ALG.Controls.Add(Me.IBSLabel19)
        Me.GB_ALG.Controls.Add(Me.PR_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel18)
        Me.GB_ALG.Controls.Add(Me.UV_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel17)
        Me.GB_ALG.Controls.Add(Me.SD_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel16)
        Me.GB_ALG.Controls.Add(Me.GW_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel15)
        Me.GB_ALG.Controls.Add(Me.US_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel14)
        Me.GB_ALG.Controls.Add(Me.ZB_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel13)
        Me.GB_ALG.Controls.Add(Me.EH_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel12)
        Me.GB_ALG.Controls.Add(Me.TL_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel11)
        Me.GB_ALG.Controls.Add(Me.LO_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel10)
        Me.GB_ALG.Controls.Add(Me.GE_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel9)
        Me.GB_ALG.Controls.Add(Me.MA_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel8)
        Me.GB_ALG.Controls.Add(Me.KT_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel7)
        Me.GB_ALG.Controls.Add(Me.KA_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel6)
        Me.GB_ALG.Controls.Add(Me.PA_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel5)
        Me.GB_ALG.Controls.Add(Me.ST_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel2)
        Me.GB_ALG.Controls.Add(Me.IBSLabel4)
        Me.GB_ALG.Controls.Add(Me.FA_FIRMA_EIN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel3)
        Me.GB_ALG.Controls.Add(Me.KOMMENTAR)
        Me.GB_ALG.iBSHilfe_Einsprung = Nothing
        Me.GB_ALG.iBSMerkmal01 = Nothing
        Me.GB_ALG.iBSMerkmal02 = Nothing
        Me.GB_ALG.Location = New System.Drawing.Point(4, 74)
        Me.GB_ALG.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ALG.Name = "GB_ALG"
        Me.GB_ALG.Size = New System.Drawing.Size(694, 501)
        Me.GB_ALG.TabIndex = 291
        '
        'IBSuGroupBox5
        '
        Me.IBSuGroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox5.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox5.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox5.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox5.Location = New System.Drawing.Point(7, 441)
        Me.IBSuGroupBox5.Name = "IBSuGroupBox5"
        Me.IBSuGroupBox5.Size = New System.Drawing.Size(676, 2)
        Me.IBSuGroupBox5.TabIndex = 843
        '
        'B_BAUAKTE
        '
        Me.B_BAUAKTE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_BAUAKTE.Image = CType(resources.GetObject("B_BAUAKTE.Image"), System.Drawing.Image)
        Me.B_BAUAKTE.Location = New System.Drawing.Point(565, 400)
        Me.B_BAUAKTE.Name = "B_BAUAKTE"
        Me.B_BAUAKTE.Size = New System.Drawing.Size(27, 25)
        Me.B_BAUAKTE.TabIndex = 331
        UltraToolTipInfo2.ToolTipTextFormatted = "Aufrufen des Windows Explorers mit dem Bauaktenverzeichnis."
        UltraToolTipInfo2.ToolTipTitle = "Bauakte"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BAUAKTE, UltraToolTipInfo2)
        Me.B_BAUAKTE.UseVisualStyleBackColor = True
        '
        'LB_BAUAKTE
        '
        Me.LB_BAUAKTE.iBSMerkmal01 = Nothing
        Me.LB_BAUAKTE.iBSMerkmal02 = Nothing
        Me.LB_BAUAKTE.Location = New System.Drawing.Point(7, 400)
        Me.LB_BAUAKTE.Name = "LB_BAUAKTE"
        Me.LB_BAUAKTE.Size = New System.Drawing.Size(150, 25)
        Me.LB_BAUAKTE.TabIndex = 330
        Me.LB_BAUAKTE.Text = "Verzeichnis Bauakte"
        Me.LB_BAUAKTE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KUERZEL_WE
        '
        Me.KUERZEL_WE.AutoSize = False
        Me.KUERZEL_WE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KUERZEL_WE.iBSAutoSelect = True
        Me.KUERZEL_WE.iBSFNr = 0
        Me.KUERZEL_WE.iBSMerkmal01 = Nothing
        Me.KUERZEL_WE.iBSMerkmal02 = Nothing
        Me.KUERZEL_WE.iBSPruefStatus = Nothing
        Me.KUERZEL_WE.iBSSMOD_ok = False
        Me.KUERZEL_WE.Location = New System.Drawing.Point(631, 60)
        Me.KUERZEL_WE.Margin = New System.Windows.Forms.Padding(4)
        Me.KUERZEL_WE.MaxLength = 4
        Me.KUERZEL_WE.Name = "KUERZEL_WE"
        Me.KUERZEL_WE.Size = New System.Drawing.Size(50, 25)
        Me.KUERZEL_WE.TabIndex = 31
        UltraToolTipInfo6.ToolTipTextFormatted = "Dieses Kürzel wird in allen Listen für die Ausgabe der Währung benützt."
        Me.UTOOLTIP.SetUltraToolTip(Me.KUERZEL_WE, UltraToolTipInfo6)
        Me.KUERZEL_WE.WordWrap = False
        '
        'IBSLabel19
        '
        Me.IBSLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(534, 60)
        Me.IBSLabel19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(94, 25)
        Me.IBSLabel19.TabIndex = 328
        Me.IBSLabel19.Text = "Kürzel WE"
        Me.IBSLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PR_FIRMA_EIN
        '
        Me.PR_FIRMA_EIN.AutoSize = False
        Me.PR_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PR_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PR_FIRMA_EIN.iBSAutoSelect = True
        Me.PR_FIRMA_EIN.iBSFNr = 0
        Me.PR_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.PR_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.PR_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.PR_FIRMA_EIN.iBSSMOD_ok = False
        Me.PR_FIRMA_EIN.Location = New System.Drawing.Point(631, 10)
        Me.PR_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.PR_FIRMA_EIN.MaxLength = 3
        Me.PR_FIRMA_EIN.Name = "PR_FIRMA_EIN"
        Me.PR_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.PR_FIRMA_EIN.TabIndex = 30
        Me.PR_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel18
        '
        Me.IBSLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel18.iBSMerkmal01 = Nothing
        Me.IBSLabel18.iBSMerkmal02 = Nothing
        Me.IBSLabel18.Location = New System.Drawing.Point(534, 10)
        Me.IBSLabel18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel18.Name = "IBSLabel18"
        Me.IBSLabel18.Size = New System.Drawing.Size(94, 25)
        Me.IBSLabel18.TabIndex = 326
        Me.IBSLabel18.Text = "Projekte"
        Me.IBSLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UV_FIRMA_EIN
        '
        Me.UV_FIRMA_EIN.AutoSize = False
        Me.UV_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.UV_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UV_FIRMA_EIN.iBSAutoSelect = True
        Me.UV_FIRMA_EIN.iBSFNr = 0
        Me.UV_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.UV_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.UV_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.UV_FIRMA_EIN.iBSSMOD_ok = False
        Me.UV_FIRMA_EIN.Location = New System.Drawing.Point(165, 360)
        Me.UV_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.UV_FIRMA_EIN.MaxLength = 3
        Me.UV_FIRMA_EIN.Name = "UV_FIRMA_EIN"
        Me.UV_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.UV_FIRMA_EIN.TabIndex = 24
        Me.UV_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel17
        '
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(7, 360)
        Me.IBSLabel17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel17.TabIndex = 324
        Me.IBSLabel17.Text = "Umlageverfahren"
        Me.IBSLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SD_FIRMA_EIN
        '
        Me.SD_FIRMA_EIN.AutoSize = False
        Me.SD_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.SD_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SD_FIRMA_EIN.iBSAutoSelect = True
        Me.SD_FIRMA_EIN.iBSFNr = 0
        Me.SD_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.SD_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.SD_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.SD_FIRMA_EIN.iBSSMOD_ok = False
        Me.SD_FIRMA_EIN.Location = New System.Drawing.Point(165, 335)
        Me.SD_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SD_FIRMA_EIN.MaxLength = 3
        Me.SD_FIRMA_EIN.Name = "SD_FIRMA_EIN"
        Me.SD_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.SD_FIRMA_EIN.TabIndex = 23
        Me.SD_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel16
        '
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(7, 335)
        Me.IBSLabel16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel16.TabIndex = 322
        Me.IBSLabel16.Text = "Stammdatenarten"
        Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GW_FIRMA_EIN
        '
        Me.GW_FIRMA_EIN.AutoSize = False
        Me.GW_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GW_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GW_FIRMA_EIN.iBSAutoSelect = True
        Me.GW_FIRMA_EIN.iBSFNr = 0
        Me.GW_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.GW_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.GW_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.GW_FIRMA_EIN.iBSSMOD_ok = False
        Me.GW_FIRMA_EIN.Location = New System.Drawing.Point(165, 310)
        Me.GW_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.GW_FIRMA_EIN.MaxLength = 3
        Me.GW_FIRMA_EIN.Name = "GW_FIRMA_EIN"
        Me.GW_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.GW_FIRMA_EIN.TabIndex = 22
        Me.GW_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel15
        '
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(7, 310)
        Me.IBSLabel15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel15.TabIndex = 320
        Me.IBSLabel15.Text = "Stammgruppen"
        Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'US_FIRMA_EIN
        '
        Me.US_FIRMA_EIN.AutoSize = False
        Me.US_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.US_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.US_FIRMA_EIN.iBSAutoSelect = True
        Me.US_FIRMA_EIN.iBSFNr = 0
        Me.US_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.US_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.US_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.US_FIRMA_EIN.iBSSMOD_ok = False
        Me.US_FIRMA_EIN.Location = New System.Drawing.Point(165, 285)
        Me.US_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.US_FIRMA_EIN.MaxLength = 3
        Me.US_FIRMA_EIN.Name = "US_FIRMA_EIN"
        Me.US_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.US_FIRMA_EIN.TabIndex = 21
        Me.US_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel14
        '
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(7, 285)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel14.TabIndex = 318
        Me.IBSLabel14.Text = "Umsatzsteuer"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ZB_FIRMA_EIN
        '
        Me.ZB_FIRMA_EIN.AutoSize = False
        Me.ZB_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ZB_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ZB_FIRMA_EIN.iBSAutoSelect = True
        Me.ZB_FIRMA_EIN.iBSFNr = 0
        Me.ZB_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.ZB_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.ZB_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.ZB_FIRMA_EIN.iBSSMOD_ok = False
        Me.ZB_FIRMA_EIN.Location = New System.Drawing.Point(165, 260)
        Me.ZB_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.ZB_FIRMA_EIN.MaxLength = 3
        Me.ZB_FIRMA_EIN.Name = "ZB_FIRMA_EIN"
        Me.ZB_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.ZB_FIRMA_EIN.TabIndex = 20
        Me.ZB_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(7, 260)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(151, 25)
        Me.IBSLabel13.TabIndex = 316
        Me.IBSLabel13.Text = "Zahlungsbedingungen"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EH_FIRMA_EIN
        '
        Me.EH_FIRMA_EIN.AutoSize = False
        Me.EH_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EH_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EH_FIRMA_EIN.iBSAutoSelect = True
        Me.EH_FIRMA_EIN.iBSFNr = 0
        Me.EH_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.EH_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.EH_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.EH_FIRMA_EIN.iBSSMOD_ok = False
        Me.EH_FIRMA_EIN.Location = New System.Drawing.Point(165, 235)
        Me.EH_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.EH_FIRMA_EIN.MaxLength = 3
        Me.EH_FIRMA_EIN.Name = "EH_FIRMA_EIN"
        Me.EH_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.EH_FIRMA_EIN.TabIndex = 19
        Me.EH_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(7, 235)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel12.TabIndex = 314
        Me.IBSLabel12.Text = "Währungen"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TL_FIRMA_EIN
        '
        Me.TL_FIRMA_EIN.AutoSize = False
        Me.TL_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.TL_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TL_FIRMA_EIN.iBSAutoSelect = True
        Me.TL_FIRMA_EIN.iBSFNr = 0
        Me.TL_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.TL_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.TL_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.TL_FIRMA_EIN.iBSSMOD_ok = False
        Me.TL_FIRMA_EIN.Location = New System.Drawing.Point(165, 210)
        Me.TL_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.TL_FIRMA_EIN.MaxLength = 3
        Me.TL_FIRMA_EIN.Name = "TL_FIRMA_EIN"
        Me.TL_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.TL_FIRMA_EIN.TabIndex = 18
        Me.TL_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(9, 210)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(142, 25)
        Me.IBSLabel11.TabIndex = 312
        Me.IBSLabel11.Text = "Stammteilleistungen"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LO_FIRMA_EIN
        '
        Me.LO_FIRMA_EIN.AutoSize = False
        Me.LO_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LO_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LO_FIRMA_EIN.iBSAutoSelect = True
        Me.LO_FIRMA_EIN.iBSFNr = 0
        Me.LO_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.LO_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.LO_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.LO_FIRMA_EIN.iBSSMOD_ok = False
        Me.LO_FIRMA_EIN.Location = New System.Drawing.Point(165, 185)
        Me.LO_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.LO_FIRMA_EIN.MaxLength = 3
        Me.LO_FIRMA_EIN.Name = "LO_FIRMA_EIN"
        Me.LO_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.LO_FIRMA_EIN.TabIndex = 17
        Me.LO_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel10
        '
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(9, 185)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel10.TabIndex = 310
        Me.IBSLabel10.Text = "Lohn"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GE_FIRMA_EIN
        '
        Me.GE_FIRMA_EIN.AutoSize = False
        Me.GE_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.GE_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GE_FIRMA_EIN.iBSAutoSelect = True
        Me.GE_FIRMA_EIN.iBSFNr = 0
        Me.GE_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.GE_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.GE_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.GE_FIRMA_EIN.iBSSMOD_ok = False
        Me.GE_FIRMA_EIN.Location = New System.Drawing.Point(165, 160)
        Me.GE_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.GE_FIRMA_EIN.MaxLength = 3
        Me.GE_FIRMA_EIN.Name = "GE_FIRMA_EIN"
        Me.GE_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.GE_FIRMA_EIN.TabIndex = 16
        Me.GE_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(9, 160)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel9.TabIndex = 308
        Me.IBSLabel9.Text = "Geräte"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MA_FIRMA_EIN
        '
        Me.MA_FIRMA_EIN.AutoSize = False
        Me.MA_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.MA_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MA_FIRMA_EIN.iBSAutoSelect = True
        Me.MA_FIRMA_EIN.iBSFNr = 0
        Me.MA_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.MA_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.MA_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.MA_FIRMA_EIN.iBSSMOD_ok = False
        Me.MA_FIRMA_EIN.Location = New System.Drawing.Point(165, 135)
        Me.MA_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.MA_FIRMA_EIN.MaxLength = 3
        Me.MA_FIRMA_EIN.Name = "MA_FIRMA_EIN"
        Me.MA_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.MA_FIRMA_EIN.TabIndex = 15
        Me.MA_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(9, 135)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel8.TabIndex = 306
        Me.IBSLabel8.Text = "Material"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KT_FIRMA_EIN
        '
        Me.KT_FIRMA_EIN.AutoSize = False
        Me.KT_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KT_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KT_FIRMA_EIN.iBSAutoSelect = True
        Me.KT_FIRMA_EIN.iBSFNr = 0
        Me.KT_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.KT_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.KT_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.KT_FIRMA_EIN.iBSSMOD_ok = False
        Me.KT_FIRMA_EIN.Location = New System.Drawing.Point(165, 110)
        Me.KT_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.KT_FIRMA_EIN.MaxLength = 3
        Me.KT_FIRMA_EIN.Name = "KT_FIRMA_EIN"
        Me.KT_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.KT_FIRMA_EIN.TabIndex = 14
        Me.KT_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(9, 110)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel7.TabIndex = 304
        Me.IBSLabel7.Text = "Kataloge"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KA_FIRMA_EIN
        '
        Me.KA_FIRMA_EIN.AutoSize = False
        Me.KA_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA_FIRMA_EIN.iBSAutoSelect = True
        Me.KA_FIRMA_EIN.iBSFNr = 0
        Me.KA_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.KA_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.KA_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.KA_FIRMA_EIN.iBSSMOD_ok = False
        Me.KA_FIRMA_EIN.Location = New System.Drawing.Point(165, 85)
        Me.KA_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.KA_FIRMA_EIN.MaxLength = 3
        Me.KA_FIRMA_EIN.Name = "KA_FIRMA_EIN"
        Me.KA_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.KA_FIRMA_EIN.TabIndex = 13
        Me.KA_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(9, 85)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel6.TabIndex = 302
        Me.IBSLabel6.Text = "Kostenarten"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PA_FIRMA_EIN
        '
        Me.PA_FIRMA_EIN.AutoSize = False
        Me.PA_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.PA_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PA_FIRMA_EIN.iBSAutoSelect = True
        Me.PA_FIRMA_EIN.iBSFNr = 0
        Me.PA_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.PA_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.PA_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.PA_FIRMA_EIN.iBSSMOD_ok = False
        Me.PA_FIRMA_EIN.Location = New System.Drawing.Point(165, 60)
        Me.PA_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.PA_FIRMA_EIN.MaxLength = 3
        Me.PA_FIRMA_EIN.Name = "PA_FIRMA_EIN"
        Me.PA_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.PA_FIRMA_EIN.TabIndex = 12
        Me.PA_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(9, 60)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel5.TabIndex = 300
        Me.IBSLabel5.Text = "Positionsarten"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ST_FIRMA_EIN
        '
        Me.ST_FIRMA_EIN.AutoSize = False
        Me.ST_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST_FIRMA_EIN.iBSAutoSelect = True
        Me.ST_FIRMA_EIN.iBSFNr = 0
        Me.ST_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.ST_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.ST_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.ST_FIRMA_EIN.iBSSMOD_ok = False
        Me.ST_FIRMA_EIN.Location = New System.Drawing.Point(165, 35)
        Me.ST_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.ST_FIRMA_EIN.MaxLength = 3
        Me.ST_FIRMA_EIN.Name = "ST_FIRMA_EIN"
        Me.ST_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.ST_FIRMA_EIN.TabIndex = 11
        Me.ST_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 35)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel2.TabIndex = 298
        Me.IBSLabel2.Text = "Projektstatus"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(9, 460)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel4.TabIndex = 296
        Me.IBSLabel4.Text = "Kommentar"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FA_FIRMA_EIN
        '
        Me.FA_FIRMA_EIN.AutoSize = False
        Me.FA_FIRMA_EIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.FA_FIRMA_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FA_FIRMA_EIN.iBSAutoSelect = True
        Me.FA_FIRMA_EIN.iBSFNr = 0
        Me.FA_FIRMA_EIN.iBSMerkmal01 = Nothing
        Me.FA_FIRMA_EIN.iBSMerkmal02 = Nothing
        Me.FA_FIRMA_EIN.iBSPruefStatus = Nothing
        Me.FA_FIRMA_EIN.iBSSMOD_ok = False
        Me.FA_FIRMA_EIN.Location = New System.Drawing.Point(165, 10)
        Me.FA_FIRMA_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.FA_FIRMA_EIN.MaxLength = 3
        Me.FA_FIRMA_EIN.Name = "FA_FIRMA_EIN"
        Me.FA_FIRMA_EIN.Size = New System.Drawing.Size(50, 25)
        Me.FA_FIRMA_EIN.TabIndex = 10
        Me.FA_FIRMA_EIN.WordWrap = False
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(9, 10)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel3.TabIndex = 295
        Me.IBSLabel3.Text = "Firmenanschriften"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KOMMENTAR
        '
        Me.KOMMENTAR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KOMMENTAR.AutoSize = False
        Me.KOMMENTAR.iBSAutoSelect = True
        Me.KOMMENTAR.iBSFNr = 0
        Me.KOMMENTAR.iBSMerkmal01 = Nothing
        Me.KOMMENTAR.iBSMerkmal02 = Nothing
        Me.KOMMENTAR.iBSPruefStatus = Nothing
        Me.KOMMENTAR.iBSSMOD_ok = False
        Me.KOMMENTAR.Location = New System.Drawing.Point(165, 460)
        Me.KOMMENTAR.Margin = New System.Windows.Forms.Padding(4)
        Me.KOMMENTAR.MaxLength = 100
        Me.KOMMENTAR.Name = "KOMMENTAR"
        Me.KOMMENTAR.Size = New System.Drawing.Size(400, 25)
        Me.KOMMENTAR.TabIndex = 35
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(597, 646)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(133, 25)
        Me.F5.TabIndex = 53
        Me.F5.Text = "F5 (˄): -"
        UltraToolTipInfo7.ToolTipText = "Den vorigen Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo7)
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(730, 646)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(133, 25)
        Me.F6.TabIndex = 52
        Me.F6.Text = "F6 (˅): +"
        UltraToolTipInfo8.ToolTipText = "Den nächsten Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F6, UltraToolTipInfo8)
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(1129, 646)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(133, 25)
        Me.F11.TabIndex = 54
        Me.F11.Text = "F11: Export"
        UltraToolTipInfo9.ToolTipText = "Exportieren nach Excel oder PDF (--> Option: Exportart)."
        UltraToolTipInfo9.ToolTipTitle = "Export"
        Me.UTOOLTIP.SetUltraToolTip(Me.F11, UltraToolTipInfo9)
        '
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(3, 646)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(250, 25)
        Me.UPB.TabIndex = 331
        Me.UPB.Text = "[Formatted]"
        '
        'KASFT001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 710)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F6)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = CType(100.0R, Double)
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KASFT001"
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KASFT001 - Firmentabellen"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.F6, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BAUAKTE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        Me.Panel_LI.ResumeLayout(False)
        CType(Me.FAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_RE.ResumeLayout(False)
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_KA_NR.ResumeLayout(False)
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALG.ResumeLayout(False)
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KUERZEL_WE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PR_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UV_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SD_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GW_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.US_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZB_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EH_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TL_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LO_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GE_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MA_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KT_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PA_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FA_FIRMA_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KOMMENTAR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
