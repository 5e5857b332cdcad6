Partial Class KABTP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktuelles Projekt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABTP113))
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wechsel der Schriftgrösse bei den Positinskurztexten", Infragistics.Win.ToolTipImage.Default, "Font", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nachlaß in % oder € auf eingegebenen Ziel-EP", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der geänderten Positionsdaten [Kurztext, LV-Menge und Langtext]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gesamtsumme des Projektes", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KABPO113 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator141 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KABKO113 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KABKA215 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KABUP113 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator90 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KABGL113 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KABSA113 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator87 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_POSUCH = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KAL113N = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator91 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KABA8730 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_RTF = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_SOL = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KAL113 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KAL250 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmSuchen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsn_OHNE = New System.Windows.Forms.ToolStripMenuItem
        Me.tsn_MIT = New System.Windows.Forms.ToolStripMenuItem
        Me.tsn_ALLE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsn_TEXT = New System.Windows.Forms.ToolStripTextBox
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_AUF = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_EPF = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TON = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_OPTIONEN_LT = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_MIT = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_OHNE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_KAL250 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_KAL113 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_EXPORT = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_POSUCH = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton
        Me.F1 = New CYLARIA.ENTW.iBS.iBSButton
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton
        Me.B_FONT = New CYLARIA.ENTW.iBS.iBSButton
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.SPLITTER_HOR = New System.Windows.Forms.SplitContainer
        Me.H_ME = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.EP_NEU = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.PROZENT = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.LV_MENGE = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.OZ_EIN_Label = New CYLARIA.ENTW.iBS.iBSLabel
        Me.F8 = New CYLARIA.ENTW.iBS.iBSuButton
        Me.KURZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.RTF_TEXT = New combit.Reporting.ListLabelRTFControl(Me.components)
        Me.LL_RTFTexte = New combit.Reporting.ListLabel(Me.components)
        Me.RichTextBox = New System.Windows.Forms.RichTextBox
        Me.LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.PART = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.GESAMT_B = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HOR.Panel1.SuspendLayout()
        Me.SPLITTER_HOR.Panel2.SuspendLayout()
        Me.SPLITTER_HOR.SuspendLayout()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EP_NEU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PROZENT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LV_MENGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_B, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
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
        Me.A_PROJEKT.Location = New System.Drawing.Point(7, 64)
        Me.A_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.A_PROJEKT.Name = "A_PROJEKT"
        Me.A_PROJEKT.ReadOnly = True
        Me.A_PROJEKT.Size = New System.Drawing.Size(1099, 25)
        Me.A_PROJEKT.TabIndex = 281
        Me.A_PROJEKT.Text = " "
        UltraToolTipInfo1.ToolTipText = "Aktuelles Projekt"
        Me.UTOOLTIP.SetUltraToolTip(Me.A_PROJEKT, UltraToolTipInfo1)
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
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsm_FUNKTIONEN, Me.ToolStripMenuItem3, Me.tsmSuchen, Me.tsm_OPTIONEN, Me.tsm_OPTIONEN_LT, Me.tsm_HILFE})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1272, 28)
        Me.MenuStrip1.TabIndex = 271
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tsm_PROGRAMME
        '
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tsm_KABPO113, Me.tsm_KABA8730, Me.ToolStripSeparator10, Me.ToolStripMenuItem1, Me.ToolStripSeparator26})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(99, 24)
        Me.tsm_PROGRAMME.Text = "&Programme"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(234, 6)
        '
        'tsm_KABPO113
        '
        Me.tsm_KABPO113.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator141, Me.tsm_KABKO113, Me.tsm_KABKA215, Me.tsm_KABUP113, Me.ToolStripSeparator90, Me.tsm_KABGL113, Me.tsm_KABSA113, Me.ToolStripSeparator87, Me.tsm_POSUCH, Me.tsm_KAL113N, Me.ToolStripSeparator91})
        Me.tsm_KABPO113.Name = "tsm_KABPO113"
        Me.tsm_KABPO113.Size = New System.Drawing.Size(237, 24)
        Me.tsm_KABPO113.Text = "113 Positionsverwaltung"
        '
        'ToolStripSeparator141
        '
        Me.ToolStripSeparator141.Name = "ToolStripSeparator141"
        Me.ToolStripSeparator141.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_KABKO113
        '
        Me.tsm_KABKO113.Image = CType(resources.GetObject("tsm_KABKO113.Image"), System.Drawing.Image)
        Me.tsm_KABKO113.Name = "tsm_KABKO113"
        Me.tsm_KABKO113.Size = New System.Drawing.Size(280, 24)
        Me.tsm_KABKO113.Text = "Kopieren von Positionen"
        '
        'tsm_KABKA215
        '
        Me.tsm_KABKA215.Image = CType(resources.GetObject("tsm_KABKA215.Image"), System.Drawing.Image)
        Me.tsm_KABKA215.Name = "tsm_KABKA215"
        Me.tsm_KABKA215.Size = New System.Drawing.Size(280, 24)
        Me.tsm_KABKA215.Text = "Kosten&abgleich von Positionen"
        '
        'tsm_KABUP113
        '
        Me.tsm_KABUP113.Name = "tsm_KABUP113"
        Me.tsm_KABUP113.Size = New System.Drawing.Size(280, 24)
        Me.tsm_KABUP113.Text = "Umbenennen Positionen"
        Me.tsm_KABUP113.ToolTipText = "Umbenennen [Kopieren] von Positionen"
        '
        'ToolStripSeparator90
        '
        Me.ToolStripSeparator90.Name = "ToolStripSeparator90"
        Me.ToolStripSeparator90.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_KABGL113
        '
        Me.tsm_KABGL113.Name = "tsm_KABGL113"
        Me.tsm_KABGL113.Size = New System.Drawing.Size(280, 24)
        Me.tsm_KABGL113.Text = "Globaländerungen Positionen"
        Me.tsm_KABGL113.ToolTipText = "Neunummerierung, Gruppe-->OZ, EP_Fak-->0..."
        '
        'tsm_KABSA113
        '
        Me.tsm_KABSA113.Name = "tsm_KABSA113"
        Me.tsm_KABSA113.Size = New System.Drawing.Size(280, 24)
        Me.tsm_KABSA113.Text = "Sammeländerung Positionen"
        Me.tsm_KABSA113.ToolTipText = "Tabellarische Änderung verschiedener Positionsdaten"
        '
        'ToolStripSeparator87
        '
        Me.ToolStripSeparator87.Name = "ToolStripSeparator87"
        Me.ToolStripSeparator87.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_POSUCH
        '
        Me.tsm_POSUCH.Image = CType(resources.GetObject("tsm_POSUCH.Image"), System.Drawing.Image)
        Me.tsm_POSUCH.Name = "tsm_POSUCH"
        Me.tsm_POSUCH.Size = New System.Drawing.Size(280, 24)
        Me.tsm_POSUCH.Text = "Suchen Positionen"
        '
        'tsm_KAL113N
        '
        Me.tsm_KAL113N.Image = CType(resources.GetObject("tsm_KAL113N.Image"), System.Drawing.Image)
        Me.tsm_KAL113N.Name = "tsm_KAL113N"
        Me.tsm_KAL113N.Size = New System.Drawing.Size(280, 24)
        Me.tsm_KAL113N.Text = "Drucken Positionen"
        '
        'ToolStripSeparator91
        '
        Me.ToolStripSeparator91.Name = "ToolStripSeparator91"
        Me.ToolStripSeparator91.Size = New System.Drawing.Size(277, 6)
        '
        'tsm_KABA8730
        '
        Me.tsm_KABA8730.Name = "tsm_KABA8730"
        Me.tsm_KABA8730.Size = New System.Drawing.Size(237, 24)
        Me.tsm_KABA8730.Text = "730 Datenexport GAEB"
        Me.tsm_KABA8730.ToolTipText = "Auslesen von LV's [Datenarten: 81, 83, 84 und 86]."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(234, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(237, 24)
        Me.ToolStripMenuItem1.Text = "&Beenden (ESC)"
        Me.ToolStripMenuItem1.ToolTipText = "Programmende"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(234, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_RTF, Me.tsm_SOL, Me.ToolStripSeparator29, Me.tsm_QUICKY, Me.ToolStripSeparator14, Me.tsm_NORM, Me.ToolStripSeparator22, Me.tsm_ENDE, Me.ToolStripSeparator23})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(267, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(270, 24)
        Me.tsm_EXCEL.Text = "Kalkulation-->Excel"
        Me.tsm_EXCEL.ToolTipText = "Die Kalkulation wird nach Excel und/oder in die Bauakte übernommen "
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(267, 6)
        '
        'tsm_RTF
        '
        Me.tsm_RTF.Name = "tsm_RTF"
        Me.tsm_RTF.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsm_RTF.Size = New System.Drawing.Size(270, 24)
        Me.tsm_RTF.Text = "Langtextbearbeitung"
        '
        'tsm_SOL
        '
        Me.tsm_SOL.Name = "tsm_SOL"
        Me.tsm_SOL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsm_SOL.Size = New System.Drawing.Size(270, 24)
        Me.tsm_SOL.Text = "Festpreisbearbeitung"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(267, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(270, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(267, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(270, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grösse und Maskenteiler normieren"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(267, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.Size = New System.Drawing.Size(270, 24)
        Me.tsm_ENDE.Text = "&Beenden"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(267, 6)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator20, Me.tsm_KAL113, Me.ToolStripSeparator19, Me.tsm_KAL250, Me.ToolStripSeparator16, Me.ToolStripSeparator13})
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(75, 24)
        Me.ToolStripMenuItem3.Text = "&Drucken"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(214, 6)
        '
        'tsm_KAL113
        '
        Me.tsm_KAL113.Name = "tsm_KAL113"
        Me.tsm_KAL113.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_KAL113.Size = New System.Drawing.Size(217, 24)
        Me.tsm_KAL113.Text = "Positionsliste"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(214, 6)
        '
        'tsm_KAL250
        '
        Me.tsm_KAL250.Name = "tsm_KAL250"
        Me.tsm_KAL250.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_KAL250.Size = New System.Drawing.Size(217, 24)
        Me.tsm_KAL250.Text = "Angebot"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(214, 6)
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(214, 6)
        '
        'tsmSuchen
        '
        Me.tsmSuchen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator9, Me.tsn_OHNE, Me.tsn_MIT, Me.tsn_ALLE, Me.ToolStripSeparator1, Me.tsn_TEXT})
        Me.tsmSuchen.Name = "tsmSuchen"
        Me.tsmSuchen.Size = New System.Drawing.Size(175, 24)
        Me.tsmSuchen.Text = "&Suchen nach Positionen"
        Me.tsmSuchen.ToolTipText = "Suchen nach verschiedenen Kriterien [Positionen, Material...]"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(227, 6)
        '
        'tsn_OHNE
        '
        Me.tsn_OHNE.Name = "tsn_OHNE"
        Me.tsn_OHNE.Size = New System.Drawing.Size(230, 24)
        Me.tsn_OHNE.Text = "...Ohne Preise"
        Me.tsn_OHNE.ToolTipText = "Suchen nach Positionen ohne Festpreise"
        '
        'tsn_MIT
        '
        Me.tsn_MIT.Name = "tsn_MIT"
        Me.tsn_MIT.Size = New System.Drawing.Size(230, 24)
        Me.tsn_MIT.Text = "...Mit Preisen"
        Me.tsn_MIT.ToolTipText = "Suchen nach Positionen mit Festpreisen"
        '
        'tsn_ALLE
        '
        Me.tsn_ALLE.Name = "tsn_ALLE"
        Me.tsn_ALLE.Size = New System.Drawing.Size(230, 24)
        Me.tsn_ALLE.Text = "...Alle anzeigen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(227, 6)
        '
        'tsn_TEXT
        '
        Me.tsn_TEXT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsn_TEXT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tsn_TEXT.Name = "tsn_TEXT"
        Me.tsn_TEXT.Size = New System.Drawing.Size(170, 27)
        Me.tsn_TEXT.ToolTipText = "Suchen nach Text"
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator25, Me.tsm_AUF, Me.tsm_EPF, Me.ToolStripSeparator17, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator3, Me.tsm_SCHRIST, Me.tsm_TT, Me.tsm_TON, Me.ToolStripSeparator18})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(228, 6)
        '
        'tsm_AUF
        '
        Me.tsm_AUF.CheckOnClick = True
        Me.tsm_AUF.Name = "tsm_AUF"
        Me.tsm_AUF.Size = New System.Drawing.Size(231, 24)
        Me.tsm_AUF.Text = "Aufsetzen mit Festpreis"
        '
        'tsm_EPF
        '
        Me.tsm_EPF.CheckOnClick = True
        Me.tsm_EPF.Name = "tsm_EPF"
        Me.tsm_EPF.Size = New System.Drawing.Size(231, 24)
        Me.tsm_EPF.Text = "Festpreis-->EP Faktura"
        Me.tsm_EPF.ToolTipText = "Aktiviert: Der eingegebene Ziel-EP [=Festpreis] wird sofort in den EP Faktura üb" & _
            "ertragen"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(228, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator4, Me.tsm_QUER})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(231, 24)
        Me.tsm_EXART.Text = "Exportart"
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(223, 24)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(231, 24)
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
        Me.tsm_SW.Size = New System.Drawing.Size(231, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(228, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(231, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(231, 24)
        Me.tsm_TT.Text = "Quicktipp anzeigen"
        '
        'tsm_TON
        '
        Me.tsm_TON.CheckOnClick = True
        Me.tsm_TON.Name = "tsm_TON"
        Me.tsm_TON.Size = New System.Drawing.Size(231, 24)
        Me.tsm_TON.Text = "Programmendeton"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(228, 6)
        '
        'tsm_OPTIONEN_LT
        '
        Me.tsm_OPTIONEN_LT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator27, Me.tsm_MIT, Me.tsm_OHNE, Me.ToolStripSeparator28})
        Me.tsm_OPTIONEN_LT.Name = "tsm_OPTIONEN_LT"
        Me.tsm_OPTIONEN_LT.Size = New System.Drawing.Size(144, 24)
        Me.tsm_OPTIONEN_LT.Text = "Optionen &Langtext"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(265, 6)
        '
        'tsm_MIT
        '
        Me.tsm_MIT.CheckOnClick = True
        Me.tsm_MIT.Name = "tsm_MIT"
        Me.tsm_MIT.Size = New System.Drawing.Size(268, 24)
        Me.tsm_MIT.Text = "Mit Formatierung"
        Me.tsm_MIT.ToolTipText = "Aktiviert: Die Langtexte der Positionen werden mit der entsprechenden (RTF) Forma" & _
            "tierung angezeigt."
        '
        'tsm_OHNE
        '
        Me.tsm_OHNE.CheckOnClick = True
        Me.tsm_OHNE.Name = "tsm_OHNE"
        Me.tsm_OHNE.Size = New System.Drawing.Size(268, 24)
        Me.tsm_OHNE.Text = "Keine Anzeige der Langtexte"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(265, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator11, Me.tsm_FAVI})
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
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Image = My.Resources.Resources.phone_32
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator5, Me.tsb_KAL250, Me.ToolStripSeparator12, Me.tsb_KAL113, Me.ToolStripSeparator15, Me.tsb_EXPORT, Me.ToolStripSeparator6, Me.tsb_POSUCH, Me.ToolStripSeparator24, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.tsb_QUICKY, Me.ToolStripSeparator8, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 25)
        Me.toolstripPGM.TabIndex = 272
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_KAL250
        '
        Me.tsb_KAL250.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL250.Image = CType(resources.GetObject("tsb_KAL250.Image"), System.Drawing.Image)
        Me.tsb_KAL250.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL250.Name = "tsb_KAL250"
        Me.tsb_KAL250.Size = New System.Drawing.Size(23, 22)
        Me.tsb_KAL250.Text = "Drucken des Angebotes"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_KAL113
        '
        Me.tsb_KAL113.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL113.Image = CType(resources.GetObject("tsb_KAL113.Image"), System.Drawing.Image)
        Me.tsb_KAL113.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL113.Name = "tsb_KAL113"
        Me.tsb_KAL113.Size = New System.Drawing.Size(23, 22)
        Me.tsb_KAL113.Text = "Kurzliste der Positionen"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_EXPORT
        '
        Me.tsb_EXPORT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EXPORT.Image = CType(resources.GetObject("tsb_EXPORT.Image"), System.Drawing.Image)
        Me.tsb_EXPORT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EXPORT.Name = "tsb_EXPORT"
        Me.tsb_EXPORT.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EXPORT.Text = "Export nach Excel/PDF"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_POSUCH
        '
        Me.tsb_POSUCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_POSUCH.Image = CType(resources.GetObject("tsb_POSUCH.Image"), System.Drawing.Image)
        Me.tsb_POSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_POSUCH.Name = "tsb_POSUCH"
        Me.tsb_POSUCH.Size = New System.Drawing.Size(23, 22)
        Me.tsb_POSUCH.Text = "Suchen"
        Me.tsb_POSUCH.ToolTipText = "Suchen nach Positionen des aktuellen Projektes"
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
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = My.Resources.Resources.open_24
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(23, 22)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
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
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.F2)
        Me.Panel1.Controls.Add(Me.F1)
        Me.Panel1.Controls.Add(Me.F7)
        Me.Panel1.Controls.Add(Me.B_FONT)
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Controls.Add(Me.PART)
        Me.Panel1.Controls.Add(Me.UPB)
        Me.Panel1.Location = New System.Drawing.Point(0, 101)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1271, 818)
        Me.Panel1.TabIndex = 280
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(854, 783)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(200, 25)
        Me.F2.TabIndex = 838
        Me.F2.Text = "F2: Festpreise"
        Me.F2.UseVisualStyleBackColor = True
        '
        'F1
        '
        Me.F1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F1.Location = New System.Drawing.Point(654, 783)
        Me.F1.Margin = New System.Windows.Forms.Padding(4)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(200, 25)
        Me.F1.TabIndex = 837
        Me.F1.Text = "F1: Langtext"
        Me.F1.UseVisualStyleBackColor = True
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(1054, 783)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(200, 25)
        Me.F7.TabIndex = 836
        Me.F7.Text = "F7: Ende"
        Me.F7.UseVisualStyleBackColor = True
        '
        'B_FONT
        '
        Me.B_FONT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_FONT.Location = New System.Drawing.Point(10, 783)
        Me.B_FONT.Margin = New System.Windows.Forms.Padding(4)
        Me.B_FONT.Name = "B_FONT"
        Me.B_FONT.Size = New System.Drawing.Size(153, 25)
        Me.B_FONT.TabIndex = 298
        Me.B_FONT.Text = "Font 10"
        UltraToolTipInfo2.ToolTipText = "Wechsel der Schriftgrösse bei den Positinskurztexten"
        UltraToolTipInfo2.ToolTipTitle = "Font"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_FONT, UltraToolTipInfo2)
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
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1271, 776)
        Me.SPLITTER_VER.SplitterDistance = 900
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 257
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
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance9
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance12
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.Location = New System.Drawing.Point(0, 0)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(896, 774)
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
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.H_ME)
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.EP_NEU)
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.PROZENT)
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.LV_MENGE)
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.IBSLabel1)
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.OZ_EIN_Label)
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.F8)
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.KURZ)
        '
        'SPLITTER_HOR.Panel2
        '
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.RTF_TEXT)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.RichTextBox)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.LANG)
        Me.SPLITTER_HOR.Size = New System.Drawing.Size(347, 405)
        Me.SPLITTER_HOR.SplitterDistance = 96
        Me.SPLITTER_HOR.SplitterWidth = 5
        Me.SPLITTER_HOR.TabIndex = 256
        '
        'H_ME
        '
        Me.H_ME.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance14.TextHAlignAsString = "Right"
        Me.H_ME.Appearance = Appearance14
        Me.H_ME.AutoSize = False
        Me.H_ME.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ME.iBSAutoSelect = True
        Me.H_ME.iBSFNr = 0
        Me.H_ME.iBSMerkmal01 = Nothing
        Me.H_ME.iBSMerkmal02 = Nothing
        Me.H_ME.iBSPruefStatus = Nothing
        Me.H_ME.iBSSMOD_ok = False
        Me.H_ME.Location = New System.Drawing.Point(221, 9)
        Me.H_ME.Margin = New System.Windows.Forms.Padding(4)
        Me.H_ME.MaxLength = 4
        Me.H_ME.Name = "H_ME"
        Me.H_ME.Size = New System.Drawing.Size(50, 25)
        Me.H_ME.TabIndex = 303
        Me.H_ME.WordWrap = False
        '
        'EP_NEU
        '
        Me.EP_NEU.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance15.TextHAlignAsString = "Right"
        Me.EP_NEU.Appearance = Appearance15
        Me.EP_NEU.AutoSize = False
        Me.EP_NEU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EP_NEU.iBSAutoSelect = True
        Me.EP_NEU.iBSFNr = 0
        Me.EP_NEU.iBSMerkmal01 = Nothing
        Me.EP_NEU.iBSMerkmal02 = Nothing
        Me.EP_NEU.iBSPruefStatus = Nothing
        Me.EP_NEU.iBSSMOD_ok = False
        Me.EP_NEU.Location = New System.Drawing.Point(221, 35)
        Me.EP_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.EP_NEU.MaxLength = 20
        Me.EP_NEU.Name = "EP_NEU"
        Me.EP_NEU.ReadOnly = True
        Me.EP_NEU.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.EP_NEU.Size = New System.Drawing.Size(120, 25)
        Me.EP_NEU.TabIndex = 302
        Me.EP_NEU.WordWrap = False
        '
        'PROZENT
        '
        Me.PROZENT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance16.TextHAlignAsString = "Right"
        Me.PROZENT.Appearance = Appearance16
        Me.PROZENT.AutoSize = False
        Me.PROZENT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PROZENT.iBSAutoSelect = True
        Me.PROZENT.iBSFNr = 0
        Me.PROZENT.iBSMerkmal01 = Nothing
        Me.PROZENT.iBSMerkmal02 = Nothing
        Me.PROZENT.iBSPruefStatus = Nothing
        Me.PROZENT.iBSSMOD_ok = False
        Me.PROZENT.Location = New System.Drawing.Point(121, 35)
        Me.PROZENT.Margin = New System.Windows.Forms.Padding(4)
        Me.PROZENT.MaxLength = 20
        Me.PROZENT.Name = "PROZENT"
        Me.PROZENT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PROZENT.Size = New System.Drawing.Size(100, 25)
        Me.PROZENT.TabIndex = 301
        UltraToolTipInfo3.ToolTipText = "Nachlaß in % oder € auf eingegebenen Ziel-EP"
        Me.UTOOLTIP.SetUltraToolTip(Me.PROZENT, UltraToolTipInfo3)
        Me.PROZENT.WordWrap = False
        '
        'LV_MENGE
        '
        Me.LV_MENGE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance17.TextHAlignAsString = "Right"
        Me.LV_MENGE.Appearance = Appearance17
        Me.LV_MENGE.AutoSize = False
        Me.LV_MENGE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LV_MENGE.iBSAutoSelect = True
        Me.LV_MENGE.iBSFNr = 0
        Me.LV_MENGE.iBSMerkmal01 = Nothing
        Me.LV_MENGE.iBSMerkmal02 = Nothing
        Me.LV_MENGE.iBSPruefStatus = Nothing
        Me.LV_MENGE.iBSSMOD_ok = False
        Me.LV_MENGE.Location = New System.Drawing.Point(121, 9)
        Me.LV_MENGE.Margin = New System.Windows.Forms.Padding(4)
        Me.LV_MENGE.MaxLength = 20
        Me.LV_MENGE.Name = "LV_MENGE"
        Me.LV_MENGE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.LV_MENGE.Size = New System.Drawing.Size(100, 25)
        Me.LV_MENGE.TabIndex = 300
        Me.LV_MENGE.WordWrap = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(0, 35)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(114, 25)
        Me.IBSLabel1.TabIndex = 299
        Me.IBSLabel1.Text = "Nachlaß [%/€]"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OZ_EIN_Label
        '
        Me.OZ_EIN_Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OZ_EIN_Label.iBSMerkmal01 = Nothing
        Me.OZ_EIN_Label.iBSMerkmal02 = Nothing
        Me.OZ_EIN_Label.Location = New System.Drawing.Point(0, 10)
        Me.OZ_EIN_Label.Name = "OZ_EIN_Label"
        Me.OZ_EIN_Label.Size = New System.Drawing.Size(114, 25)
        Me.OZ_EIN_Label.TabIndex = 257
        Me.OZ_EIN_Label.Text = "LV-Menge/ME"
        Me.OZ_EIN_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F8
        '
        Me.F8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.iBSHilfe_Einsprung = Nothing
        Me.F8.iBSMerkmal01 = Nothing
        Me.F8.iBSMerkmal02 = Nothing
        Me.F8.Location = New System.Drawing.Point(0, 65)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(345, 25)
        Me.F8.TabIndex = 298
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo4.ToolTipText = "Speichern der geänderten Positionsdaten [Kurztext, LV-Menge und Langtext]"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo4)
        '
        'KURZ
        '
        Me.KURZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance18.BackColor = System.Drawing.Color.White
        Appearance18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.KURZ.Appearance = Appearance18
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
        Me.KURZ.Size = New System.Drawing.Size(345, 0)
        Me.KURZ.TabIndex = 255
        '
        'RTF_TEXT
        '
        Me.RTF_TEXT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTF_TEXT.Location = New System.Drawing.Point(0, 0)
        Me.RTF_TEXT.Name = "RTF_TEXT"
        Me.RTF_TEXT.ParentComponent = Me.LL_RTFTexte
        Me.RTF_TEXT.Size = New System.Drawing.Size(345, 302)
        Me.RTF_TEXT.TabIndex = 300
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
        Me.LL_RTFTexte.Unit = combit.Reporting.LlUnits.Millimeter_1_1000
        Me.LL_RTFTexte.UseHardwareCopiesForLabels = False
        Me.LL_RTFTexte.UseTableSchemaForDesignMode = False
        '
        'RichTextBox
        '
        Me.RichTextBox.Location = New System.Drawing.Point(28, 46)
        Me.RichTextBox.Name = "RichTextBox"
        Me.RichTextBox.Size = New System.Drawing.Size(47, 72)
        Me.RichTextBox.TabIndex = 299
        Me.RichTextBox.Text = ""
        Me.RichTextBox.Visible = False
        '
        'LANG
        '
        Appearance19.BackColor = System.Drawing.Color.White
        Appearance19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LANG.Appearance = Appearance19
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
        Me.LANG.Size = New System.Drawing.Size(151, 382)
        Me.LANG.TabIndex = 254
        '
        'PART
        '
        Me.PART.AutoSize = False
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PART.DisplayLayout.Appearance = Appearance20
        Me.PART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance21.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.GroupByBox.Appearance = Appearance21
        Appearance22.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance22
        Me.PART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance23.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance23.BackColor2 = System.Drawing.SystemColors.Control
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance23.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.PromptAppearance = Appearance23
        Me.PART.DisplayLayout.MaxColScrollRegions = 1
        Me.PART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PART.DisplayLayout.Override.ActiveCellAppearance = Appearance24
        Appearance25.BackColor = System.Drawing.SystemColors.Highlight
        Appearance25.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PART.DisplayLayout.Override.ActiveRowAppearance = Appearance25
        Me.PART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.CardAreaAppearance = Appearance26
        Appearance27.BorderColor = System.Drawing.Color.Silver
        Appearance27.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PART.DisplayLayout.Override.CellAppearance = Appearance27
        Me.PART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PART.DisplayLayout.Override.CellPadding = 0
        Appearance28.BackColor = System.Drawing.SystemColors.Control
        Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance28.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance28.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.GroupByRowAppearance = Appearance28
        Appearance29.TextHAlignAsString = "Left"
        Me.PART.DisplayLayout.Override.HeaderAppearance = Appearance29
        Me.PART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.BorderColor = System.Drawing.Color.Silver
        Me.PART.DisplayLayout.Override.RowAppearance = Appearance30
        Me.PART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance31
        Me.PART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PART.iBSMerkmal01 = Nothing
        Me.PART.iBSMerkmal02 = Nothing
        Me.PART.Location = New System.Drawing.Point(409, 783)
        Me.PART.Margin = New System.Windows.Forms.Padding(4)
        Me.PART.Name = "PART"
        Me.PART.Size = New System.Drawing.Size(35, 25)
        Me.PART.TabIndex = 288
        Me.PART.Visible = False
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(1, 783)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(50, 25)
        Me.UPB.TabIndex = 296
        Me.UPB.Text = "[Formatted]"
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'GESAMT_B
        '
        Me.GESAMT_B.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance32.BackColor = System.Drawing.Color.White
        Appearance32.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance32.TextHAlignAsString = "Right"
        Me.GESAMT_B.Appearance = Appearance32
        Me.GESAMT_B.AutoSize = False
        Me.GESAMT_B.BackColor = System.Drawing.Color.White
        Me.GESAMT_B.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GESAMT_B.iBSAutoSelect = False
        Me.GESAMT_B.iBSFNr = 0
        Me.GESAMT_B.iBSMerkmal01 = Nothing
        Me.GESAMT_B.iBSMerkmal02 = Nothing
        Me.GESAMT_B.iBSPruefStatus = Nothing
        Me.GESAMT_B.iBSSMOD_ok = False
        Me.GESAMT_B.Location = New System.Drawing.Point(1106, 64)
        Me.GESAMT_B.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_B.Name = "GESAMT_B"
        Me.GESAMT_B.ReadOnly = True
        Me.GESAMT_B.Size = New System.Drawing.Size(160, 25)
        Me.GESAMT_B.TabIndex = 286
        UltraToolTipInfo5.ToolTipText = "Gesamtsumme des Projektes"
        Me.UTOOLTIP.SetUltraToolTip(Me.GESAMT_B, UltraToolTipInfo5)
        '
        'KABTP113
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 951)
        Me.Controls.Add(Me.GESAMT_B)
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
        Me.Name = "KABTP113"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABTP113 - Schnellkalkulation"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.A_PROJEKT, 0)
        Me.Controls.SetChildIndex(Me.GESAMT_B, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.ResumeLayout(False)
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EP_NEU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PROZENT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LV_MENGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_B, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
