Partial Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPA218))
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktuelles Projekt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es werden nur Daten mit einer Stammnummer gedruckt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es werden keine Artikelpreise angedruckt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird nur die Zusammenstellung gedruckt (also ohne die Positionen).", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der hier eingegebene Text kann in die Druckvorlage übernommen werden.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt werden.", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Eine Anzeige erfolgt nur wenn der Gesamtpreis größer dieser Bagatellgrenze ist!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("F8: Übergabe an Excel und/oder PDF", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Preisänderungen werden sofort in das Stammmaterial übertragen!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktualisieren.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_DRUCK = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EXPAND = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EKTAKT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_STAMM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KOF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_UEEKT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ANZ_OZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_KAFI = New CYLARIA.ENTW.iBS.iBSuCombo()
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
        Me.PANEL_DRUCK = New System.Windows.Forms.Panel()
        Me.GB_DRUCK = New System.Windows.Forms.GroupBox()
        Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_STA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_OPR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DRUCK_OK = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.DRUCK_AB = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.CB_ZUS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_BA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DRUVOR_KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Druckvorlagen = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_DRU = New System.Windows.Forms.ComboBox()
        Me.EKANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_PROJEKT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.tstb_KA = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BAGRENZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_BAGRENZ = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_STAMM = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_BAGRENZ = New System.Windows.Forms.Button()
        Me.LB_ANZ_B = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_0 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.LB_ANZ_0 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_NEP = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.tssb_MH = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MH_LV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MH_VA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KAFI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PANEL_DRUCK.SuspendLayout()
        Me.GB_DRUCK.SuspendLayout()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox1.SuspendLayout()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox2.SuspendLayout()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EKANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PROJEKT.SuspendLayout()
        CType(Me.tstb_KA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BAGRENZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_DRUCK, Me.ToolStripSeparator16, Me.tsb_CALC, Me.tsb_EDITOR, Me.ToolStripSeparator3, Me.tsbHardCopy, Me.ToolStripSeparator12, Me.tsb_EXPAND, Me.ToolStripSeparator21, Me.tsb_NORM, Me.tssb_MH})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 27)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_DRUCK
        '
        Me.tsb_DRUCK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_DRUCK.Image = CType(resources.GetObject("tsb_DRUCK.Image"), System.Drawing.Image)
        Me.tsb_DRUCK.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_DRUCK.Name = "tsb_DRUCK"
        Me.tsb_DRUCK.Size = New System.Drawing.Size(29, 24)
        Me.tsb_DRUCK.Text = "Drucken"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = Global.BAR.My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(29, 24)
        Me.tsb_CALC.Text = "Rechner"
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = Global.BAR.My.Resources.Resources.edit_16
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(29, 24)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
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
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_EXPAND
        '
        Me.tsb_EXPAND.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EXPAND.Image = Global.BAR.My.Resources.Resources.down_16
        Me.tsb_EXPAND.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EXPAND.Name = "tsb_EXPAND"
        Me.tsb_EXPAND.Size = New System.Drawing.Size(29, 24)
        Me.tsb_EXPAND.ToolTipText = "Anzeige/Nichtanzeige der EKT's"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = Global.BAR.My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(29, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'mnuPGM
        '
        Me.mnuPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1272, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator17, Me.tsm_KA, Me.tsm_EXCEL, Me.ToolStripSeparator7, Me.tsm_NORM, Me.ToolStripSeparator18, Me.tsm_ENDE, Me.ToolStripSeparator19})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(95, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(356, 6)
        '
        'tsm_KA
        '
        Me.tsm_KA.Name = "tsm_KA"
        Me.tsm_KA.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.tsm_KA.Size = New System.Drawing.Size(359, 26)
        Me.tsm_KA.Text = "Kostenart(en) manuell eingeben"
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(359, 26)
        Me.tsm_EXCEL.Text = "Export --> Excel|PDF"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(356, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(359, 26)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(356, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(359, 26)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(356, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_EKTAKT, Me.tsm_STAMM, Me.ToolStripSeparator2, Me.tsm_KOF, Me.ToolStripSeparator15, Me.tsm_UEEKT, Me.ToolStripSeparator5, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator4, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator13})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(85, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(367, 6)
        '
        'tsm_EKTAKT
        '
        Me.tsm_EKTAKT.CheckOnClick = True
        Me.tsm_EKTAKT.Name = "tsm_EKTAKT"
        Me.tsm_EKTAKT.Size = New System.Drawing.Size(370, 26)
        Me.tsm_EKTAKT.Text = "&EKT Anzeige  nach Änderung aktualisieren"
        Me.tsm_EKTAKT.ToolTipText = "Aktiviert: Nach einer Kostenänderung werden alle EKT's wieder eingelesen und das " &
    "Grid wieder aktualisiert."
        '
        'tsm_STAMM
        '
        Me.tsm_STAMM.CheckOnClick = True
        Me.tsm_STAMM.Name = "tsm_STAMM"
        Me.tsm_STAMM.Size = New System.Drawing.Size(370, 26)
        Me.tsm_STAMM.Text = "Nur EKT's mit Stammnummern anzeigen"
        Me.tsm_STAMM.ToolTipText = "Aktiviert: Es werden nur EKT's mit Stammnummern z.B. Materialnummern angezeigt."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(367, 6)
        '
        'tsm_KOF
        '
        Me.tsm_KOF.CheckOnClick = True
        Me.tsm_KOF.Name = "tsm_KOF"
        Me.tsm_KOF.Size = New System.Drawing.Size(370, 26)
        Me.tsm_KOF.Text = "Korrekturfaktor (EKT) = Kostenfaktor"
        Me.tsm_KOF.ToolTipText = "Aktiviert: Der eingegebene Korrekturfaktor des EKT's wird mit den Kosten des EKT'" &
    "s verrechnet und nicht mit der Gesamtmenge!"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(367, 6)
        '
        'tsm_UEEKT
        '
        Me.tsm_UEEKT.CheckOnClick = True
        Me.tsm_UEEKT.Name = "tsm_UEEKT"
        Me.tsm_UEEKT.Size = New System.Drawing.Size(370, 26)
        Me.tsm_UEEKT.Text = "Anzeige EKT: Überschrift anzeigen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(367, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator20, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator8, Me.tsm_QUER, Me.ToolStripSeparator22})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(370, 26)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(234, 6)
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
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(234, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(237, 26)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(234, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(370, 26)
        Me.tsm_GRAD.Text = "Schriftgrad [Export]"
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
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(370, 26)
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(367, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(370, 26)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(370, 26)
        Me.tsm_TT.Text = "Quicktipp anzeigen"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(367, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator10, Me.tsm_FAVI, Me.ToolStripSeparator11})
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
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(171, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(174, 26)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(171, 6)
        '
        'cmnAnzeige
        '
        Me.cmnAnzeige.ImageScalingSize = New System.Drawing.Size(20, 20)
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
        Me.ANZ_OZ.Location = New System.Drawing.Point(1875, 14)
        Me.ANZ_OZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_OZ.Name = "ANZ_OZ"
        Me.ANZ_OZ.ReadOnly = True
        Me.ANZ_OZ.Size = New System.Drawing.Size(47, 24)
        Me.ANZ_OZ.TabIndex = 280
        Me.tipFTaste.SetToolTip(Me.ANZ_OZ, "Anzahl aller Positionen des Projektes [Ohne Stufen]")
        '
        'A_PROJEKT
        '
        Appearance19.BackColor = System.Drawing.Color.White
        Appearance19.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.A_PROJEKT.Appearance = Appearance19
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
        Me.A_PROJEKT.Size = New System.Drawing.Size(700, 25)
        Me.A_PROJEKT.TabIndex = 274
        Me.A_PROJEKT.Text = " "
        UltraToolTipInfo2.ToolTipText = "Aktuelles Projekt"
        Me.UTOOLTIP.SetUltraToolTip(Me.A_PROJEKT, UltraToolTipInfo2)
        '
        'DD_KAFI
        '
        Me.DD_KAFI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance10.FontData.BoldAsString = "True"
        Appearance10.ForeColor = System.Drawing.Color.Blue
        Me.DD_KAFI.Appearance = Appearance10
        Me.DD_KAFI.AutoSize = False
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KAFI.DisplayLayout.Appearance = Appearance11
        Me.DD_KAFI.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KAFI.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance12.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance12.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KAFI.DisplayLayout.GroupByBox.Appearance = Appearance12
        Appearance13.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KAFI.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance13
        Me.DD_KAFI.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance14.BackColor2 = System.Drawing.SystemColors.Control
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance14.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KAFI.DisplayLayout.GroupByBox.PromptAppearance = Appearance14
        Me.DD_KAFI.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KAFI.DisplayLayout.MaxRowScrollRegions = 1
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KAFI.DisplayLayout.Override.ActiveCellAppearance = Appearance15
        Appearance16.BackColor = System.Drawing.SystemColors.Highlight
        Appearance16.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KAFI.DisplayLayout.Override.ActiveRowAppearance = Appearance16
        Me.DD_KAFI.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KAFI.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KAFI.DisplayLayout.Override.CardAreaAppearance = Appearance17
        Appearance18.BorderColor = System.Drawing.Color.Silver
        Appearance18.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KAFI.DisplayLayout.Override.CellAppearance = Appearance18
        Me.DD_KAFI.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KAFI.DisplayLayout.Override.CellPadding = 0
        Appearance20.BackColor = System.Drawing.SystemColors.Control
        Appearance20.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance20.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance20.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KAFI.DisplayLayout.Override.GroupByRowAppearance = Appearance20
        Appearance21.TextHAlignAsString = "Left"
        Me.DD_KAFI.DisplayLayout.Override.HeaderAppearance = Appearance21
        Me.DD_KAFI.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KAFI.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Me.DD_KAFI.DisplayLayout.Override.RowAppearance = Appearance22
        Me.DD_KAFI.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KAFI.DisplayLayout.Override.TemplateAddRowAppearance = Appearance8
        Me.DD_KAFI.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KAFI.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KAFI.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KAFI.iBSMerkmal01 = Nothing
        Me.DD_KAFI.iBSMerkmal02 = Nothing
        Me.DD_KAFI.Location = New System.Drawing.Point(709, 12)
        Me.DD_KAFI.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KAFI.Name = "DD_KAFI"
        Me.DD_KAFI.Size = New System.Drawing.Size(360, 25)
        Me.DD_KAFI.TabIndex = 300
        UltraToolTipInfo5.ToolTipTextFormatted = "Wahl der Anzeige der EKT's: Alle Kostenarten = Alle EKT's oder nur Stoffkosten..." &
    " .<br/>Bei manueller Wahl der Kostenart: Nach Eingabe mit Enter auslösen.<br/>"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_KAFI, UltraToolTipInfo5)
        '
        'cnm218
        '
        Me.cnm218.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(173, 172)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = Global.BAR.My.Resources.Resources.calc_32
        Me.cnm218_Rechner.Name = "cnm218_Rechner"
        Me.cnm218_Rechner.Size = New System.Drawing.Size(172, 26)
        Me.cnm218_Rechner.Text = "Rechner"
        '
        'cnm218_Editor
        '
        Me.cnm218_Editor.Name = "cnm218_Editor"
        Me.cnm218_Editor.Size = New System.Drawing.Size(172, 26)
        Me.cnm218_Editor.Text = "Editor"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(169, 6)
        '
        'cnm_CUT
        '
        Me.cnm_CUT.Image = Global.BAR.My.Resources.Resources.cut_32
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(172, 26)
        Me.cnm_CUT.Text = "Ausschneiden"
        '
        'cnm_COPY
        '
        Me.cnm_COPY.Image = Global.BAR.My.Resources.Resources.copy_32
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(172, 26)
        Me.cnm_COPY.Text = "Kopieren"
        '
        'cnm_PASTE
        '
        Me.cnm_PASTE.Image = Global.BAR.My.Resources.Resources.docs_32
        Me.cnm_PASTE.Name = "cnm_PASTE"
        Me.cnm_PASTE.Size = New System.Drawing.Size(172, 26)
        Me.cnm_PASTE.Text = "Einfügen"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(169, 6)
        '
        'tsmFernwartung
        '
        Me.tsmFernwartung.Name = "tsmFernwartung"
        Me.tsmFernwartung.Size = New System.Drawing.Size(172, 26)
        Me.tsmFernwartung.Text = "Fernwartung"
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 995)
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
        Me.F7.Image = Global.BAR.My.Resources.Resources.close_16
        Me.F7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F7.Location = New System.Drawing.Point(846, 698)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(140, 25)
        Me.F7.TabIndex = 16
        Me.F7.Text = "F7: Ende"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PANEL_DRUCK)
        Me.Panel1.Controls.Add(Me.EKANZ)
        Me.Panel1.Controls.Add(Me.GB_PROJEKT)
        Me.Panel1.Location = New System.Drawing.Point(0, 52)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1273, 643)
        Me.Panel1.TabIndex = 283
        '
        'PANEL_DRUCK
        '
        Me.PANEL_DRUCK.Controls.Add(Me.GB_DRUCK)
        Me.PANEL_DRUCK.Location = New System.Drawing.Point(5, 271)
        Me.PANEL_DRUCK.Margin = New System.Windows.Forms.Padding(4)
        Me.PANEL_DRUCK.Name = "PANEL_DRUCK"
        Me.PANEL_DRUCK.Size = New System.Drawing.Size(600, 330)
        Me.PANEL_DRUCK.TabIndex = 287
        Me.PANEL_DRUCK.Visible = False
        '
        'GB_DRUCK
        '
        Me.GB_DRUCK.Controls.Add(Me.DD_DV)
        Me.GB_DRUCK.Controls.Add(Me.IBSuGroupBox1)
        Me.GB_DRUCK.Controls.Add(Me.IBSuGroupBox2)
        Me.GB_DRUCK.Controls.Add(Me.DRUVOR_KOM)
        Me.GB_DRUCK.Controls.Add(Me.IBSLabel7)
        Me.GB_DRUCK.Controls.Add(Me.LB_Druckvorlagen)
        Me.GB_DRUCK.Controls.Add(Me.DD_DRU)
        Me.GB_DRUCK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GB_DRUCK.Location = New System.Drawing.Point(0, 0)
        Me.GB_DRUCK.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_DRUCK.Name = "GB_DRUCK"
        Me.GB_DRUCK.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_DRUCK.Size = New System.Drawing.Size(600, 330)
        Me.GB_DRUCK.TabIndex = 0
        Me.GB_DRUCK.TabStop = False
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance4
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance5.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance5.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance5
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance6
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance7.BackColor2 = System.Drawing.SystemColors.Control
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance7
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance1
        Appearance82.BackColor = System.Drawing.SystemColors.Highlight
        Appearance82.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance82
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance2
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Appearance3.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance3
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance24.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance24
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance25
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance26
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(23, 228)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(360, 25)
        Me.DD_DV.TabIndex = 474
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_STA)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_OPR)
        Me.IBSuGroupBox1.Controls.Add(Me.DRUCK_OK)
        Me.IBSuGroupBox1.Controls.Add(Me.DRUCK_AB)
        Me.IBSuGroupBox1.Controls.Add(Me.CB_ZUS)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(10, 22)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(575, 140)
        Me.IBSuGroupBox1.TabIndex = 473
        Me.IBSuGroupBox1.Text = "Steuerung"
        '
        'CB_STA
        '
        Me.CB_STA.iBSMerkmal01 = Nothing
        Me.CB_STA.iBSMerkmal02 = Nothing
        Me.CB_STA.Location = New System.Drawing.Point(12, 74)
        Me.CB_STA.Name = "CB_STA"
        Me.CB_STA.Size = New System.Drawing.Size(180, 25)
        Me.CB_STA.TabIndex = 122
        Me.CB_STA.Text = "Nur Stammdaten"
        UltraToolTipInfo1.ToolTipText = "Aktiviert: Es werden nur Daten mit einer Stammnummer gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_STA, UltraToolTipInfo1)
        Me.CB_STA.UseVisualStyleBackColor = True
        '
        'CB_OPR
        '
        Me.CB_OPR.iBSMerkmal01 = Nothing
        Me.CB_OPR.iBSMerkmal02 = Nothing
        Me.CB_OPR.Location = New System.Drawing.Point(12, 49)
        Me.CB_OPR.Name = "CB_OPR"
        Me.CB_OPR.Size = New System.Drawing.Size(180, 25)
        Me.CB_OPR.TabIndex = 101
        Me.CB_OPR.Text = "Ohne Preise"
        UltraToolTipInfo3.ToolTipText = "Aktiviert: Es werden keine Artikelpreise angedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_OPR, UltraToolTipInfo3)
        Me.CB_OPR.UseVisualStyleBackColor = True
        '
        'DRUCK_OK
        '
        Me.DRUCK_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DRUCK_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DRUCK_OK.iBSHilfe_Einsprung = Nothing
        Me.DRUCK_OK.iBSMerkmal01 = Nothing
        Me.DRUCK_OK.iBSMerkmal02 = Nothing
        Me.DRUCK_OK.Location = New System.Drawing.Point(418, 12)
        Me.DRUCK_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.DRUCK_OK.Name = "DRUCK_OK"
        Me.DRUCK_OK.Size = New System.Drawing.Size(150, 25)
        Me.DRUCK_OK.TabIndex = 120
        Me.DRUCK_OK.Text = "OK"
        '
        'DRUCK_AB
        '
        Me.DRUCK_AB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DRUCK_AB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DRUCK_AB.iBSHilfe_Einsprung = Nothing
        Me.DRUCK_AB.iBSMerkmal01 = Nothing
        Me.DRUCK_AB.iBSMerkmal02 = Nothing
        Me.DRUCK_AB.Location = New System.Drawing.Point(418, 36)
        Me.DRUCK_AB.Margin = New System.Windows.Forms.Padding(4)
        Me.DRUCK_AB.Name = "DRUCK_AB"
        Me.DRUCK_AB.Size = New System.Drawing.Size(150, 25)
        Me.DRUCK_AB.TabIndex = 121
        Me.DRUCK_AB.Text = "Abbruch"
        '
        'CB_ZUS
        '
        Me.CB_ZUS.iBSMerkmal01 = Nothing
        Me.CB_ZUS.iBSMerkmal02 = Nothing
        Me.CB_ZUS.Location = New System.Drawing.Point(12, 22)
        Me.CB_ZUS.Name = "CB_ZUS"
        Me.CB_ZUS.Size = New System.Drawing.Size(361, 27)
        Me.CB_ZUS.TabIndex = 100
        Me.CB_ZUS.Text = "Nur Zusammenstellung (ohne Positionen)"
        UltraToolTipInfo4.ToolTipText = "Aktiviert: Es wird nur die Zusammenstellung gedruckt (also ohne die Positionen)." &
    ""
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ZUS, UltraToolTipInfo4)
        Me.CB_ZUS.UseVisualStyleBackColor = True
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_PDF)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_DRD)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_VOR)
        Me.IBSuGroupBox2.Controls.Add(Me.CB_BA)
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(10, 160)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(575, 46)
        Me.IBSuGroupBox2.TabIndex = 472
        Me.IBSuGroupBox2.Text = "Ausgabe"
        '
        'CB_PDF
        '
        Me.CB_PDF.iBSMerkmal01 = Nothing
        Me.CB_PDF.iBSMerkmal02 = Nothing
        Me.CB_PDF.Location = New System.Drawing.Point(19, 15)
        Me.CB_PDF.Name = "CB_PDF"
        Me.CB_PDF.Size = New System.Drawing.Size(100, 25)
        Me.CB_PDF.TabIndex = 110
        Me.CB_PDF.Text = "PDF"
        UltraToolTipInfo6.ToolTipText = "Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. "
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo6)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'CB_DRD
        '
        Me.CB_DRD.iBSMerkmal01 = Nothing
        Me.CB_DRD.iBSMerkmal02 = Nothing
        Me.CB_DRD.Location = New System.Drawing.Point(119, 15)
        Me.CB_DRD.Name = "CB_DRD"
        Me.CB_DRD.Size = New System.Drawing.Size(100, 25)
        Me.CB_DRD.TabIndex = 111
        Me.CB_DRD.Text = "Drucker"
        UltraToolTipInfo7.ToolTipText = "Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo7)
        Me.CB_DRD.UseVisualStyleBackColor = True
        '
        'CB_VOR
        '
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(219, 15)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.Size = New System.Drawing.Size(100, 25)
        Me.CB_VOR.TabIndex = 112
        Me.CB_VOR.Text = "Vorschau"
        UltraToolTipInfo8.ToolTipText = "Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo8)
        Me.CB_VOR.UseVisualStyleBackColor = True
        '
        'CB_BA
        '
        Me.CB_BA.iBSMerkmal01 = Nothing
        Me.CB_BA.iBSMerkmal02 = Nothing
        Me.CB_BA.Location = New System.Drawing.Point(467, 15)
        Me.CB_BA.Name = "CB_BA"
        Me.CB_BA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BA.Size = New System.Drawing.Size(96, 25)
        Me.CB_BA.TabIndex = 113
        Me.CB_BA.TabStop = False
        Me.CB_BA.Text = "Bauakte"
        Me.CB_BA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo9.ToolTipText = "Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BA, UltraToolTipInfo9)
        Me.CB_BA.UseVisualStyleBackColor = True
        '
        'DRUVOR_KOM
        '
        Me.DRUVOR_KOM.AutoSize = False
        Me.DRUVOR_KOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DRUVOR_KOM.iBSAutoSelect = False
        Me.DRUVOR_KOM.iBSFNr = 0
        Me.DRUVOR_KOM.iBSMerkmal01 = Nothing
        Me.DRUVOR_KOM.iBSMerkmal02 = Nothing
        Me.DRUVOR_KOM.iBSPruefStatus = Nothing
        Me.DRUVOR_KOM.iBSSMOD_ok = False
        Me.DRUVOR_KOM.Location = New System.Drawing.Point(386, 228)
        Me.DRUVOR_KOM.MaxLength = 255
        Me.DRUVOR_KOM.Name = "DRUVOR_KOM"
        Me.DRUVOR_KOM.Size = New System.Drawing.Size(200, 25)
        Me.DRUVOR_KOM.TabIndex = 466
        UltraToolTipInfo10.ToolTipText = "Der hier eingegebene Text kann in die Druckvorlage übernommen werden."
        Me.UTOOLTIP.SetUltraToolTip(Me.DRUVOR_KOM, UltraToolTipInfo10)
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(23, 272)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(96, 25)
        Me.IBSLabel7.TabIndex = 465
        Me.IBSLabel7.Text = "Drucker"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.iBSMerkmal01 = Nothing
        Me.LB_Druckvorlagen.iBSMerkmal02 = Nothing
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(23, 203)
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.LB_Druckvorlagen.Size = New System.Drawing.Size(360, 25)
        Me.LB_Druckvorlagen.TabIndex = 462
        Me.LB_Druckvorlagen.Text = "Druckvorlagen"
        Me.LB_Druckvorlagen.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DD_DRU
        '
        Me.DD_DRU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(23, 297)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(563, 24)
        Me.DD_DRU.TabIndex = 464
        Me.DD_DRU.TabStop = False
        UltraToolTipInfo11.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt we" &
    "rden."
        UltraToolTipInfo11.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo11)
        '
        'EKANZ
        '
        Me.EKANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.EKANZ.DisplayLayout.Appearance = Appearance36
        Me.EKANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.EKANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.EKANZ.DisplayLayout.GroupByBox.Appearance = Appearance27
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EKANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance28
        Me.EKANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance29.BackColor2 = System.Drawing.SystemColors.Control
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.EKANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance29
        Me.EKANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.EKANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EKANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance30
        Appearance31.BackColor = System.Drawing.SystemColors.Highlight
        Appearance31.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.EKANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance31
        Me.EKANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.EKANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Me.EKANZ.DisplayLayout.Override.CardAreaAppearance = Appearance32
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Appearance33.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.EKANZ.DisplayLayout.Override.CellAppearance = Appearance33
        Me.EKANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.EKANZ.DisplayLayout.Override.CellPadding = 0
        Appearance34.BackColor = System.Drawing.SystemColors.Control
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.EKANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance34
        Appearance35.TextHAlignAsString = "Left"
        Me.EKANZ.DisplayLayout.Override.HeaderAppearance = Appearance35
        Me.EKANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.EKANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Me.EKANZ.DisplayLayout.Override.RowAppearance = Appearance37
        Me.EKANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ControlLight
        Me.EKANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance38
        Me.EKANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.EKANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.EKANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.EKANZ.iBSHilfe_Einsprung = Nothing
        Me.EKANZ.iBSMerkmal01 = Nothing
        Me.EKANZ.iBSMerkmal02 = Nothing
        Me.EKANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.EKANZ.Location = New System.Drawing.Point(0, 52)
        Me.EKANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.EKANZ.Name = "EKANZ"
        Me.EKANZ.Size = New System.Drawing.Size(1267, 590)
        Me.EKANZ.TabIndex = 14
        '
        'GB_PROJEKT
        '
        Me.GB_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_PROJEKT.Controls.Add(Me.tstb_KA)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_OZ)
        Me.GB_PROJEKT.Controls.Add(Me.DD_KAFI)
        Me.GB_PROJEKT.Controls.Add(Me.A_PROJEKT)
        Me.GB_PROJEKT.iBSHilfe_Einsprung = Nothing
        Me.GB_PROJEKT.iBSMerkmal01 = Nothing
        Me.GB_PROJEKT.iBSMerkmal02 = Nothing
        Me.GB_PROJEKT.Location = New System.Drawing.Point(0, 0)
        Me.GB_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PROJEKT.Name = "GB_PROJEKT"
        Me.GB_PROJEKT.Size = New System.Drawing.Size(1267, 49)
        Me.GB_PROJEKT.TabIndex = 286
        '
        'tstb_KA
        '
        Appearance39.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Appearance39.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.tstb_KA.Appearance = Appearance39
        Me.tstb_KA.AutoSize = False
        Me.tstb_KA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tstb_KA.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tstb_KA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstb_KA.iBSAutoSelect = False
        Me.tstb_KA.iBSFNr = 0
        Me.tstb_KA.iBSMerkmal01 = Nothing
        Me.tstb_KA.iBSMerkmal02 = Nothing
        Me.tstb_KA.iBSPruefStatus = Nothing
        Me.tstb_KA.iBSSMOD_ok = False
        Me.tstb_KA.Location = New System.Drawing.Point(1069, 12)
        Me.tstb_KA.Margin = New System.Windows.Forms.Padding(4)
        Me.tstb_KA.MaxLength = 20
        Me.tstb_KA.Name = "tstb_KA"
        Me.tstb_KA.Size = New System.Drawing.Size(190, 25)
        Me.tstb_KA.TabIndex = 301
        Me.tstb_KA.Text = " "
        UltraToolTipInfo12.ToolTipTextFormatted = "Diese Kostenarten sollen angezeigt werden (Eingabeformat: KA1,KA2,...KA9)."
        Me.UTOOLTIP.SetUltraToolTip(Me.tstb_KA, UltraToolTipInfo12)
        '
        'BAGRENZ
        '
        Me.BAGRENZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BAGRENZ.AutoSize = False
        Me.BAGRENZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAGRENZ.iBSAutoSelect = True
        Me.BAGRENZ.iBSFNr = 0
        Me.BAGRENZ.iBSMerkmal01 = Nothing
        Me.BAGRENZ.iBSMerkmal02 = Nothing
        Me.BAGRENZ.iBSPruefStatus = Nothing
        Me.BAGRENZ.iBSSMOD_ok = False
        Me.BAGRENZ.Location = New System.Drawing.Point(425, 698)
        Me.BAGRENZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BAGRENZ.MaxLength = 10
        Me.BAGRENZ.Name = "BAGRENZ"
        Me.BAGRENZ.Size = New System.Drawing.Size(100, 25)
        Me.BAGRENZ.TabIndex = 102
        UltraToolTipInfo13.ToolTipText = "Eine Anzeige erfolgt nur wenn der Gesamtpreis größer dieser Bagatellgrenze ist!"
        Me.UTOOLTIP.SetUltraToolTip(Me.BAGRENZ, UltraToolTipInfo13)
        Me.BAGRENZ.WordWrap = False
        '
        'LB_BAGRENZ
        '
        Me.LB_BAGRENZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LB_BAGRENZ.iBSMerkmal01 = Nothing
        Me.LB_BAGRENZ.iBSMerkmal02 = Nothing
        Me.LB_BAGRENZ.Location = New System.Drawing.Point(315, 698)
        Me.LB_BAGRENZ.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_BAGRENZ.Name = "LB_BAGRENZ"
        Me.LB_BAGRENZ.Size = New System.Drawing.Size(110, 25)
        Me.LB_BAGRENZ.TabIndex = 820
        Me.LB_BAGRENZ.Text = "Bagatellgrenze"
        Me.LB_BAGRENZ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Image = CType(resources.GetObject("F8.Image"), System.Drawing.Image)
        Me.F8.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.F8.Location = New System.Drawing.Point(986, 698)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(140, 25)
        Me.F8.TabIndex = 294
        Me.F8.Text = "F8: Excel/PDF"
        UltraToolTipInfo15.ToolTipText = "F8: Übergabe an Excel und/oder PDF"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo15)
        Me.F8.UseVisualStyleBackColor = True
        '
        'CB_STAMM
        '
        Me.CB_STAMM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CB_STAMM.iBSMerkmal01 = Nothing
        Me.CB_STAMM.iBSMerkmal02 = Nothing
        Me.CB_STAMM.Location = New System.Drawing.Point(6, 698)
        Me.CB_STAMM.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_STAMM.Name = "CB_STAMM"
        Me.CB_STAMM.Size = New System.Drawing.Size(274, 25)
        Me.CB_STAMM.TabIndex = 296
        Me.CB_STAMM.Text = "Stammmaterial synchron aktualisieren"
        UltraToolTipInfo16.ToolTipText = "Aktiviert: Preisänderungen werden sofort in das Stammmaterial übertragen!"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_STAMM, UltraToolTipInfo16)
        Me.CB_STAMM.UseVisualStyleBackColor = True
        '
        'B_BAGRENZ
        '
        Me.B_BAGRENZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_BAGRENZ.Image = CType(resources.GetObject("B_BAGRENZ.Image"), System.Drawing.Image)
        Me.B_BAGRENZ.Location = New System.Drawing.Point(525, 698)
        Me.B_BAGRENZ.Name = "B_BAGRENZ"
        Me.B_BAGRENZ.Size = New System.Drawing.Size(25, 25)
        Me.B_BAGRENZ.TabIndex = 821
        UltraToolTipInfo14.ToolTipText = "Aktualisieren."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BAGRENZ, UltraToolTipInfo14)
        Me.B_BAGRENZ.UseVisualStyleBackColor = True
        '
        'LB_ANZ_B
        '
        Me.LB_ANZ_B.iBSMerkmal01 = Nothing
        Me.LB_ANZ_B.iBSMerkmal02 = Nothing
        Me.LB_ANZ_B.Location = New System.Drawing.Point(550, 698)
        Me.LB_ANZ_B.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_ANZ_B.Name = "LB_ANZ_B"
        Me.LB_ANZ_B.Size = New System.Drawing.Size(60, 24)
        Me.LB_ANZ_B.TabIndex = 822
        Me.LB_ANZ_B.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo17.ToolTipTextFormatted = "Gesamtanzahl aller Sätze | die Anzahl der überlesenen Sätze, also die die Bagatell" &
    "grenze unterschreiten."
        Me.UTOOLTIP.SetUltraToolTip(Me.LB_ANZ_B, UltraToolTipInfo17)
        Me.LB_ANZ_B.Visible = False
        '
        'CB_0
        '
        Me.CB_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CB_0.iBSMerkmal01 = Nothing
        Me.CB_0.iBSMerkmal02 = Nothing
        Me.CB_0.Location = New System.Drawing.Point(550, 698)
        Me.CB_0.Name = "CB_0"
        Me.CB_0.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_0.Size = New System.Drawing.Size(115, 25)
        Me.CB_0.TabIndex = 823
        Me.CB_0.Text = "Ungleich Null"
        UltraToolTipInfo18.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo3.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_0, UltraToolTipInfo18)
        Me.CB_0.UseVisualStyleBackColor = True
        '
        'LB_ANZ_0
        '
        Me.LB_ANZ_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LB_ANZ_0.iBSMerkmal01 = Nothing
        Me.LB_ANZ_0.iBSMerkmal02 = Nothing
        Me.LB_ANZ_0.Location = New System.Drawing.Point(730, 699)
        Me.LB_ANZ_0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_ANZ_0.Name = "LB_ANZ_0"
        Me.LB_ANZ_0.Size = New System.Drawing.Size(60, 24)
        Me.LB_ANZ_0.TabIndex = 824
        Me.LB_ANZ_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo19.ToolTipTextFormatted = "Gesamtanzahl aller Sätze | die Anzahl der überlesenen Sätze, also die die Bagatell" &
    "grenze unterschreiten."
        Me.UTOOLTIP.SetUltraToolTip(Me.LB_ANZ_0, UltraToolTipInfo19)
        Me.LB_ANZ_0.Visible = False
        '
        'CB_NEP
        '
        Me.CB_NEP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CB_NEP.iBSMerkmal01 = Nothing
        Me.CB_NEP.iBSMerkmal02 = Nothing
        Me.CB_NEP.Location = New System.Drawing.Point(670, 698)
        Me.CB_NEP.Name = "CB_NEP"
        Me.CB_NEP.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_NEP.Size = New System.Drawing.Size(120, 25)
        Me.CB_NEP.TabIndex = 825
        Me.CB_NEP.Text = "Ohne NEP"
        UltraToolTipInfo20.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo1.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NEP, UltraToolTipInfo20)
        Me.CB_NEP.UseVisualStyleBackColor = True
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(5, 697)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(250, 26)
        Me.UPB.TabIndex = 295
        Me.UPB.Text = "[Formatted]"
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(1126, 698)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(140, 25)
        Me.F11.TabIndex = 300
        Me.F11.Text = "F11: Drucken"
        '
        'tssb_MH
        '
        Me.tssb_MH.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tssb_MH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssb_MH.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator31, Me.tsm_MH_LV, Me.tsm_MH_VA, Me.ToolStripSeparator32, Me.ToolStripSeparator33})
        Me.tssb_MH.Image = CType(resources.GetObject("tssb_MH.Image"), System.Drawing.Image)
        Me.tssb_MH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_MH.Name = "tssb_MH"
        Me.tssb_MH.Size = New System.Drawing.Size(136, 24)
        Me.tssb_MH.Text = "Mengenherkunft"
        Me.tssb_MH.ToolTipText = "Mengenherkunft: LV-Mengen oder Geleistete Mengen!"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(221, 6)
        '
        'tsm_MH_LV
        '
        Me.tsm_MH_LV.CheckOnClick = True
        Me.tsm_MH_LV.Name = "tsm_MH_LV"
        Me.tsm_MH_LV.Size = New System.Drawing.Size(224, 26)
        Me.tsm_MH_LV.Text = "LV-Mengen"
        '
        'tsm_MH_VA
        '
        Me.tsm_MH_VA.CheckOnClick = True
        Me.tsm_MH_VA.Name = "tsm_MH_VA"
        Me.tsm_MH_VA.Size = New System.Drawing.Size(224, 26)
        Me.tsm_MH_VA.Text = "VA-Mengen"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(221, 6)
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(221, 6)
        '
        'KABPA218
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 760)
        Me.Controls.Add(Me.CB_NEP)
        Me.Controls.Add(Me.LB_ANZ_0)
        Me.Controls.Add(Me.CB_0)
        Me.Controls.Add(Me.LB_ANZ_B)
        Me.Controls.Add(Me.B_BAGRENZ)
        Me.Controls.Add(Me.BAGRENZ)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.CB_STAMM)
        Me.Controls.Add(Me.LB_BAGRENZ)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MinimizeBox = False
        Me.Name = "KABPA218"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABPA218 - Preisaktualisierung"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.LB_BAGRENZ, 0)
        Me.Controls.SetChildIndex(Me.CB_STAMM, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.Controls.SetChildIndex(Me.BAGRENZ, 0)
        Me.Controls.SetChildIndex(Me.B_BAGRENZ, 0)
        Me.Controls.SetChildIndex(Me.LB_ANZ_B, 0)
        Me.Controls.SetChildIndex(Me.CB_0, 0)
        Me.Controls.SetChildIndex(Me.LB_ANZ_0, 0)
        Me.Controls.SetChildIndex(Me.CB_NEP, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KAFI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PANEL_DRUCK.ResumeLayout(False)
        Me.GB_DRUCK.ResumeLayout(False)
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox1.ResumeLayout(False)
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox2.ResumeLayout(False)
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EKANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PROJEKT.ResumeLayout(False)
        Me.GB_PROJEKT.PerformLayout()
        CType(Me.tstb_KA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAGRENZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
