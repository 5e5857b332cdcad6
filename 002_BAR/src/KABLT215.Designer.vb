Imports CYLARIA.ENTW

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class KABLT215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABLT215))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ausblenden [Minimieren] des TL Explorers.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter oder Strg+" &
                "N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema" &
                ": Beginnt mit...", Infragistics.Win.ToolTipImage.Default, "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tss_EXPAND = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EXPAND = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MAANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FINDEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUF_TL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUF_SU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SORT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SORT_NR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SORT_BEZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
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
        Me.TLANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.TLANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tss_EXPAND, Me.tsb_EXPAND, Me.ToolStripSeparator3, Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator2, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(682, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'tss_EXPAND
        '
        Me.tss_EXPAND.Name = "tss_EXPAND"
        Me.tss_EXPAND.Size = New System.Drawing.Size(6, 25)
        Me.tss_EXPAND.Visible = False
        '
        'tsb_EXPAND
        '
        Me.tsb_EXPAND.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EXPAND.Image = CType(resources.GetObject("tsb_EXPAND.Image"), System.Drawing.Image)
        Me.tsb_EXPAND.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EXPAND.Name = "tsb_EXPAND"
        Me.tsb_EXPAND.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EXPAND.ToolTipText = "Aufklappen/Zuklappen aller Stufen."
        Me.tsb_EXPAND.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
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
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFunktion, Me.tsm_AUF, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(682, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmFunktion
        '
        Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator15, Me.tsm_MAANZ, Me.tsm_FINDEN, Me.ToolStripSeparator7, Me.tsm_NORM, Me.ToolStripSeparator20, Me.tsm_ENDE, Me.ToolStripSeparator22})
        Me.tsmFunktion.Name = "tsmFunktion"
        Me.tsmFunktion.Size = New System.Drawing.Size(93, 24)
        Me.tsmFunktion.Text = "Funktionen"
        Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(269, 6)
        '
        'tsm_MAANZ
        '
        Me.tsm_MAANZ.Name = "tsm_MAANZ"
        Me.tsm_MAANZ.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.tsm_MAANZ.Size = New System.Drawing.Size(272, 24)
        Me.tsm_MAANZ.Text = "In &Liste navigieren"
        '
        'tsm_FINDEN
        '
        Me.tsm_FINDEN.Name = "tsm_FINDEN"
        Me.tsm_FINDEN.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_FINDEN.Size = New System.Drawing.Size(272, 24)
        Me.tsm_FINDEN.Text = "Dynamisches Suchen "
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(269, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(272, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(269, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(272, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(269, 6)
        '
        'tsm_AUF
        '
        Me.tsm_AUF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator4, Me.tsm_AUF_TL, Me.tsm_AUF_SU, Me.ToolStripSeparator17})
        Me.tsm_AUF.Name = "tsm_AUF"
        Me.tsm_AUF.Size = New System.Drawing.Size(121, 24)
        Me.tsm_AUF.Text = "Aufsetzen mit..."
        Me.tsm_AUF.ToolTipText = "Beim Starten aufsetzen mit ..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(183, 6)
        '
        'tsm_AUF_TL
        '
        Me.tsm_AUF_TL.CheckOnClick = True
        Me.tsm_AUF_TL.Name = "tsm_AUF_TL"
        Me.tsm_AUF_TL.Size = New System.Drawing.Size(186, 24)
        Me.tsm_AUF_TL.Text = "Teilleistungsliste"
        Me.tsm_AUF_TL.ToolTipText = "Beim Starten des Programmes wird mit der Liste aufgesetzt."
        '
        'tsm_AUF_SU
        '
        Me.tsm_AUF_SU.CheckOnClick = True
        Me.tsm_AUF_SU.Name = "tsm_AUF_SU"
        Me.tsm_AUF_SU.Size = New System.Drawing.Size(186, 24)
        Me.tsm_AUF_SU.Text = "Suchbegriff"
        Me.tsm_AUF_SU.ToolTipText = "Beim Starten des Programmes wird mit dem Suchbegriff [Dynamisches Suchen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "] aufgesetzt."
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(183, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsm_SORT, Me.ToolStripSeparator23, Me.tsm_NFE, Me.ToolStripSeparator12, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(279, 6)
        '
        'tsm_SORT
        '
        Me.tsm_SORT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator5, Me.tsm_SORT_NR, Me.tsm_SORT_BEZ, Me.ToolStripSeparator14})
        Me.tsm_SORT.Name = "tsm_SORT"
        Me.tsm_SORT.Size = New System.Drawing.Size(282, 24)
        Me.tsm_SORT.Text = "Sortierreihenfolge"
        Me.tsm_SORT.ToolTipText = "Einstellung der Sortierreihenfolge"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(197, 6)
        '
        'tsm_SORT_NR
        '
        Me.tsm_SORT_NR.CheckOnClick = True
        Me.tsm_SORT_NR.Name = "tsm_SORT_NR"
        Me.tsm_SORT_NR.Size = New System.Drawing.Size(200, 24)
        Me.tsm_SORT_NR.Text = "Nach Nummer"
        Me.tsm_SORT_NR.ToolTipText = "Einstellung der Sortierreihenfolge: Nach Materialnummern aufsteigend."
        '
        'tsm_SORT_BEZ
        '
        Me.tsm_SORT_BEZ.CheckOnClick = True
        Me.tsm_SORT_BEZ.Name = "tsm_SORT_BEZ"
        Me.tsm_SORT_BEZ.Size = New System.Drawing.Size(200, 24)
        Me.tsm_SORT_BEZ.Text = "Nach Bezeichnung"
        Me.tsm_SORT_BEZ.ToolTipText = "Einstellung der Sortierreihenfolge: Nach Materialbezeichnung aufsteigend."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(197, 6)
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(279, 6)
        '
        'tsm_NFE
        '
        Me.tsm_NFE.CheckOnClick = True
        Me.tsm_NFE.Name = "tsm_NFE"
        Me.tsm_NFE.Size = New System.Drawing.Size(282, 24)
        Me.tsm_NFE.Text = "Nach der Auswahl: Ausblenden"
        Me.tsm_NFE.ToolTipText = "Nach der Übergabe des Datensatzes wird dieses Fenter minimiert [Sinnvoll, wenn nu" &
    "r ein Bildschirm vorhanden ist]."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(279, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(282, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(282, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(279, 6)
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
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.Location = New System.Drawing.Point(377, 587)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(150, 25)
        Me.F3.TabIndex = 302
        Me.F3.Text = "F3: Alles Anzeigen"
        Me.tipFTaste.SetToolTip(Me.F3, "Alle Projekte einlesen")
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
        Me.START_GE.Location = New System.Drawing.Point(344, 904)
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
        Me.F7.Location = New System.Drawing.Point(527, 587)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(150, 25)
        Me.F7.TabIndex = 16
        Me.F7.Text = "F7: Ende"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TLANZ)
        Me.Panel1.Location = New System.Drawing.Point(0, 60)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(680, 520)
        Me.Panel1.TabIndex = 283
        '
        'TLANZ
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.TLANZ.DisplayLayout.Appearance = Appearance1
        Me.TLANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.TLANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.TLANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TLANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance6
        Me.TLANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance7.BackColor2 = System.Drawing.SystemColors.Control
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
        Me.TLANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance7
        Me.TLANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.TLANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TLANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance3.BackColor = System.Drawing.SystemColors.Highlight
        Appearance3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.TLANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance3
        Me.TLANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.TLANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.TLANZ.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance4.BorderColor = System.Drawing.Color.Silver
        Appearance4.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.TLANZ.DisplayLayout.Override.CellAppearance = Appearance4
        Me.TLANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.TLANZ.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.TLANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.TLANZ.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.TLANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.TLANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.TLANZ.DisplayLayout.Override.RowAppearance = Appearance12
        Me.TLANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TLANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.TLANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.TLANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.TLANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.TLANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLANZ.iBSHilfe_Einsprung = Nothing
        Me.TLANZ.iBSMerkmal01 = Nothing
        Me.TLANZ.iBSMerkmal02 = Nothing
        Me.TLANZ.Location = New System.Drawing.Point(0, 0)
        Me.TLANZ.Name = "TLANZ"
        Me.TLANZ.Size = New System.Drawing.Size(678, 518)
        Me.TLANZ.TabIndex = 287
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(13, 587)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(100, 25)
        Me.UPB.TabIndex = 300
        Me.UPB.Text = "[Formatted]"
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(227, 587)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(150, 25)
        Me.F2.TabIndex = 284
        Me.F2.Text = "F2:Ausblenden"
        UltraToolTipInfo1.ToolTipText = "Ausblenden [Minimieren] des TL Explorers."
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo1)
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSAutoSelect = True
        Me.SUEIN.iBSFNr = 0
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.iBSPruefStatus = Nothing
        Me.SUEIN.iBSSMOD_ok = False
        Me.SUEIN.Location = New System.Drawing.Point(124, 29)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(500, 25)
        Me.SUEIN.TabIndex = 301
        UltraToolTipInfo2.ToolTipText = "Dynamisches Suchen [Aktivierung mit Strg+F(inden)]. Nach Eingabe mit Enter oder S" &
    "trg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Sc" &
    "hema: Beginnt mit..."
        UltraToolTipInfo2.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo2)
        Me.SUEIN.WordWrap = False
        '
        'KABLT215
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(682, 653)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.SUEIN)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KABLT215"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABLT215 - Liste Teilleistungen"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.SUEIN, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.TLANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents toolstripPGM As ToolStrip
    Friend WithEvents tss_EXPAND As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tsbHardCopy As ToolStripButton
    Friend WithEvents mnuPGM As MenuStrip
    Friend WithEvents cmnAnzeige As ContextMenuStrip
    Friend WithEvents tsmiLoeschen As ToolStripMenuItem
    Friend WithEvents EP As ErrorProvider
    Friend WithEvents tipFTaste As ToolTip
    Friend WithEvents START_GE As iBS.iBSButton
    Friend WithEvents cnm218 As ContextMenuStrip
    Friend WithEvents cnm218_Rechner As ToolStripMenuItem
    Friend WithEvents cnm218_Editor As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents cnm_CUT As ToolStripMenuItem
    Friend WithEvents cnm_COPY As ToolStripMenuItem
    Friend WithEvents cnm_PASTE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents tsmFernwartung As ToolStripMenuItem
    Friend WithEvents tsmFunktion As ToolStripMenuItem
    Friend WithEvents F7 As iBS.iBSButton
    Friend WithEvents tsm_OPTIONEN As ToolStripMenuItem
    Friend WithEvents tsb_CALC As ToolStripButton
    Friend WithEvents UltraGridExcelExporter1 As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents tsm_NORM As ToolStripMenuItem
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents tsm_TT As ToolStripMenuItem
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents tsm_HILFE As ToolStripMenuItem
    Friend WithEvents tsm_INFO As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents tsm_FAVI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents F2 As iBS.iBSButton
    Friend WithEvents tsm_NFE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents tsm_MAANZ As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As ToolStripSeparator
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TLANZ As iBS.iBSuGrid
    Friend WithEvents tsb_EXPAND As ToolStripButton
    Friend WithEvents SUEIN As iBS.iBSuTextEditor
    Friend WithEvents tsm_AUF As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents tsm_AUF_TL As ToolStripMenuItem
    Friend WithEvents tsm_AUF_SU As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As ToolStripSeparator
    Friend WithEvents tsm_FINDEN As ToolStripMenuItem
    Friend WithEvents tsm_SORT As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tsm_SORT_NR As ToolStripMenuItem
    Friend WithEvents tsm_SORT_BEZ As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents F3 As iBS.iBSButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
End Class
