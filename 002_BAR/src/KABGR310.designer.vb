Partial Class KABGR310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Relative Bezugshöhe ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Beliebiger Kommentar der ggf. auch gedruckt wird.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABGR310))
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.cnm218 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cnm218_Rechner = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm218_Editor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cnm_CUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm_COPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm_PASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Fernwartung = New System.Windows.Forms.ToolStripMenuItem()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.cms_M = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cms_MARK = New System.Windows.Forms.ToolStripMenuItem()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.BHOEHE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KOMMENTAR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRAFIK = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_STIFT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_05 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_STFAR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_STFAR_01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_STFAR_02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_STFAR_03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUELL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUELL_01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUELL_02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUELL_03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUELL_04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_X = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_X10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_X05 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Y = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Y10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Y05 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_LEGENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HINWEIS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_ANI = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_RASTER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_050 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.tsb_LI = New System.Windows.Forms.ToolStripButton()
        Me.tsb_RE = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_GRAFIK = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_DRUCKEN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.PiBo = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.LB_Kennung = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.PrintDialog = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.cms_M.SuspendLayout()
        CType(Me.BHOEHE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KOMMENTAR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.PiBo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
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
        'cnm218
        '
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsm_Fernwartung})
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
        'tsm_Fernwartung
        '
        Me.tsm_Fernwartung.Name = "tsm_Fernwartung"
        Me.tsm_Fernwartung.Size = New System.Drawing.Size(168, 24)
        Me.tsm_Fernwartung.Text = "Fernwartung"
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 638)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'UltraGridExcelExporter1
        '
        '
        'cms_M
        '
        Me.cms_M.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cms_MARK})
        Me.cms_M.Name = "cms"
        Me.cms_M.Size = New System.Drawing.Size(323, 28)
        '
        'cms_MARK
        '
        Me.cms_MARK.Image = My.Resources.Resources.opts_16
        Me.cms_MARK.Name = "cms_MARK"
        Me.cms_MARK.Size = New System.Drawing.Size(322, 24)
        Me.cms_MARK.Text = "Markieren der selektierten Positionen"
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'BHOEHE
        '
        Me.BHOEHE.AutoSize = False
        Me.BHOEHE.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BHOEHE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BHOEHE.iBSAutoSelect = False
        Me.BHOEHE.iBSFNr = 0
        Me.BHOEHE.iBSMerkmal01 = Nothing
        Me.BHOEHE.iBSMerkmal02 = Nothing
        Me.BHOEHE.iBSPruefStatus = Nothing
        Me.BHOEHE.iBSSMOD_ok = False
        Me.BHOEHE.Location = New System.Drawing.Point(116, 341)
        Me.BHOEHE.MaxLength = 4
        Me.BHOEHE.Name = "BHOEHE"
        Me.BHOEHE.Size = New System.Drawing.Size(50, 25)
        Me.BHOEHE.TabIndex = 248
        UltraToolTipInfo10.ToolTipText = "Relative Bezugshöhe "
        Me.UTOOLTIP.SetUltraToolTip(Me.BHOEHE, UltraToolTipInfo10)
        Me.BHOEHE.WordWrap = False
        '
        'KOMMENTAR
        '
        Me.KOMMENTAR.AutoSize = False
        Me.KOMMENTAR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KOMMENTAR.iBSAutoSelect = False
        Me.KOMMENTAR.iBSFNr = 0
        Me.KOMMENTAR.iBSMerkmal01 = Nothing
        Me.KOMMENTAR.iBSMerkmal02 = Nothing
        Me.KOMMENTAR.iBSPruefStatus = Nothing
        Me.KOMMENTAR.iBSSMOD_ok = False
        Me.KOMMENTAR.Location = New System.Drawing.Point(286, 341)
        Me.KOMMENTAR.MaxLength = 80
        Me.KOMMENTAR.Name = "KOMMENTAR"
        Me.KOMMENTAR.Size = New System.Drawing.Size(275, 25)
        Me.KOMMENTAR.TabIndex = 250
        Me.KOMMENTAR.TabStop = False
        UltraToolTipInfo9.ToolTipText = "Beliebiger Kommentar der ggf. auch gedruckt wird."
        Me.UTOOLTIP.SetUltraToolTip(Me.KOMMENTAR, UltraToolTipInfo9)
        Me.KOMMENTAR.WordWrap = False
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFunktion, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(682, 28)
        Me.mnuPGM.TabIndex = 243
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmFunktion
        '
        Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator17, Me.tsm_GRAFIK, Me.ToolStripSeparator13, Me.tsm_NORM, Me.ToolStripSeparator23, Me.tsm_ENDE, Me.ToolStripSeparator14})
        Me.tsmFunktion.Name = "tsmFunktion"
        Me.tsmFunktion.Size = New System.Drawing.Size(93, 24)
        Me.tsmFunktion.Text = "&Funktionen"
        Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_GRAFIK
        '
        Me.tsm_GRAFIK.Name = "tsm_GRAFIK"
        Me.tsm_GRAFIK.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.tsm_GRAFIK.Size = New System.Drawing.Size(239, 24)
        Me.tsm_GRAFIK.Text = "Grafik anzeigen"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(239, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(239, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator16, Me.tsm_STIFT, Me.tsm_STFAR, Me.tsm_FUELL, Me.ToolStripSeparator25, Me.tsm_X, Me.tsm_Y, Me.ToolStripSeparator24, Me.tsm_LEGENDE, Me.tsm_HINWEIS, Me.ToolStripSeparator33, Me.tsb_ANI, Me.tsm_RASTER, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(222, 6)
        '
        'tsm_STIFT
        '
        Me.tsm_STIFT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.tsm_01, Me.tsm_02, Me.tsm_03, Me.tsm_04, Me.tsm_05, Me.ToolStripSeparator4})
        Me.tsm_STIFT.Name = "tsm_STIFT"
        Me.tsm_STIFT.Size = New System.Drawing.Size(225, 24)
        Me.tsm_STIFT.Text = "Strichstärke"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(91, 6)
        '
        'tsm_01
        '
        Me.tsm_01.Name = "tsm_01"
        Me.tsm_01.Size = New System.Drawing.Size(94, 24)
        Me.tsm_01.Text = "01"
        '
        'tsm_02
        '
        Me.tsm_02.Name = "tsm_02"
        Me.tsm_02.Size = New System.Drawing.Size(94, 24)
        Me.tsm_02.Text = "02"
        '
        'tsm_03
        '
        Me.tsm_03.Name = "tsm_03"
        Me.tsm_03.Size = New System.Drawing.Size(94, 24)
        Me.tsm_03.Text = "03"
        '
        'tsm_04
        '
        Me.tsm_04.Name = "tsm_04"
        Me.tsm_04.Size = New System.Drawing.Size(94, 24)
        Me.tsm_04.Text = "04"
        '
        'tsm_05
        '
        Me.tsm_05.Name = "tsm_05"
        Me.tsm_05.Size = New System.Drawing.Size(94, 24)
        Me.tsm_05.Text = "05"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(91, 6)
        '
        'tsm_STFAR
        '
        Me.tsm_STFAR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator26, Me.tsm_STFAR_01, Me.ToolStripSeparator28, Me.tsm_STFAR_02, Me.ToolStripSeparator29, Me.tsm_STFAR_03, Me.ToolStripSeparator27})
        Me.tsm_STFAR.Name = "tsm_STFAR"
        Me.tsm_STFAR.Size = New System.Drawing.Size(225, 24)
        Me.tsm_STFAR.Text = "Strichfarbe"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(66, 6)
        '
        'tsm_STFAR_01
        '
        Me.tsm_STFAR_01.BackColor = System.Drawing.Color.Black
        Me.tsm_STFAR_01.CheckOnClick = True
        Me.tsm_STFAR_01.Name = "tsm_STFAR_01"
        Me.tsm_STFAR_01.Size = New System.Drawing.Size(69, 22)
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(66, 6)
        '
        'tsm_STFAR_02
        '
        Me.tsm_STFAR_02.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_STFAR_02.CheckOnClick = True
        Me.tsm_STFAR_02.Name = "tsm_STFAR_02"
        Me.tsm_STFAR_02.Size = New System.Drawing.Size(69, 22)
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(66, 6)
        '
        'tsm_STFAR_03
        '
        Me.tsm_STFAR_03.BackColor = System.Drawing.Color.Green
        Me.tsm_STFAR_03.CheckOnClick = True
        Me.tsm_STFAR_03.Name = "tsm_STFAR_03"
        Me.tsm_STFAR_03.Size = New System.Drawing.Size(69, 22)
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(66, 6)
        '
        'tsm_FUELL
        '
        Me.tsm_FUELL.CheckOnClick = True
        Me.tsm_FUELL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator30, Me.tsm_FUELL_01, Me.ToolStripSeparator32, Me.tsm_FUELL_02, Me.ToolStripSeparator34, Me.tsm_FUELL_03, Me.ToolStripSeparator31, Me.tsm_FUELL_04, Me.ToolStripSeparator36})
        Me.tsm_FUELL.Name = "tsm_FUELL"
        Me.tsm_FUELL.Size = New System.Drawing.Size(225, 24)
        Me.tsm_FUELL.Text = "Grafik ausfüllen"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(66, 6)
        '
        'tsm_FUELL_01
        '
        Me.tsm_FUELL_01.BackColor = System.Drawing.Color.LightBlue
        Me.tsm_FUELL_01.CheckOnClick = True
        Me.tsm_FUELL_01.Name = "tsm_FUELL_01"
        Me.tsm_FUELL_01.Size = New System.Drawing.Size(69, 22)
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(66, 6)
        '
        'tsm_FUELL_02
        '
        Me.tsm_FUELL_02.BackColor = System.Drawing.Color.Beige
        Me.tsm_FUELL_02.CheckOnClick = True
        Me.tsm_FUELL_02.Name = "tsm_FUELL_02"
        Me.tsm_FUELL_02.Size = New System.Drawing.Size(69, 22)
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(66, 6)
        '
        'tsm_FUELL_03
        '
        Me.tsm_FUELL_03.BackColor = System.Drawing.Color.LightGreen
        Me.tsm_FUELL_03.CheckOnClick = True
        Me.tsm_FUELL_03.Name = "tsm_FUELL_03"
        Me.tsm_FUELL_03.Size = New System.Drawing.Size(69, 22)
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(66, 6)
        '
        'tsm_FUELL_04
        '
        Me.tsm_FUELL_04.BackColor = System.Drawing.Color.LightYellow
        Me.tsm_FUELL_04.CheckOnClick = True
        Me.tsm_FUELL_04.Name = "tsm_FUELL_04"
        Me.tsm_FUELL_04.Size = New System.Drawing.Size(69, 22)
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(66, 6)
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(222, 6)
        '
        'tsm_X
        '
        Me.tsm_X.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator19, Me.tsm_X10, Me.tsm_X05, Me.ToolStripSeparator20})
        Me.tsm_X.Name = "tsm_X"
        Me.tsm_X.Size = New System.Drawing.Size(225, 24)
        Me.tsm_X.Text = "X-Achse (m)"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(158, 6)
        '
        'tsm_X10
        '
        Me.tsm_X10.CheckOnClick = True
        Me.tsm_X10.Name = "tsm_X10"
        Me.tsm_X10.Size = New System.Drawing.Size(161, 24)
        Me.tsm_X10.Text = "0-10-20-30..."
        Me.tsm_X10.ToolTipText = "10 m Einteilung"
        '
        'tsm_X05
        '
        Me.tsm_X05.CheckOnClick = True
        Me.tsm_X05.Name = "tsm_X05"
        Me.tsm_X05.Size = New System.Drawing.Size(161, 24)
        Me.tsm_X05.Text = "0-5-10-15..."
        Me.tsm_X05.ToolTipText = "5 m Einteilung"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(158, 6)
        '
        'tsm_Y
        '
        Me.tsm_Y.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.tsm_Y10, Me.tsm_Y05, Me.ToolStripSeparator22})
        Me.tsm_Y.Name = "tsm_Y"
        Me.tsm_Y.Size = New System.Drawing.Size(225, 24)
        Me.tsm_Y.Text = "Y-Achse (m)"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(150, 6)
        '
        'tsm_Y10
        '
        Me.tsm_Y10.CheckOnClick = True
        Me.tsm_Y10.Name = "tsm_Y10"
        Me.tsm_Y10.Size = New System.Drawing.Size(153, 24)
        Me.tsm_Y10.Text = "0-10-20..."
        Me.tsm_Y10.ToolTipText = "10 m Einteilung"
        '
        'tsm_Y05
        '
        Me.tsm_Y05.CheckOnClick = True
        Me.tsm_Y05.Name = "tsm_Y05"
        Me.tsm_Y05.Size = New System.Drawing.Size(153, 24)
        Me.tsm_Y05.Text = "0-5-10-15..."
        Me.tsm_Y05.ToolTipText = "5 m Einteilung"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(150, 6)
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(222, 6)
        '
        'tsm_LEGENDE
        '
        Me.tsm_LEGENDE.CheckOnClick = True
        Me.tsm_LEGENDE.Name = "tsm_LEGENDE"
        Me.tsm_LEGENDE.Size = New System.Drawing.Size(225, 24)
        Me.tsm_LEGENDE.Text = "Koordinatenlegende"
        Me.tsm_LEGENDE.ToolTipText = "Aktiviert: Die Koordinatenpaare werden nicht in der Grafik, sondern seperat anzei" &
    "gt."
        '
        'tsm_HINWEIS
        '
        Me.tsm_HINWEIS.CheckOnClick = True
        Me.tsm_HINWEIS.Name = "tsm_HINWEIS"
        Me.tsm_HINWEIS.Size = New System.Drawing.Size(225, 24)
        Me.tsm_HINWEIS.Text = "Warnhinweis anzeigen"
        Me.tsm_HINWEIS.ToolTipText = "Aktiviert: Beim Über- bzw. Unterschreiten der Standardhöhe wird ein Hinweis ausg" &
    "egeben."
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(222, 6)
        '
        'tsb_ANI
        '
        Me.tsb_ANI.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tsb_ANI.Name = "tsb_ANI"
        Me.tsb_ANI.Size = New System.Drawing.Size(100, 27)
        Me.tsb_ANI.ToolTipText = "Strichanimation in 1/1000 Sekunden"
        '
        'tsm_RASTER
        '
        Me.tsm_RASTER.CheckOnClick = True
        Me.tsm_RASTER.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator5, Me.tsm_050, Me.tsm_100, Me.ToolStripSeparator7})
        Me.tsm_RASTER.Name = "tsm_RASTER"
        Me.tsm_RASTER.Size = New System.Drawing.Size(225, 24)
        Me.tsm_RASTER.Text = "Raster"
        Me.tsm_RASTER.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(134, 6)
        '
        'tsm_050
        '
        Me.tsm_050.Name = "tsm_050"
        Me.tsm_050.Size = New System.Drawing.Size(137, 24)
        Me.tsm_050.Text = "50 Pixel"
        '
        'tsm_100
        '
        Me.tsm_100.Name = "tsm_100"
        Me.tsm_100.Size = New System.Drawing.Size(137, 24)
        Me.tsm_100.Text = "100 Pixel"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(134, 6)
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(222, 6)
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
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.ToolStripSeparator2, Me.ToolStripSeparator38, Me.tsb_NORM, Me.tsb_LI, Me.tsb_RE, Me.ToolStripSeparator12, Me.tsb_GRAFIK, Me.ToolStripSeparator15, Me.tsb_DRUCKEN, Me.ToolStripSeparator35, Me.ToolStripSeparator37})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(682, 25)
        Me.toolstripPGM.TabIndex = 244
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = My.Resources.Resources.edit_16
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EDITOR.Text = "Editor"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(6, 25)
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
        'tsb_LI
        '
        Me.tsb_LI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LI.Image = My.Resources.Resources.back_16
        Me.tsb_LI.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LI.Name = "tsb_LI"
        Me.tsb_LI.Size = New System.Drawing.Size(23, 22)
        Me.tsb_LI.ToolTipText = "X = X -10"
        '
        'tsb_RE
        '
        Me.tsb_RE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_RE.Image = My.Resources.Resources.forwd_16
        Me.tsb_RE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_RE.Name = "tsb_RE"
        Me.tsb_RE.Size = New System.Drawing.Size(23, 22)
        Me.tsb_RE.ToolTipText = "X = X +10"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_GRAFIK
        '
        Me.tsb_GRAFIK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_GRAFIK.Image = My.Resources.Resources.sinfo_16
        Me.tsb_GRAFIK.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_GRAFIK.Name = "tsb_GRAFIK"
        Me.tsb_GRAFIK.Size = New System.Drawing.Size(23, 22)
        Me.tsb_GRAFIK.Text = "Grafik"
        Me.tsb_GRAFIK.ToolTipText = "Grafikanzeige"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_DRUCKEN
        '
        Me.tsb_DRUCKEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_DRUCKEN.Image = CType(resources.GetObject("tsb_DRUCKEN.Image"), System.Drawing.Image)
        Me.tsb_DRUCKEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_DRUCKEN.Name = "tsb_DRUCKEN"
        Me.tsb_DRUCKEN.Size = New System.Drawing.Size(23, 22)
        Me.tsb_DRUCKEN.Text = "Grafik auf einem Drucker ausgeben."
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(6, 25)
        '
        'PiBo
        '
        Me.PiBo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PiBo.Location = New System.Drawing.Point(0, 0)
        Me.PiBo.Name = "PiBo"
        Me.PiBo.Size = New System.Drawing.Size(680, 275)
        Me.PiBo.TabIndex = 245
        Me.PiBo.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.PiBo)
        Me.Panel1.Location = New System.Drawing.Point(0, 60)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(680, 275)
        Me.Panel1.TabIndex = 246
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(568, 341)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(101, 25)
        Me.F7.TabIndex = 247
        Me.F7.Text = "F7: Ende"
        '
        'LB_Kennung
        '
        Me.LB_Kennung.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Kennung.iBSMerkmal01 = Nothing
        Me.LB_Kennung.iBSMerkmal02 = Nothing
        Me.LB_Kennung.Location = New System.Drawing.Point(16, 341)
        Me.LB_Kennung.Name = "LB_Kennung"
        Me.LB_Kennung.Size = New System.Drawing.Size(100, 25)
        Me.LB_Kennung.TabIndex = 249
        Me.LB_Kennung.Text = "Bezugshöhe"
        Me.LB_Kennung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PrintDialog
        '
        Me.PrintDialog.UseEXDialog = True
        '
        'PrintDocument
        '
        '
        'IBSLabel1
        '
        Me.IBSLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(203, 341)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(83, 25)
        Me.IBSLabel1.TabIndex = 251
        Me.IBSLabel1.Text = "Kommentar"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KABGR310
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(682, 403)
        Me.Controls.Add(Me.IBSLabel1)
        Me.Controls.Add(Me.KOMMENTAR)
        Me.Controls.Add(Me.LB_Kennung)
        Me.Controls.Add(Me.BHOEHE)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KABGR310"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABGR310 - Grafikanzeige"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.BHOEHE, 0)
        Me.Controls.SetChildIndex(Me.LB_Kennung, 0)
        Me.Controls.SetChildIndex(Me.KOMMENTAR, 0)
        Me.Controls.SetChildIndex(Me.IBSLabel1, 0)
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.cms_M.ResumeLayout(False)
        CType(Me.BHOEHE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KOMMENTAR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        CType(Me.PiBo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
