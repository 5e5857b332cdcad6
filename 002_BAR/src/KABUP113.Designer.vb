Partial Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New Global.System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABUP113))
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die eingegebenen Zuschläge werden in das Projekt und die Positionen übernommen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktuelles Projekt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Steuerung per Pfeiltasten im Positionsexplorer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "", Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_Umschalten = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EXPAND = New System.Windows.Forms.ToolStripButton()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_Funktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXPAND = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Suchen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_WVL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_LVM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FEST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ALLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_TEXT = New System.Windows.Forms.ToolStripTextBox()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI_ALT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.ANZ_OZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.POS_ALT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IND_ALT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST1_ALT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST2_ALT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST3_ALT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST4_ALT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST5_ALT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.POS_NEU = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IND_NEU = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST1_NEU = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST2_NEU = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST3_NEU = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST4_NEU = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST5_NEU = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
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
        Me.H_LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_OZ = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_STUFE = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_COPY = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.LB_OZ_NEU = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_OZ_ALT = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_PROJEKT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.POS_ALT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IND_ALT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST1_ALT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST2_ALT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST3_ALT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST4_ALT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST5_ALT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.POS_NEU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IND_NEU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST1_NEU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST2_NEU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST3_NEU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST4_NEU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST5_NEU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.H_LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_OZ.SuspendLayout()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PROJEKT.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator12, Me.tsb_Umschalten, Me.tsb_EXPAND, Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator1, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(682, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_Umschalten
        '
        Me.tsb_Umschalten.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_Umschalten.Image = Global.BAR.My.Resources.Resources.ref_32
        Me.tsb_Umschalten.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Umschalten.Name = "tsb_Umschalten"
        Me.tsb_Umschalten.Size = New System.Drawing.Size(23, 22)
        Me.tsb_Umschalten.ToolTipText = "Umschalten zwischen Explorer- und Listenanzeige der Positionen"
        '
        'tsb_EXPAND
        '
        Me.tsb_EXPAND.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EXPAND.Image = Global.BAR.My.Resources.Resources.down_16
        Me.tsb_EXPAND.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EXPAND.Name = "tsb_EXPAND"
        Me.tsb_EXPAND.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EXPAND.ToolTipText = "Aufklappen/Zuklappen aller Stufen."
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = Global.BAR.My.Resources.Resources.calc_24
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = Global.BAR.My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 22)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_Funktion, Me.tsm_Suchen, Me.tsm_OPTIONEN, Me.tsm_HILFE, Me.ToolStripSeparator26})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(682, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_Funktion
        '
        Me.tsm_Funktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator17, Me.tsm_EXPAND, Me.ToolStripSeparator3, Me.tsm_NORM, Me.ToolStripSeparator8, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_Funktion.Name = "tsm_Funktion"
        Me.tsm_Funktion.Size = New System.Drawing.Size(93, 24)
        Me.tsm_Funktion.Text = "Funktionen"
        Me.tsm_Funktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_EXPAND
        '
        Me.tsm_EXPAND.Name = "tsm_EXPAND"
        Me.tsm_EXPAND.Size = New System.Drawing.Size(269, 24)
        Me.tsm_EXPAND.Text = "Positionsexplorer aufklappen"
        Me.tsm_EXPAND.ToolTipText = "Aktiviert: Es werden alle Positionen auf einmal angezeigt."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(269, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(266, 6)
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
        'tsm_Suchen
        '
        Me.tsm_Suchen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_WVL, Me.tsm_LVM, Me.tsm_FEST, Me.tsm_ALLE, Me.ToolStripSeparator7, Me.tsm_TEXT})
        Me.tsm_Suchen.Name = "tsm_Suchen"
        Me.tsm_Suchen.Size = New System.Drawing.Size(184, 24)
        Me.tsm_Suchen.Text = "Suchen nach Positionen..."
        Me.tsm_Suchen.ToolTipText = "Suchen nach verschiedenen Kriterien [Positionen, Material...]"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(227, 6)
        '
        'tsm_WVL
        '
        Me.tsm_WVL.Image = Global.BAR.My.Resources.Resources.hist_32
        Me.tsm_WVL.Name = "tsm_WVL"
        Me.tsm_WVL.Size = New System.Drawing.Size(230, 24)
        Me.tsm_WVL.Text = "... zur Wiedervorlage"
        '
        'tsm_LVM
        '
        Me.tsm_LVM.Name = "tsm_LVM"
        Me.tsm_LVM.Size = New System.Drawing.Size(230, 24)
        Me.tsm_LVM.Text = "... nach LV Mengen"
        Me.tsm_LVM.ToolTipText = "Sortierung nach grössten LV Mengen abwärts"
        '
        'tsm_FEST
        '
        Me.tsm_FEST.Name = "tsm_FEST"
        Me.tsm_FEST.Size = New System.Drawing.Size(230, 24)
        Me.tsm_FEST.Text = "... mit Festpreisen"
        '
        'tsm_ALLE
        '
        Me.tsm_ALLE.Name = "tsm_ALLE"
        Me.tsm_ALLE.Size = New System.Drawing.Size(230, 24)
        Me.tsm_ALLE.Text = "... alle anzeigen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(227, 6)
        '
        'tsm_TEXT
        '
        Me.tsm_TEXT.AcceptsReturn = True
        Me.tsm_TEXT.AcceptsTab = True
        Me.tsm_TEXT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsm_TEXT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsm_TEXT.Name = "tsm_TEXT"
        Me.tsm_TEXT.Size = New System.Drawing.Size(170, 27)
        Me.tsm_TEXT.ToolTipText = "Suchen nach einem bestimmten Text im gesamten LV"
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_POLI, Me.ToolStripSeparator11, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator2})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(204, 6)
        '
        'tsm_POLI
        '
        Me.tsm_POLI.CheckOnClick = True
        Me.tsm_POLI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator15, Me.tsm_POLI_ALT, Me.ToolStripSeparator16})
        Me.tsm_POLI.Name = "tsm_POLI"
        Me.tsm_POLI.Size = New System.Drawing.Size(207, 24)
        Me.tsm_POLI.Text = "Anzeige LV als Liste"
        Me.tsm_POLI.ToolTipText = "Aktiviert: Das LV wird generell als Liste angezeigt."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(595, 6)
        '
        'tsm_POLI_ALT
        '
        Me.tsm_POLI_ALT.CheckOnClick = True
        Me.tsm_POLI_ALT.Name = "tsm_POLI_ALT"
        Me.tsm_POLI_ALT.Size = New System.Drawing.Size(598, 24)
        Me.tsm_POLI_ALT.Text = "Nach dem Umbenennen: Ab der Ursprungsposition anzeigen (Nur Listanzeige!)"
        Me.tsm_POLI_ALT.ToolTipText = "Aktiviert: (Nur bei Listanzeige!) Nach dem Umbennen wird nicht die neue Position " &
    "angezeigt, sondern ab der Ursprungsposition."
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(595, 6)
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(204, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(207, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(207, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(204, 6)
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
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 24)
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
        Me.ANZ_OZ.Location = New System.Drawing.Point(1276, 14)
        Me.ANZ_OZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_OZ.Name = "ANZ_OZ"
        Me.ANZ_OZ.ReadOnly = True
        Me.ANZ_OZ.Size = New System.Drawing.Size(47, 24)
        Me.ANZ_OZ.TabIndex = 280
        Me.tipFTaste.SetToolTip(Me.ANZ_OZ, "Anzahl aller Positionen des Projektes [Ohne Stufen]")
        '
        'POS_ALT
        '
        Me.POS_ALT.AcceptsReturn = True
        Me.POS_ALT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.POS_ALT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.POS_ALT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_ALT.iBSAutoSelect = False
        Me.POS_ALT.iBSFNr = 0
        Me.POS_ALT.iBSMerkmal01 = Nothing
        Me.POS_ALT.iBSMerkmal02 = Nothing
        Me.POS_ALT.iBSPruefStatus = Nothing
        Me.POS_ALT.iBSSMOD_ok = False
        Me.POS_ALT.Location = New System.Drawing.Point(357, 31)
        Me.POS_ALT.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_ALT.MaxLength = 8
        Me.POS_ALT.Name = "POS_ALT"
        Me.POS_ALT.Size = New System.Drawing.Size(119, 24)
        Me.POS_ALT.TabIndex = 5
        Me.tipFTaste.SetToolTip(Me.POS_ALT, "Originalpositionsnummer. Umbenennen einer Stufe: Stufe anklicken, dann neue Stufe" &
                " eingeben und mit F8 auslösen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'IND_ALT
        '
        Me.IND_ALT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IND_ALT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IND_ALT.iBSAutoSelect = False
        Me.IND_ALT.iBSFNr = 0
        Me.IND_ALT.iBSMerkmal01 = Nothing
        Me.IND_ALT.iBSMerkmal02 = Nothing
        Me.IND_ALT.iBSPruefStatus = Nothing
        Me.IND_ALT.iBSSMOD_ok = False
        Me.IND_ALT.Location = New System.Drawing.Point(476, 31)
        Me.IND_ALT.Margin = New System.Windows.Forms.Padding(4)
        Me.IND_ALT.MaxLength = 3
        Me.IND_ALT.Name = "IND_ALT"
        Me.IND_ALT.Size = New System.Drawing.Size(40, 24)
        Me.IND_ALT.TabIndex = 6
        Me.tipFTaste.SetToolTip(Me.IND_ALT, "Neuanzulegende Stufe 1")
        '
        'ST1_ALT
        '
        Me.ST1_ALT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST1_ALT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST1_ALT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST1_ALT.iBSAutoSelect = False
        Me.ST1_ALT.iBSFNr = 0
        Me.ST1_ALT.iBSMerkmal01 = Nothing
        Me.ST1_ALT.iBSMerkmal02 = Nothing
        Me.ST1_ALT.iBSPruefStatus = Nothing
        Me.ST1_ALT.iBSSMOD_ok = False
        Me.ST1_ALT.Location = New System.Drawing.Point(317, 31)
        Me.ST1_ALT.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_ALT.MaxLength = 3
        Me.ST1_ALT.Name = "ST1_ALT"
        Me.ST1_ALT.Size = New System.Drawing.Size(40, 24)
        Me.ST1_ALT.TabIndex = 4
        Me.tipFTaste.SetToolTip(Me.ST1_ALT, "Stufe 1. Umbenennen einer Stufe: Stufe anklicken, dann neue Stufe eingeben und mi" &
                "t F8 auslösen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'ST2_ALT
        '
        Me.ST2_ALT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST2_ALT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST2_ALT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST2_ALT.iBSAutoSelect = False
        Me.ST2_ALT.iBSFNr = 0
        Me.ST2_ALT.iBSMerkmal01 = Nothing
        Me.ST2_ALT.iBSMerkmal02 = Nothing
        Me.ST2_ALT.iBSPruefStatus = Nothing
        Me.ST2_ALT.iBSSMOD_ok = False
        Me.ST2_ALT.Location = New System.Drawing.Point(277, 31)
        Me.ST2_ALT.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_ALT.MaxLength = 3
        Me.ST2_ALT.Name = "ST2_ALT"
        Me.ST2_ALT.Size = New System.Drawing.Size(40, 24)
        Me.ST2_ALT.TabIndex = 3
        Me.tipFTaste.SetToolTip(Me.ST2_ALT, "Stufe 2. Umbenennen einer Stufe: Stufe anklicken, dann neue Stufe eingeben und mi" &
                "t F8 auslösen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'ST3_ALT
        '
        Me.ST3_ALT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST3_ALT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST3_ALT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST3_ALT.iBSAutoSelect = False
        Me.ST3_ALT.iBSFNr = 0
        Me.ST3_ALT.iBSMerkmal01 = Nothing
        Me.ST3_ALT.iBSMerkmal02 = Nothing
        Me.ST3_ALT.iBSPruefStatus = Nothing
        Me.ST3_ALT.iBSSMOD_ok = False
        Me.ST3_ALT.Location = New System.Drawing.Point(237, 31)
        Me.ST3_ALT.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_ALT.MaxLength = 3
        Me.ST3_ALT.Name = "ST3_ALT"
        Me.ST3_ALT.Size = New System.Drawing.Size(40, 24)
        Me.ST3_ALT.TabIndex = 2
        Me.tipFTaste.SetToolTip(Me.ST3_ALT, "Stufe 3. Umbenennen einer Stufe: Stufe anklicken, dann neue Stufe eingeben und mi" &
                "t F8 auslösen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'ST4_ALT
        '
        Me.ST4_ALT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST4_ALT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST4_ALT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST4_ALT.iBSAutoSelect = False
        Me.ST4_ALT.iBSFNr = 0
        Me.ST4_ALT.iBSMerkmal01 = Nothing
        Me.ST4_ALT.iBSMerkmal02 = Nothing
        Me.ST4_ALT.iBSPruefStatus = Nothing
        Me.ST4_ALT.iBSSMOD_ok = False
        Me.ST4_ALT.Location = New System.Drawing.Point(197, 31)
        Me.ST4_ALT.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_ALT.MaxLength = 3
        Me.ST4_ALT.Name = "ST4_ALT"
        Me.ST4_ALT.Size = New System.Drawing.Size(40, 24)
        Me.ST4_ALT.TabIndex = 1
        Me.tipFTaste.SetToolTip(Me.ST4_ALT, "Stufe 4. Umbenennen einer Stufe: Stufe anklicken, dann neue Stufe eingeben und mi" &
                "t F8 auslösen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'ST5_ALT
        '
        Me.ST5_ALT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST5_ALT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST5_ALT.iBSAutoSelect = False
        Me.ST5_ALT.iBSFNr = 0
        Me.ST5_ALT.iBSMerkmal01 = Nothing
        Me.ST5_ALT.iBSMerkmal02 = Nothing
        Me.ST5_ALT.iBSPruefStatus = Nothing
        Me.ST5_ALT.iBSSMOD_ok = False
        Me.ST5_ALT.Location = New System.Drawing.Point(157, 31)
        Me.ST5_ALT.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_ALT.MaxLength = 3
        Me.ST5_ALT.Name = "ST5_ALT"
        Me.ST5_ALT.Size = New System.Drawing.Size(40, 24)
        Me.ST5_ALT.TabIndex = 0
        Me.tipFTaste.SetToolTip(Me.ST5_ALT, "Stufe 5. Umbenennen einer Stufe: Stufe anklicken, dann neue Stufe eingeben und mi" &
                "t F8 auslösen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'POS_NEU
        '
        Me.POS_NEU.AcceptsReturn = True
        Me.POS_NEU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.POS_NEU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.POS_NEU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_NEU.iBSAutoSelect = False
        Me.POS_NEU.iBSFNr = 0
        Me.POS_NEU.iBSMerkmal01 = Nothing
        Me.POS_NEU.iBSMerkmal02 = Nothing
        Me.POS_NEU.iBSPruefStatus = Nothing
        Me.POS_NEU.iBSSMOD_ok = False
        Me.POS_NEU.Location = New System.Drawing.Point(357, 56)
        Me.POS_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_NEU.MaxLength = 8
        Me.POS_NEU.Name = "POS_NEU"
        Me.POS_NEU.Size = New System.Drawing.Size(119, 24)
        Me.POS_NEU.TabIndex = 12
        Me.tipFTaste.SetToolTip(Me.POS_NEU, "Neue Position. Umbenennen einer Stufe: Stufe anklicken, dann neue Stufe eingeben " &
                "und mit F8 auslösen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'IND_NEU
        '
        Me.IND_NEU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IND_NEU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IND_NEU.iBSAutoSelect = False
        Me.IND_NEU.iBSFNr = 0
        Me.IND_NEU.iBSMerkmal01 = Nothing
        Me.IND_NEU.iBSMerkmal02 = Nothing
        Me.IND_NEU.iBSPruefStatus = Nothing
        Me.IND_NEU.iBSSMOD_ok = False
        Me.IND_NEU.Location = New System.Drawing.Point(476, 56)
        Me.IND_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.IND_NEU.MaxLength = 3
        Me.IND_NEU.Name = "IND_NEU"
        Me.IND_NEU.Size = New System.Drawing.Size(40, 24)
        Me.IND_NEU.TabIndex = 13
        Me.tipFTaste.SetToolTip(Me.IND_NEU, "Neuanzulegende Stufe 1")
        '
        'ST1_NEU
        '
        Me.ST1_NEU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST1_NEU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST1_NEU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST1_NEU.iBSAutoSelect = False
        Me.ST1_NEU.iBSFNr = 0
        Me.ST1_NEU.iBSMerkmal01 = Nothing
        Me.ST1_NEU.iBSMerkmal02 = Nothing
        Me.ST1_NEU.iBSPruefStatus = Nothing
        Me.ST1_NEU.iBSSMOD_ok = False
        Me.ST1_NEU.Location = New System.Drawing.Point(317, 56)
        Me.ST1_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_NEU.MaxLength = 3
        Me.ST1_NEU.Name = "ST1_NEU"
        Me.ST1_NEU.Size = New System.Drawing.Size(40, 24)
        Me.ST1_NEU.TabIndex = 11
        Me.tipFTaste.SetToolTip(Me.ST1_NEU, "Neue Stufe 1. Umbenennen einer Stufe: Stufe anklicken, dann neue Stufe eingeben u" &
                "nd mit F8 auslösen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'ST2_NEU
        '
        Me.ST2_NEU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST2_NEU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST2_NEU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST2_NEU.iBSAutoSelect = False
        Me.ST2_NEU.iBSFNr = 0
        Me.ST2_NEU.iBSMerkmal01 = Nothing
        Me.ST2_NEU.iBSMerkmal02 = Nothing
        Me.ST2_NEU.iBSPruefStatus = Nothing
        Me.ST2_NEU.iBSSMOD_ok = False
        Me.ST2_NEU.Location = New System.Drawing.Point(277, 56)
        Me.ST2_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_NEU.MaxLength = 3
        Me.ST2_NEU.Name = "ST2_NEU"
        Me.ST2_NEU.Size = New System.Drawing.Size(40, 24)
        Me.ST2_NEU.TabIndex = 10
        Me.tipFTaste.SetToolTip(Me.ST2_NEU, "Neue Stufe 2. Umbenennen einer Stufe: Stufe anklicken, dann neue Stufe eingeben u" &
                "nd mit F8 auslösen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'ST3_NEU
        '
        Me.ST3_NEU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST3_NEU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST3_NEU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST3_NEU.iBSAutoSelect = False
        Me.ST3_NEU.iBSFNr = 0
        Me.ST3_NEU.iBSMerkmal01 = Nothing
        Me.ST3_NEU.iBSMerkmal02 = Nothing
        Me.ST3_NEU.iBSPruefStatus = Nothing
        Me.ST3_NEU.iBSSMOD_ok = False
        Me.ST3_NEU.Location = New System.Drawing.Point(237, 56)
        Me.ST3_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_NEU.MaxLength = 3
        Me.ST3_NEU.Name = "ST3_NEU"
        Me.ST3_NEU.Size = New System.Drawing.Size(40, 24)
        Me.ST3_NEU.TabIndex = 9
        Me.tipFTaste.SetToolTip(Me.ST3_NEU, "Neue Stufe 3. Umbenennen einer Stufe: Stufe anklicken, dann neue Stufe eingeben u" &
                "nd mit F8 auslösen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'ST4_NEU
        '
        Me.ST4_NEU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST4_NEU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST4_NEU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST4_NEU.iBSAutoSelect = False
        Me.ST4_NEU.iBSFNr = 0
        Me.ST4_NEU.iBSMerkmal01 = Nothing
        Me.ST4_NEU.iBSMerkmal02 = Nothing
        Me.ST4_NEU.iBSPruefStatus = Nothing
        Me.ST4_NEU.iBSSMOD_ok = False
        Me.ST4_NEU.Location = New System.Drawing.Point(197, 56)
        Me.ST4_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_NEU.MaxLength = 3
        Me.ST4_NEU.Name = "ST4_NEU"
        Me.ST4_NEU.Size = New System.Drawing.Size(40, 24)
        Me.ST4_NEU.TabIndex = 8
        Me.tipFTaste.SetToolTip(Me.ST4_NEU, "Neue Stufe 4. Umbenennen einer Stufe: Stufe anklicken, dann neue Stufe eingeben u" &
                "nd mit F8 auslösen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'ST5_NEU
        '
        Me.ST5_NEU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ST5_NEU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST5_NEU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST5_NEU.iBSAutoSelect = False
        Me.ST5_NEU.iBSFNr = 0
        Me.ST5_NEU.iBSMerkmal01 = Nothing
        Me.ST5_NEU.iBSMerkmal02 = Nothing
        Me.ST5_NEU.iBSPruefStatus = Nothing
        Me.ST5_NEU.iBSSMOD_ok = False
        Me.ST5_NEU.Location = New System.Drawing.Point(157, 56)
        Me.ST5_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_NEU.MaxLength = 3
        Me.ST5_NEU.Name = "ST5_NEU"
        Me.ST5_NEU.Size = New System.Drawing.Size(40, 24)
        Me.ST5_NEU.TabIndex = 7
        Me.tipFTaste.SetToolTip(Me.ST5_NEU, "Neue Stufe 5. Umbenennen einer Stufe: Stufe anklicken, dann neue Stufe eingeben u" &
                "nd mit F8 auslösen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(544, 587)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 25)
        Me.F8.TabIndex = 17
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo17.ToolTipText = "Die eingegebenen Zuschläge werden in das Projekt und die Positionen übernommen"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo17)
        Me.F8.UseVisualStyleBackColor = False
        '
        'A_PROJEKT
        '
        Me.A_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.BackColor = System.Drawing.Color.White
        Appearance11.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.A_PROJEKT.Appearance = Appearance11
        Me.A_PROJEKT.AutoSize = False
        Me.A_PROJEKT.BackColor = System.Drawing.Color.White
        Me.A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.A_PROJEKT.iBSAutoSelect = False
        Me.A_PROJEKT.iBSFNr = 0
        Me.A_PROJEKT.iBSMerkmal01 = Nothing
        Me.A_PROJEKT.iBSMerkmal02 = Nothing
        Me.A_PROJEKT.iBSPruefStatus = Nothing
        Me.A_PROJEKT.iBSSMOD_ok = False
        Me.A_PROJEKT.Location = New System.Drawing.Point(9, 14)
        Me.A_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.A_PROJEKT.Name = "A_PROJEKT"
        Me.A_PROJEKT.ReadOnly = True
        Me.A_PROJEKT.Size = New System.Drawing.Size(648, 25)
        Me.A_PROJEKT.TabIndex = 274
        Me.A_PROJEKT.Text = " "
        UltraToolTipInfo18.ToolTipText = "Aktuelles Projekt"
        Me.UTOOLTIP.SetUltraToolTip(Me.A_PROJEKT, UltraToolTipInfo18)
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(214, 587)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(197, 25)
        Me.F2.TabIndex = 15
        Me.F2.Text = "F2: Navigieren OZ"
        UltraToolTipInfo19.ToolTipText = "Steuerung per Pfeiltasten im Positionsexplorer"
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo19)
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
        Me.START_GE.Location = New System.Drawing.Point(344, 888)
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
        Me.F7.Location = New System.Drawing.Point(411, 587)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(133, 25)
        Me.F7.TabIndex = 16
        Me.F7.Text = "F7: Ende"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.H_LANG)
        Me.Panel1.Controls.Add(Me.OZANZ)
        Me.Panel1.Controls.Add(Me.GB_OZ)
        Me.Panel1.Controls.Add(Me.GB_PROJEKT)
        Me.Panel1.Location = New System.Drawing.Point(0, 57)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(680, 520)
        Me.Panel1.TabIndex = 283
        '
        'H_LANG
        '
        Me.H_LANG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.H_LANG.AutoSize = False
        Me.H_LANG.iBSAutoSelect = True
        Me.H_LANG.iBSFNr = 0
        Me.H_LANG.iBSMerkmal01 = Nothing
        Me.H_LANG.iBSMerkmal02 = Nothing
        Me.H_LANG.iBSPruefStatus = Nothing
        Me.H_LANG.iBSSMOD_ok = False
        Me.H_LANG.Location = New System.Drawing.Point(0, 451)
        Me.H_LANG.Margin = New System.Windows.Forms.Padding(4)
        Me.H_LANG.Multiline = True
        Me.H_LANG.Name = "H_LANG"
        Me.H_LANG.ReadOnly = True
        Me.H_LANG.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.H_LANG.Size = New System.Drawing.Size(674, 67)
        Me.H_LANG.TabIndex = 293
        '
        'OZANZ
        '
        Me.OZANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance1
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance8
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance20
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance21.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance21
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OZANZ.Location = New System.Drawing.Point(0, 170)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(674, 279)
        Me.OZANZ.TabIndex = 14
        '
        'GB_OZ
        '
        Me.GB_OZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_OZ.Controls.Add(Me.CB_STUFE)
        Me.GB_OZ.Controls.Add(Me.CB_COPY)
        Me.GB_OZ.Controls.Add(Me.LB_OZ_NEU)
        Me.GB_OZ.Controls.Add(Me.POS_NEU)
        Me.GB_OZ.Controls.Add(Me.IND_NEU)
        Me.GB_OZ.Controls.Add(Me.ST1_NEU)
        Me.GB_OZ.Controls.Add(Me.ST2_NEU)
        Me.GB_OZ.Controls.Add(Me.ST3_NEU)
        Me.GB_OZ.Controls.Add(Me.ST4_NEU)
        Me.GB_OZ.Controls.Add(Me.ST5_NEU)
        Me.GB_OZ.Controls.Add(Me.LB_OZ_ALT)
        Me.GB_OZ.Controls.Add(Me.POS_ALT)
        Me.GB_OZ.Controls.Add(Me.IND_ALT)
        Me.GB_OZ.Controls.Add(Me.ST1_ALT)
        Me.GB_OZ.Controls.Add(Me.ST2_ALT)
        Me.GB_OZ.Controls.Add(Me.ST3_ALT)
        Me.GB_OZ.Controls.Add(Me.ST4_ALT)
        Me.GB_OZ.Controls.Add(Me.ST5_ALT)
        Me.GB_OZ.iBSHilfe_Einsprung = Nothing
        Me.GB_OZ.iBSMerkmal01 = Nothing
        Me.GB_OZ.iBSMerkmal02 = Nothing
        Me.GB_OZ.Location = New System.Drawing.Point(5, 57)
        Me.GB_OZ.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_OZ.Name = "GB_OZ"
        Me.GB_OZ.Size = New System.Drawing.Size(668, 110)
        Me.GB_OZ.TabIndex = 287
        '
        'CB_STUFE
        '
        Me.CB_STUFE.iBSMerkmal01 = Nothing
        Me.CB_STUFE.iBSMerkmal02 = Nothing
        Me.CB_STUFE.Location = New System.Drawing.Point(157, 4)
        Me.CB_STUFE.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_STUFE.Name = "CB_STUFE"
        Me.CB_STUFE.Size = New System.Drawing.Size(360, 25)
        Me.CB_STUFE.TabIndex = 301
        Me.CB_STUFE.Text = "Stufe umbenennen"
        UltraToolTipInfo1.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Umbenennen einer " &
    "kompletten Stufe!"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_STUFE, UltraToolTipInfo1)
        Me.CB_STUFE.UseVisualStyleBackColor = True
        '
        'CB_COPY
        '
        Me.CB_COPY.iBSMerkmal01 = Nothing
        Me.CB_COPY.iBSMerkmal02 = Nothing
        Me.CB_COPY.Location = New System.Drawing.Point(157, 83)
        Me.CB_COPY.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_COPY.Name = "CB_COPY"
        Me.CB_COPY.Size = New System.Drawing.Size(359, 25)
        Me.CB_COPY.TabIndex = 300
        Me.CB_COPY.Text = "Position duplizieren [Nicht umbenennen!]"
        UltraToolTipInfo2.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Die Position wird" &
    " nicht umbenannt, sondern kopiert."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_COPY, UltraToolTipInfo2)
        Me.CB_COPY.UseVisualStyleBackColor = True
        '
        'LB_OZ_NEU
        '
        Me.LB_OZ_NEU.iBSMerkmal01 = Nothing
        Me.LB_OZ_NEU.iBSMerkmal02 = Nothing
        Me.LB_OZ_NEU.Location = New System.Drawing.Point(12, 56)
        Me.LB_OZ_NEU.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_OZ_NEU.Name = "LB_OZ_NEU"
        Me.LB_OZ_NEU.Size = New System.Drawing.Size(141, 24)
        Me.LB_OZ_NEU.TabIndex = 299
        Me.LB_OZ_NEU.Text = "Neue Ordnungszahl"
        Me.LB_OZ_NEU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_OZ_ALT
        '
        Me.LB_OZ_ALT.iBSMerkmal01 = Nothing
        Me.LB_OZ_ALT.iBSMerkmal02 = Nothing
        Me.LB_OZ_ALT.Location = New System.Drawing.Point(12, 31)
        Me.LB_OZ_ALT.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_OZ_ALT.Name = "LB_OZ_ALT"
        Me.LB_OZ_ALT.Size = New System.Drawing.Size(141, 24)
        Me.LB_OZ_ALT.TabIndex = 24
        Me.LB_OZ_ALT.Text = "Alte Ordnungszahl"
        Me.LB_OZ_ALT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.GB_PROJEKT.Location = New System.Drawing.Point(5, 0)
        Me.GB_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PROJEKT.Name = "GB_PROJEKT"
        Me.GB_PROJEKT.Size = New System.Drawing.Size(668, 49)
        Me.GB_PROJEKT.TabIndex = 286
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(6, 587)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(165, 25)
        Me.UPB.TabIndex = 295
        Me.UPB.Text = "[Formatted]"
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'KABUP113
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(682, 653)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F2)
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
        Me.MinimizeBox = False
        Me.Name = "KABUP113"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABUP113 - Umbennen Positionen|Stufen"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.POS_ALT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IND_ALT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST1_ALT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST2_ALT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST3_ALT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST4_ALT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST5_ALT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.POS_NEU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IND_NEU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST1_NEU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST2_NEU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST3_NEU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST4_NEU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST5_NEU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.H_LANG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_OZ.ResumeLayout(False)
        Me.GB_OZ.PerformLayout()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PROJEKT.ResumeLayout(False)
        Me.GB_PROJEKT.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
