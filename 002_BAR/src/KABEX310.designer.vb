Partial Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Verwenden Sie nicht den Code-Editor zum Bearbeiten.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABEX310))
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("EP der Quellposition", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("LV Menge der Quellposition", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen in Positionen, TL und EKT's in allen Referenz-LV's nach eingegebenem Suchbegriff [keine Berücksichtigung von Groß- bzw. Kleinschreibung]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach dem eingegebenen Suchbegriff [in allen Kategorien]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neue Aufmaßblattnummer", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Adresse an aktuelle Formel zurückgeben", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ausblenden [Minimieren] des Kopierexplorers nach dem Kopieren...", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_Umschalten = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_BUM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_PRSUCH = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.QPNR = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.BLATT_NEU = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ADRESSE_NEU = New System.Windows.Forms.ToolStripTextBox()
        Me.INDEX_NEU = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.KTR_NEU = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PRSUCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_REF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_POS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BLATT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ADRESSE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BUM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SUEIN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUF_PRANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUF_OZANZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_POLI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KOBLA = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.ANZ_EP = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_LV = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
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
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_HOR = New System.Windows.Forms.SplitContainer()
        Me.PRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SPLITTER_HOU = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.LB_BNR_NEU = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BNR_NEU = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LTANZ = New CYLARIA.ENTW.iBS.iBSTextBox()
        Me.BLANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.MEANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.cms_M = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cms_MARK = New System.Windows.Forms.ToolStripMenuItem()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_LV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HOR.Panel1.SuspendLayout()
        Me.SPLITTER_HOR.Panel2.SuspendLayout()
        Me.SPLITTER_HOR.SuspendLayout()
        CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_HOU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HOU.Panel1.SuspendLayout()
        Me.SPLITTER_HOU.Panel2.SuspendLayout()
        Me.SPLITTER_HOU.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BNR_NEU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MEANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cms_M.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_Umschalten, Me.ToolStripSeparator3, Me.tsb_BUM, Me.ToolStripSeparator26, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.ToolStripSeparator2, Me.tsb_PRSUCH, Me.ToolStripSeparator27, Me.QPNR, Me.ToolStripSeparator18, Me.BLATT_NEU, Me.ToolStripSeparator24, Me.ADRESSE_NEU, Me.INDEX_NEU, Me.ToolStripSeparator25, Me.KTR_NEU, Me.ToolStripSeparator20, Me.tsb_NORM, Me.ToolStripTextBox1})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(672, 29)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 29)
        '
        'tsb_Umschalten
        '
        Me.tsb_Umschalten.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_Umschalten.Image = My.Resources.Resources.ref_32
        Me.tsb_Umschalten.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Umschalten.Name = "tsb_Umschalten"
        Me.tsb_Umschalten.Size = New System.Drawing.Size(23, 26)
        Me.tsb_Umschalten.ToolTipText = "Umschalten zwischen Explorer- und Listenanzeige der Positionen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 29)
        '
        'tsb_BUM
        '
        Me.tsb_BUM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_BUM.Image = My.Resources.Resources.ref_32
        Me.tsb_BUM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_BUM.Name = "tsb_BUM"
        Me.tsb_BUM.Size = New System.Drawing.Size(23, 26)
        Me.tsb_BUM.ToolTipText = "Umschalten zwischen Mengenermittlung und Aufmaßblättern." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 29)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 26)
        Me.tsb_CALC.Text = "Rechner"
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = My.Resources.Resources.edit_16
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 26)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 26)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 29)
        '
        'tsb_PRSUCH
        '
        Me.tsb_PRSUCH.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_PRSUCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_PRSUCH.Image = CType(resources.GetObject("tsb_PRSUCH.Image"), System.Drawing.Image)
        Me.tsb_PRSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_PRSUCH.Name = "tsb_PRSUCH"
        Me.tsb_PRSUCH.Size = New System.Drawing.Size(191, 26)
        Me.tsb_PRSUCH.Text = "Referenzprojekt auswählen"
        Me.tsb_PRSUCH.ToolTipText = "Neues Referenzprojekt auswählen"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(6, 29)
        '
        'QPNR
        '
        Me.QPNR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.QPNR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.QPNR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.QPNR.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QPNR.MaxLength = 10
        Me.QPNR.Name = "QPNR"
        Me.QPNR.Size = New System.Drawing.Size(60, 29)
        Me.QPNR.ToolTipText = "Aus diesem Projekt (Quelle) wird kopiert. Projektnummer eingeben-->Enter"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 29)
        '
        'BLATT_NEU
        '
        Me.BLATT_NEU.BackColor = System.Drawing.Color.LightGreen
        Me.BLATT_NEU.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BLATT_NEU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BLATT_NEU.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BLATT_NEU.MaxLength = 10
        Me.BLATT_NEU.Name = "BLATT_NEU"
        Me.BLATT_NEU.Size = New System.Drawing.Size(60, 29)
        Me.BLATT_NEU.ToolTipText = "Neue Blattnummer für das Kopieren der einzelnen Aufmaße"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 29)
        '
        'ADRESSE_NEU
        '
        Me.ADRESSE_NEU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ADRESSE_NEU.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ADRESSE_NEU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ADRESSE_NEU.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ADRESSE_NEU.MaxLength = 6
        Me.ADRESSE_NEU.Name = "ADRESSE_NEU"
        Me.ADRESSE_NEU.Size = New System.Drawing.Size(60, 29)
        Me.ADRESSE_NEU.ToolTipText = "Ab dieser Adresse (=eine vorhandene Adresse +1!) werden die Aufmaße kopiert."
        '
        'INDEX_NEU
        '
        Me.INDEX_NEU.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.INDEX_NEU.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.INDEX_NEU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.INDEX_NEU.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.INDEX_NEU.MaxLength = 1
        Me.INDEX_NEU.Name = "INDEX_NEU"
        Me.INDEX_NEU.Size = New System.Drawing.Size(25, 29)
        Me.INDEX_NEU.ToolTipText = "Index (1,2,...,9) zum Hochzählen beim Einfügen."
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(6, 29)
        '
        'KTR_NEU
        '
        Me.KTR_NEU.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.KTR_NEU.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.KTR_NEU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KTR_NEU.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KTR_NEU.MaxLength = 10
        Me.KTR_NEU.Name = "KTR_NEU"
        Me.KTR_NEU.Size = New System.Drawing.Size(60, 29)
        Me.KTR_NEU.ToolTipText = "Dieser Kostenträger wird beim Kopieren in das Ziel übernommen."
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 29)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 20)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(100, 27)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFunktion, Me.tsm_AUF, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(672, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmFunktion
        '
        Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.tsm_PRSUCH, Me.ToolStripSeparator5, Me.tsm_REF, Me.tsm_POS, Me.tsm_MAS, Me.ToolStripSeparator7, Me.tsm_BLATT, Me.tsm_ADRESSE, Me.ToolStripSeparator15, Me.tsm_BUM, Me.ToolStripSeparator19, Me.tsm_AUM, Me.ToolStripSeparator22, Me.tsm_SUEIN, Me.ToolStripSeparator13, Me.tsm_NORM, Me.ToolStripSeparator23, Me.tsm_ENDE, Me.ToolStripSeparator14})
        Me.tsmFunktion.Name = "tsmFunktion"
        Me.tsmFunktion.Size = New System.Drawing.Size(93, 24)
        Me.tsmFunktion.Text = "&Funktionen"
        Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(379, 6)
        '
        'tsm_PRSUCH
        '
        Me.tsm_PRSUCH.Name = "tsm_PRSUCH"
        Me.tsm_PRSUCH.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_PRSUCH.Size = New System.Drawing.Size(382, 24)
        Me.tsm_PRSUCH.Text = "&Referenzprojekt wählen"
        Me.tsm_PRSUCH.ToolTipText = "Referenzprojekte definieren oder hinzufügen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(379, 6)
        '
        'tsm_REF
        '
        Me.tsm_REF.Name = "tsm_REF"
        Me.tsm_REF.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsm_REF.Size = New System.Drawing.Size(382, 24)
        Me.tsm_REF.Text = "Im Re&ferenzprojekt navigieren"
        '
        'tsm_POS
        '
        Me.tsm_POS.Name = "tsm_POS"
        Me.tsm_POS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsm_POS.Size = New System.Drawing.Size(382, 24)
        Me.tsm_POS.Text = "In &Positionen navigieren"
        '
        'tsm_MAS
        '
        Me.tsm_MAS.Name = "tsm_MAS"
        Me.tsm_MAS.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.tsm_MAS.Size = New System.Drawing.Size(382, 24)
        Me.tsm_MAS.Text = "In &Ansätzen navigieren"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(379, 6)
        '
        'tsm_BLATT
        '
        Me.tsm_BLATT.Name = "tsm_BLATT"
        Me.tsm_BLATT.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsm_BLATT.Size = New System.Drawing.Size(382, 24)
        Me.tsm_BLATT.Text = "Neue Blattnummer eingeben"
        '
        'tsm_ADRESSE
        '
        Me.tsm_ADRESSE.Name = "tsm_ADRESSE"
        Me.tsm_ADRESSE.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_ADRESSE.Size = New System.Drawing.Size(382, 24)
        Me.tsm_ADRESSE.Text = "Neue Startadresse eingeben"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(379, 6)
        '
        'tsm_BUM
        '
        Me.tsm_BUM.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_BUM.Name = "tsm_BUM"
        Me.tsm_BUM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.tsm_BUM.Size = New System.Drawing.Size(382, 24)
        Me.tsm_BUM.Text = "Aufmaßblatt &kopieren/verschieben"
        Me.tsm_BUM.ToolTipText = "Kopieren/Verschieben eines kompletten Aufmaßblattes." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(379, 6)
        '
        'tsm_AUM
        '
        Me.tsm_AUM.Name = "tsm_AUM"
        Me.tsm_AUM.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_AUM.Size = New System.Drawing.Size(382, 24)
        Me.tsm_AUM.Text = "Ansätze &kopieren/verschieben"
        Me.tsm_AUM.ToolTipText = "Wiederherstellen der Kopierfunktion für Ansätze." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(379, 6)
        '
        'tsm_SUEIN
        '
        Me.tsm_SUEIN.Name = "tsm_SUEIN"
        Me.tsm_SUEIN.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsm_SUEIN.Size = New System.Drawing.Size(382, 24)
        Me.tsm_SUEIN.Text = "&Suchbegriff eingeben"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(379, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(382, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(379, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(382, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(379, 6)
        '
        'tsm_AUF
        '
        Me.tsm_AUF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_AUF_PRANZ, Me.tsm_AUF_OZANZ, Me.ToolStripSeparator17})
        Me.tsm_AUF.Name = "tsm_AUF"
        Me.tsm_AUF.Size = New System.Drawing.Size(121, 24)
        Me.tsm_AUF.Text = "Aufsetzen mit..."
        Me.tsm_AUF.ToolTipText = "Beim Starten aufsetzen mit ..."
        '
        'tsm_AUF_PRANZ
        '
        Me.tsm_AUF_PRANZ.CheckOnClick = True
        Me.tsm_AUF_PRANZ.Name = "tsm_AUF_PRANZ"
        Me.tsm_AUF_PRANZ.Size = New System.Drawing.Size(183, 24)
        Me.tsm_AUF_PRANZ.Text = "Referenzprojekt"
        '
        'tsm_AUF_OZANZ
        '
        Me.tsm_AUF_OZANZ.CheckOnClick = True
        Me.tsm_AUF_OZANZ.Name = "tsm_AUF_OZANZ"
        Me.tsm_AUF_OZANZ.Size = New System.Drawing.Size(183, 24)
        Me.tsm_AUF_OZANZ.Text = "Positionen"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(180, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator12, Me.tsm_NFE, Me.ToolStripSeparator4, Me.tsm_POLI, Me.ToolStripSeparator16, Me.tsm_KOBLA, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(372, 6)
        '
        'tsm_NFE
        '
        Me.tsm_NFE.CheckOnClick = True
        Me.tsm_NFE.Name = "tsm_NFE"
        Me.tsm_NFE.Size = New System.Drawing.Size(375, 24)
        Me.tsm_NFE.Text = "Nach dem Kopieren: Ausblenden"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(372, 6)
        '
        'tsm_POLI
        '
        Me.tsm_POLI.CheckOnClick = True
        Me.tsm_POLI.Name = "tsm_POLI"
        Me.tsm_POLI.Size = New System.Drawing.Size(375, 24)
        Me.tsm_POLI.Text = "Anzeige LV als Liste"
        Me.tsm_POLI.ToolTipText = "Aktiviert: Das LV wird generell als Liste angezeigt."
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(372, 6)
        '
        'tsm_KOBLA
        '
        Me.tsm_KOBLA.CheckOnClick = True
        Me.tsm_KOBLA.Name = "tsm_KOBLA"
        Me.tsm_KOBLA.Size = New System.Drawing.Size(375, 24)
        Me.tsm_KOBLA.Text = "Hinweistext vor 'Kopieren Blatt' unterdrücken"
        Me.tsm_KOBLA.ToolTipText = "Aktiviert: Der Hinweistext vor der Funktion 'Kopieren Blatt' unterdrücken."
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(375, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(375, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(372, 6)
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
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(481, 781)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(185, 25)
        Me.F8.TabIndex = 17
        Me.F8.Text = "F8:  Kopieren|Verschieben"
        UltraToolTipInfo9.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo9.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo9)
        Me.F8.UseVisualStyleBackColor = False
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.Location = New System.Drawing.Point(121, 781)
        Me.F3.Margin = New System.Windows.Forms.Padding(4)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(160, 25)
        Me.F3.TabIndex = 15
        Me.F3.Text = "F3: Kop.|Versch.Mark."
        UltraToolTipInfo3.ToolTipTextFormatted = "1.Kopieren der markierten Ansätze [Verschieben von Ansätzen bei demselbem Projek" &
    "t!] oder<br/>2.Kopieren/Verschieben eines kompletten Aufmaßblattes."
        Me.UTOOLTIP.SetUltraToolTip(Me.F3, UltraToolTipInfo3)
        '
        'ANZ_EP
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance2.TextHAlignAsString = "Right"
        Me.ANZ_EP.Appearance = Appearance2
        Me.ANZ_EP.AutoSize = False
        Me.ANZ_EP.BackColor = System.Drawing.Color.White
        Me.ANZ_EP.Dock = System.Windows.Forms.DockStyle.Top
        Me.ANZ_EP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ANZ_EP.iBSAutoSelect = False
        Me.ANZ_EP.iBSFNr = 0
        Me.ANZ_EP.iBSMerkmal01 = Nothing
        Me.ANZ_EP.iBSMerkmal02 = Nothing
        Me.ANZ_EP.iBSPruefStatus = Nothing
        Me.ANZ_EP.iBSSMOD_ok = False
        Me.ANZ_EP.Location = New System.Drawing.Point(0, 0)
        Me.ANZ_EP.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_EP.Name = "ANZ_EP"
        Me.ANZ_EP.ReadOnly = True
        Me.ANZ_EP.Size = New System.Drawing.Size(260, 25)
        Me.ANZ_EP.TabIndex = 299
        UltraToolTipInfo4.ToolTipText = "EP der Quellposition"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_EP, UltraToolTipInfo4)
        '
        'ANZ_LV
        '
        Appearance1.BackColor = System.Drawing.Color.White
        Appearance1.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance1.TextHAlignAsString = "Right"
        Me.ANZ_LV.Appearance = Appearance1
        Me.ANZ_LV.AutoSize = False
        Me.ANZ_LV.BackColor = System.Drawing.Color.White
        Me.ANZ_LV.Dock = System.Windows.Forms.DockStyle.Top
        Me.ANZ_LV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ANZ_LV.iBSAutoSelect = False
        Me.ANZ_LV.iBSFNr = 0
        Me.ANZ_LV.iBSMerkmal01 = Nothing
        Me.ANZ_LV.iBSMerkmal02 = Nothing
        Me.ANZ_LV.iBSPruefStatus = Nothing
        Me.ANZ_LV.iBSSMOD_ok = False
        Me.ANZ_LV.Location = New System.Drawing.Point(0, 25)
        Me.ANZ_LV.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_LV.Name = "ANZ_LV"
        Me.ANZ_LV.ReadOnly = True
        Me.ANZ_LV.Size = New System.Drawing.Size(260, 25)
        Me.ANZ_LV.TabIndex = 300
        UltraToolTipInfo6.ToolTipText = "LV Menge der Quellposition"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_LV, UltraToolTipInfo6)
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.Location = New System.Drawing.Point(3, 255)
        Me.SUEIN.Margin = New System.Windows.Forms.Padding(4)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(358, 24)
        Me.SUEIN.TabIndex = 308
        UltraToolTipInfo8.ToolTipText = "Suchen in Positionen, TL und EKT's in allen Referenz-LV's nach eingegebenem Such" &
    "begriff [keine Berücksichtigung von Groß- bzw. Kleinschreibung]"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo8)
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = My.Resources.Resources.forwd_16
        Me.B_SUCH.Location = New System.Drawing.Point(361, 253)
        Me.B_SUCH.Margin = New System.Windows.Forms.Padding(4)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(36, 28)
        Me.B_SUCH.TabIndex = 309
        UltraToolTipInfo1.ToolTipText = "Suchen nach dem eingegebenen Suchbegriff [in allen Kategorien]"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo1)
        Me.B_SUCH.UseVisualStyleBackColor = True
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
        Me.START_GE.Location = New System.Drawing.Point(344, 1088)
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
        Me.F7.Location = New System.Drawing.Point(381, 781)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(100, 25)
        Me.F7.TabIndex = 16
        Me.F7.Text = "F7: Ende"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SPLITTER_HOR)
        Me.Panel1.Location = New System.Drawing.Point(0, 60)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(669, 710)
        Me.Panel1.TabIndex = 283
        '
        'SPLITTER_HOR
        '
        Me.SPLITTER_HOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HOR.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HOR.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_HOR.Name = "SPLITTER_HOR"
        Me.SPLITTER_HOR.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HOR.Panel1
        '
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.PRANZ)
        '
        'SPLITTER_HOR.Panel2
        '
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.SPLITTER_HOU)
        Me.SPLITTER_HOR.Size = New System.Drawing.Size(667, 708)
        Me.SPLITTER_HOR.SplitterDistance = 160
        Me.SPLITTER_HOR.SplitterWidth = 5
        Me.SPLITTER_HOR.TabIndex = 0
        '
        'PRANZ
        '
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PRANZ.DisplayLayout.Appearance = Appearance5
        Me.PRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance6.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance6.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.GroupByBox.Appearance = Appearance6
        Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance7
        Me.PRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance8.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance8.BackColor2 = System.Drawing.SystemColors.Control
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance8.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance8
        Me.PRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance9
        Appearance10.BackColor = System.Drawing.SystemColors.Highlight
        Appearance10.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance10
        Me.PRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance11
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Appearance12.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PRANZ.DisplayLayout.Override.CellAppearance = Appearance12
        Me.PRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance13.BackColor = System.Drawing.SystemColors.Control
        Appearance13.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance13.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance13.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance13
        Appearance14.TextHAlignAsString = "Left"
        Me.PRANZ.DisplayLayout.Override.HeaderAppearance = Appearance14
        Me.PRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.Color.Silver
        Me.PRANZ.DisplayLayout.Override.RowAppearance = Appearance15
        Me.PRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance4
        Me.PRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PRANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PRANZ.iBSHilfe_Einsprung = Nothing
        Me.PRANZ.iBSMerkmal01 = Nothing
        Me.PRANZ.iBSMerkmal02 = Nothing
        Me.PRANZ.Location = New System.Drawing.Point(0, 0)
        Me.PRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PRANZ.Name = "PRANZ"
        Me.PRANZ.Size = New System.Drawing.Size(667, 160)
        Me.PRANZ.TabIndex = 299
        '
        'SPLITTER_HOU
        '
        Me.SPLITTER_HOU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HOU.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HOU.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_HOU.Name = "SPLITTER_HOU"
        Me.SPLITTER_HOU.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HOU.Panel1
        '
        Me.SPLITTER_HOU.Panel1.Controls.Add(Me.SPLITTER_VER)
        '
        'SPLITTER_HOU.Panel2
        '
        Me.SPLITTER_HOU.Panel2.Controls.Add(Me.BLANZ)
        Me.SPLITTER_HOU.Panel2.Controls.Add(Me.MEANZ)
        Me.SPLITTER_HOU.Size = New System.Drawing.Size(667, 543)
        Me.SPLITTER_HOU.SplitterDistance = 284
        Me.SPLITTER_HOU.SplitterWidth = 5
        Me.SPLITTER_HOU.TabIndex = 0
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.B_SUCH)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SUEIN)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.OZANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.LB_BNR_NEU)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.BNR_NEU)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.ANZ_LV)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.ANZ_EP)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.LTANZ)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(667, 284)
        Me.SPLITTER_VER.SplitterDistance = 400
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 0
        '
        'OZANZ
        '
        Me.OZANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance16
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
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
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
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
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
        Me.OZANZ.Location = New System.Drawing.Point(0, 0)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(398, 252)
        Me.OZANZ.TabIndex = 307
        '
        'LB_BNR_NEU
        '
        Me.LB_BNR_NEU.iBSMerkmal01 = Nothing
        Me.LB_BNR_NEU.iBSMerkmal02 = Nothing
        Me.LB_BNR_NEU.Location = New System.Drawing.Point(0, 0)
        Me.LB_BNR_NEU.Name = "LB_BNR_NEU"
        Me.LB_BNR_NEU.Size = New System.Drawing.Size(150, 25)
        Me.LB_BNR_NEU.TabIndex = 302
        Me.LB_BNR_NEU.Text = "Neue Blattnummer"
        Me.LB_BNR_NEU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LB_BNR_NEU.Visible = False
        '
        'BNR_NEU
        '
        Appearance3.BackColor = System.Drawing.Color.White
        Appearance3.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance3.TextHAlignAsString = "Right"
        Me.BNR_NEU.Appearance = Appearance3
        Me.BNR_NEU.AutoSize = False
        Me.BNR_NEU.BackColor = System.Drawing.Color.White
        Me.BNR_NEU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BNR_NEU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BNR_NEU.iBSAutoSelect = False
        Me.BNR_NEU.iBSFNr = 0
        Me.BNR_NEU.iBSMerkmal01 = Nothing
        Me.BNR_NEU.iBSMerkmal02 = Nothing
        Me.BNR_NEU.iBSPruefStatus = Nothing
        Me.BNR_NEU.iBSSMOD_ok = False
        Me.BNR_NEU.Location = New System.Drawing.Point(150, 0)
        Me.BNR_NEU.Margin = New System.Windows.Forms.Padding(4)
        Me.BNR_NEU.MaxLength = 10
        Me.BNR_NEU.Name = "BNR_NEU"
        Me.BNR_NEU.Size = New System.Drawing.Size(110, 25)
        Me.BNR_NEU.TabIndex = 301
        UltraToolTipInfo12.ToolTipText = "Neue Aufmaßblattnummer"
        Me.UTOOLTIP.SetUltraToolTip(Me.BNR_NEU, UltraToolTipInfo12)
        '
        'LTANZ
        '
        Me.LTANZ.AcceptsReturn = True
        Me.LTANZ.AcceptsTab = True
        Me.LTANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LTANZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LTANZ.iBSAutoSelect = False
        Me.LTANZ.iBSDisplayFormat = Nothing
        Me.LTANZ.iBSFNr = 0
        Me.LTANZ.iBSMerkmal01 = Nothing
        Me.LTANZ.iBSMerkmal02 = Nothing
        Me.LTANZ.iBSPruefStatus = Nothing
        Me.LTANZ.iBSSMOD_ok = False
        Me.LTANZ.Location = New System.Drawing.Point(0, 52)
        Me.LTANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.LTANZ.Multiline = True
        Me.LTANZ.Name = "LTANZ"
        Me.LTANZ.ReadOnly = True
        Me.LTANZ.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.LTANZ.Size = New System.Drawing.Size(241, 227)
        Me.LTANZ.TabIndex = 298
        '
        'BLANZ
        '
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BLANZ.DisplayLayout.Appearance = Appearance28
        Me.BLANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BLANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.GroupByBox.Appearance = Appearance29
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BLANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance30
        Me.BLANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance31.BackColor2 = System.Drawing.SystemColors.Control
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BLANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance31
        Me.BLANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.BLANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BLANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance32
        Appearance33.BackColor = System.Drawing.SystemColors.Highlight
        Appearance33.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BLANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance33
        Me.BLANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BLANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.Override.CardAreaAppearance = Appearance34
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Appearance35.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BLANZ.DisplayLayout.Override.CellAppearance = Appearance35
        Me.BLANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.BLANZ.DisplayLayout.Override.CellPadding = 0
        Appearance36.BackColor = System.Drawing.SystemColors.Control
        Appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance36.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance36.BorderColor = System.Drawing.SystemColors.Window
        Me.BLANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance36
        Appearance37.TextHAlignAsString = "Left"
        Me.BLANZ.DisplayLayout.Override.HeaderAppearance = Appearance37
        Me.BLANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BLANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.Color.Silver
        Me.BLANZ.DisplayLayout.Override.RowAppearance = Appearance38
        Me.BLANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BLANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance39
        Me.BLANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BLANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BLANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BLANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BLANZ.iBSHilfe_Einsprung = Nothing
        Me.BLANZ.iBSMerkmal01 = Nothing
        Me.BLANZ.iBSMerkmal02 = Nothing
        Me.BLANZ.Location = New System.Drawing.Point(0, 0)
        Me.BLANZ.Name = "BLANZ"
        Me.BLANZ.Size = New System.Drawing.Size(667, 254)
        Me.BLANZ.TabIndex = 819
        Me.BLANZ.Visible = False
        '
        'MEANZ
        '
        Me.MEANZ.ContextMenuStrip = Me.cms_M
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.MEANZ.DisplayLayout.Appearance = Appearance40
        Me.MEANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.MEANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance41.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance41.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance41.BorderColor = System.Drawing.SystemColors.Window
        Me.MEANZ.DisplayLayout.GroupByBox.Appearance = Appearance41
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MEANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance42
        Me.MEANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance43.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance43.BackColor2 = System.Drawing.SystemColors.Control
        Appearance43.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance43.ForeColor = System.Drawing.SystemColors.GrayText
        Me.MEANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance43
        Me.MEANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.MEANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MEANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance44
        Appearance45.BackColor = System.Drawing.SystemColors.Highlight
        Appearance45.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.MEANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance45
        Me.MEANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.MEANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Me.MEANZ.DisplayLayout.Override.CardAreaAppearance = Appearance46
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Appearance47.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.MEANZ.DisplayLayout.Override.CellAppearance = Appearance47
        Me.MEANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.MEANZ.DisplayLayout.Override.CellPadding = 0
        Appearance48.BackColor = System.Drawing.SystemColors.Control
        Appearance48.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance48.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance48.BorderColor = System.Drawing.SystemColors.Window
        Me.MEANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance48
        Appearance49.TextHAlignAsString = "Left"
        Me.MEANZ.DisplayLayout.Override.HeaderAppearance = Appearance49
        Me.MEANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.MEANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Me.MEANZ.DisplayLayout.Override.RowAppearance = Appearance50
        Me.MEANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance51.BackColor = System.Drawing.SystemColors.ControlLight
        Me.MEANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance51
        Me.MEANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.MEANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.MEANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.MEANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MEANZ.iBSHilfe_Einsprung = Nothing
        Me.MEANZ.iBSMerkmal01 = Nothing
        Me.MEANZ.iBSMerkmal02 = Nothing
        Me.MEANZ.Location = New System.Drawing.Point(0, 0)
        Me.MEANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.MEANZ.Name = "MEANZ"
        Me.MEANZ.Size = New System.Drawing.Size(667, 254)
        Me.MEANZ.TabIndex = 6
        Me.MEANZ.Visible = False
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
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(5, 788)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(50, 25)
        Me.UPB.TabIndex = 300
        Me.UPB.Text = "[Formatted]"
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(281, 781)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(100, 25)
        Me.F5.TabIndex = 301
        Me.F5.Text = "F5: Adresse"
        UltraToolTipInfo7.ToolTipText = "Adresse an aktuelle Formel zurückgeben"
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo7)
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.Location = New System.Drawing.Point(1, 781)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(120, 25)
        Me.F2.TabIndex = 302
        Me.F2.Text = "F2: Ausblenden"
        UltraToolTipInfo2.ToolTipText = "Ausblenden [Minimieren] des Kopierexplorers nach dem Kopieren..."
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo2)
        '
        'KABEX310
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(672, 853)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F3)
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
        Me.Name = "KABEX310"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABEX310 - Mengenermittlungsexplorer"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_LV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.ResumeLayout(False)
        CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOU.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOU.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HOU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOU.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.PerformLayout()
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.PerformLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BNR_NEU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BLANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MEANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cms_M.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
