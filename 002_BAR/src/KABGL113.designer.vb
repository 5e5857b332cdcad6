Partial Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vom Windows Form Designer generierter Code"

    'Hinweis: Die folgende Prozedur ist für den Windows Form Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form Designer möglich.
    'Die Bearbeitung mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABGL113))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktuelles Projekt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("F8: Übergabe an Excel/PDF", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Um diese Schrittweite wird die Positionsnummer erhöht", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zuschlagsgruppe A,B,...,Z dieser Position", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("% Nachlaß auf die markierten Positionen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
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
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Keine Eingabe: Es werden alle Positionen berücksichtigt; sonst nur die Positionen des eingegebene" & _
                "n Gewerkes. Achtung: Die Gewerke müssen in den Positionen hinterlegt sein!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nummer des Nachtrages 1,2,...,999", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nachtragsnummer (1,2,...,99) bei Nachtragspositionen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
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
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den Festpreis, kalkulierten EP oder  EP Faktura auf '0' setzen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("In dieser Stufe wird die Neunummerierung durchgeführt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("In dieser Stufe wird die Neunummerierung durchgeführt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("In dieser Stufe wird die Neunummerierung durchgeführt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("In dieser Stufe wird die Neunummerierung durchgeführt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("In dieser Stufe wird die Neunummerierung durchgeführt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Löschen der markierten Positionen im LV!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.tsb_VALV = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LVVA = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_FALV = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_FAVA = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_LVVA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_VALV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FALV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FAVA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_F268 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GEWERK = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ANZ_OZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuTextEditor1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuTextEditor2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuTextEditor3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuTextEditor4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuTextEditor5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuTextEditor6 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.SCHRITTWEITE = New System.Windows.Forms.NumericUpDown()
        Me.DD_GR = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.PROZENT = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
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
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_EP = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_EP = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_GEWERK = New System.Windows.Forms.GroupBox()
        Me.DD_GW = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.B_GEWERK = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_NANR = New System.Windows.Forms.GroupBox()
        Me.NANR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_NANR = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_GR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.GR_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_GR = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_PART = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.NN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.PAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.B_PA = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_NL = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.NL_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_NL = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_ZEP0 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_ZIEL = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_NN = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.H_ST1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.H_ST5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EPZI_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_NN = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_PROJEKT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuTextEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuTextEditor2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuTextEditor3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuTextEditor4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuTextEditor5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuTextEditor6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SCHRITTWEITE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_GR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PROZENT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_EP.SuspendLayout()
        Me.GB_GEWERK.SuspendLayout()
        CType(Me.DD_GW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_NANR.SuspendLayout()
        CType(Me.NANR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_GR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_GR.SuspendLayout()
        CType(Me.GB_PART, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PART.SuspendLayout()
        CType(Me.NN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_NL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_NL.SuspendLayout()
        CType(Me.GB_ZEP0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ZEP0.SuspendLayout()
        CType(Me.GB_NN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_NN.SuspendLayout()
        CType(Me.H_ST1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ST5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PROJEKT.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator24, Me.tsb_CALC, Me.ToolStripSeparator25, Me.tsbHardCopy, Me.ToolStripSeparator12, Me.tsb_NORM, Me.tsb_VALV, Me.ToolStripSeparator22, Me.tsb_LVVA, Me.ToolStripSeparator20, Me.tsb_FALV, Me.ToolStripSeparator21, Me.tsb_FAVA, Me.ToolStripSeparator23})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(6, 25)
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
        'tsb_VALV
        '
        Me.tsb_VALV.AutoSize = False
        Me.tsb_VALV.Image = My.Resources.Resources.back_16
        Me.tsb_VALV.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsb_VALV.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_VALV.Name = "tsb_VALV"
        Me.tsb_VALV.Size = New System.Drawing.Size(100, 22)
        Me.tsb_VALV.Text = "VA ► LV"
        Me.tsb_VALV.ToolTipText = "Die VA Mengen werden in die LV Mengen übertragen."
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LVVA
        '
        Me.tsb_LVVA.AutoSize = False
        Me.tsb_LVVA.Image = My.Resources.Resources.forwd_16
        Me.tsb_LVVA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsb_LVVA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LVVA.Name = "tsb_LVVA"
        Me.tsb_LVVA.Size = New System.Drawing.Size(100, 22)
        Me.tsb_LVVA.Text = "LV ► VA"
        Me.tsb_LVVA.ToolTipText = "Die LV Mengen werden in die VA Mengen übertragen."
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_FALV
        '
        Me.tsb_FALV.AutoSize = False
        Me.tsb_FALV.Image = My.Resources.Resources.forwd_16
        Me.tsb_FALV.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsb_FALV.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_FALV.Name = "tsb_FALV"
        Me.tsb_FALV.Size = New System.Drawing.Size(100, 22)
        Me.tsb_FALV.Text = "FA ► LV"
        Me.tsb_FALV.ToolTipText = "Die FA Mengen (Abrechnungsmengen) werden in die LV Mengen übertragen."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_FAVA
        '
        Me.tsb_FAVA.AutoSize = False
        Me.tsb_FAVA.Image = My.Resources.Resources.forwd_16
        Me.tsb_FAVA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsb_FAVA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_FAVA.Name = "tsb_FAVA"
        Me.tsb_FAVA.Size = New System.Drawing.Size(100, 22)
        Me.tsb_FAVA.Text = "FA ► VA"
        Me.tsb_FAVA.ToolTipText = "Die FA Mengen (Abrechnungsmengen) werden in die VA Mengen übertragen."
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(6, 25)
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
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator16, Me.tsm_LVVA, Me.tsm_VALV, Me.ToolStripSeparator17, Me.tsm_FALV, Me.tsm_FAVA, Me.ToolStripSeparator3, Me.tsm_F268, Me.ToolStripSeparator2, Me.tsm_EXCEL, Me.ToolStripSeparator5, Me.tsm_NORM, Me.ToolStripSeparator13, Me.tsm_ENDE, Me.ToolStripSeparator14})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(400, 6)
        '
        'tsm_LVVA
        '
        Me.tsm_LVVA.Name = "tsm_LVVA"
        Me.tsm_LVVA.Size = New System.Drawing.Size(403, 24)
        Me.tsm_LVVA.Text = "LV Mengen ► VA Mengen"
        Me.tsm_LVVA.ToolTipText = "Übertragung der LV Mengen in die VA Mengen der markierten Positionen"
        '
        'tsm_VALV
        '
        Me.tsm_VALV.Name = "tsm_VALV"
        Me.tsm_VALV.Size = New System.Drawing.Size(403, 24)
        Me.tsm_VALV.Text = "VA Mengen ► LV Mengen"
        Me.tsm_VALV.ToolTipText = "Übertragung der VA Mengen in die LV Mengen der markierten Positionen"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(400, 6)
        '
        'tsm_FALV
        '
        Me.tsm_FALV.Name = "tsm_FALV"
        Me.tsm_FALV.Size = New System.Drawing.Size(403, 24)
        Me.tsm_FALV.Text = "Abrechnungsmengen (FA Mengen) ► LV Mengen"
        Me.tsm_FALV.ToolTipText = "Übertragung der Abrechnungsmengen in die LV Mengen der markierten Positionen"
        '
        'tsm_FAVA
        '
        Me.tsm_FAVA.Name = "tsm_FAVA"
        Me.tsm_FAVA.Size = New System.Drawing.Size(403, 24)
        Me.tsm_FAVA.Text = "Abrechnungsmengen (FA Menden) ► VA Mengen"
        Me.tsm_FAVA.ToolTipText = "Übertragung der Abrechnungsmengen in die VA Mengen der markierten Positionen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(400, 6)
        '
        'tsm_F268
        '
        Me.tsm_F268.Name = "tsm_F268"
        Me.tsm_F268.Size = New System.Drawing.Size(403, 24)
        Me.tsm_F268.Text = "Wiederherstellung nach Neunummerierung"
        Me.tsm_F268.ToolTipText = "Es wird versucht, verlorene Daten aus der Neunummerierung für das aktuelle Projek" & _
            "t wiederherzustellen."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(400, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(403, 24)
        Me.tsm_EXCEL.Text = "Export --> Excel|PDF"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(400, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(403, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(400, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(403, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(400, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator15, Me.tsm_GEWERK, Me.ToolStripSeparator1, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator4, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(322, 6)
        '
        'tsm_GEWERK
        '
        Me.tsm_GEWERK.CheckOnClick = True
        Me.tsm_GEWERK.Name = "tsm_GEWERK"
        Me.tsm_GEWERK.Size = New System.Drawing.Size(325, 24)
        Me.tsm_GEWERK.Text = "Gewerkesortierung nach Bezeichnung"
        Me.tsm_GEWERK.ToolTipText = "Aktiviert: Die Gewerke werden aufsteigend nach Bezeichnung angezeigt. Deaktivier" & _
            "t: Nach Gewerkenummer.."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(322, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator18, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator7, Me.tsm_QUER, Me.ToolStripSeparator19})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(325, 24)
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(223, 24)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(325, 24)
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
        Me.tsm_SW.Size = New System.Drawing.Size(325, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(322, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(325, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(325, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(322, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator8, Me.tsm_FAVI, Me.ToolStripSeparator10})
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
        'ANZ_OZ
        '
        Me.ANZ_OZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANZ_OZ.iBSAutoSelect = False
        Me.ANZ_OZ.iBSFNr = 0
        Me.ANZ_OZ.iBSMerkmal01 = Nothing
        Me.ANZ_OZ.iBSMerkmal02 = Nothing
        Me.ANZ_OZ.iBSPruefStatus = Nothing
        Me.ANZ_OZ.iBSSMOD_ok = False
        Me.ANZ_OZ.Location = New System.Drawing.Point(1873, 14)
        Me.ANZ_OZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_OZ.Name = "ANZ_OZ"
        Me.ANZ_OZ.ReadOnly = True
        Me.ANZ_OZ.Size = New System.Drawing.Size(47, 24)
        Me.ANZ_OZ.TabIndex = 280
        Me.tipFTaste.SetToolTip(Me.ANZ_OZ, "Anzahl aller Positionen des Projektes [Ohne Stufen]")
        '
        'IBSuTextEditor1
        '
        Me.IBSuTextEditor1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuTextEditor1.iBSAutoSelect = False
        Me.IBSuTextEditor1.iBSFNr = 0
        Me.IBSuTextEditor1.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor1.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor1.iBSPruefStatus = Nothing
        Me.IBSuTextEditor1.iBSSMOD_ok = False
        Me.IBSuTextEditor1.Location = New System.Drawing.Point(1103, 14)
        Me.IBSuTextEditor1.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSuTextEditor1.Name = "IBSuTextEditor1"
        Me.IBSuTextEditor1.ReadOnly = True
        Me.IBSuTextEditor1.Size = New System.Drawing.Size(47, 24)
        Me.IBSuTextEditor1.TabIndex = 280
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor1, "Anzahl aller Positionen des Projektes [Ohne Stufen]")
        '
        'IBSuTextEditor2
        '
        Me.IBSuTextEditor2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuTextEditor2.iBSAutoSelect = False
        Me.IBSuTextEditor2.iBSFNr = 0
        Me.IBSuTextEditor2.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor2.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor2.iBSPruefStatus = Nothing
        Me.IBSuTextEditor2.iBSSMOD_ok = False
        Me.IBSuTextEditor2.Location = New System.Drawing.Point(1103, 14)
        Me.IBSuTextEditor2.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSuTextEditor2.Name = "IBSuTextEditor2"
        Me.IBSuTextEditor2.ReadOnly = True
        Me.IBSuTextEditor2.Size = New System.Drawing.Size(47, 24)
        Me.IBSuTextEditor2.TabIndex = 280
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor2, "Anzahl aller Positionen des Projektes [Ohne Stufen]")
        '
        'IBSuTextEditor3
        '
        Me.IBSuTextEditor3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuTextEditor3.iBSAutoSelect = False
        Me.IBSuTextEditor3.iBSFNr = 0
        Me.IBSuTextEditor3.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor3.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor3.iBSPruefStatus = Nothing
        Me.IBSuTextEditor3.iBSSMOD_ok = False
        Me.IBSuTextEditor3.Location = New System.Drawing.Point(1103, 14)
        Me.IBSuTextEditor3.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSuTextEditor3.Name = "IBSuTextEditor3"
        Me.IBSuTextEditor3.ReadOnly = True
        Me.IBSuTextEditor3.Size = New System.Drawing.Size(47, 24)
        Me.IBSuTextEditor3.TabIndex = 280
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor3, "Anzahl aller Positionen des Projektes [Ohne Stufen]")
        '
        'IBSuTextEditor4
        '
        Me.IBSuTextEditor4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuTextEditor4.iBSAutoSelect = False
        Me.IBSuTextEditor4.iBSFNr = 0
        Me.IBSuTextEditor4.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor4.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor4.iBSPruefStatus = Nothing
        Me.IBSuTextEditor4.iBSSMOD_ok = False
        Me.IBSuTextEditor4.Location = New System.Drawing.Point(1103, 14)
        Me.IBSuTextEditor4.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSuTextEditor4.Name = "IBSuTextEditor4"
        Me.IBSuTextEditor4.ReadOnly = True
        Me.IBSuTextEditor4.Size = New System.Drawing.Size(47, 24)
        Me.IBSuTextEditor4.TabIndex = 280
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor4, "Anzahl aller Positionen des Projektes [Ohne Stufen]")
        '
        'IBSuTextEditor5
        '
        Me.IBSuTextEditor5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuTextEditor5.iBSAutoSelect = False
        Me.IBSuTextEditor5.iBSFNr = 0
        Me.IBSuTextEditor5.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor5.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor5.iBSPruefStatus = Nothing
        Me.IBSuTextEditor5.iBSSMOD_ok = False
        Me.IBSuTextEditor5.Location = New System.Drawing.Point(1103, 14)
        Me.IBSuTextEditor5.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSuTextEditor5.Name = "IBSuTextEditor5"
        Me.IBSuTextEditor5.ReadOnly = True
        Me.IBSuTextEditor5.Size = New System.Drawing.Size(47, 24)
        Me.IBSuTextEditor5.TabIndex = 280
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor5, "Anzahl aller Positionen des Projektes [Ohne Stufen]")
        '
        'IBSuTextEditor6
        '
        Me.IBSuTextEditor6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuTextEditor6.iBSAutoSelect = False
        Me.IBSuTextEditor6.iBSFNr = 0
        Me.IBSuTextEditor6.iBSMerkmal01 = Nothing
        Me.IBSuTextEditor6.iBSMerkmal02 = Nothing
        Me.IBSuTextEditor6.iBSPruefStatus = Nothing
        Me.IBSuTextEditor6.iBSSMOD_ok = False
        Me.IBSuTextEditor6.Location = New System.Drawing.Point(1103, 14)
        Me.IBSuTextEditor6.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSuTextEditor6.Name = "IBSuTextEditor6"
        Me.IBSuTextEditor6.ReadOnly = True
        Me.IBSuTextEditor6.Size = New System.Drawing.Size(47, 24)
        Me.IBSuTextEditor6.TabIndex = 280
        Me.tipFTaste.SetToolTip(Me.IBSuTextEditor6, "Anzahl aller Positionen des Projektes [Ohne Stufen]")
        '
        'A_PROJEKT
        '
        Me.A_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.White
        Appearance1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.A_PROJEKT.Appearance = Appearance1
        Me.A_PROJEKT.AutoSize = False
        Me.A_PROJEKT.BackColor = System.Drawing.Color.White
        Me.A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.A_PROJEKT.iBSAutoSelect = False
        Me.A_PROJEKT.iBSFNr = 0
        Me.A_PROJEKT.iBSMerkmal01 = Nothing
        Me.A_PROJEKT.iBSMerkmal02 = Nothing
        Me.A_PROJEKT.iBSPruefStatus = Nothing
        Me.A_PROJEKT.iBSSMOD_ok = False
        Me.A_PROJEKT.Location = New System.Drawing.Point(9, 12)
        Me.A_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.A_PROJEKT.Name = "A_PROJEKT"
        Me.A_PROJEKT.ReadOnly = True
        Me.A_PROJEKT.Size = New System.Drawing.Size(1245, 25)
        Me.A_PROJEKT.TabIndex = 274
        Me.A_PROJEKT.Text = " "
        UltraToolTipInfo1.ToolTipText = "Aktuelles Projekt"
        Me.UTOOLTIP.SetUltraToolTip(Me.A_PROJEKT, UltraToolTipInfo1)
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Image = CType(resources.GetObject("F8.Image"), System.Drawing.Image)
        Me.F8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F8.Location = New System.Drawing.Point(966, 890)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(160, 25)
        Me.F8.TabIndex = 294
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo2.ToolTipText = "F8: Übergabe an Excel/PDF"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo2)
        Me.F8.UseVisualStyleBackColor = True
        '
        'SCHRITTWEITE
        '
        Me.SCHRITTWEITE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SCHRITTWEITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SCHRITTWEITE.Location = New System.Drawing.Point(421, 15)
        Me.SCHRITTWEITE.Margin = New System.Windows.Forms.Padding(4)
        Me.SCHRITTWEITE.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SCHRITTWEITE.Name = "SCHRITTWEITE"
        Me.SCHRITTWEITE.Size = New System.Drawing.Size(61, 22)
        Me.SCHRITTWEITE.TabIndex = 2
        UltraToolTipInfo3.ToolTipText = "Um diese Schrittweite wird die Positionsnummer erhöht"
        Me.UTOOLTIP.SetUltraToolTip(Me.SCHRITTWEITE, UltraToolTipInfo3)
        Me.SCHRITTWEITE.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'DD_GR
        '
        Me.DD_GR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance12.ForeColor = System.Drawing.Color.Blue
        Me.DD_GR.Appearance = Appearance12
        Me.DD_GR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_GR.DisplayLayout.Appearance = Appearance11
        Me.DD_GR.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_GR.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GR.DisplayLayout.GroupByBox.Appearance = Appearance4
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GR.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance5
        Me.DD_GR.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance6.BackColor2 = System.Drawing.SystemColors.Control
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GR.DisplayLayout.GroupByBox.PromptAppearance = Appearance6
        Me.DD_GR.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_GR.DisplayLayout.MaxRowScrollRegions = 1
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_GR.DisplayLayout.Override.ActiveCellAppearance = Appearance10
        Appearance13.BackColor = System.Drawing.SystemColors.Highlight
        Appearance13.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_GR.DisplayLayout.Override.ActiveRowAppearance = Appearance13
        Me.DD_GR.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_GR.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Me.DD_GR.DisplayLayout.Override.CardAreaAppearance = Appearance14
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_GR.DisplayLayout.Override.CellAppearance = Appearance7
        Me.DD_GR.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_GR.DisplayLayout.Override.CellPadding = 0
        Appearance8.BackColor = System.Drawing.SystemColors.Control
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GR.DisplayLayout.Override.GroupByRowAppearance = Appearance8
        Appearance9.TextHAlignAsString = "Left"
        Me.DD_GR.DisplayLayout.Override.HeaderAppearance = Appearance9
        Me.DD_GR.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_GR.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.Color.Silver
        Me.DD_GR.DisplayLayout.Override.RowAppearance = Appearance15
        Me.DD_GR.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_GR.DisplayLayout.Override.TemplateAddRowAppearance = Appearance16
        Me.DD_GR.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_GR.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_GR.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_GR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_GR.iBSMerkmal01 = Nothing
        Me.DD_GR.iBSMerkmal02 = Nothing
        Me.DD_GR.Location = New System.Drawing.Point(422, 11)
        Me.DD_GR.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_GR.MaxLength = 1
        Me.DD_GR.Name = "DD_GR"
        Me.DD_GR.Size = New System.Drawing.Size(60, 25)
        Me.DD_GR.TabIndex = 4
        UltraToolTipInfo4.ToolTipText = "Zuschlagsgruppe A,B,...,Z dieser Position"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_GR, UltraToolTipInfo4)
        '
        'PROZENT
        '
        Me.PROZENT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PROZENT.AutoSize = False
        Me.PROZENT.iBSAutoSelect = False
        Me.PROZENT.iBSFNr = 0
        Me.PROZENT.iBSMerkmal01 = Nothing
        Me.PROZENT.iBSMerkmal02 = Nothing
        Me.PROZENT.iBSPruefStatus = Nothing
        Me.PROZENT.iBSSMOD_ok = False
        Me.PROZENT.Location = New System.Drawing.Point(405, 12)
        Me.PROZENT.Margin = New System.Windows.Forms.Padding(4)
        Me.PROZENT.MaskInput = "-nnn.nn"
        Me.PROZENT.Name = "PROZENT"
        Me.PROZENT.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.PROZENT.Size = New System.Drawing.Size(77, 25)
        Me.PROZENT.TabIndex = 6
        UltraToolTipInfo5.ToolTipText = "% Nachlaß auf die markierten Positionen"
        Me.UTOOLTIP.SetUltraToolTip(Me.PROZENT, UltraToolTipInfo5)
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
        Me.START_GE.Location = New System.Drawing.Point(344, 1186)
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
        Me.F7.Location = New System.Drawing.Point(806, 890)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(160, 25)
        Me.F7.TabIndex = 16
        Me.F7.Text = "F7: Ende"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Controls.Add(Me.GB_PROJEKT)
        Me.Panel1.Location = New System.Drawing.Point(0, 57)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1271, 828)
        Me.Panel1.TabIndex = 283
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 55)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.OZANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_EP)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_GEWERK)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_NANR)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_GR)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_PART)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_NL)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_ZEP0)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_NN)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1268, 769)
        Me.SPLITTER_VER.SplitterDistance = 737
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 287
        '
        'OZANZ
        '
        Me.OZANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance2
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance17.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance17
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance18
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance19.BackColor2 = System.Drawing.SystemColors.Control
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance19
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance20
        Appearance21.BackColor = System.Drawing.SystemColors.Highlight
        Appearance21.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance21
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance22
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Appearance23.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance23
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance24.BackColor = System.Drawing.SystemColors.Control
        Appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance24.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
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
        Me.OZANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OZANZ.Location = New System.Drawing.Point(0, 0)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(733, 765)
        Me.OZANZ.TabIndex = 0
        '
        'GB_EP
        '
        Me.GB_EP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_EP.Controls.Add(Me.IBSuTextEditor6)
        Me.GB_EP.Controls.Add(Me.B_EP)
        Me.GB_EP.iBSHilfe_Einsprung = Nothing
        Me.GB_EP.iBSMerkmal01 = Nothing
        Me.GB_EP.iBSMerkmal02 = Nothing
        Me.GB_EP.Location = New System.Drawing.Point(3, 538)
        Me.GB_EP.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_EP.Name = "GB_EP"
        Me.GB_EP.Size = New System.Drawing.Size(495, 50)
        Me.GB_EP.TabIndex = 308
        '
        'B_EP
        '
        Me.B_EP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_EP.Location = New System.Drawing.Point(15, 11)
        Me.B_EP.Margin = New System.Windows.Forms.Padding(4)
        Me.B_EP.Name = "B_EP"
        Me.B_EP.Size = New System.Drawing.Size(467, 25)
        Me.B_EP.TabIndex = 3
        Me.B_EP.Text = "Übertrag EP (Kalkuliert | Ziel) ► EP Faktura"
        Me.B_EP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo6.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo3.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EP, UltraToolTipInfo6)
        '
        'GB_GEWERK
        '
        Me.GB_GEWERK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_GEWERK.Controls.Add(Me.DD_GW)
        Me.GB_GEWERK.Controls.Add(Me.B_GEWERK)
        Me.GB_GEWERK.Location = New System.Drawing.Point(3, 481)
        Me.GB_GEWERK.Name = "GB_GEWERK"
        Me.GB_GEWERK.Size = New System.Drawing.Size(495, 50)
        Me.GB_GEWERK.TabIndex = 307
        Me.GB_GEWERK.TabStop = False
        '
        'DD_GW
        '
        Me.DD_GW.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_GW.DisplayLayout.Appearance = Appearance28
        Me.DD_GW.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_GW.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.GroupByBox.Appearance = Appearance29
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GW.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance30
        Me.DD_GW.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance31.BackColor2 = System.Drawing.SystemColors.Control
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GW.DisplayLayout.GroupByBox.PromptAppearance = Appearance31
        Me.DD_GW.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_GW.DisplayLayout.MaxRowScrollRegions = 1
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_GW.DisplayLayout.Override.ActiveCellAppearance = Appearance32
        Appearance33.BackColor = System.Drawing.SystemColors.Highlight
        Appearance33.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_GW.DisplayLayout.Override.ActiveRowAppearance = Appearance33
        Me.DD_GW.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_GW.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.Override.CardAreaAppearance = Appearance34
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Appearance35.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_GW.DisplayLayout.Override.CellAppearance = Appearance35
        Me.DD_GW.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_GW.DisplayLayout.Override.CellPadding = 0
        Appearance36.BackColor = System.Drawing.SystemColors.Control
        Appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance36.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance36.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.Override.GroupByRowAppearance = Appearance36
        Appearance37.TextHAlignAsString = "Left"
        Me.DD_GW.DisplayLayout.Override.HeaderAppearance = Appearance37
        Me.DD_GW.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_GW.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.Color.Silver
        Me.DD_GW.DisplayLayout.Override.RowAppearance = Appearance38
        Me.DD_GW.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_GW.DisplayLayout.Override.TemplateAddRowAppearance = Appearance39
        Me.DD_GW.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_GW.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_GW.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_GW.iBSMerkmal01 = Nothing
        Me.DD_GW.iBSMerkmal02 = Nothing
        Me.DD_GW.Location = New System.Drawing.Point(192, 16)
        Me.DD_GW.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_GW.Name = "DD_GW"
        Me.DD_GW.Size = New System.Drawing.Size(286, 25)
        Me.DD_GW.TabIndex = 879
        UltraToolTipInfo7.ToolTipText = "Keine Eingabe: Es werden alle Positionen berücksichtigt; sonst nur die Positione" & _
            "n des eingegebenen Gewerkes. Achtung: Die Gewerke müssen in den Positionen hinterlegt sein!"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_GW, UltraToolTipInfo7)
        '
        'B_GEWERK
        '
        Me.B_GEWERK.Location = New System.Drawing.Point(15, 16)
        Me.B_GEWERK.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GEWERK.Name = "B_GEWERK"
        Me.B_GEWERK.Size = New System.Drawing.Size(176, 25)
        Me.B_GEWERK.TabIndex = 6
        Me.B_GEWERK.Text = "Gewerk ► Positionen"
        Me.B_GEWERK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_NANR
        '
        Me.GB_NANR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_NANR.Controls.Add(Me.NANR)
        Me.GB_NANR.Controls.Add(Me.B_NANR)
        Me.GB_NANR.Location = New System.Drawing.Point(3, 431)
        Me.GB_NANR.Name = "GB_NANR"
        Me.GB_NANR.Size = New System.Drawing.Size(495, 50)
        Me.GB_NANR.TabIndex = 304
        Me.GB_NANR.TabStop = False
        '
        'NANR
        '
        Me.NANR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NANR.AutoSize = False
        Me.NANR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NANR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NANR.iBSAutoSelect = False
        Me.NANR.iBSFNr = 0
        Me.NANR.iBSMerkmal01 = Nothing
        Me.NANR.iBSMerkmal02 = Nothing
        Me.NANR.iBSPruefStatus = Nothing
        Me.NANR.iBSSMOD_ok = False
        Me.NANR.Location = New System.Drawing.Point(442, 16)
        Me.NANR.MaxLength = 3
        Me.NANR.Name = "NANR"
        Me.NANR.Size = New System.Drawing.Size(40, 25)
        Me.NANR.TabIndex = 306
        UltraToolTipInfo8.ToolTipText = "Nummer des Nachtrages 1,2,...,999"
        Me.UTOOLTIP.SetUltraToolTip(Me.NANR, UltraToolTipInfo8)
        '
        'B_NANR
        '
        Me.B_NANR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_NANR.Location = New System.Drawing.Point(15, 16)
        Me.B_NANR.Margin = New System.Windows.Forms.Padding(4)
        Me.B_NANR.Name = "B_NANR"
        Me.B_NANR.Size = New System.Drawing.Size(297, 25)
        Me.B_NANR.TabIndex = 6
        Me.B_NANR.Text = "Nachtrag ► Positionen"
        Me.B_NANR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_GR
        '
        Me.GB_GR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_GR.Controls.Add(Me.GR_Label)
        Me.GB_GR.Controls.Add(Me.DD_GR)
        Me.GB_GR.Controls.Add(Me.IBSuTextEditor2)
        Me.GB_GR.Controls.Add(Me.B_GR)
        Me.GB_GR.iBSHilfe_Einsprung = Nothing
        Me.GB_GR.iBSMerkmal01 = Nothing
        Me.GB_GR.iBSMerkmal02 = Nothing
        Me.GB_GR.Location = New System.Drawing.Point(4, 711)
        Me.GB_GR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_GR.Name = "GB_GR"
        Me.GB_GR.Size = New System.Drawing.Size(495, 50)
        Me.GB_GR.TabIndex = 301
        Me.GB_GR.Visible = False
        '
        'GR_Label
        '
        Me.GR_Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GR_Label.iBSMerkmal01 = Nothing
        Me.GR_Label.iBSMerkmal02 = Nothing
        Me.GR_Label.Location = New System.Drawing.Point(320, 11)
        Me.GR_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GR_Label.Name = "GR_Label"
        Me.GR_Label.Size = New System.Drawing.Size(97, 25)
        Me.GR_Label.TabIndex = 301
        Me.GR_Label.Text = "Gruppe"
        Me.GR_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_GR
        '
        Me.B_GR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_GR.Location = New System.Drawing.Point(15, 11)
        Me.B_GR.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GR.Name = "B_GR"
        Me.B_GR.Size = New System.Drawing.Size(297, 25)
        Me.B_GR.TabIndex = 3
        Me.B_GR.Text = "Zuschlagsgruppe x ► Positionen"
        Me.B_GR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_PART
        '
        Me.GB_PART.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_PART.Controls.Add(Me.NN)
        Me.GB_PART.Controls.Add(Me.PAANZ)
        Me.GB_PART.Controls.Add(Me.IBSuTextEditor5)
        Me.GB_PART.Controls.Add(Me.B_PA)
        Me.GB_PART.iBSHilfe_Einsprung = Nothing
        Me.GB_PART.iBSMerkmal01 = Nothing
        Me.GB_PART.iBSMerkmal02 = Nothing
        Me.GB_PART.Location = New System.Drawing.Point(3, 181)
        Me.GB_PART.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PART.Name = "GB_PART"
        Me.GB_PART.Size = New System.Drawing.Size(495, 250)
        Me.GB_PART.TabIndex = 302
        '
        'NN
        '
        Me.NN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NN.AutoSize = False
        Me.NN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NN.iBSAutoSelect = False
        Me.NN.iBSFNr = 0
        Me.NN.iBSMerkmal01 = Nothing
        Me.NN.iBSMerkmal02 = Nothing
        Me.NN.iBSPruefStatus = Nothing
        Me.NN.iBSSMOD_ok = False
        Me.NN.Location = New System.Drawing.Point(442, 11)
        Me.NN.MaxLength = 3
        Me.NN.Name = "NN"
        Me.NN.Size = New System.Drawing.Size(40, 25)
        Me.NN.TabIndex = 307
        UltraToolTipInfo9.ToolTipText = "Nachtragsnummer (1,2,...,99) bei Nachtragspositionen."
        Me.UTOOLTIP.SetUltraToolTip(Me.NN, UltraToolTipInfo9)
        '
        'PAANZ
        '
        Me.PAANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PAANZ.DisplayLayout.Appearance = Appearance40
        Me.PAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance41.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance41.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance41.BorderColor = System.Drawing.SystemColors.Window
        Me.PAANZ.DisplayLayout.GroupByBox.Appearance = Appearance41
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance42
        Me.PAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance43.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance43.BackColor2 = System.Drawing.SystemColors.Control
        Appearance43.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance43.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance43
        Me.PAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance44
        Appearance45.BackColor = System.Drawing.SystemColors.Highlight
        Appearance45.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance45
        Me.PAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Me.PAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance46
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Appearance47.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PAANZ.DisplayLayout.Override.CellAppearance = Appearance47
        Me.PAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance48.BackColor = System.Drawing.SystemColors.Control
        Appearance48.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance48.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance48.BorderColor = System.Drawing.SystemColors.Window
        Me.PAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance48
        Appearance49.TextHAlignAsString = "Left"
        Me.PAANZ.DisplayLayout.Override.HeaderAppearance = Appearance49
        Me.PAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Me.PAANZ.DisplayLayout.Override.RowAppearance = Appearance50
        Me.PAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance51.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance51
        Me.PAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PAANZ.iBSHilfe_Einsprung = Nothing
        Me.PAANZ.iBSMerkmal01 = Nothing
        Me.PAANZ.iBSMerkmal02 = Nothing
        Me.PAANZ.Location = New System.Drawing.Point(15, 44)
        Me.PAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PAANZ.Name = "PAANZ"
        Me.PAANZ.Size = New System.Drawing.Size(471, 199)
        Me.PAANZ.TabIndex = 282
        '
        'B_PA
        '
        Me.B_PA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_PA.Location = New System.Drawing.Point(15, 11)
        Me.B_PA.Margin = New System.Windows.Forms.Padding(4)
        Me.B_PA.Name = "B_PA"
        Me.B_PA.Size = New System.Drawing.Size(418, 25)
        Me.B_PA.TabIndex = 3
        Me.B_PA.Text = "Positionsartenübernahme in die markierten Positionen"
        Me.B_PA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo10.ToolTipTextFormatted = "Die ausgewählte Positionsart wird in die markierten Positionen übernommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_PA, UltraToolTipInfo10)
        '
        'GB_NL
        '
        Me.GB_NL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_NL.Controls.Add(Me.PROZENT)
        Me.GB_NL.Controls.Add(Me.NL_Label)
        Me.GB_NL.Controls.Add(Me.IBSuTextEditor4)
        Me.GB_NL.Controls.Add(Me.B_NL)
        Me.GB_NL.iBSHilfe_Einsprung = Nothing
        Me.GB_NL.iBSMerkmal01 = Nothing
        Me.GB_NL.iBSMerkmal02 = Nothing
        Me.GB_NL.Location = New System.Drawing.Point(4, 81)
        Me.GB_NL.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_NL.Name = "GB_NL"
        Me.GB_NL.Size = New System.Drawing.Size(495, 50)
        Me.GB_NL.TabIndex = 303
        '
        'NL_Label
        '
        Me.NL_Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NL_Label.iBSMerkmal01 = Nothing
        Me.NL_Label.iBSMerkmal02 = Nothing
        Me.NL_Label.Location = New System.Drawing.Point(320, 12)
        Me.NL_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.NL_Label.Name = "NL_Label"
        Me.NL_Label.Size = New System.Drawing.Size(77, 25)
        Me.NL_Label.TabIndex = 301
        Me.NL_Label.Text = "Nachlaß %"
        Me.NL_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_NL
        '
        Me.B_NL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_NL.Location = New System.Drawing.Point(15, 12)
        Me.B_NL.Margin = New System.Windows.Forms.Padding(4)
        Me.B_NL.Name = "B_NL"
        Me.B_NL.Size = New System.Drawing.Size(297, 25)
        Me.B_NL.TabIndex = 5
        Me.B_NL.Text = "Nachlaß ► Positionen"
        Me.B_NL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_ZEP0
        '
        Me.GB_ZEP0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ZEP0.Controls.Add(Me.IBSuTextEditor3)
        Me.GB_ZEP0.Controls.Add(Me.B_ZIEL)
        Me.GB_ZEP0.iBSHilfe_Einsprung = Nothing
        Me.GB_ZEP0.iBSMerkmal01 = Nothing
        Me.GB_ZEP0.iBSMerkmal02 = Nothing
        Me.GB_ZEP0.Location = New System.Drawing.Point(3, 131)
        Me.GB_ZEP0.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ZEP0.Name = "GB_ZEP0"
        Me.GB_ZEP0.Size = New System.Drawing.Size(495, 50)
        Me.GB_ZEP0.TabIndex = 302
        '
        'B_ZIEL
        '
        Me.B_ZIEL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_ZIEL.Location = New System.Drawing.Point(15, 12)
        Me.B_ZIEL.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ZIEL.Name = "B_ZIEL"
        Me.B_ZIEL.Size = New System.Drawing.Size(467, 25)
        Me.B_ZIEL.TabIndex = 5
        Me.B_ZIEL.Text = "Gewählte EP's auf '0' setzen"
        Me.B_ZIEL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo11.ToolTipText = "Den Festpreis, kalkulierten EP oder  EP Faktura auf '0' setzen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ZIEL, UltraToolTipInfo11)
        '
        'GB_NN
        '
        Me.GB_NN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_NN.Controls.Add(Me.H_ST1)
        Me.GB_NN.Controls.Add(Me.H_ST2)
        Me.GB_NN.Controls.Add(Me.H_ST3)
        Me.GB_NN.Controls.Add(Me.H_ST4)
        Me.GB_NN.Controls.Add(Me.H_ST5)
        Me.GB_NN.Controls.Add(Me.EPZI_Label)
        Me.GB_NN.Controls.Add(Me.IBSuTextEditor1)
        Me.GB_NN.Controls.Add(Me.SCHRITTWEITE)
        Me.GB_NN.Controls.Add(Me.B_NN)
        Me.GB_NN.iBSHilfe_Einsprung = Nothing
        Me.GB_NN.iBSMerkmal01 = Nothing
        Me.GB_NN.iBSMerkmal02 = Nothing
        Me.GB_NN.Location = New System.Drawing.Point(4, 6)
        Me.GB_NN.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_NN.Name = "GB_NN"
        Me.GB_NN.Size = New System.Drawing.Size(495, 75)
        Me.GB_NN.TabIndex = 300
        '
        'H_ST1
        '
        Me.H_ST1.AutoSize = False
        Me.H_ST1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST1.iBSAutoSelect = False
        Me.H_ST1.iBSFNr = 0
        Me.H_ST1.iBSMerkmal01 = Nothing
        Me.H_ST1.iBSMerkmal02 = Nothing
        Me.H_ST1.iBSPruefStatus = Nothing
        Me.H_ST1.iBSSMOD_ok = False
        Me.H_ST1.Location = New System.Drawing.Point(175, 44)
        Me.H_ST1.MaxLength = 3
        Me.H_ST1.Name = "H_ST1"
        Me.H_ST1.Size = New System.Drawing.Size(40, 25)
        Me.H_ST1.TabIndex = 305
        UltraToolTipInfo12.ToolTipText = "In dieser Stufe wird die Neunummerierung durchgeführt"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_ST1, UltraToolTipInfo12)
        '
        'H_ST2
        '
        Me.H_ST2.AutoSize = False
        Me.H_ST2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST2.iBSAutoSelect = False
        Me.H_ST2.iBSFNr = 0
        Me.H_ST2.iBSMerkmal01 = Nothing
        Me.H_ST2.iBSMerkmal02 = Nothing
        Me.H_ST2.iBSPruefStatus = Nothing
        Me.H_ST2.iBSSMOD_ok = False
        Me.H_ST2.Location = New System.Drawing.Point(135, 44)
        Me.H_ST2.MaxLength = 3
        Me.H_ST2.Name = "H_ST2"
        Me.H_ST2.Size = New System.Drawing.Size(40, 25)
        Me.H_ST2.TabIndex = 304
        UltraToolTipInfo13.ToolTipText = "In dieser Stufe wird die Neunummerierung durchgeführt"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_ST2, UltraToolTipInfo13)
        '
        'H_ST3
        '
        Me.H_ST3.AutoSize = False
        Me.H_ST3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST3.iBSAutoSelect = False
        Me.H_ST3.iBSFNr = 0
        Me.H_ST3.iBSMerkmal01 = Nothing
        Me.H_ST3.iBSMerkmal02 = Nothing
        Me.H_ST3.iBSPruefStatus = Nothing
        Me.H_ST3.iBSSMOD_ok = False
        Me.H_ST3.Location = New System.Drawing.Point(95, 44)
        Me.H_ST3.MaxLength = 3
        Me.H_ST3.Name = "H_ST3"
        Me.H_ST3.Size = New System.Drawing.Size(40, 25)
        Me.H_ST3.TabIndex = 303
        UltraToolTipInfo14.ToolTipText = "In dieser Stufe wird die Neunummerierung durchgeführt"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_ST3, UltraToolTipInfo14)
        '
        'H_ST4
        '
        Me.H_ST4.AutoSize = False
        Me.H_ST4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST4.iBSAutoSelect = False
        Me.H_ST4.iBSFNr = 0
        Me.H_ST4.iBSMerkmal01 = Nothing
        Me.H_ST4.iBSMerkmal02 = Nothing
        Me.H_ST4.iBSPruefStatus = Nothing
        Me.H_ST4.iBSSMOD_ok = False
        Me.H_ST4.Location = New System.Drawing.Point(55, 44)
        Me.H_ST4.MaxLength = 3
        Me.H_ST4.Name = "H_ST4"
        Me.H_ST4.Size = New System.Drawing.Size(40, 25)
        Me.H_ST4.TabIndex = 302
        UltraToolTipInfo15.ToolTipText = "In dieser Stufe wird die Neunummerierung durchgeführt"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_ST4, UltraToolTipInfo15)
        '
        'H_ST5
        '
        Me.H_ST5.AutoSize = False
        Me.H_ST5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ST5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ST5.iBSAutoSelect = False
        Me.H_ST5.iBSFNr = 0
        Me.H_ST5.iBSMerkmal01 = Nothing
        Me.H_ST5.iBSMerkmal02 = Nothing
        Me.H_ST5.iBSPruefStatus = Nothing
        Me.H_ST5.iBSSMOD_ok = False
        Me.H_ST5.Location = New System.Drawing.Point(15, 44)
        Me.H_ST5.MaxLength = 3
        Me.H_ST5.Name = "H_ST5"
        Me.H_ST5.Size = New System.Drawing.Size(40, 25)
        Me.H_ST5.TabIndex = 301
        UltraToolTipInfo16.ToolTipText = "In dieser Stufe wird die Neunummerierung durchgeführt"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_ST5, UltraToolTipInfo16)
        '
        'EPZI_Label
        '
        Me.EPZI_Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EPZI_Label.iBSMerkmal01 = Nothing
        Me.EPZI_Label.iBSMerkmal02 = Nothing
        Me.EPZI_Label.Location = New System.Drawing.Point(320, 12)
        Me.EPZI_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EPZI_Label.Name = "EPZI_Label"
        Me.EPZI_Label.Size = New System.Drawing.Size(97, 25)
        Me.EPZI_Label.TabIndex = 300
        Me.EPZI_Label.Text = "Schrittweite"
        Me.EPZI_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_NN
        '
        Me.B_NN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_NN.Location = New System.Drawing.Point(15, 12)
        Me.B_NN.Margin = New System.Windows.Forms.Padding(4)
        Me.B_NN.Name = "B_NN"
        Me.B_NN.Size = New System.Drawing.Size(297, 25)
        Me.B_NN.TabIndex = 1
        Me.B_NN.Text = "Neunummerierung der Positionen"
        Me.B_NN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_PROJEKT
        '
        Me.GB_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_OZ)
        Me.GB_PROJEKT.Controls.Add(Me.A_PROJEKT)
        Me.GB_PROJEKT.iBSHilfe_Einsprung = Nothing
        Me.GB_PROJEKT.iBSMerkmal01 = Nothing
        Me.GB_PROJEKT.iBSMerkmal02 = Nothing
        Me.GB_PROJEKT.Location = New System.Drawing.Point(0, 0)
        Me.GB_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PROJEKT.Name = "GB_PROJEKT"
        Me.GB_PROJEKT.Size = New System.Drawing.Size(1265, 49)
        Me.GB_PROJEKT.TabIndex = 286
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(486, 890)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(160, 25)
        Me.F2.TabIndex = 295
        Me.F2.Text = "F2: Alle Markieren"
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.Location = New System.Drawing.Point(646, 890)
        Me.F3.Margin = New System.Windows.Forms.Padding(4)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(160, 25)
        Me.F3.TabIndex = 296
        Me.F3.Text = "F3: Alle Demarkieren"
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.Image = My.Resources.Resources.trash_161
        Me.F12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F12.Location = New System.Drawing.Point(1126, 890)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(140, 25)
        Me.F12.TabIndex = 305
        Me.F12.Text = "F12: Löschen"
        UltraToolTipInfo17.ToolTipText = "Löschen der markierten Positionen im LV!"
        Me.UTOOLTIP.SetUltraToolTip(Me.F12, UltraToolTipInfo17)
        Me.F12.UseVisualStyleBackColor = True
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(4, 890)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(250, 25)
        Me.UPB.TabIndex = 304
        Me.UPB.Text = "[Formatted]"
        '
        'KABGL113
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 951)
        Me.Controls.Add(Me.F12)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MinimizeBox = False
        Me.Name = "KABGL113"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABGL113 - Globaländerung Positionen"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuTextEditor6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SCHRITTWEITE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_GR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PROZENT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_EP.ResumeLayout(False)
        Me.GB_EP.PerformLayout()
        Me.GB_GEWERK.ResumeLayout(False)
        Me.GB_GEWERK.PerformLayout()
        CType(Me.DD_GW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_NANR.ResumeLayout(False)
        CType(Me.NANR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_GR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_GR.ResumeLayout(False)
        Me.GB_GR.PerformLayout()
        CType(Me.GB_PART, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PART.ResumeLayout(False)
        Me.GB_PART.PerformLayout()
        CType(Me.NN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_NL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_NL.ResumeLayout(False)
        Me.GB_NL.PerformLayout()
        CType(Me.GB_ZEP0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ZEP0.ResumeLayout(False)
        Me.GB_ZEP0.PerformLayout()
        CType(Me.GB_NN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_NN.ResumeLayout(False)
        Me.GB_NN.PerformLayout()
        CType(Me.H_ST1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ST5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PROJEKT.ResumeLayout(False)
        Me.GB_PROJEKT.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
