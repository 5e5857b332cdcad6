Partial Class KASST007
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KASST007))
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übergabe und Anzeige in Excel/PDF", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Stichwörtern", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Starten der Suche. Keine Eingabe: Es wird alles angezeigt.", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzeigen der Projekte die diesen Status haben.", Infragistics.Win.ToolTipImage.[Default], "Info", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzahl der Projekte, die diesen Projektstatus haben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den nächsten Datensatz anzeigen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den nächsten Datensatz anzeigen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wechsel der Schriftgrösse", Infragistics.Win.ToolTipImage.[Default], "Font", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuer Datensatz", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Exportieren nach Excel oder PDF (--> Option: Exportart).", Infragistics.Win.ToolTipImage.Info, "Export", Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_380 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LOESCHEN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.tsm_TON = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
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
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
        Me.STANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_ALG = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_N = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_ARCHIV = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_LOESCHEN = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KOMMENTAR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_O = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_S = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_G = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_P = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_J = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_E = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_K = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_A = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BEZEICHNUNG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_KA_NR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_INFO = New CYLARIA.ENTW.iBS.iBSButton()
        Me.ANZ_PR = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.H_NUMMER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.B_FONT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox4 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ALG.SuspendLayout()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KOMMENTAR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEZEICHNUNG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_KA_NR.SuspendLayout()
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsb_380, Me.ToolStripSeparator15, Me.tsb_CALC, Me.ToolStripSeparator16, Me.tsb_EDITOR, Me.ToolStripSeparator18, Me.tsbHardCopy, Me.ToolStripSeparator7, Me.tsb_QUICKY, Me.ToolStripSeparator21, Me.tsb_LOESCHEN, Me.ToolStripSeparator8, Me.ToolStripSeparator31, Me.tsb_NORM, Me.ToolStripSeparator30})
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
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LOESCHEN
        '
        Me.tsb_LOESCHEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOESCHEN.Image = My.Resources.Resources.trash_16
        Me.tsb_LOESCHEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOESCHEN.Name = "tsb_LOESCHEN"
        Me.tsb_LOESCHEN.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(6, 25)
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
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_QUICKY, Me.ToolStripSeparator17, Me.tsm_NORM, Me.ToolStripSeparator20, Me.tsm_ENDE, Me.ToolStripSeparator10})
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
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(266, 6)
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
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator22, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_SCHRIST, Me.tsm_TT, Me.tsm_TON, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator19, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator12})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(204, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(220, 6)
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
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(204, 24)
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
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(204, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(204, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(204, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'tsm_TON
        '
        Me.tsm_TON.CheckOnClick = True
        Me.tsm_TON.Name = "tsm_TON"
        Me.tsm_TON.Size = New System.Drawing.Size(204, 24)
        Me.tsm_TON.Text = "Programmendeton"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator4, Me.tsm_FAVI, Me.ToolStripSeparator5})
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
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(866, 645)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 25)
        Me.F8.TabIndex = 50
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo7.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo7)
        Me.F8.UseVisualStyleBackColor = False
        '
        'B_EXCEL
        '
        Me.B_EXCEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_EXCEL.Image = CType(resources.GetObject("B_EXCEL.Image"), System.Drawing.Image)
        Me.B_EXCEL.Location = New System.Drawing.Point(518, 548)
        Me.B_EXCEL.Margin = New System.Windows.Forms.Padding(4)
        Me.B_EXCEL.Name = "B_EXCEL"
        Me.B_EXCEL.Size = New System.Drawing.Size(29, 25)
        Me.B_EXCEL.TabIndex = 58
        UltraToolTipInfo8.ToolTipText = "Übergabe und Anzeige in Excel/PDF"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EXCEL, UltraToolTipInfo8)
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
        Me.F7.Location = New System.Drawing.Point(733, 645)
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
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SUEIN)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.B_EXCEL)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.B_SUCH)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.STANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_ALG)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_KA_NR)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1268, 578)
        Me.SPLITTER_VER.SplitterDistance = 550
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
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
        Me.SUEIN.Location = New System.Drawing.Point(0, 548)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(491, 25)
        Me.SUEIN.TabIndex = 816
        UltraToolTipInfo1.ToolTipText = "Suchen nach Stichwörtern"
        UltraToolTipInfo1.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo1)
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = My.Resources.Resources.forwd_16
        Me.B_SUCH.Location = New System.Drawing.Point(491, 548)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(27, 25)
        Me.B_SUCH.TabIndex = 817
        UltraToolTipInfo2.ToolTipText = "Starten der Suche. Keine Eingabe: Es wird alles angezeigt."
        UltraToolTipInfo2.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo2)
        Me.B_SUCH.UseVisualStyleBackColor = True
        '
        'STANZ
        '
        Me.STANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.STANZ.DisplayLayout.Appearance = Appearance37
        Me.STANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.STANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.STANZ.DisplayLayout.GroupByBox.Appearance = Appearance16
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.STANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance17
        Me.STANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.STANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.STANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.STANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.STANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.STANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance20
        Me.STANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.STANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Me.STANZ.DisplayLayout.Override.CardAreaAppearance = Appearance21
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.STANZ.DisplayLayout.Override.CellAppearance = Appearance22
        Me.STANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.STANZ.DisplayLayout.Override.CellPadding = 0
        Appearance23.BackColor = System.Drawing.SystemColors.Control
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.STANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance23
        Appearance24.TextHAlignAsString = "Left"
        Me.STANZ.DisplayLayout.Override.HeaderAppearance = Appearance24
        Me.STANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.STANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Me.STANZ.DisplayLayout.Override.RowAppearance = Appearance25
        Me.STANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLight
        Me.STANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance26
        Me.STANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.STANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.STANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.STANZ.iBSHilfe_Einsprung = Nothing
        Me.STANZ.iBSMerkmal01 = Nothing
        Me.STANZ.iBSMerkmal02 = Nothing
        Me.STANZ.Location = New System.Drawing.Point(0, 0)
        Me.STANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.STANZ.Name = "STANZ"
        Me.STANZ.Size = New System.Drawing.Size(545, 548)
        Me.STANZ.TabIndex = 60
        '
        'GB_ALG
        '
        Me.GB_ALG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ALG.Controls.Add(Me.IBSuGroupBox4)
        Me.GB_ALG.Controls.Add(Me.IBSuGroupBox3)
        Me.GB_ALG.Controls.Add(Me.IBSuGroupBox2)
        Me.GB_ALG.Controls.Add(Me.CB_N)
        Me.GB_ALG.Controls.Add(Me.IBSuGroupBox1)
        Me.GB_ALG.Controls.Add(Me.IBSLabel5)
        Me.GB_ALG.Controls.Add(Me.CB_ARCHIV)
        Me.GB_ALG.Controls.Add(Me.CB_LOESCHEN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel4)
        Me.GB_ALG.Controls.Add(Me.KOMMENTAR)
        Me.GB_ALG.Controls.Add(Me.CB_O)
        Me.GB_ALG.Controls.Add(Me.CB_S)
        Me.GB_ALG.Controls.Add(Me.CB_G)
        Me.GB_ALG.Controls.Add(Me.CB_P)
        Me.GB_ALG.Controls.Add(Me.CB_J)
        Me.GB_ALG.Controls.Add(Me.CB_E)
        Me.GB_ALG.Controls.Add(Me.CB_K)
        Me.GB_ALG.Controls.Add(Me.CB_A)
        Me.GB_ALG.Controls.Add(Me.IBSLabel3)
        Me.GB_ALG.Controls.Add(Me.IBSLabel2)
        Me.GB_ALG.Controls.Add(Me.BEZEICHNUNG)
        Me.GB_ALG.iBSHilfe_Einsprung = Nothing
        Me.GB_ALG.iBSMerkmal01 = Nothing
        Me.GB_ALG.iBSMerkmal02 = Nothing
        Me.GB_ALG.Location = New System.Drawing.Point(4, 69)
        Me.GB_ALG.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ALG.Name = "GB_ALG"
        Me.GB_ALG.Size = New System.Drawing.Size(676, 501)
        Me.GB_ALG.TabIndex = 291
        '
        'CB_N
        '
        Me.CB_N.iBSMerkmal01 = Nothing
        Me.CB_N.iBSMerkmal02 = Nothing
        Me.CB_N.Location = New System.Drawing.Point(141, 106)
        Me.CB_N.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_N.Name = "CB_N"
        Me.CB_N.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_N.Size = New System.Drawing.Size(170, 25)
        Me.CB_N.TabIndex = 841
        Me.CB_N.Text = "außer Nachträge►"
        Me.CB_N.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        UltraToolTipInfo31.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo31.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_N, UltraToolTipInfo31)
        Me.CB_N.UseVisualStyleBackColor = True
        Me.CB_N.Visible = False
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(141, 136)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(525, 2)
        Me.IBSuGroupBox1.TabIndex = 840
        '
        'IBSLabel5
        '
        Me.IBSLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(319, 81)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(354, 44)
        Me.IBSLabel5.TabIndex = 306
        Me.IBSLabel5.Text = "Aktiviert: Schutz des 'EP Faktura' bei der Angebotsschreibung | Nachrechnung!"
        '
        'CB_ARCHIV
        '
        Me.CB_ARCHIV.iBSMerkmal01 = Nothing
        Me.CB_ARCHIV.iBSMerkmal02 = Nothing
        Me.CB_ARCHIV.Location = New System.Drawing.Point(9, 383)
        Me.CB_ARCHIV.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_ARCHIV.Name = "CB_ARCHIV"
        Me.CB_ARCHIV.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ARCHIV.Size = New System.Drawing.Size(148, 25)
        Me.CB_ARCHIV.TabIndex = 21
        Me.CB_ARCHIV.Text = "Kostenschutz"
        Me.CB_ARCHIV.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo32.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo32.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ARCHIV, UltraToolTipInfo32)
        Me.CB_ARCHIV.UseVisualStyleBackColor = True
        '
        'CB_LOESCHEN
        '
        Me.CB_LOESCHEN.iBSMerkmal01 = Nothing
        Me.CB_LOESCHEN.iBSMerkmal02 = Nothing
        Me.CB_LOESCHEN.Location = New System.Drawing.Point(9, 332)
        Me.CB_LOESCHEN.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_LOESCHEN.Name = "CB_LOESCHEN"
        Me.CB_LOESCHEN.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_LOESCHEN.Size = New System.Drawing.Size(148, 25)
        Me.CB_LOESCHEN.TabIndex = 20
        Me.CB_LOESCHEN.Text = "Löschfreigabe"
        Me.CB_LOESCHEN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo33.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span><br/>Projekte mit dies" &
    "em Kennzeichen werden beim 'Löschprogramm' (=Programmvariante 700) automatisch g" &
    "elöscht!"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_LOESCHEN, UltraToolTipInfo33)
        Me.CB_LOESCHEN.UseVisualStyleBackColor = True
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(9, 454)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel4.TabIndex = 305
        Me.IBSLabel4.Text = "Kommentar"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KOMMENTAR
        '
        Me.KOMMENTAR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KOMMENTAR.AutoSize = False
        Me.KOMMENTAR.iBSAutoSelect = True
        Me.KOMMENTAR.iBSFNr = 0
        Me.KOMMENTAR.iBSMerkmal01 = Nothing
        Me.KOMMENTAR.iBSMerkmal02 = Nothing
        Me.KOMMENTAR.iBSPruefStatus = Nothing
        Me.KOMMENTAR.iBSSMOD_ok = False
        Me.KOMMENTAR.Location = New System.Drawing.Point(139, 454)
        Me.KOMMENTAR.Margin = New System.Windows.Forms.Padding(4)
        Me.KOMMENTAR.MaxLength = 150
        Me.KOMMENTAR.Name = "KOMMENTAR"
        Me.KOMMENTAR.Size = New System.Drawing.Size(529, 25)
        Me.KOMMENTAR.TabIndex = 30
        Me.KOMMENTAR.WordWrap = False
        '
        'CB_O
        '
        Me.CB_O.iBSMerkmal01 = Nothing
        Me.CB_O.iBSMerkmal02 = Nothing
        Me.CB_O.Location = New System.Drawing.Point(141, 290)
        Me.CB_O.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_O.Name = "CB_O"
        Me.CB_O.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_O.Size = New System.Drawing.Size(170, 25)
        Me.CB_O.TabIndex = 9
        Me.CB_O.Text = "Keine Kennzeichnung"
        Me.CB_O.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo34.ToolTipTextFormatted = "Ohne Kennzeichnung."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_O, UltraToolTipInfo34)
        Me.CB_O.UseVisualStyleBackColor = True
        '
        'CB_S
        '
        Me.CB_S.iBSMerkmal01 = Nothing
        Me.CB_S.iBSMerkmal02 = Nothing
        Me.CB_S.Location = New System.Drawing.Point(141, 265)
        Me.CB_S.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_S.Name = "CB_S"
        Me.CB_S.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_S.Size = New System.Drawing.Size(170, 25)
        Me.CB_S.TabIndex = 8
        Me.CB_S.Text = "Sonstiges"
        Me.CB_S.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo35.ToolTipTextFormatted = "Sonstige Kennzeichnung."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_S, UltraToolTipInfo35)
        Me.CB_S.UseVisualStyleBackColor = True
        '
        'CB_G
        '
        Me.CB_G.iBSMerkmal01 = Nothing
        Me.CB_G.iBSMerkmal02 = Nothing
        Me.CB_G.Location = New System.Drawing.Point(141, 240)
        Me.CB_G.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_G.Name = "CB_G"
        Me.CB_G.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_G.Size = New System.Drawing.Size(170, 25)
        Me.CB_G.TabIndex = 7
        Me.CB_G.Text = "Projekt gesperrt"
        Me.CB_G.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo36.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span><br/>Das Projekt ist f" &
    "ür die weitere Bearbeitung gesperrt.<br/>"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_G, UltraToolTipInfo36)
        Me.CB_G.UseVisualStyleBackColor = True
        '
        'CB_P
        '
        Me.CB_P.iBSMerkmal01 = Nothing
        Me.CB_P.iBSMerkmal02 = Nothing
        Me.CB_P.Location = New System.Drawing.Point(141, 215)
        Me.CB_P.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_P.Name = "CB_P"
        Me.CB_P.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_P.Size = New System.Drawing.Size(170, 25)
        Me.CB_P.TabIndex = 6
        Me.CB_P.Text = "Pauschalangebot"
        Me.CB_P.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo37.ToolTipTextFormatted = "Pauschalangebot."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_P, UltraToolTipInfo37)
        Me.CB_P.UseVisualStyleBackColor = True
        '
        'CB_J
        '
        Me.CB_J.iBSMerkmal01 = Nothing
        Me.CB_J.iBSMerkmal02 = Nothing
        Me.CB_J.Location = New System.Drawing.Point(141, 190)
        Me.CB_J.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_J.Name = "CB_J"
        Me.CB_J.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_J.Size = New System.Drawing.Size(170, 25)
        Me.CB_J.TabIndex = 5
        Me.CB_J.Text = "Jahresvertrag"
        Me.CB_J.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo38.ToolTipTextFormatted = "Jahresvertrag."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_J, UltraToolTipInfo38)
        Me.CB_J.UseVisualStyleBackColor = True
        '
        'CB_E
        '
        Me.CB_E.iBSMerkmal01 = Nothing
        Me.CB_E.iBSMerkmal02 = Nothing
        Me.CB_E.Location = New System.Drawing.Point(141, 165)
        Me.CB_E.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_E.Name = "CB_E"
        Me.CB_E.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_E.Size = New System.Drawing.Size(170, 25)
        Me.CB_E.TabIndex = 4
        Me.CB_E.Text = "Eigenes Projekt"
        Me.CB_E.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo39.ToolTipTextFormatted = "Eigen erstelltes Projekt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_E, UltraToolTipInfo39)
        Me.CB_E.UseVisualStyleBackColor = True
        '
        'CB_K
        '
        Me.CB_K.iBSMerkmal01 = Nothing
        Me.CB_K.iBSMerkmal02 = Nothing
        Me.CB_K.Location = New System.Drawing.Point(141, 140)
        Me.CB_K.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_K.Name = "CB_K"
        Me.CB_K.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_K.Size = New System.Drawing.Size(170, 25)
        Me.CB_K.TabIndex = 3
        Me.CB_K.Text = "Kalkulation"
        Me.CB_K.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo40.ToolTipTextFormatted = "Das Projekt befindet sich in der Kalkulationsphase."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_K, UltraToolTipInfo40)
        Me.CB_K.UseVisualStyleBackColor = True
        '
        'CB_A
        '
        Me.CB_A.iBSMerkmal01 = Nothing
        Me.CB_A.iBSMerkmal02 = Nothing
        Me.CB_A.Location = New System.Drawing.Point(141, 81)
        Me.CB_A.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_A.Name = "CB_A"
        Me.CB_A.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_A.Size = New System.Drawing.Size(170, 25)
        Me.CB_A.TabIndex = 2
        Me.CB_A.Text = "Auftrag"
        Me.CB_A.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo41.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo41.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_A, UltraToolTipInfo41)
        Me.CB_A.UseVisualStyleBackColor = True
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(9, 81)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel3.TabIndex = 295
        Me.IBSLabel3.Text = "Kategorie:"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 13)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel2.TabIndex = 294
        Me.IBSLabel2.Text = "Bezeichnung"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BEZEICHNUNG
        '
        Me.BEZEICHNUNG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BEZEICHNUNG.AutoSize = False
        Me.BEZEICHNUNG.iBSAutoSelect = True
        Me.BEZEICHNUNG.iBSFNr = 0
        Me.BEZEICHNUNG.iBSMerkmal01 = Nothing
        Me.BEZEICHNUNG.iBSMerkmal02 = Nothing
        Me.BEZEICHNUNG.iBSPruefStatus = Nothing
        Me.BEZEICHNUNG.iBSSMOD_ok = False
        Me.BEZEICHNUNG.Location = New System.Drawing.Point(141, 13)
        Me.BEZEICHNUNG.Margin = New System.Windows.Forms.Padding(4)
        Me.BEZEICHNUNG.MaxLength = 50
        Me.BEZEICHNUNG.Name = "BEZEICHNUNG"
        Me.BEZEICHNUNG.Size = New System.Drawing.Size(529, 25)
        Me.BEZEICHNUNG.TabIndex = 1
        Me.BEZEICHNUNG.WordWrap = False
        '
        'GB_KA_NR
        '
        Me.GB_KA_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_KA_NR.Controls.Add(Me.B_INFO)
        Me.GB_KA_NR.Controls.Add(Me.ANZ_PR)
        Me.GB_KA_NR.Controls.Add(Me.H_NUMMER)
        Me.GB_KA_NR.Controls.Add(Me.IBSLabel1)
        Me.GB_KA_NR.iBSHilfe_Einsprung = Nothing
        Me.GB_KA_NR.iBSMerkmal01 = Nothing
        Me.GB_KA_NR.iBSMerkmal02 = Nothing
        Me.GB_KA_NR.Location = New System.Drawing.Point(4, 4)
        Me.GB_KA_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_KA_NR.Name = "GB_KA_NR"
        Me.GB_KA_NR.Size = New System.Drawing.Size(676, 58)
        Me.GB_KA_NR.TabIndex = 290
        '
        'B_INFO
        '
        Me.B_INFO.Image = CType(resources.GetObject("B_INFO.Image"), System.Drawing.Image)
        Me.B_INFO.Location = New System.Drawing.Point(176, 15)
        Me.B_INFO.Name = "B_INFO"
        Me.B_INFO.Size = New System.Drawing.Size(27, 25)
        Me.B_INFO.TabIndex = 295
        UltraToolTipInfo42.ToolTipText = "Anzeigen der Projekte die diesen Status haben."
        UltraToolTipInfo42.ToolTipTitle = "Info"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_INFO, UltraToolTipInfo42)
        Me.B_INFO.UseVisualStyleBackColor = True
        '
        'ANZ_PR
        '
        Me.ANZ_PR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ANZ_PR.ForeColor = System.Drawing.Color.Blue
        Me.ANZ_PR.iBSMerkmal01 = Nothing
        Me.ANZ_PR.iBSMerkmal02 = Nothing
        Me.ANZ_PR.Location = New System.Drawing.Point(203, 15)
        Me.ANZ_PR.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ANZ_PR.Name = "ANZ_PR"
        Me.ANZ_PR.Size = New System.Drawing.Size(470, 25)
        Me.ANZ_PR.TabIndex = 294
        Me.ANZ_PR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo43.ToolTipText = "Anzahl der Projekte, die diesen Projektstatus haben."
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_PR, UltraToolTipInfo43)
        '
        'H_NUMMER
        '
        Me.H_NUMMER.AutoSize = False
        Me.H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_NUMMER.iBSAutoSelect = True
        Me.H_NUMMER.iBSFNr = 0
        Me.H_NUMMER.iBSMerkmal01 = Nothing
        Me.H_NUMMER.iBSMerkmal02 = Nothing
        Me.H_NUMMER.iBSPruefStatus = Nothing
        Me.H_NUMMER.iBSSMOD_ok = False
        Me.H_NUMMER.Location = New System.Drawing.Point(141, 15)
        Me.H_NUMMER.Margin = New System.Windows.Forms.Padding(4)
        Me.H_NUMMER.MaxLength = 1
        Me.H_NUMMER.Name = "H_NUMMER"
        Me.H_NUMMER.Size = New System.Drawing.Size(35, 25)
        Me.H_NUMMER.TabIndex = 0
        UltraToolTipInfo3.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Neuanlage: </span>Neuen Projektstatus " &
    "(A,B,...Z,a,b...z,0,1,...9) eingeben, dann mit Enter auslösen."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_NUMMER, UltraToolTipInfo3)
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
        Me.IBSLabel1.Text = "Projektstatus"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(467, 645)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(133, 25)
        Me.F5.TabIndex = 53
        Me.F5.Text = "F5 (˄): -"
        UltraToolTipInfo4.ToolTipText = "Den nächsten Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo4)
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(600, 645)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(133, 25)
        Me.F6.TabIndex = 52
        Me.F6.Text = "F6 (˅): +"
        UltraToolTipInfo5.ToolTipText = "Den nächsten Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F6, UltraToolTipInfo5)
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(1132, 645)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(133, 25)
        Me.F12.TabIndex = 60
        Me.F12.Text = "F12:  Löschen"
        Me.F12.UseVisualStyleBackColor = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'B_FONT
        '
        Me.B_FONT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_FONT.Location = New System.Drawing.Point(3, 645)
        Me.B_FONT.Name = "B_FONT"
        Me.B_FONT.Size = New System.Drawing.Size(150, 25)
        Me.B_FONT.TabIndex = 333
        Me.B_FONT.TabStop = False
        Me.B_FONT.Text = "Font 10"
        UltraToolTipInfo6.ToolTipText = "Wechsel der Schriftgrösse"
        UltraToolTipInfo6.ToolTipTitle = "Font"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_FONT, UltraToolTipInfo6)
        '
        'F1
        '
        Me.F1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F1.Location = New System.Drawing.Point(334, 645)
        Me.F1.Margin = New System.Windows.Forms.Padding(4)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(133, 25)
        Me.F1.TabIndex = 54
        Me.F1.Text = "F1: Neuer Satz"
        UltraToolTipInfo9.ToolTipText = "Neuer Datensatz"
        Me.UTOOLTIP.SetUltraToolTip(Me.F1, UltraToolTipInfo9)
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(999, 645)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(133, 25)
        Me.F11.TabIndex = 55
        Me.F11.Text = "F11: Export"
        UltraToolTipInfo10.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo10.ToolTipText = "Exportieren nach Excel oder PDF (--> Option: Exportart)."
        UltraToolTipInfo10.ToolTipTitle = "Export"
        Me.UTOOLTIP.SetUltraToolTip(Me.F11, UltraToolTipInfo10)
        '
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(3, 645)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(250, 25)
        Me.UPB.TabIndex = 331
        Me.UPB.Text = "[Formatted]"
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(9, 322)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(654, 2)
        Me.IBSuGroupBox2.TabIndex = 841
        '
        'IBSuGroupBox3
        '
        Me.IBSuGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox3.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox3.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox3.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox3.Location = New System.Drawing.Point(9, 371)
        Me.IBSuGroupBox3.Name = "IBSuGroupBox3"
        Me.IBSuGroupBox3.Size = New System.Drawing.Size(654, 2)
        Me.IBSuGroupBox3.TabIndex = 842
        '
        'IBSuGroupBox4
        '
        Me.IBSuGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox4.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox4.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox4.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox4.Location = New System.Drawing.Point(9, 424)
        Me.IBSuGroupBox4.Name = "IBSuGroupBox4"
        Me.IBSuGroupBox4.Size = New System.Drawing.Size(654, 2)
        Me.IBSuGroupBox4.TabIndex = 843
        '
        'KASST007
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 710)
        Me.Controls.Add(Me.F1)
        Me.Controls.Add(Me.B_FONT)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F12)
        Me.Controls.Add(Me.F6)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.F8)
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
        Me.Name = "KASST007"
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KASST007 - Projektstatus"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.F6, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.Controls.SetChildIndex(Me.B_FONT, 0)
        Me.Controls.SetChildIndex(Me.F1, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALG.ResumeLayout(False)
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KOMMENTAR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEZEICHNUNG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_KA_NR.ResumeLayout(False)
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
