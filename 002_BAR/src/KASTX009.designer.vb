Partial Class KASTX009
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.


    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(KASTX009))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Stichwörtern", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Starten der Suche. Keine Eingabe: Es wird alles angezeigt.", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2a As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den vorigen Datensatz anzeigen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den nächsten Datensatz anzeigen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wechsel der Schriftgrösse", Infragistics.Win.ToolTipImage.[Default], "Font", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuer Datensatz", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsb_DRUCKEN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_ZWAB = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LOESCHEN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RTF_R = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_RTF_W = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_RTF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TON = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscb_DADI = New System.Windows.Forms.ToolStripComboBox()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.RichTextBox = New System.Windows.Forms.RichTextBox()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
        Me.TXANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_ALG = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.LL_RTFTexte = New combit.Reporting.ListLabel(Me.components)
        Me.TEBAU = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_KA_NR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.H_NUMMER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.STICH = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.B_FONT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.SFD = New System.Windows.Forms.SaveFileDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.RTF_TEXT = New combit.Reporting.ListLabelRTFControl(Me.components)
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ALG.SuspendLayout()
        CType(Me.TEBAU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_KA_NR.SuspendLayout()
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.STICH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_DRUCKEN, Me.ToolStripSeparator12, Me.tsb_CALC, Me.ToolStripSeparator14, Me.tsb_EDITOR, Me.ToolStripSeparator15, Me.tsbHardCopy, Me.ToolStripSeparator13, Me.tsb_QUICKY, Me.ToolStripSeparator21, Me.tsb_ZWAB, Me.ToolStripSeparator20, Me.tsb_LOESCHEN, Me.ToolStripSeparator7, Me.ToolStripSeparator31, Me.tsb_NORM, Me.ToolStripSeparator30})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 32)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1092, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'tsb_DRUCKEN
        '
        Me.tsb_DRUCKEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_DRUCKEN.Image = CType(resources.GetObject("tsb_DRUCKEN.Image"), System.Drawing.Image)
        Me.tsb_DRUCKEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_DRUCKEN.Name = "tsb_DRUCKEN"
        Me.tsb_DRUCKEN.Size = New System.Drawing.Size(23, 22)
        Me.tsb_DRUCKEN.Text = "Drucken"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = My.Resources.Resources.edit_16
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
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
        'tsb_ZWAB
        '
        Me.tsb_ZWAB.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_ZWAB.Image = My.Resources.Resources.copy_16
        Me.tsb_ZWAB.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_ZWAB.Name = "tsb_ZWAB"
        Me.tsb_ZWAB.Size = New System.Drawing.Size(23, 22)
        Me.tsb_ZWAB.ToolTipText = "Kopieren des gesamten Textes in die Zwischenablage."
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LOESCHEN
        '
        Me.tsb_LOESCHEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOESCHEN.Image = My.Resources.Resources.trash_16
        Me.tsb_LOESCHEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOESCHEN.Name = "tsb_LOESCHEN"
        Me.tsb_LOESCHEN.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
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
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE, Me.tscb_DADI})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1092, 32)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator11, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_QUICKY, Me.ToolStripSeparator17, Me.tsm_NORM, Me.ToolStripSeparator16, Me.tsm_RTF_R, Me.tsm_RTF_W, Me.ToolStripSeparator19, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 28)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(269, 24)
        Me.tsm_EXCEL.Text = "Export --> Excel|PDF"
        Me.tsm_EXCEL.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(266, 6)
        Me.ToolStripSeparator2.Visible = False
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
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_RTF_R
        '
        Me.tsm_RTF_R.Name = "tsm_RTF_R"
        Me.tsm_RTF_R.Size = New System.Drawing.Size(269, 24)
        Me.tsm_RTF_R.Text = "RTF öffnen"
        Me.tsm_RTF_R.ToolTipText = "Verwalten einer externen RTF Datei."
        '
        'tsm_RTF_W
        '
        Me.tsm_RTF_W.Name = "tsm_RTF_W"
        Me.tsm_RTF_W.Size = New System.Drawing.Size(269, 24)
        Me.tsm_RTF_W.Text = "RTF speichern"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(266, 6)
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
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator18, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_RTF, Me.tsm_SCHRIST, Me.tsm_TT, Me.tsm_TON, Me.ToolStripSeparator8})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 28)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator9})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(228, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(220, 6)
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
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(220, 6)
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
        'tsm_RTF
        '
        Me.tsm_RTF.CheckOnClick = True
        Me.tsm_RTF.Name = "tsm_RTF"
        Me.tsm_RTF.Size = New System.Drawing.Size(228, 24)
        Me.tsm_RTF.Text = "RTF Aktivierung"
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
        'tsm_TON
        '
        Me.tsm_TON.CheckOnClick = True
        Me.tsm_TON.Name = "tsm_TON"
        Me.tsm_TON.Size = New System.Drawing.Size(228, 24)
        Me.tsm_TON.Text = "Programmendeton"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator4, Me.tsm_FAVI, Me.ToolStripSeparator5})
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_HILFE.Size = New System.Drawing.Size(28, 28)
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
        'tscb_DADI
        '
        Me.tscb_DADI.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscb_DADI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tscb_DADI.Name = "tscb_DADI"
        Me.tscb_DADI.Size = New System.Drawing.Size(300, 28)
        Me.tscb_DADI.ToolTipText = "Schlüsselwörter für Textverarbeitungsfunktionen."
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
        Me.F8.Location = New System.Drawing.Point(677, 644)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 25)
        Me.F8.TabIndex = 50
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo1.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F8.UseVisualStyleBackColor = False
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
        Me.F7.Location = New System.Drawing.Point(544, 644)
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
        Me.Panel1.Size = New System.Drawing.Size(1092, 580)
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
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.RichTextBox)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.DRANZ)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SUEIN)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.B_SUCH)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.TXANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_ALG)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_KA_NR)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.STICH)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel2)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1088, 578)
        Me.SPLITTER_VER.SplitterDistance = 399
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'RichTextBox
        '
        Me.RichTextBox.Location = New System.Drawing.Point(150, 80)
        Me.RichTextBox.Name = "RichTextBox"
        Me.RichTextBox.Size = New System.Drawing.Size(100, 53)
        Me.RichTextBox.TabIndex = 820
        Me.RichTextBox.Text = ""
        Me.RichTextBox.Visible = False
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance2
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance26.BackColor = System.Drawing.SystemColors.Highlight
        Appearance26.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance26
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance9
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance12
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance32
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(117, 193)
        Me.DRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(160, 188)
        Me.DRANZ.TabIndex = 819
        Me.DRANZ.Visible = False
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
        Me.SUEIN.Size = New System.Drawing.Size(364, 25)
        Me.SUEIN.TabIndex = 816
        UltraToolTipInfo10.ToolTipText = "Suchen nach Stichwörtern"
        UltraToolTipInfo10.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo10)
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = My.Resources.Resources.forwd_16
        Me.B_SUCH.Location = New System.Drawing.Point(367, 548)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(27, 25)
        Me.B_SUCH.TabIndex = 817
        UltraToolTipInfo3.ToolTipText = "Starten der Suche. Keine Eingabe: Es wird alles angezeigt."
        UltraToolTipInfo3.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo3)
        Me.B_SUCH.UseVisualStyleBackColor = True
        '
        'TXANZ
        '
        Me.TXANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2a.BackColor = System.Drawing.SystemColors.Window
        Appearance2a.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.TXANZ.DisplayLayout.Appearance = Appearance2a
        Me.TXANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.TXANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance7.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance7.BorderColor = System.Drawing.SystemColors.Window
        Me.TXANZ.DisplayLayout.GroupByBox.Appearance = Appearance7
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TXANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.TXANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TXANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.TXANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.TXANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TXANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance22.BackColor = System.Drawing.SystemColors.Highlight
        Appearance22.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.TXANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance22
        Me.TXANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.TXANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Me.TXANZ.DisplayLayout.Override.CardAreaAppearance = Appearance24
        Appearance18.BorderColor = System.Drawing.Color.Silver
        Appearance18.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.TXANZ.DisplayLayout.Override.CellAppearance = Appearance18
        Me.TXANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.TXANZ.DisplayLayout.Override.CellPadding = 0
        Appearance19.BackColor = System.Drawing.SystemColors.Control
        Appearance19.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance19.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance19.BorderColor = System.Drawing.SystemColors.Window
        Me.TXANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance19
        Appearance20.TextHAlignAsString = "Left"
        Me.TXANZ.DisplayLayout.Override.HeaderAppearance = Appearance20
        Me.TXANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.TXANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Me.TXANZ.DisplayLayout.Override.RowAppearance = Appearance21
        Me.TXANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TXANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
        Me.TXANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.TXANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.TXANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.TXANZ.iBSHilfe_Einsprung = Nothing
        Me.TXANZ.iBSMerkmal01 = Nothing
        Me.TXANZ.iBSMerkmal02 = Nothing
        Me.TXANZ.Location = New System.Drawing.Point(0, 0)
        Me.TXANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.TXANZ.Name = "TXANZ"
        Me.TXANZ.Size = New System.Drawing.Size(394, 548)
        Me.TXANZ.TabIndex = 60
        '
        'GB_ALG
        '
        Me.GB_ALG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ALG.Controls.Add(Me.RTF_TEXT)
        Me.GB_ALG.Controls.Add(Me.TEBAU)
        Me.GB_ALG.iBSHilfe_Einsprung = Nothing
        Me.GB_ALG.iBSMerkmal01 = Nothing
        Me.GB_ALG.iBSMerkmal02 = Nothing
        Me.GB_ALG.Location = New System.Drawing.Point(4, 119)
        Me.GB_ALG.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ALG.Name = "GB_ALG"
        Me.GB_ALG.Size = New System.Drawing.Size(655, 450)
        Me.GB_ALG.TabIndex = 291
        '
        'LL_RTFTexte
        '
        Me.LL_RTFTexte.AutoPrinterSettingsStream = Nothing
        Me.LL_RTFTexte.AutoProjectStream = Nothing
        Me.LL_RTFTexte.DrilldownAvailable = True
        Me.LL_RTFTexte.EMFResolution = 100
        Me.LL_RTFTexte.FileRepository = Nothing
        Me.LL_RTFTexte.LockNextChar = 8288
        Me.LL_RTFTexte.MaxRTFVersion = 65280
        Me.LL_RTFTexte.PhantomSpace = 8203
        Me.LL_RTFTexte.PreviewControl = Nothing
        Me.LL_RTFTexte.Unit = combit.Reporting.LlUnits.SysDefault
        Me.LL_RTFTexte.UseHardwareCopiesForLabels = False
        Me.LL_RTFTexte.UseTableSchemaForDesignMode = False
        '
        'TEBAU
        '
        Me.TEBAU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TEBAU.AutoSize = False
        Me.TEBAU.iBSAutoSelect = True
        Me.TEBAU.iBSFNr = 0
        Me.TEBAU.iBSMerkmal01 = Nothing
        Me.TEBAU.iBSMerkmal02 = Nothing
        Me.TEBAU.iBSPruefStatus = Nothing
        Me.TEBAU.iBSSMOD_ok = False
        Me.TEBAU.Location = New System.Drawing.Point(9, 11)
        Me.TEBAU.Margin = New System.Windows.Forms.Padding(4)
        Me.TEBAU.MaxLength = 1000000
        Me.TEBAU.Multiline = True
        Me.TEBAU.Name = "TEBAU"
        Me.TEBAU.Size = New System.Drawing.Size(639, 445)
        Me.TEBAU.TabIndex = 2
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
        Me.GB_KA_NR.Size = New System.Drawing.Size(655, 60)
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
        Me.H_NUMMER.Location = New System.Drawing.Point(141, 16)
        Me.H_NUMMER.Margin = New System.Windows.Forms.Padding(4)
        Me.H_NUMMER.MaxLength = 15
        Me.H_NUMMER.Name = "H_NUMMER"
        Me.H_NUMMER.Size = New System.Drawing.Size(200, 25)
        Me.H_NUMMER.TabIndex = 0
        UltraToolTipInfo12.ToolTipText = "Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_NUMMER, UltraToolTipInfo12)
        Me.H_NUMMER.WordWrap = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(9, 16)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel1.TabIndex = 293
        Me.IBSLabel1.Text = "Nummer"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'STICH
        '
        Me.STICH.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.STICH.AutoSize = False
        Me.STICH.iBSAutoSelect = True
        Me.STICH.iBSFNr = 0
        Me.STICH.iBSMerkmal01 = Nothing
        Me.STICH.iBSMerkmal02 = Nothing
        Me.STICH.iBSPruefStatus = Nothing
        Me.STICH.iBSSMOD_ok = False
        Me.STICH.Location = New System.Drawing.Point(145, 78)
        Me.STICH.Margin = New System.Windows.Forms.Padding(4)
        Me.STICH.MaxLength = 80
        Me.STICH.Name = "STICH"
        Me.STICH.Size = New System.Drawing.Size(508, 25)
        Me.STICH.TabIndex = 1
        Me.STICH.WordWrap = False
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(13, 79)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel2.TabIndex = 294
        Me.IBSLabel2.Text = "Stichwort"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(278, 644)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(133, 25)
        Me.F5.TabIndex = 53
        Me.F5.Text = "F5 (˄): -"
        UltraToolTipInfo15.ToolTipText = "Den vorigen Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo15)
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(411, 644)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(133, 25)
        Me.F6.TabIndex = 52
        Me.F6.Text = "F6 (˅): +"
        UltraToolTipInfo16.ToolTipText = "Den nächsten Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F6, UltraToolTipInfo16)
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(943, 644)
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
        Me.B_FONT.Location = New System.Drawing.Point(3, 644)
        Me.B_FONT.Name = "B_FONT"
        Me.B_FONT.Size = New System.Drawing.Size(50, 25)
        Me.B_FONT.TabIndex = 333
        Me.B_FONT.Text = "Font 10"
        UltraToolTipInfo4.ToolTipText = "Wechsel der Schriftgrösse"
        UltraToolTipInfo4.ToolTipTitle = "Font"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_FONT, UltraToolTipInfo4)
        '
        'F1
        '
        Me.F1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F1.Location = New System.Drawing.Point(145, 644)
        Me.F1.Margin = New System.Windows.Forms.Padding(4)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(133, 25)
        Me.F1.TabIndex = 825
        Me.F1.Text = "F1: Neuer Satz"
        UltraToolTipInfo17.ToolTipText = "Neuer Datensatz"
        Me.UTOOLTIP.SetUltraToolTip(Me.F1, UltraToolTipInfo17)
        '
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(3, 643)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(50, 25)
        Me.UPB.TabIndex = 331
        Me.UPB.Text = "[Formatted]"
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(810, 644)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(133, 25)
        Me.F11.TabIndex = 332
        Me.F11.Text = "F11: Drucken"
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 60000
        '
        'RTF_TEXT
        '
        Me.RTF_TEXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTF_TEXT.Location = New System.Drawing.Point(3, 3)
        Me.RTF_TEXT.Name = "RTF_TEXT"
        Me.RTF_TEXT.ParentComponent = Me.LL_RTFTexte
        Me.RTF_TEXT.Size = New System.Drawing.Size(649, 444)
        Me.RTF_TEXT.TabIndex = 375
        '
        'KASTX009
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1092, 710)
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
        Me.Name = "KASTX009"
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KASTX009 - Textbausteine"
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
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALG.ResumeLayout(False)
        CType(Me.TEBAU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_KA_NR.ResumeLayout(False)
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.STICH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
