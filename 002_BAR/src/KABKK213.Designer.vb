Imports CYLARIA.ENTW.iBS
Partial Class KABKK213
    Inherits iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten mit dem Windows Form-Designer ist möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzahl aller Positionen des Projektes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktuelles Projekt", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABKK213))
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es werden die Gesamtsummen angezeigt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Beliebiger Suchbegriff beim Einlesen aller Positionen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Start Suchen [Keine Eingabe: Es wird alles eingelesen]]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der geänderten Positionsdaten [Kurztext, LV-Menge und Langtext]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wechsel der Schriftgrösse", Infragistics.Win.ToolTipImage.[Default], "Font", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("zbV Spaltenkostenart", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nicht kalkulierte Positionen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ANZ_OZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPO113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABKO113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABKA215 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABUP113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator90 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABGL113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABSA113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator87 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POSUCH1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL1131 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator45 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABML220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABUB220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NR210 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABKA111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABUR255 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABPU220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABUM218 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABNO220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KABPF220 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL113 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL250 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_255 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KAL265 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL266 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL268 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator48 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSuchen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsn_OHNE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsn_MIT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsn_ALLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsn_TEXT = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_SPALTEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SP1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SP2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SP3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SP4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SP5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SP6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SP7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SP8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SP9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ALLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_DEAKT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SPADEF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_SPADEF1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_SPADEF2 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_SPADEF3 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_SPADEF4 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_SPADEF5 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_SPADEF6 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_SPADEF7 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_SPADEF8 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_SPADEF9 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SUM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SYNC = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TON = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_KAL250 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_SUM = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SPLITTER_HOR = New System.Windows.Forms.SplitContainer()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.EP_ZIEL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LV_MENGE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OZ_EIN_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.B_OK = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.KURZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_FONT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.RichTextBox = New System.Windows.Forms.RichTextBox()
        Me.RTF_TEXT = New combit.Reporting.ListLabelRTFControl(Me.components)
        Me.LL_RTFTexte = New combit.Reporting.ListLabel(Me.components)
        Me.LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.PART = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.DD_KA = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.cnm_213 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cnm_RECHNER = New System.Windows.Forms.ToolStripMenuItem()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.ANZ_PO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.UltraPrintDocument = New Infragistics.Win.Printing.UltraPrintDocument(Me.components)
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HOR.Panel1.SuspendLayout()
        Me.SPLITTER_HOR.Panel2.SuspendLayout()
        Me.SPLITTER_HOR.SuspendLayout()
        CType(Me.EP_ZIEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LV_MENGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm_213.SuspendLayout()
        CType(Me.ANZ_PO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'ANZ_OZ
        '
        Me.ANZ_OZ.AutoSize = False
        Me.ANZ_OZ.iBSAutoSelect = False
        Me.ANZ_OZ.iBSFNr = 0
        Me.ANZ_OZ.iBSMerkmal01 = Nothing
        Me.ANZ_OZ.iBSMerkmal02 = Nothing
        Me.ANZ_OZ.iBSPruefStatus = Nothing
        Me.ANZ_OZ.iBSSMOD_ok = False
        Me.ANZ_OZ.Location = New System.Drawing.Point(805, 59)
        Me.ANZ_OZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_OZ.Name = "ANZ_OZ"
        Me.ANZ_OZ.ReadOnly = True
        Me.ANZ_OZ.Size = New System.Drawing.Size(63, 25)
        Me.ANZ_OZ.TabIndex = 289
        UltraToolTipInfo1.ToolTipText = "Anzahl aller Positionen des Projektes"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_OZ, UltraToolTipInfo1)
        '
        'A_PROJEKT
        '
        Appearance54.BackColor = System.Drawing.Color.White
        Appearance54.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.A_PROJEKT.Appearance = Appearance54
        Me.A_PROJEKT.AutoSize = False
        Me.A_PROJEKT.BackColor = System.Drawing.Color.White
        Me.A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.A_PROJEKT.iBSAutoSelect = False
        Me.A_PROJEKT.iBSFNr = 0
        Me.A_PROJEKT.iBSMerkmal01 = Nothing
        Me.A_PROJEKT.iBSMerkmal02 = Nothing
        Me.A_PROJEKT.iBSPruefStatus = Nothing
        Me.A_PROJEKT.iBSSMOD_ok = False
        Me.A_PROJEKT.Location = New System.Drawing.Point(8, 59)
        Me.A_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.A_PROJEKT.Name = "A_PROJEKT"
        Me.A_PROJEKT.ReadOnly = True
        Me.A_PROJEKT.Size = New System.Drawing.Size(791, 25)
        Me.A_PROJEKT.TabIndex = 288
        Me.A_PROJEKT.Text = " "
        UltraToolTipInfo3.ToolTipText = "Aktuelles Projekt"
        Me.UTOOLTIP.SetUltraToolTip(Me.A_PROJEKT, UltraToolTipInfo3)
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(343, 1186)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsm_FUNKTIONEN, Me.ToolStripMenuItem3, Me.tsmSuchen, Me.tsm_SPALTEN, Me.tsm_SPADEF, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1272, 28)
        Me.MenuStrip1.TabIndex = 283
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tsm_PROGRAMME
        '
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator36, Me.tsm_KABPO113, Me.ToolStripSeparator45, Me.tsm_ENDE, Me.ToolStripSeparator35})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(101, 24)
        Me.tsm_PROGRAMME.Text = "&Programme"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_KABPO113
        '
        Me.tsm_KABPO113.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_KABKO113, Me.tsm_KABKA215, Me.tsm_KABUP113, Me.ToolStripSeparator90, Me.tsm_KABGL113, Me.tsm_KABSA113, Me.ToolStripSeparator87, Me.tsm_POSUCH1, Me.tsm_KAL1131, Me.ToolStripSeparator50})
        Me.tsm_KABPO113.Name = "tsm_KABPO113"
        Me.tsm_KABPO113.Size = New System.Drawing.Size(242, 26)
        Me.tsm_KABPO113.Text = "&Positionsverwaltung"
        '
        'tsm_KABKO113
        '
        Me.tsm_KABKO113.Image = My.Resources.Resources.group_24
        Me.tsm_KABKO113.Name = "tsm_KABKO113"
        Me.tsm_KABKO113.Size = New System.Drawing.Size(294, 26)
        Me.tsm_KABKO113.Text = "&Kopieren von Positionen"
        '
        'tsm_KABKA215
        '
        Me.tsm_KABKA215.Image = My.Resources.Resources.group_24
        Me.tsm_KABKA215.Name = "tsm_KABKA215"
        Me.tsm_KABKA215.Size = New System.Drawing.Size(294, 26)
        Me.tsm_KABKA215.Text = "Kosten&abgleich von Positionen"
        '
        'tsm_KABUP113
        '
        Me.tsm_KABUP113.Name = "tsm_KABUP113"
        Me.tsm_KABUP113.Size = New System.Drawing.Size(294, 26)
        Me.tsm_KABUP113.Text = "&Umbenennen Positionen"
        Me.tsm_KABUP113.ToolTipText = "Umbenennen einer oder mehrere Ordnungszahlen"
        '
        'ToolStripSeparator90
        '
        Me.ToolStripSeparator90.Name = "ToolStripSeparator90"
        Me.ToolStripSeparator90.Size = New System.Drawing.Size(291, 6)
        '
        'tsm_KABGL113
        '
        Me.tsm_KABGL113.Name = "tsm_KABGL113"
        Me.tsm_KABGL113.Size = New System.Drawing.Size(294, 26)
        Me.tsm_KABGL113.Text = "&Globaländerungen Positionen"
        Me.tsm_KABGL113.ToolTipText = "Neunummerierung, Gruppe-->OZ, EP_Fak-->0..."
        '
        'tsm_KABSA113
        '
        Me.tsm_KABSA113.Name = "tsm_KABSA113"
        Me.tsm_KABSA113.Size = New System.Drawing.Size(294, 26)
        Me.tsm_KABSA113.Text = "Sa&mmeländerung Positionen"
        Me.tsm_KABSA113.ToolTipText = "Tabellarische Änderung verschiedener Positionsdaten"
        '
        'ToolStripSeparator87
        '
        Me.ToolStripSeparator87.Name = "ToolStripSeparator87"
        Me.ToolStripSeparator87.Size = New System.Drawing.Size(291, 6)
        '
        'tsm_POSUCH1
        '
        Me.tsm_POSUCH1.Image = My.Resources.Resources.srch_16
        Me.tsm_POSUCH1.Name = "tsm_POSUCH1"
        Me.tsm_POSUCH1.Size = New System.Drawing.Size(294, 26)
        Me.tsm_POSUCH1.Text = "&Suchen Positionen"
        '
        'tsm_KAL1131
        '
        Me.tsm_KAL1131.Image = My.Resources.Resources.print_16
        Me.tsm_KAL1131.Name = "tsm_KAL1131"
        Me.tsm_KAL1131.Size = New System.Drawing.Size(294, 26)
        Me.tsm_KAL1131.Text = "&Drucken Positionen"
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(291, 6)
        '
        'ToolStripSeparator45
        '
        Me.ToolStripSeparator45.Name = "ToolStripSeparator45"
        Me.ToolStripSeparator45.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(242, 26)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(239, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator34, Me.tsm_KABML220, Me.ToolStripSeparator4, Me.tsm_KABUB220, Me.ToolStripSeparator15, Me.tsm_NR210, Me.tsm_KABKA111, Me.ToolStripSeparator37, Me.tsm_KABUR255, Me.tsm_EXCEL, Me.ToolStripSeparator3, Me.tsm_KABPU220, Me.tsm_KABUM218, Me.ToolStripSeparator8, Me.tsm_KABNO220, Me.tsm_KABPF220, Me.ToolStripSeparator10, Me.tsm_QUICKY, Me.ToolStripSeparator14, Me.tsm_NORM, Me.ToolStripSeparator33})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(95, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(336, 6)
        '
        'tsm_KABML220
        '
        Me.tsm_KABML220.Name = "tsm_KABML220"
        Me.tsm_KABML220.Size = New System.Drawing.Size(339, 26)
        Me.tsm_KABML220.Text = "Mittellohnberechnung"
        Me.tsm_KABML220.ToolTipText = "Ermittlung des Kalkulatorischen Mittellohnes auf Basis der Tariftabelle"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(336, 6)
        '
        'tsm_KABUB220
        '
        Me.tsm_KABUB220.Name = "tsm_KABUB220"
        Me.tsm_KABUB220.Size = New System.Drawing.Size(339, 26)
        Me.tsm_KABUB220.Text = "Baustellengemeinkosten"
        Me.tsm_KABUB220.ToolTipText = "Ermittlung der Baustellengemeinkosten/BGK Faktor"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(336, 6)
        '
        'tsm_NR210
        '
        Me.tsm_NR210.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_NR210.Name = "tsm_NR210"
        Me.tsm_NR210.Size = New System.Drawing.Size(339, 26)
        Me.tsm_NR210.Text = "Projektsummen/&Zuschlagsfaktoren"
        Me.tsm_NR210.ToolTipText = "Projektzuschläge/Projektsummen/Nachrechnung"
        '
        'tsm_KABKA111
        '
        Me.tsm_KABKA111.Name = "tsm_KABKA111"
        Me.tsm_KABKA111.Size = New System.Drawing.Size(339, 26)
        Me.tsm_KABKA111.Text = "Projektkostenarten"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(336, 6)
        '
        'tsm_KABUR255
        '
        Me.tsm_KABUR255.Name = "tsm_KABUR255"
        Me.tsm_KABUR255.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.tsm_KABUR255.Size = New System.Drawing.Size(339, 26)
        Me.tsm_KABUR255.Text = "Urkalkulation"
        Me.tsm_KABUR255.ToolTipText = "Anzeigen oder Export der Kalkulation nach Excel"
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(339, 26)
        Me.tsm_EXCEL.Text = "Kalkulation-->Excel"
        Me.tsm_EXCEL.ToolTipText = "Die Kalkulation wird nach Excel und/oder in die Bauakte übernommen "
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(336, 6)
        '
        'tsm_KABPU220
        '
        Me.tsm_KABPU220.Name = "tsm_KABPU220"
        Me.tsm_KABPU220.Size = New System.Drawing.Size(339, 26)
        Me.tsm_KABPU220.Text = "Positionsumsatzabgaben"
        Me.tsm_KABPU220.ToolTipText = "Eingabe von abzugebenden Beträgen bei gewählten Positionen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Die Summe dieser Beträge wir" &
    "d anschließend auf alle/gewählte Positionen umgelegt."
        '
        'tsm_KABUM218
        '
        Me.tsm_KABUM218.Name = "tsm_KABUM218"
        Me.tsm_KABUM218.Size = New System.Drawing.Size(339, 26)
        Me.tsm_KABUM218.Text = "Umlageverteilung"
        Me.tsm_KABUM218.ToolTipText = "Umlage aus Fiktivpositionen/Eingabebeträgen auf alle oder ausgewählte Positionen " &
    "des LV's"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(336, 6)
        '
        'tsm_KABNO220
        '
        Me.tsm_KABNO220.Name = "tsm_KABNO220"
        Me.tsm_KABNO220.Size = New System.Drawing.Size(339, 26)
        Me.tsm_KABNO220.Text = "Nachtragsoptimierung"
        '
        'tsm_KABPF220
        '
        Me.tsm_KABPF220.Name = "tsm_KABPF220"
        Me.tsm_KABPF220.Size = New System.Drawing.Size(339, 26)
        Me.tsm_KABPF220.Text = "Positionsfaktoren"
        Me.tsm_KABPF220.ToolTipText = "Multiplikation von Einheitspreisen"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(336, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(339, 26)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(336, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Image = CType(resources.GetObject("tsm_NORM.Image"), System.Drawing.Image)
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(339, 26)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(336, 6)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_KAL113, Me.ToolStripSeparator17, Me.tsm_KAL250, Me.tsm_255, Me.ToolStripSeparator20, Me.tsm_KAL265, Me.tsm_KAL266, Me.tsm_KAL268, Me.ToolStripSeparator48})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(77, 24)
        Me.ToolStripMenuItem3.Text = "&Drucken"
        '
        'tsm_KAL113
        '
        Me.tsm_KAL113.Name = "tsm_KAL113"
        Me.tsm_KAL113.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_KAL113.Size = New System.Drawing.Size(306, 26)
        Me.tsm_KAL113.Text = "Positionsliste"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(303, 6)
        '
        'tsm_KAL250
        '
        Me.tsm_KAL250.Name = "tsm_KAL250"
        Me.tsm_KAL250.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_KAL250.Size = New System.Drawing.Size(306, 26)
        Me.tsm_KAL250.Text = "250 Angebot"
        '
        'tsm_255
        '
        Me.tsm_255.Name = "tsm_255"
        Me.tsm_255.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.tsm_255.Size = New System.Drawing.Size(306, 26)
        Me.tsm_255.Text = "255 Urkalkulation"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(303, 6)
        '
        'tsm_KAL265
        '
        Me.tsm_KAL265.Name = "tsm_KAL265"
        Me.tsm_KAL265.Size = New System.Drawing.Size(306, 26)
        Me.tsm_KAL265.Text = "265 Formblatt 221 [EFB &1a]"
        '
        'tsm_KAL266
        '
        Me.tsm_KAL266.Name = "tsm_KAL266"
        Me.tsm_KAL266.Size = New System.Drawing.Size(306, 26)
        Me.tsm_KAL266.Text = "266 Formblatt 223 [EFB Preis &2]"
        '
        'tsm_KAL268
        '
        Me.tsm_KAL268.Name = "tsm_KAL268"
        Me.tsm_KAL268.Size = New System.Drawing.Size(306, 26)
        Me.tsm_KAL268.Text = "268 &Nachunternehmerleistungen"
        '
        'ToolStripSeparator48
        '
        Me.ToolStripSeparator48.Name = "ToolStripSeparator48"
        Me.ToolStripSeparator48.Size = New System.Drawing.Size(303, 6)
        '
        'tsmSuchen
        '
        Me.tsmSuchen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator9, Me.tsn_OHNE, Me.tsn_MIT, Me.tsn_ALLE, Me.ToolStripSeparator1, Me.tsn_TEXT})
        Me.tsmSuchen.Name = "tsmSuchen"
        Me.tsmSuchen.Size = New System.Drawing.Size(177, 24)
        Me.tsmSuchen.Text = "Suchen nach Positionen"
        Me.tsmSuchen.ToolTipText = "Suchen nach verschiedenen Kriterien [Positionen, Material...]"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(241, 6)
        '
        'tsn_OHNE
        '
        Me.tsn_OHNE.Name = "tsn_OHNE"
        Me.tsn_OHNE.Size = New System.Drawing.Size(244, 26)
        Me.tsn_OHNE.Text = "...Ohne Preise"
        Me.tsn_OHNE.ToolTipText = "Suchen nach Positionen [ohne Festpreise, ohne Kalkulation]"
        '
        'tsn_MIT
        '
        Me.tsn_MIT.Name = "tsn_MIT"
        Me.tsn_MIT.Size = New System.Drawing.Size(244, 26)
        Me.tsn_MIT.Text = "...Mit Preisen"
        Me.tsn_MIT.ToolTipText = "Suchen nach Positionen kalkulierten Preisen"
        '
        'tsn_ALLE
        '
        Me.tsn_ALLE.Name = "tsn_ALLE"
        Me.tsn_ALLE.Size = New System.Drawing.Size(244, 26)
        Me.tsn_ALLE.Text = "...Alle anzeigen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(241, 6)
        '
        'tsn_TEXT
        '
        Me.tsn_TEXT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsn_TEXT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsn_TEXT.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tsn_TEXT.Name = "tsn_TEXT"
        Me.tsn_TEXT.Size = New System.Drawing.Size(170, 27)
        Me.tsn_TEXT.ToolTipText = "Suchen nach Text"
        '
        'tsm_SPALTEN
        '
        Me.tsm_SPALTEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_SP1, Me.tsm_SP2, Me.tsm_SP3, Me.tsm_SP4, Me.tsm_SP5, Me.tsm_SP6, Me.tsm_SP7, Me.tsm_SP8, Me.ToolStripSeparator19, Me.tsm_SP9, Me.ToolStripSeparator2, Me.tsm_ALLE, Me.tsm_DEAKT, Me.ToolStripSeparator18})
        Me.tsm_SPALTEN.Name = "tsm_SPALTEN"
        Me.tsm_SPALTEN.Size = New System.Drawing.Size(158, 24)
        Me.tsm_SPALTEN.Text = "Spalten deaktivieren"
        '
        'tsm_SP1
        '
        Me.tsm_SP1.CheckOnClick = True
        Me.tsm_SP1.Name = "tsm_SP1"
        Me.tsm_SP1.Size = New System.Drawing.Size(205, 26)
        Me.tsm_SP1.Text = "Spalte 1"
        '
        'tsm_SP2
        '
        Me.tsm_SP2.CheckOnClick = True
        Me.tsm_SP2.Name = "tsm_SP2"
        Me.tsm_SP2.Size = New System.Drawing.Size(205, 26)
        Me.tsm_SP2.Text = "Spalte 2"
        '
        'tsm_SP3
        '
        Me.tsm_SP3.CheckOnClick = True
        Me.tsm_SP3.Name = "tsm_SP3"
        Me.tsm_SP3.Size = New System.Drawing.Size(205, 26)
        Me.tsm_SP3.Text = "Spalte 3"
        '
        'tsm_SP4
        '
        Me.tsm_SP4.CheckOnClick = True
        Me.tsm_SP4.Name = "tsm_SP4"
        Me.tsm_SP4.Size = New System.Drawing.Size(205, 26)
        Me.tsm_SP4.Text = "Spalte 4"
        '
        'tsm_SP5
        '
        Me.tsm_SP5.CheckOnClick = True
        Me.tsm_SP5.Name = "tsm_SP5"
        Me.tsm_SP5.Size = New System.Drawing.Size(205, 26)
        Me.tsm_SP5.Text = "Spalte 5"
        '
        'tsm_SP6
        '
        Me.tsm_SP6.CheckOnClick = True
        Me.tsm_SP6.Name = "tsm_SP6"
        Me.tsm_SP6.Size = New System.Drawing.Size(205, 26)
        Me.tsm_SP6.Text = "Spalte 6"
        '
        'tsm_SP7
        '
        Me.tsm_SP7.CheckOnClick = True
        Me.tsm_SP7.Name = "tsm_SP7"
        Me.tsm_SP7.Size = New System.Drawing.Size(205, 26)
        Me.tsm_SP7.Text = "Spalte 7"
        '
        'tsm_SP8
        '
        Me.tsm_SP8.CheckOnClick = True
        Me.tsm_SP8.Name = "tsm_SP8"
        Me.tsm_SP8.Size = New System.Drawing.Size(205, 26)
        Me.tsm_SP8.Text = "Spalte 8"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(202, 6)
        '
        'tsm_SP9
        '
        Me.tsm_SP9.CheckOnClick = True
        Me.tsm_SP9.Name = "tsm_SP9"
        Me.tsm_SP9.Size = New System.Drawing.Size(205, 26)
        Me.tsm_SP9.Text = "zbV Spalte"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(202, 6)
        '
        'tsm_ALLE
        '
        Me.tsm_ALLE.Name = "tsm_ALLE"
        Me.tsm_ALLE.Size = New System.Drawing.Size(205, 26)
        Me.tsm_ALLE.Text = "Alle &Aktivieren"
        '
        'tsm_DEAKT
        '
        Me.tsm_DEAKT.Name = "tsm_DEAKT"
        Me.tsm_DEAKT.Size = New System.Drawing.Size(205, 26)
        Me.tsm_DEAKT.Text = "Alle &Deaktivieren"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(202, 6)
        '
        'tsm_SPADEF
        '
        Me.tsm_SPADEF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator25, Me.tscb_SPADEF1, Me.ToolStripSeparator23, Me.tscb_SPADEF2, Me.ToolStripSeparator24, Me.tscb_SPADEF3, Me.ToolStripSeparator26, Me.tscb_SPADEF4, Me.ToolStripSeparator27, Me.tscb_SPADEF5, Me.ToolStripSeparator28, Me.tscb_SPADEF6, Me.ToolStripSeparator29, Me.tscb_SPADEF7, Me.ToolStripSeparator30, Me.tscb_SPADEF8, Me.ToolStripSeparator31, Me.tscb_SPADEF9, Me.ToolStripSeparator32})
        Me.tsm_SPADEF.Name = "tsm_SPADEF"
        Me.tsm_SPADEF.Size = New System.Drawing.Size(172, 24)
        Me.tsm_SPADEF.Text = "Spalten neu definieren"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(192, 6)
        '
        'tscb_SPADEF1
        '
        Me.tscb_SPADEF1.MaxLength = 10
        Me.tscb_SPADEF1.Name = "tscb_SPADEF1"
        Me.tscb_SPADEF1.Size = New System.Drawing.Size(121, 28)
        Me.tscb_SPADEF1.Tag = ""
        Me.tscb_SPADEF1.ToolTipText = "Kostenart der Spalte 1"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(192, 6)
        '
        'tscb_SPADEF2
        '
        Me.tscb_SPADEF2.MaxLength = 10
        Me.tscb_SPADEF2.Name = "tscb_SPADEF2"
        Me.tscb_SPADEF2.Size = New System.Drawing.Size(121, 28)
        Me.tscb_SPADEF2.Tag = ""
        Me.tscb_SPADEF2.ToolTipText = "Kostenart der Spalte 2"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(192, 6)
        '
        'tscb_SPADEF3
        '
        Me.tscb_SPADEF3.MaxLength = 10
        Me.tscb_SPADEF3.Name = "tscb_SPADEF3"
        Me.tscb_SPADEF3.Size = New System.Drawing.Size(121, 28)
        Me.tscb_SPADEF3.Tag = ""
        Me.tscb_SPADEF3.ToolTipText = "Kostenart der Spalte 3"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(192, 6)
        '
        'tscb_SPADEF4
        '
        Me.tscb_SPADEF4.MaxLength = 10
        Me.tscb_SPADEF4.Name = "tscb_SPADEF4"
        Me.tscb_SPADEF4.Size = New System.Drawing.Size(121, 28)
        Me.tscb_SPADEF4.Tag = ""
        Me.tscb_SPADEF4.ToolTipText = "Kostenart der Spalte 4"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(192, 6)
        '
        'tscb_SPADEF5
        '
        Me.tscb_SPADEF5.MaxLength = 10
        Me.tscb_SPADEF5.Name = "tscb_SPADEF5"
        Me.tscb_SPADEF5.Size = New System.Drawing.Size(121, 28)
        Me.tscb_SPADEF5.Tag = ""
        Me.tscb_SPADEF5.ToolTipText = "Kostenart der Spalte 5"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(192, 6)
        '
        'tscb_SPADEF6
        '
        Me.tscb_SPADEF6.MaxLength = 10
        Me.tscb_SPADEF6.Name = "tscb_SPADEF6"
        Me.tscb_SPADEF6.Size = New System.Drawing.Size(121, 28)
        Me.tscb_SPADEF6.Tag = ""
        Me.tscb_SPADEF6.ToolTipText = "Kostenart der Spalte 6"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(192, 6)
        '
        'tscb_SPADEF7
        '
        Me.tscb_SPADEF7.MaxLength = 10
        Me.tscb_SPADEF7.Name = "tscb_SPADEF7"
        Me.tscb_SPADEF7.Size = New System.Drawing.Size(121, 28)
        Me.tscb_SPADEF7.Tag = ""
        Me.tscb_SPADEF7.ToolTipText = "Kostenart der Spalte 7"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(192, 6)
        '
        'tscb_SPADEF8
        '
        Me.tscb_SPADEF8.MaxLength = 10
        Me.tscb_SPADEF8.Name = "tscb_SPADEF8"
        Me.tscb_SPADEF8.Size = New System.Drawing.Size(121, 28)
        Me.tscb_SPADEF8.Tag = ""
        Me.tscb_SPADEF8.ToolTipText = "Kostenart der Spalte 8"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(192, 6)
        '
        'tscb_SPADEF9
        '
        Me.tscb_SPADEF9.MaxLength = 10
        Me.tscb_SPADEF9.Name = "tscb_SPADEF9"
        Me.tscb_SPADEF9.Size = New System.Drawing.Size(121, 28)
        Me.tscb_SPADEF9.Tag = ""
        Me.tscb_SPADEF9.ToolTipText = "Kostenart der Spalte zbV"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(192, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator22, Me.tsm_SUM, Me.tsm_SYNC, Me.ToolStripSeparator21, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator12, Me.tsm_SCHRIST, Me.tsm_TT, Me.tsm_TON, Me.ToolStripSeparator16})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(85, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(331, 6)
        '
        'tsm_SUM
        '
        Me.tsm_SUM.CheckOnClick = True
        Me.tsm_SUM.Name = "tsm_SUM"
        Me.tsm_SUM.Size = New System.Drawing.Size(334, 26)
        Me.tsm_SUM.Text = "Spaltensummen anzeigen"
        Me.tsm_SUM.ToolTipText = "Aktiviert: Die Summen der Spalten werden angezeigt."
        '
        'tsm_SYNC
        '
        Me.tsm_SYNC.CheckOnClick = True
        Me.tsm_SYNC.Name = "tsm_SYNC"
        Me.tsm_SYNC.Size = New System.Drawing.Size(334, 26)
        Me.tsm_SYNC.Text = "Spalten KA1...8 synchron verschieben"
        Me.tsm_SYNC.ToolTipText = "Aktiviert: Beim Verschieben einer der Spalte der Kostenarten 1,...,8"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(331, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator38, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator11, Me.tsm_QUER, Me.ToolStripSeparator39})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(334, 26)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(234, 6)
        '
        'tsm_EXART_EXCEL
        '
        Me.tsm_EXART_EXCEL.CheckOnClick = True
        Me.tsm_EXART_EXCEL.Name = "tsm_EXART_EXCEL"
        Me.tsm_EXART_EXCEL.Size = New System.Drawing.Size(237, 26)
        Me.tsm_EXART_EXCEL.Text = "Excel"
        '
        'tsm_EXART_PDF
        '
        Me.tsm_EXART_PDF.CheckOnClick = True
        Me.tsm_EXART_PDF.Name = "tsm_EXART_PDF"
        Me.tsm_EXART_PDF.Size = New System.Drawing.Size(237, 26)
        Me.tsm_EXART_PDF.Text = "PDF"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(234, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(237, 26)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(234, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator40, Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12, Me.ToolStripSeparator41})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(334, 26)
        Me.tsm_GRAD.Text = "Schriftgrad [Export]"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(153, 6)
        '
        'tsm_08
        '
        Me.tsm_08.CheckOnClick = True
        Me.tsm_08.Name = "tsm_08"
        Me.tsm_08.Size = New System.Drawing.Size(156, 26)
        Me.tsm_08.Text = "8 Punkte"
        '
        'tsm_09
        '
        Me.tsm_09.CheckOnClick = True
        Me.tsm_09.Name = "tsm_09"
        Me.tsm_09.Size = New System.Drawing.Size(156, 26)
        Me.tsm_09.Text = "9 Punkte"
        '
        'tsm_10
        '
        Me.tsm_10.CheckOnClick = True
        Me.tsm_10.Name = "tsm_10"
        Me.tsm_10.Size = New System.Drawing.Size(156, 26)
        Me.tsm_10.Text = "10 Punkte"
        '
        'tsm_11
        '
        Me.tsm_11.CheckOnClick = True
        Me.tsm_11.Name = "tsm_11"
        Me.tsm_11.Size = New System.Drawing.Size(156, 26)
        Me.tsm_11.Text = "11 Punkte"
        '
        'tsm_12
        '
        Me.tsm_12.CheckOnClick = True
        Me.tsm_12.Name = "tsm_12"
        Me.tsm_12.Size = New System.Drawing.Size(156, 26)
        Me.tsm_12.Text = "12 Punkte"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(153, 6)
        '
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(334, 26)
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        Me.tsm_SW.ToolTipText = "Umwandlung in Schwarz/Weiß für Druckausgabe"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(331, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(334, 26)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(334, 26)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'tsm_TON
        '
        Me.tsm_TON.CheckOnClick = True
        Me.tsm_TON.Name = "tsm_TON"
        Me.tsm_TON.Size = New System.Drawing.Size(334, 26)
        Me.tsm_TON.Text = "Programmendeton"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(331, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator13, Me.tsm_FAVI})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(30, 24)
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(174, 26)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(174, 26)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator5, Me.tsb_KAL250, Me.ToolStripSeparator6, Me.tsb_CALC, Me.tsbHardCopy, Me.tsb_QUICKY, Me.ToolStripSeparator7, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 27)
        Me.toolstripPGM.TabIndex = 284
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_KAL250
        '
        Me.tsb_KAL250.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL250.Image = CType(resources.GetObject("tsb_KAL250.Image"), System.Drawing.Image)
        Me.tsb_KAL250.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL250.Name = "tsb_KAL250"
        Me.tsb_KAL250.Size = New System.Drawing.Size(29, 24)
        Me.tsb_KAL250.Text = "Drucken"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 27)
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
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(29, 24)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = My.Resources.Resources.open_24
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(29, 24)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 27)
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
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.F7)
        Me.Panel1.Controls.Add(Me.CB_SUM)
        Me.Panel1.Controls.Add(Me.SUEIN)
        Me.Panel1.Controls.Add(Me.B_SUCH)
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Controls.Add(Me.UPB)
        Me.Panel1.Controls.Add(Me.PART)
        Me.Panel1.Location = New System.Drawing.Point(0, 101)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1273, 823)
        Me.Panel1.TabIndex = 286
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(1141, 786)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(120, 25)
        Me.F7.TabIndex = 835
        Me.F7.Text = "F7: Ende"
        Me.F7.UseVisualStyleBackColor = True
        '
        'CB_SUM
        '
        Me.CB_SUM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CB_SUM.iBSMerkmal01 = Nothing
        Me.CB_SUM.iBSMerkmal02 = Nothing
        Me.CB_SUM.Location = New System.Drawing.Point(324, 781)
        Me.CB_SUM.Name = "CB_SUM"
        Me.CB_SUM.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_SUM.Size = New System.Drawing.Size(200, 30)
        Me.CB_SUM.TabIndex = 834
        Me.CB_SUM.Text = "Anzeige Gesamtsummen"
        UltraToolTipInfo12.ToolTipText = "Aktiviert: Es werden die Gesamtsummen angezeigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SUM, UltraToolTipInfo12)
        Me.CB_SUM.UseVisualStyleBackColor = True
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSAutoSelect = False
        Me.SUEIN.iBSFNr = 0
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.iBSPruefStatus = Nothing
        Me.SUEIN.iBSSMOD_ok = False
        Me.SUEIN.Location = New System.Drawing.Point(4, 786)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(226, 25)
        Me.SUEIN.TabIndex = 294
        UltraToolTipInfo13.ToolTipText = "Beliebiger Suchbegriff beim Einlesen aller Positionen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo13)
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = My.Resources.Resources.forwd_16
        Me.B_SUCH.Location = New System.Drawing.Point(230, 786)
        Me.B_SUCH.Margin = New System.Windows.Forms.Padding(4)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(40, 25)
        Me.B_SUCH.TabIndex = 295
        UltraToolTipInfo8.ToolTipText = "Start Suchen [Keine Eingabe: Es wird alles eingelesen]]"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo8)
        Me.B_SUCH.UseVisualStyleBackColor = True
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
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.OZANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.SPLITTER_HOR)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1265, 775)
        Me.SPLITTER_VER.SplitterDistance = 797
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 257
        '
        'OZANZ
        '
        Me.OZANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance31
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance5
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance26.BackColor2 = System.Drawing.SystemColors.Control
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance26.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance26
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance4
        Appearance13.BackColor = System.Drawing.SystemColors.Highlight
        Appearance13.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance13
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance40
        Appearance15.BorderColor = System.Drawing.Color.Silver
        Appearance15.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance15
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance27.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance27
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance16
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance39
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.Location = New System.Drawing.Point(0, 0)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(796, 771)
        Me.OZANZ.TabIndex = 4
        '
        'SPLITTER_HOR
        '
        Me.SPLITTER_HOR.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_HOR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_HOR.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HOR.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_HOR.Name = "SPLITTER_HOR"
        Me.SPLITTER_HOR.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HOR.Panel1
        '
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.IBSLabel2)
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.EP_ZIEL)
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.LV_MENGE)
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.OZ_EIN_Label)
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.B_OK)
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.KURZ)
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.B_FONT)
        '
        'SPLITTER_HOR.Panel2
        '
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.RichTextBox)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.RTF_TEXT)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.LANG)
        Me.SPLITTER_HOR.Size = New System.Drawing.Size(713, 774)
        Me.SPLITTER_HOR.SplitterDistance = 181
        Me.SPLITTER_HOR.SplitterWidth = 5
        Me.SPLITTER_HOR.TabIndex = 0
        '
        'IBSLabel2
        '
        Me.IBSLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(521, 128)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(65, 25)
        Me.IBSLabel2.TabIndex = 302
        Me.IBSLabel2.Text = "Ziel-EP"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EP_ZIEL
        '
        Me.EP_ZIEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EP_ZIEL.AutoSize = False
        Me.EP_ZIEL.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EP_ZIEL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EP_ZIEL.iBSAutoSelect = False
        Me.EP_ZIEL.iBSFNr = 0
        Me.EP_ZIEL.iBSMerkmal01 = Nothing
        Me.EP_ZIEL.iBSMerkmal02 = Nothing
        Me.EP_ZIEL.iBSPruefStatus = Nothing
        Me.EP_ZIEL.iBSSMOD_ok = False
        Me.EP_ZIEL.Location = New System.Drawing.Point(590, 128)
        Me.EP_ZIEL.MaxLength = 12
        Me.EP_ZIEL.Name = "EP_ZIEL"
        Me.EP_ZIEL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EP_ZIEL.Size = New System.Drawing.Size(120, 25)
        Me.EP_ZIEL.TabIndex = 301
        Me.EP_ZIEL.WordWrap = False
        '
        'LV_MENGE
        '
        Me.LV_MENGE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LV_MENGE.AutoSize = False
        Me.LV_MENGE.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.LV_MENGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LV_MENGE.iBSAutoSelect = False
        Me.LV_MENGE.iBSFNr = 0
        Me.LV_MENGE.iBSMerkmal01 = Nothing
        Me.LV_MENGE.iBSMerkmal02 = Nothing
        Me.LV_MENGE.iBSPruefStatus = Nothing
        Me.LV_MENGE.iBSSMOD_ok = False
        Me.LV_MENGE.Location = New System.Drawing.Point(84, 128)
        Me.LV_MENGE.MaxLength = 12
        Me.LV_MENGE.Name = "LV_MENGE"
        Me.LV_MENGE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.LV_MENGE.Size = New System.Drawing.Size(120, 25)
        Me.LV_MENGE.TabIndex = 300
        Me.LV_MENGE.WordWrap = False
        '
        'OZ_EIN_Label
        '
        Me.OZ_EIN_Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OZ_EIN_Label.iBSMerkmal01 = Nothing
        Me.OZ_EIN_Label.iBSMerkmal02 = Nothing
        Me.OZ_EIN_Label.Location = New System.Drawing.Point(0, 129)
        Me.OZ_EIN_Label.Name = "OZ_EIN_Label"
        Me.OZ_EIN_Label.Size = New System.Drawing.Size(84, 25)
        Me.OZ_EIN_Label.TabIndex = 259
        Me.OZ_EIN_Label.Text = "LV-Menge"
        Me.OZ_EIN_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_OK
        '
        Me.B_OK.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_OK.iBSHilfe_Einsprung = Nothing
        Me.B_OK.iBSMerkmal01 = Nothing
        Me.B_OK.iBSMerkmal02 = Nothing
        Me.B_OK.Location = New System.Drawing.Point(0, 154)
        Me.B_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.B_OK.Name = "B_OK"
        Me.B_OK.Size = New System.Drawing.Size(637, 25)
        Me.B_OK.TabIndex = 299
        Me.B_OK.Text = "OK"
        UltraToolTipInfo28.ToolTipText = "Speichern der geänderten Positionsdaten [Kurztext, LV-Menge und Langtext]"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_OK, UltraToolTipInfo28)
        '
        'KURZ
        '
        Me.KURZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance43.BackColor = System.Drawing.Color.White
        Appearance43.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.KURZ.Appearance = Appearance43
        Me.KURZ.AutoSize = False
        Me.KURZ.BackColor = System.Drawing.Color.White
        Me.KURZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KURZ.iBSAutoSelect = False
        Me.KURZ.iBSFNr = 0
        Me.KURZ.iBSMerkmal01 = Nothing
        Me.KURZ.iBSMerkmal02 = Nothing
        Me.KURZ.iBSPruefStatus = Nothing
        Me.KURZ.iBSSMOD_ok = False
        Me.KURZ.Location = New System.Drawing.Point(0, 0)
        Me.KURZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KURZ.Multiline = True
        Me.KURZ.Name = "KURZ"
        Me.KURZ.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.KURZ.Size = New System.Drawing.Size(710, 127)
        Me.KURZ.TabIndex = 255
        '
        'B_FONT
        '
        Me.B_FONT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_FONT.Location = New System.Drawing.Point(638, 154)
        Me.B_FONT.Margin = New System.Windows.Forms.Padding(4)
        Me.B_FONT.Name = "B_FONT"
        Me.B_FONT.Size = New System.Drawing.Size(68, 25)
        Me.B_FONT.TabIndex = 293
        Me.B_FONT.Text = "Font 10"
        UltraToolTipInfo9.ToolTipText = "Wechsel der Schriftgrösse"
        UltraToolTipInfo9.ToolTipTitle = "Font"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_FONT, UltraToolTipInfo9)
        '
        'RichTextBox
        '
        Me.RichTextBox.Location = New System.Drawing.Point(130, 215)
        Me.RichTextBox.Name = "RichTextBox"
        Me.RichTextBox.Size = New System.Drawing.Size(47, 72)
        Me.RichTextBox.TabIndex = 302
        Me.RichTextBox.Text = ""
        Me.RichTextBox.Visible = False
        '
        'RTF_TEXT
        '
        Me.RTF_TEXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTF_TEXT.Location = New System.Drawing.Point(0, 0)
        Me.RTF_TEXT.Name = "RTF_TEXT"
        Me.RTF_TEXT.ParentComponent = Me.LL_RTFTexte
        Me.RTF_TEXT.Size = New System.Drawing.Size(711, 586)
        Me.RTF_TEXT.TabIndex = 301
        Me.RTF_TEXT.Visible = False
        '
        'LL_RTFTexte
        '
        Me.LL_RTFTexte.AutoPrinterSettingsStream = Nothing
        Me.LL_RTFTexte.AutoProjectStream = Nothing
        Me.LL_RTFTexte.DataBindingMode = CType(3, combit.Reporting.DataBindingMode)
        Me.LL_RTFTexte.DrilldownAvailable = True
        Me.LL_RTFTexte.EMFResolution = 100
        Me.LL_RTFTexte.FileRepository = Nothing
        Me.LL_RTFTexte.GenericMaximumRecordCount = -1
        Me.LL_RTFTexte.LockNextChar = ChrW(8288)
        Me.LL_RTFTexte.MaxRTFVersion = 65280
        Me.LL_RTFTexte.PhantomSpace = ChrW(8203)
        Me.LL_RTFTexte.PreviewControl = Nothing
        Me.LL_RTFTexte.Printerless = False
        Me.LL_RTFTexte.Unit = CType(5, combit.Reporting.LlUnits)
        Me.LL_RTFTexte.UseHardwareCopiesForLabels = False
        Me.LL_RTFTexte.UseTableSchemaForDesignMode = False
        '
        'LANG
        '
        Appearance45.BackColor = System.Drawing.Color.White
        Appearance45.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LANG.Appearance = Appearance45
        Me.LANG.AutoSize = False
        Me.LANG.BackColor = System.Drawing.Color.White
        Me.LANG.iBSAutoSelect = False
        Me.LANG.iBSFNr = 0
        Me.LANG.iBSMerkmal01 = Nothing
        Me.LANG.iBSMerkmal02 = Nothing
        Me.LANG.iBSPruefStatus = Nothing
        Me.LANG.iBSSMOD_ok = False
        Me.LANG.Location = New System.Drawing.Point(0, 0)
        Me.LANG.Margin = New System.Windows.Forms.Padding(4)
        Me.LANG.Multiline = True
        Me.LANG.Name = "LANG"
        Me.LANG.ReadOnly = True
        Me.LANG.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.LANG.Size = New System.Drawing.Size(260, 426)
        Me.LANG.TabIndex = 254
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance9.BackColor = System.Drawing.Color.White
        Me.UPB.Appearance = Appearance9
        Me.UPB.Location = New System.Drawing.Point(4, 791)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(250, 25)
        Me.UPB.TabIndex = 292
        Me.UPB.Text = "[Formatted]"
        '
        'PART
        '
        Me.PART.AutoSize = False
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PART.DisplayLayout.Appearance = Appearance44
        Me.PART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance49.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance49.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance49.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.GroupByBox.Appearance = Appearance49
        Appearance8.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance8
        Me.PART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance42.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance42.BackColor2 = System.Drawing.SystemColors.Control
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.PromptAppearance = Appearance42
        Me.PART.DisplayLayout.MaxColScrollRegions = 1
        Me.PART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PART.DisplayLayout.Override.ActiveCellAppearance = Appearance7
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PART.DisplayLayout.Override.ActiveRowAppearance = Appearance20
        Me.PART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance48.BackColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.CardAreaAppearance = Appearance48
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Appearance6.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PART.DisplayLayout.Override.CellAppearance = Appearance6
        Me.PART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.PART.DisplayLayout.Override.CellPadding = 0
        Appearance46.BackColor = System.Drawing.SystemColors.Control
        Appearance46.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance46.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance46.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.GroupByRowAppearance = Appearance46
        Appearance11.TextHAlignAsString = "Left"
        Me.PART.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.PART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.Color.Silver
        Me.PART.DisplayLayout.Override.RowAppearance = Appearance14
        Me.PART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance21.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance21
        Me.PART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PART.iBSMerkmal01 = Nothing
        Me.PART.iBSMerkmal02 = Nothing
        Me.PART.Location = New System.Drawing.Point(624, 785)
        Me.PART.Margin = New System.Windows.Forms.Padding(4)
        Me.PART.Name = "PART"
        Me.PART.Size = New System.Drawing.Size(35, 25)
        Me.PART.TabIndex = 287
        Me.PART.Visible = False
        '
        'DD_KA
        '
        Me.DD_KA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance47.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance47.FontData.BoldAsString = "True"
        Appearance47.ForeColor = System.Drawing.Color.Blue
        Me.DD_KA.Appearance = Appearance47
        Me.DD_KA.AutoSize = False
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA.DisplayLayout.Appearance = Appearance10
        Me.DD_KA.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance12.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance12.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.GroupByBox.Appearance = Appearance12
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance17
        Me.DD_KA.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.DD_KA.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Appearance23.BackColor = System.Drawing.SystemColors.Highlight
        Appearance23.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA.DisplayLayout.Override.ActiveRowAppearance = Appearance23
        Me.DD_KA.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.CardAreaAppearance = Appearance25
        Appearance30.BorderColor = System.Drawing.Color.Silver
        Appearance30.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA.DisplayLayout.Override.CellAppearance = Appearance30
        Me.DD_KA.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DD_KA.DisplayLayout.Override.CellPadding = 0
        Appearance32.BackColor = System.Drawing.SystemColors.Control
        Appearance32.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance32.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance32.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.GroupByRowAppearance = Appearance32
        Appearance28.TextHAlignAsString = "Left"
        Me.DD_KA.DisplayLayout.Override.HeaderAppearance = Appearance28
        Me.DD_KA.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA.DisplayLayout.Override.RowAppearance = Appearance24
        Me.DD_KA.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA.DisplayLayout.Override.TemplateAddRowAppearance = Appearance29
        Me.DD_KA.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA.iBSMerkmal01 = Nothing
        Me.DD_KA.iBSMerkmal02 = Nothing
        Me.DD_KA.Location = New System.Drawing.Point(1068, 59)
        Me.DD_KA.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KA.Name = "DD_KA"
        Me.DD_KA.Size = New System.Drawing.Size(143, 25)
        Me.DD_KA.TabIndex = 301
        UltraToolTipInfo11.ToolTipText = "zbV Spaltenkostenart"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_KA, UltraToolTipInfo11)
        '
        'cnm_213
        '
        Me.cnm_213.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cnm_213.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm_RECHNER})
        Me.cnm_213.Name = "cnm_215"
        Me.cnm_213.Size = New System.Drawing.Size(132, 28)
        '
        'cnm_RECHNER
        '
        Me.cnm_RECHNER.Name = "cnm_RECHNER"
        Me.cnm_RECHNER.Size = New System.Drawing.Size(131, 24)
        Me.cnm_RECHNER.Text = "Rechner"
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'ANZ_PO
        '
        Me.ANZ_PO.AutoSize = False
        Me.ANZ_PO.iBSAutoSelect = False
        Me.ANZ_PO.iBSFNr = 0
        Me.ANZ_PO.iBSMerkmal01 = Nothing
        Me.ANZ_PO.iBSMerkmal02 = Nothing
        Me.ANZ_PO.iBSPruefStatus = Nothing
        Me.ANZ_PO.iBSSMOD_ok = False
        Me.ANZ_PO.Location = New System.Drawing.Point(867, 59)
        Me.ANZ_PO.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_PO.Name = "ANZ_PO"
        Me.ANZ_PO.ReadOnly = True
        Me.ANZ_PO.Size = New System.Drawing.Size(63, 25)
        Me.ANZ_PO.TabIndex = 290
        UltraToolTipInfo10.ToolTipText = "Nicht kalkulierte Positionen"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_PO, UltraToolTipInfo10)
        '
        'IBSLabel1
        '
        Me.IBSLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(956, 60)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(110, 25)
        Me.IBSLabel1.TabIndex = 291
        Me.IBSLabel1.Text = "zbV Kostenart"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KABKK213
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 951)
        Me.Controls.Add(Me.DD_KA)
        Me.Controls.Add(Me.IBSLabel1)
        Me.Controls.Add(Me.ANZ_PO)
        Me.Controls.Add(Me.ANZ_OZ)
        Me.Controls.Add(Me.A_PROJEKT)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KABKK213"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.[Show]
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABKK213 - Kurzkalkulation"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.A_PROJEKT, 0)
        Me.Controls.SetChildIndex(Me.ANZ_OZ, 0)
        Me.Controls.SetChildIndex(Me.ANZ_PO, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel1, 0)
        Me.Controls.SetChildIndex(Me.DD_KA, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.ResumeLayout(False)
        CType(Me.EP_ZIEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LV_MENGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm_213.ResumeLayout(False)
        CType(Me.ANZ_PO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
