Partial Class KABML220
   Inherits CYLARIA.ENTW.iBS.iBSForm

   'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
   'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
   'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
   <System.Diagnostics.DebuggerStepThrough()>
   Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABML220))
      Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktuelles Projekt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
      Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abbruch, keine Speicherung", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
      Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der Mittellohnberechnung", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
      Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Lohnnebenkostenanteil in €", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.[Default])
      Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sozialanteil in €", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.[Default])
      Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kalk.Mittellohn in €", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.[Default])
      Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Lohnnebenkostenanteil in %", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.[Default])
      Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nettomittellohn 2", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.[Default])
      Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sozialanteil in %", Infragistics.Win.ToolTipImage.Default, "Lohn", Infragistics.Win.DefaultableBoolean.[Default])
      Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
      Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Summe aus Anzahl", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
      Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Mittellohn Netto", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
      Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Gesamtsumme Löhne", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
      Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Eine Eingabe von < 1,0  im Feld 'Anzahl' bewertet das Ergebnis mit '1 x Stundenloh" &
            "n'.", Infragistics.Win.ToolTipImage.Default, "Adresse", Infragistics.Win.DefaultableBoolean.[Default])
      Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
      Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
      Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
      Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
      Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
      Me.mnuPGM = New System.Windows.Forms.MenuStrip()
      Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_UEBERNAHME = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_UEBERNAHME_PNR = New System.Windows.Forms.ToolStripTextBox()
      Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
      Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
      Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
      Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
      Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
      Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
      Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
      Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
      Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
      Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
      Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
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
      Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
      Me.Panel1 = New System.Windows.Forms.Panel()
      Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
      Me.DRANZ_PANEL = New System.Windows.Forms.Panel()
      Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
      Me.MLEIN = New CYLARIA.ENTW.iBS.iBSuGrid()
      Me.H_LNB = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.H_SKB = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.ML_B = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.LN_PRO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.ML_N2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.SK_PRO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
      Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.ZLEIN = New CYLARIA.ENTW.iBS.iBSuGrid()
      Me.MLB_Label = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.GB_PROJEKT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
      Me.SUM_ANZ = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
      Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.ML_N1 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
      Me.SUM_ERG = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
      Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.MLN_Label = New CYLARIA.ENTW.iBS.iBSLabel()
      Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
      Me.CB_ANZ = New CYLARIA.ENTW.iBS.iBSCheckBox()
      Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
      Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
      Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
      Me.toolstripPGM.SuspendLayout()
      Me.mnuPGM.SuspendLayout()
      Me.cmnAnzeige.SuspendLayout()
      CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.cnm218.SuspendLayout()
      Me.Panel1.SuspendLayout()
      CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SPLITTER_VER.Panel1.SuspendLayout()
      Me.SPLITTER_VER.Panel2.SuspendLayout()
      Me.SPLITTER_VER.SuspendLayout()
      Me.DRANZ_PANEL.SuspendLayout()
      CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.MLEIN, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.H_LNB, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.H_SKB, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ML_B, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.LN_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ML_N2, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.SK_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ZLEIN, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.GB_PROJEKT.SuspendLayout()
      CType(Me.SUM_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.ML_N1, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.SUM_ERG, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'toolstripPGM
      '
      Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
      Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.ToolStripSeparator4, Me.tsb_NORM})
      Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
      Me.toolstripPGM.Name = "toolstripPGM"
      Me.toolstripPGM.Size = New System.Drawing.Size(1272, 25)
      Me.toolstripPGM.TabIndex = 126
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
      'tsb_EDITOR
      '
      Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
      Me.tsb_EDITOR.Image = Global.BAR.My.Resources.Resources.edit_16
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
      'ToolStripSeparator4
      '
      Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
      Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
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
      Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tsm_EXCEL, Me.tsm_UEBERNAHME, Me.ToolStripSeparator1, Me.tsm_NORM, Me.ToolStripSeparator8, Me.tsm_ENDE, Me.ToolStripSeparator10})
      Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
      Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
      Me.tsm_FUNKTIONEN.Text = "Funktionen"
      Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
      '
      'ToolStripSeparator7
      '
      Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
      Me.ToolStripSeparator7.Size = New System.Drawing.Size(352, 6)
      '
      'tsm_EXCEL
      '
      Me.tsm_EXCEL.Name = "tsm_EXCEL"
      Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
      Me.tsm_EXCEL.Size = New System.Drawing.Size(355, 24)
      Me.tsm_EXCEL.Text = "Mittellohnermittlung-->Excel|PDF"
      Me.tsm_EXCEL.ToolTipText = "Die BGK Ermittlung wird nach Excel und/oder in die Bauakte übernommen "
      '
      'tsm_UEBERNAHME
      '
      Me.tsm_UEBERNAHME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_UEBERNAHME_PNR, Me.ToolStripSeparator15})
      Me.tsm_UEBERNAHME.Name = "tsm_UEBERNAHME"
      Me.tsm_UEBERNAHME.Size = New System.Drawing.Size(355, 24)
      Me.tsm_UEBERNAHME.Text = "Übernahme in Vorlageprojekt"
      Me.tsm_UEBERNAHME.ToolTipText = "Die Mittellohnberechnung wird in das zu wählende Vorlagenprojekt übernommen "
      '
      'ToolStripSeparator14
      '
      Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
      Me.ToolStripSeparator14.Size = New System.Drawing.Size(157, 6)
      '
      'tsm_UEBERNAHME_PNR
      '
      Me.tsm_UEBERNAHME_PNR.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
      Me.tsm_UEBERNAHME_PNR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
      Me.tsm_UEBERNAHME_PNR.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.tsm_UEBERNAHME_PNR.MaxLength = 10
      Me.tsm_UEBERNAHME_PNR.Name = "tsm_UEBERNAHME_PNR"
      Me.tsm_UEBERNAHME_PNR.Size = New System.Drawing.Size(100, 27)
      Me.tsm_UEBERNAHME_PNR.ToolTipText = "In dieses Projekt wird die angezeigte Mittellohnberechnung übernommen!"
      '
      'ToolStripSeparator15
      '
      Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
      Me.ToolStripSeparator15.Size = New System.Drawing.Size(157, 6)
      '
      'ToolStripSeparator1
      '
      Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
      Me.ToolStripSeparator1.Size = New System.Drawing.Size(352, 6)
      '
      'tsm_NORM
      '
      Me.tsm_NORM.Name = "tsm_NORM"
      Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
      Me.tsm_NORM.Size = New System.Drawing.Size(355, 24)
      Me.tsm_NORM.Text = "Maske normieren"
      Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
      '
      'ToolStripSeparator8
      '
      Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
      Me.ToolStripSeparator8.Size = New System.Drawing.Size(352, 6)
      '
      'tsm_ENDE
      '
      Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
      Me.tsm_ENDE.Name = "tsm_ENDE"
      Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
      Me.tsm_ENDE.Size = New System.Drawing.Size(355, 24)
      Me.tsm_ENDE.Text = "&Beenden (ESC)"
      Me.tsm_ENDE.ToolTipText = "Programmende"
      '
      'ToolStripSeparator10
      '
      Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
      Me.ToolStripSeparator10.Size = New System.Drawing.Size(352, 6)
      '
      'tsm_OPTIONEN
      '
      Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator11, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator2, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator5})
      Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
      Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
      Me.tsm_OPTIONEN.Text = "&Optionen"
      '
      'ToolStripSeparator11
      '
      Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
      Me.ToolStripSeparator11.Size = New System.Drawing.Size(225, 6)
      '
      'tsm_EXART
      '
      Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator12, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator13})
      Me.tsm_EXART.Name = "tsm_EXART"
      Me.tsm_EXART.Size = New System.Drawing.Size(228, 24)
      Me.tsm_EXART.Text = "Exportart"
      '
      'ToolStripSeparator12
      '
      Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
      Me.ToolStripSeparator12.Size = New System.Drawing.Size(220, 6)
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
      'ToolStripSeparator13
      '
      Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
      Me.ToolStripSeparator13.Size = New System.Drawing.Size(220, 6)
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
      Me.tsm_SW.ToolTipText = "Umwandlung in Schwarz/Weiß für Druckausgabe"
      '
      'ToolStripSeparator2
      '
      Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
      Me.ToolStripSeparator2.Size = New System.Drawing.Size(225, 6)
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
      Me.tsm_TT.CheckOnClick = True
      Me.tsm_TT.Name = "tsm_TT"
      Me.tsm_TT.Size = New System.Drawing.Size(228, 24)
      Me.tsm_TT.Text = "Tooltips anzeigen"
      '
      'ToolStripSeparator5
      '
      Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
      Me.ToolStripSeparator5.Size = New System.Drawing.Size(225, 6)
      '
      'tsm_HILFE
      '
      Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.tsm_FAVI})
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
      'tsm_FAVI
      '
      Me.tsm_FAVI.Name = "tsm_FAVI"
      Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
      Me.tsm_FAVI.Text = "Fernwartung"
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
      'IBSLabel1
      '
      Me.IBSLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.IBSLabel1.iBSMerkmal01 = Nothing
      Me.IBSLabel1.iBSMerkmal02 = Nothing
      Me.IBSLabel1.Location = New System.Drawing.Point(8, 668)
      Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.IBSLabel1.Name = "IBSLabel1"
      Me.IBSLabel1.Size = New System.Drawing.Size(250, 25)
      Me.IBSLabel1.TabIndex = 823
      Me.IBSLabel1.Text = "Sozialkostenanteil für Lohn in %"
      Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.tipFTaste.SetToolTip(Me.IBSLabel1, "Zuschlagsgruppen A,B,...,Z für dieses Projekt")
      '
      'IBSLabel3
      '
      Me.IBSLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.IBSLabel3.iBSMerkmal01 = Nothing
      Me.IBSLabel3.iBSMerkmal02 = Nothing
      Me.IBSLabel3.Location = New System.Drawing.Point(8, 693)
      Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.IBSLabel3.Name = "IBSLabel3"
      Me.IBSLabel3.Size = New System.Drawing.Size(250, 25)
      Me.IBSLabel3.TabIndex = 827
      Me.IBSLabel3.Text = "Lohnnebenkostenanteil für Lohn in %"
      Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      Me.tipFTaste.SetToolTip(Me.IBSLabel3, "Zuschlagsgruppen A,B,...,Z für dieses Projekt")
      '
      'A_PROJEKT
      '
      Me.A_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Appearance43.BackColor = System.Drawing.Color.White
      Appearance43.Cursor = System.Windows.Forms.Cursors.Arrow
      Me.A_PROJEKT.Appearance = Appearance43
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
      Me.A_PROJEKT.Size = New System.Drawing.Size(636, 25)
      Me.A_PROJEKT.TabIndex = 274
      Me.A_PROJEKT.Text = " "
      UltraToolTipInfo12.ToolTipText = "Aktuelles Projekt"
      Me.UTOOLTIP.SetUltraToolTip(Me.A_PROJEKT, UltraToolTipInfo12)
      '
      'F7
      '
      Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.F7.Location = New System.Drawing.Point(831, 890)
      Me.F7.Margin = New System.Windows.Forms.Padding(4)
      Me.F7.Name = "F7"
      Me.F7.Size = New System.Drawing.Size(150, 25)
      Me.F7.TabIndex = 11
      Me.F7.Text = "F7: Abbruch"
      UltraToolTipInfo5.ToolTipText = "Abbruch, keine Speicherung"
      Me.UTOOLTIP.SetUltraToolTip(Me.F7, UltraToolTipInfo5)
      '
      'F8
      '
      Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.F8.Location = New System.Drawing.Point(981, 890)
      Me.F8.Margin = New System.Windows.Forms.Padding(4)
      Me.F8.Name = "F8"
      Me.F8.Size = New System.Drawing.Size(150, 25)
      Me.F8.TabIndex = 20
      Me.F8.Text = "F8: OK"
      UltraToolTipInfo1.ToolTipText = "Speichern der Mittellohnberechnung"
      Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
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
      Me.START_GE.Location = New System.Drawing.Point(344, 1188)
      Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
      Me.START_GE.Name = "START_GE"
      Me.START_GE.Size = New System.Drawing.Size(100, 28)
      Me.START_GE.TabIndex = 241
      Me.START_GE.Text = "Gesamt"
      Me.START_GE.UseVisualStyleBackColor = True
      '
      'Panel1
      '
      Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.Panel1.Controls.Add(Me.SPLITTER_VER)
      Me.Panel1.Controls.Add(Me.GB_PROJEKT)
      Me.Panel1.Location = New System.Drawing.Point(4, 52)
      Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
      Me.Panel1.Name = "Panel1"
      Me.Panel1.Size = New System.Drawing.Size(1262, 832)
      Me.Panel1.TabIndex = 283
      '
      'SPLITTER_VER
      '
      Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
      Me.SPLITTER_VER.Location = New System.Drawing.Point(0, 55)
      Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
      Me.SPLITTER_VER.Name = "SPLITTER_VER"
      '
      'SPLITTER_VER.Panel1
      '
      Me.SPLITTER_VER.Panel1.Controls.Add(Me.DRANZ_PANEL)
      Me.SPLITTER_VER.Panel1.Controls.Add(Me.MLEIN)
      '
      'SPLITTER_VER.Panel2
      '
      Me.SPLITTER_VER.Panel2.Controls.Add(Me.H_LNB)
      Me.SPLITTER_VER.Panel2.Controls.Add(Me.H_SKB)
      Me.SPLITTER_VER.Panel2.Controls.Add(Me.ML_B)
      Me.SPLITTER_VER.Panel2.Controls.Add(Me.LN_PRO)
      Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel3)
      Me.SPLITTER_VER.Panel2.Controls.Add(Me.ML_N2)
      Me.SPLITTER_VER.Panel2.Controls.Add(Me.SK_PRO)
      Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel1)
      Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel5)
      Me.SPLITTER_VER.Panel2.Controls.Add(Me.ZLEIN)
      Me.SPLITTER_VER.Panel2.Controls.Add(Me.MLB_Label)
      Me.SPLITTER_VER.Size = New System.Drawing.Size(1259, 773)
      Me.SPLITTER_VER.SplitterDistance = 630
      Me.SPLITTER_VER.SplitterWidth = 5
      Me.SPLITTER_VER.TabIndex = 287
      '
      'DRANZ_PANEL
      '
      Me.DRANZ_PANEL.Controls.Add(Me.DRANZ)
      Me.DRANZ_PANEL.Location = New System.Drawing.Point(291, 166)
      Me.DRANZ_PANEL.Margin = New System.Windows.Forms.Padding(4)
      Me.DRANZ_PANEL.Name = "DRANZ_PANEL"
      Me.DRANZ_PANEL.Size = New System.Drawing.Size(160, 192)
      Me.DRANZ_PANEL.TabIndex = 2
      Me.DRANZ_PANEL.Visible = False
      '
      'DRANZ
      '
      Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Appearance3.BackColor = System.Drawing.SystemColors.Window
      Appearance3.BorderColor = System.Drawing.SystemColors.InactiveCaption
      Me.DRANZ.DisplayLayout.Appearance = Appearance3
      Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
      Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
      Appearance93.BackColor = System.Drawing.SystemColors.ActiveBorder
      Appearance93.BackColor2 = System.Drawing.SystemColors.ControlDark
      Appearance93.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
      Appearance93.BorderColor = System.Drawing.SystemColors.Window
      Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance93
      Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
      Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance18
      Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
      Appearance85.BackColor = System.Drawing.SystemColors.ControlLightLight
      Appearance85.BackColor2 = System.Drawing.SystemColors.Control
      Appearance85.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
      Appearance85.ForeColor = System.Drawing.SystemColors.GrayText
      Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance85
      Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
      Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
      Appearance84.BackColor = System.Drawing.SystemColors.Window
      Appearance84.ForeColor = System.Drawing.SystemColors.ControlText
      Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance84
      Appearance19.BackColor = System.Drawing.SystemColors.Highlight
      Appearance19.ForeColor = System.Drawing.SystemColors.HighlightText
      Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance19
      Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
      Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
      Appearance92.BackColor = System.Drawing.SystemColors.Window
      Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance92
      Appearance89.BorderColor = System.Drawing.Color.Silver
      Appearance89.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
      Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance89
      Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
      Me.DRANZ.DisplayLayout.Override.CellPadding = 0
      Appearance37.BackColor = System.Drawing.SystemColors.Control
      Appearance37.BackColor2 = System.Drawing.SystemColors.ControlDark
      Appearance37.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
      Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
      Appearance37.BorderColor = System.Drawing.SystemColors.Window
      Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance37
      Appearance98.TextHAlignAsString = "Left"
      Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance98
      Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
      Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
      Appearance83.BackColor = System.Drawing.SystemColors.Window
      Appearance83.BorderColor = System.Drawing.Color.Silver
      Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance83
      Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
      Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
      Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
      Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
      Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
      Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
      Me.DRANZ.iBSHilfe_Einsprung = Nothing
      Me.DRANZ.iBSMerkmal01 = Nothing
      Me.DRANZ.iBSMerkmal02 = Nothing
      Me.DRANZ.Location = New System.Drawing.Point(0, 0)
      Me.DRANZ.Margin = New System.Windows.Forms.Padding(4)
      Me.DRANZ.Name = "DRANZ"
      Me.DRANZ.Size = New System.Drawing.Size(160, 188)
      Me.DRANZ.TabIndex = 308
      Me.DRANZ.Visible = False
      '
      'MLEIN
      '
      Appearance82.BackColor = System.Drawing.SystemColors.Window
      Appearance82.BorderColor = System.Drawing.SystemColors.InactiveCaption
      Me.MLEIN.DisplayLayout.Appearance = Appearance82
      Me.MLEIN.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
      Me.MLEIN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
      Appearance77.BackColor = System.Drawing.SystemColors.ActiveBorder
      Appearance77.BackColor2 = System.Drawing.SystemColors.ControlDark
      Appearance77.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
      Appearance77.BorderColor = System.Drawing.SystemColors.Window
      Me.MLEIN.DisplayLayout.GroupByBox.Appearance = Appearance77
      Appearance12.ForeColor = System.Drawing.SystemColors.GrayText
      Me.MLEIN.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance12
      Me.MLEIN.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
      Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
      Appearance4.BackColor2 = System.Drawing.SystemColors.Control
      Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
      Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
      Me.MLEIN.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
      Me.MLEIN.DisplayLayout.MaxColScrollRegions = 1
      Me.MLEIN.DisplayLayout.MaxRowScrollRegions = 1
      Appearance23.BackColor = System.Drawing.SystemColors.Window
      Appearance23.ForeColor = System.Drawing.SystemColors.ControlText
      Me.MLEIN.DisplayLayout.Override.ActiveCellAppearance = Appearance23
      Appearance63.BackColor = System.Drawing.SystemColors.Highlight
      Appearance63.ForeColor = System.Drawing.SystemColors.HighlightText
      Me.MLEIN.DisplayLayout.Override.ActiveRowAppearance = Appearance63
      Me.MLEIN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
      Me.MLEIN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
      Appearance34.BackColor = System.Drawing.SystemColors.Window
      Me.MLEIN.DisplayLayout.Override.CardAreaAppearance = Appearance34
      Appearance7.BorderColor = System.Drawing.Color.Silver
      Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
      Me.MLEIN.DisplayLayout.Override.CellAppearance = Appearance7
      Me.MLEIN.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
      Me.MLEIN.DisplayLayout.Override.CellPadding = 0
      Appearance44.BackColor = System.Drawing.SystemColors.Control
      Appearance44.BackColor2 = System.Drawing.SystemColors.ControlDark
      Appearance44.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
      Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
      Appearance44.BorderColor = System.Drawing.SystemColors.Window
      Me.MLEIN.DisplayLayout.Override.GroupByRowAppearance = Appearance44
      Appearance100.TextHAlignAsString = "Left"
      Me.MLEIN.DisplayLayout.Override.HeaderAppearance = Appearance100
      Me.MLEIN.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
      Me.MLEIN.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
      Appearance97.BackColor = System.Drawing.SystemColors.Window
      Appearance97.BorderColor = System.Drawing.Color.Silver
      Me.MLEIN.DisplayLayout.Override.RowAppearance = Appearance97
      Me.MLEIN.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
      Appearance10.BackColor = System.Drawing.SystemColors.ControlLight
      Me.MLEIN.DisplayLayout.Override.TemplateAddRowAppearance = Appearance10
      Me.MLEIN.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
      Me.MLEIN.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
      Me.MLEIN.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
      Me.MLEIN.iBSHilfe_Einsprung = Nothing
      Me.MLEIN.iBSMerkmal01 = Nothing
      Me.MLEIN.iBSMerkmal02 = Nothing
      Me.MLEIN.Location = New System.Drawing.Point(0, 0)
      Me.MLEIN.Margin = New System.Windows.Forms.Padding(4)
      Me.MLEIN.Name = "MLEIN"
      Me.MLEIN.Size = New System.Drawing.Size(475, 636)
      Me.MLEIN.TabIndex = 0
      '
      'H_LNB
      '
      Me.H_LNB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Appearance5.BackColor = System.Drawing.Color.White
      Appearance5.Cursor = System.Windows.Forms.Cursors.Arrow
      Appearance5.TextHAlignAsString = "Right"
      Me.H_LNB.Appearance = Appearance5
      Me.H_LNB.AutoSize = False
      Me.H_LNB.BackColor = System.Drawing.Color.White
      Me.H_LNB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.H_LNB.iBSAutoSelect = False
      Me.H_LNB.iBSFNr = 0
      Me.H_LNB.iBSMerkmal01 = Nothing
      Me.H_LNB.iBSMerkmal02 = Nothing
      Me.H_LNB.iBSPruefStatus = Nothing
      Me.H_LNB.iBSSMOD_ok = False
      Me.H_LNB.Location = New System.Drawing.Point(526, 693)
      Me.H_LNB.Margin = New System.Windows.Forms.Padding(4)
      Me.H_LNB.Name = "H_LNB"
      Me.H_LNB.ReadOnly = True
      Me.H_LNB.Size = New System.Drawing.Size(80, 25)
      Me.H_LNB.TabIndex = 830
      UltraToolTipInfo2.ToolTipText = "Lohnnebenkostenanteil in €"
      UltraToolTipInfo2.ToolTipTitle = "Lohn"
      Me.UTOOLTIP.SetUltraToolTip(Me.H_LNB, UltraToolTipInfo2)
      '
      'H_SKB
      '
      Me.H_SKB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Appearance6.BackColor = System.Drawing.Color.White
      Appearance6.Cursor = System.Windows.Forms.Cursors.Arrow
      Appearance6.TextHAlignAsString = "Right"
      Me.H_SKB.Appearance = Appearance6
      Me.H_SKB.AutoSize = False
      Me.H_SKB.BackColor = System.Drawing.Color.White
      Me.H_SKB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.H_SKB.iBSAutoSelect = False
      Me.H_SKB.iBSFNr = 0
      Me.H_SKB.iBSMerkmal01 = Nothing
      Me.H_SKB.iBSMerkmal02 = Nothing
      Me.H_SKB.iBSPruefStatus = Nothing
      Me.H_SKB.iBSSMOD_ok = False
      Me.H_SKB.Location = New System.Drawing.Point(526, 668)
      Me.H_SKB.Margin = New System.Windows.Forms.Padding(4)
      Me.H_SKB.Name = "H_SKB"
      Me.H_SKB.ReadOnly = True
      Me.H_SKB.Size = New System.Drawing.Size(80, 25)
      Me.H_SKB.TabIndex = 829
      UltraToolTipInfo6.ToolTipText = "Sozialanteil in €"
      UltraToolTipInfo6.ToolTipTitle = "Lohn"
      Me.UTOOLTIP.SetUltraToolTip(Me.H_SKB, UltraToolTipInfo6)
      '
      'ML_B
      '
      Me.ML_B.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Appearance9.BackColor = System.Drawing.Color.White
      Appearance9.Cursor = System.Windows.Forms.Cursors.Arrow
      Appearance9.TextHAlignAsString = "Right"
      Me.ML_B.Appearance = Appearance9
      Me.ML_B.AutoSize = False
      Me.ML_B.BackColor = System.Drawing.Color.White
      Me.ML_B.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.ML_B.iBSAutoSelect = False
      Me.ML_B.iBSFNr = 0
      Me.ML_B.iBSMerkmal01 = Nothing
      Me.ML_B.iBSMerkmal02 = Nothing
      Me.ML_B.iBSPruefStatus = Nothing
      Me.ML_B.iBSSMOD_ok = False
      Me.ML_B.Location = New System.Drawing.Point(526, 737)
      Me.ML_B.Margin = New System.Windows.Forms.Padding(4)
      Me.ML_B.Name = "ML_B"
      Me.ML_B.Size = New System.Drawing.Size(80, 25)
      Me.ML_B.TabIndex = 828
      UltraToolTipInfo3.ToolTipText = "Kalk.Mittellohn in €"
      UltraToolTipInfo3.ToolTipTitle = "Lohn"
      Me.UTOOLTIP.SetUltraToolTip(Me.ML_B, UltraToolTipInfo3)
      '
      'LN_PRO
      '
      Me.LN_PRO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Appearance30.BackColor = System.Drawing.Color.White
      Appearance30.Cursor = System.Windows.Forms.Cursors.Arrow
      Appearance30.TextHAlignAsString = "Right"
      Me.LN_PRO.Appearance = Appearance30
      Me.LN_PRO.AutoSize = False
      Me.LN_PRO.BackColor = System.Drawing.Color.White
      Me.LN_PRO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.LN_PRO.iBSAutoSelect = False
      Me.LN_PRO.iBSFNr = 0
      Me.LN_PRO.iBSMerkmal01 = Nothing
      Me.LN_PRO.iBSMerkmal02 = Nothing
      Me.LN_PRO.iBSPruefStatus = Nothing
      Me.LN_PRO.iBSSMOD_ok = False
      Me.LN_PRO.Location = New System.Drawing.Point(413, 693)
      Me.LN_PRO.Margin = New System.Windows.Forms.Padding(4)
      Me.LN_PRO.Name = "LN_PRO"
      Me.LN_PRO.Size = New System.Drawing.Size(80, 25)
      Me.LN_PRO.TabIndex = 826
      UltraToolTipInfo4.ToolTipText = "Lohnnebenkostenanteil in %"
      UltraToolTipInfo4.ToolTipTitle = "Lohn"
      Me.UTOOLTIP.SetUltraToolTip(Me.LN_PRO, UltraToolTipInfo4)
      '
      'ML_N2
      '
      Me.ML_N2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Appearance1.BackColor = System.Drawing.Color.White
      Appearance1.Cursor = System.Windows.Forms.Cursors.Arrow
      Appearance1.TextHAlignAsString = "Right"
      Me.ML_N2.Appearance = Appearance1
      Me.ML_N2.AutoSize = False
      Me.ML_N2.BackColor = System.Drawing.Color.White
      Me.ML_N2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.ML_N2.iBSAutoSelect = False
      Me.ML_N2.iBSFNr = 0
      Me.ML_N2.iBSMerkmal01 = Nothing
      Me.ML_N2.iBSMerkmal02 = Nothing
      Me.ML_N2.iBSPruefStatus = Nothing
      Me.ML_N2.iBSSMOD_ok = False
      Me.ML_N2.Location = New System.Drawing.Point(526, 643)
      Me.ML_N2.Margin = New System.Windows.Forms.Padding(4)
      Me.ML_N2.Name = "ML_N2"
      Me.ML_N2.Size = New System.Drawing.Size(80, 25)
      Me.ML_N2.TabIndex = 825
      UltraToolTipInfo8.ToolTipText = "Nettomittellohn 2"
      UltraToolTipInfo8.ToolTipTitle = "Lohn"
      Me.UTOOLTIP.SetUltraToolTip(Me.ML_N2, UltraToolTipInfo8)
      '
      'SK_PRO
      '
      Me.SK_PRO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Appearance2.BackColor = System.Drawing.Color.White
      Appearance2.Cursor = System.Windows.Forms.Cursors.Arrow
      Appearance2.TextHAlignAsString = "Right"
      Me.SK_PRO.Appearance = Appearance2
      Me.SK_PRO.AutoSize = False
      Me.SK_PRO.BackColor = System.Drawing.Color.White
      Me.SK_PRO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.SK_PRO.iBSAutoSelect = False
      Me.SK_PRO.iBSFNr = 0
      Me.SK_PRO.iBSMerkmal01 = Nothing
      Me.SK_PRO.iBSMerkmal02 = Nothing
      Me.SK_PRO.iBSPruefStatus = Nothing
      Me.SK_PRO.iBSSMOD_ok = False
      Me.SK_PRO.Location = New System.Drawing.Point(413, 668)
      Me.SK_PRO.Margin = New System.Windows.Forms.Padding(4)
      Me.SK_PRO.Name = "SK_PRO"
      Me.SK_PRO.Size = New System.Drawing.Size(80, 25)
      Me.SK_PRO.TabIndex = 824
      UltraToolTipInfo7.ToolTipText = "Sozialanteil in %"
      UltraToolTipInfo7.ToolTipTitle = "Lohn"
      Me.UTOOLTIP.SetUltraToolTip(Me.SK_PRO, UltraToolTipInfo7)
      '
      'IBSLabel5
      '
      Me.IBSLabel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.IBSLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.IBSLabel5.iBSMerkmal01 = Nothing
      Me.IBSLabel5.iBSMerkmal02 = Nothing
      Me.IBSLabel5.Location = New System.Drawing.Point(8, 737)
      Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.IBSLabel5.Name = "IBSLabel5"
      Me.IBSLabel5.Size = New System.Drawing.Size(476, 25)
      Me.IBSLabel5.TabIndex = 312
      Me.IBSLabel5.Text = "Kalkulatorischer Mittellohn-->[Ohne BGK, AGK und W+G]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
      Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'ZLEIN
      '
      Me.ZLEIN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Appearance91.BackColor = System.Drawing.SystemColors.Window
      Appearance91.BorderColor = System.Drawing.SystemColors.InactiveCaption
      Me.ZLEIN.DisplayLayout.Appearance = Appearance91
      Me.ZLEIN.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
      Me.ZLEIN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
      Appearance90.BackColor = System.Drawing.SystemColors.ActiveBorder
      Appearance90.BackColor2 = System.Drawing.SystemColors.ControlDark
      Appearance90.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
      Appearance90.BorderColor = System.Drawing.SystemColors.Window
      Me.ZLEIN.DisplayLayout.GroupByBox.Appearance = Appearance90
      Appearance50.ForeColor = System.Drawing.SystemColors.GrayText
      Me.ZLEIN.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance50
      Me.ZLEIN.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
      Appearance15.BackColor = System.Drawing.SystemColors.ControlLightLight
      Appearance15.BackColor2 = System.Drawing.SystemColors.Control
      Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
      Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
      Me.ZLEIN.DisplayLayout.GroupByBox.PromptAppearance = Appearance15
      Me.ZLEIN.DisplayLayout.MaxColScrollRegions = 1
      Me.ZLEIN.DisplayLayout.MaxRowScrollRegions = 1
      Appearance17.BackColor = System.Drawing.SystemColors.Window
      Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
      Me.ZLEIN.DisplayLayout.Override.ActiveCellAppearance = Appearance17
      Appearance67.BackColor = System.Drawing.SystemColors.Highlight
      Appearance67.ForeColor = System.Drawing.SystemColors.HighlightText
      Me.ZLEIN.DisplayLayout.Override.ActiveRowAppearance = Appearance67
      Me.ZLEIN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
      Me.ZLEIN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
      Appearance70.BackColor = System.Drawing.SystemColors.Window
      Me.ZLEIN.DisplayLayout.Override.CardAreaAppearance = Appearance70
      Appearance81.BorderColor = System.Drawing.Color.Silver
      Appearance81.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
      Me.ZLEIN.DisplayLayout.Override.CellAppearance = Appearance81
      Me.ZLEIN.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
      Me.ZLEIN.DisplayLayout.Override.CellPadding = 0
      Appearance27.BackColor = System.Drawing.SystemColors.Control
      Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
      Appearance27.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
      Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
      Appearance27.BorderColor = System.Drawing.SystemColors.Window
      Me.ZLEIN.DisplayLayout.Override.GroupByRowAppearance = Appearance27
      Appearance66.TextHAlignAsString = "Left"
      Me.ZLEIN.DisplayLayout.Override.HeaderAppearance = Appearance66
      Me.ZLEIN.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
      Me.ZLEIN.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.XPThemed
      Appearance35.BackColor = System.Drawing.SystemColors.Window
      Appearance35.BorderColor = System.Drawing.Color.Silver
      Me.ZLEIN.DisplayLayout.Override.RowAppearance = Appearance35
      Me.ZLEIN.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
      Appearance8.BackColor = System.Drawing.SystemColors.ControlLight
      Me.ZLEIN.DisplayLayout.Override.TemplateAddRowAppearance = Appearance8
      Me.ZLEIN.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
      Me.ZLEIN.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
      Me.ZLEIN.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
      Me.ZLEIN.iBSHilfe_Einsprung = Nothing
      Me.ZLEIN.iBSMerkmal01 = Nothing
      Me.ZLEIN.iBSMerkmal02 = Nothing
      Me.ZLEIN.Location = New System.Drawing.Point(0, 0)
      Me.ZLEIN.Margin = New System.Windows.Forms.Padding(4)
      Me.ZLEIN.Name = "ZLEIN"
      Me.ZLEIN.Size = New System.Drawing.Size(618, 632)
      Me.ZLEIN.TabIndex = 309
      Me.ZLEIN.Visible = False
      '
      'MLB_Label
      '
      Me.MLB_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.MLB_Label.iBSMerkmal01 = Nothing
      Me.MLB_Label.iBSMerkmal02 = Nothing
      Me.MLB_Label.Location = New System.Drawing.Point(8, 643)
      Me.MLB_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.MLB_Label.Name = "MLB_Label"
      Me.MLB_Label.Size = New System.Drawing.Size(510, 25)
      Me.MLB_Label.TabIndex = 290
      Me.MLB_Label.Text = "Netto ML2"
      Me.MLB_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
      '
      'GB_PROJEKT
      '
      Me.GB_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.GB_PROJEKT.Controls.Add(Me.SUM_ANZ)
      Me.GB_PROJEKT.Controls.Add(Me.IBSLabel4)
      Me.GB_PROJEKT.Controls.Add(Me.ML_N1)
      Me.GB_PROJEKT.Controls.Add(Me.SUM_ERG)
      Me.GB_PROJEKT.Controls.Add(Me.IBSLabel2)
      Me.GB_PROJEKT.Controls.Add(Me.MLN_Label)
      Me.GB_PROJEKT.Controls.Add(Me.A_PROJEKT)
      Me.GB_PROJEKT.iBSHilfe_Einsprung = Nothing
      Me.GB_PROJEKT.iBSMerkmal01 = Nothing
      Me.GB_PROJEKT.iBSMerkmal02 = Nothing
      Me.GB_PROJEKT.Location = New System.Drawing.Point(0, 0)
      Me.GB_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
      Me.GB_PROJEKT.Name = "GB_PROJEKT"
      Me.GB_PROJEKT.Size = New System.Drawing.Size(1256, 49)
      Me.GB_PROJEKT.TabIndex = 286
      '
      'SUM_ANZ
      '
      Me.SUM_ANZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.SUM_ANZ.AutoSize = False
      Me.SUM_ANZ.iBSAutoSelect = True
      Me.SUM_ANZ.iBSFNr = 0
      Me.SUM_ANZ.iBSMerkmal01 = Nothing
      Me.SUM_ANZ.iBSMerkmal02 = Nothing
      Me.SUM_ANZ.iBSPruefStatus = Nothing
      Me.SUM_ANZ.iBSSMOD_ok = False
      Me.SUM_ANZ.Location = New System.Drawing.Point(977, 12)
      Me.SUM_ANZ.Margin = New System.Windows.Forms.Padding(4)
      Me.SUM_ANZ.MaskInput = "nnnn.nn"
      Me.SUM_ANZ.MaxValue = CType(9999.0R, Double)
      Me.SUM_ANZ.MinValue = CType(0R, Double)
      Me.SUM_ANZ.Name = "SUM_ANZ"
      Me.SUM_ANZ.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
      Me.SUM_ANZ.ReadOnly = True
      Me.SUM_ANZ.Size = New System.Drawing.Size(80, 25)
      Me.SUM_ANZ.TabIndex = 294
      Me.SUM_ANZ.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
      UltraToolTipInfo9.ToolTipText = "Summe aus Anzahl"
      Me.UTOOLTIP.SetUltraToolTip(Me.SUM_ANZ, UltraToolTipInfo9)
      '
      'IBSLabel4
      '
      Me.IBSLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.IBSLabel4.iBSMerkmal01 = Nothing
      Me.IBSLabel4.iBSMerkmal02 = Nothing
      Me.IBSLabel4.Location = New System.Drawing.Point(905, 12)
      Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.IBSLabel4.Name = "IBSLabel4"
      Me.IBSLabel4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
      Me.IBSLabel4.Size = New System.Drawing.Size(71, 25)
      Me.IBSLabel4.TabIndex = 293
      Me.IBSLabel4.Text = "Anzahl"
      Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      '
      'ML_N1
      '
      Me.ML_N1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.ML_N1.AutoSize = False
      Me.ML_N1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.ML_N1.iBSAutoSelect = True
      Me.ML_N1.iBSFNr = 0
      Me.ML_N1.iBSMerkmal01 = Nothing
      Me.ML_N1.iBSMerkmal02 = Nothing
      Me.ML_N1.iBSPruefStatus = Nothing
      Me.ML_N1.iBSSMOD_ok = False
      Me.ML_N1.Location = New System.Drawing.Point(1168, 12)
      Me.ML_N1.Margin = New System.Windows.Forms.Padding(4)
      Me.ML_N1.MaskInput = "nnnn.nn"
      Me.ML_N1.MaxValue = CType(9999.0R, Double)
      Me.ML_N1.MinValue = CType(0R, Double)
      Me.ML_N1.Name = "ML_N1"
      Me.ML_N1.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
      Me.ML_N1.ReadOnly = True
      Me.ML_N1.Size = New System.Drawing.Size(80, 25)
      Me.ML_N1.TabIndex = 292
      Me.ML_N1.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
      UltraToolTipInfo21.ToolTipText = "Mittellohn Netto"
      Me.UTOOLTIP.SetUltraToolTip(Me.ML_N1, UltraToolTipInfo21)
      '
      'SUM_ERG
      '
      Me.SUM_ERG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.SUM_ERG.AutoSize = False
      Me.SUM_ERG.iBSAutoSelect = True
      Me.SUM_ERG.iBSFNr = 0
      Me.SUM_ERG.iBSMerkmal01 = Nothing
      Me.SUM_ERG.iBSMerkmal02 = Nothing
      Me.SUM_ERG.iBSPruefStatus = Nothing
      Me.SUM_ERG.iBSSMOD_ok = False
      Me.SUM_ERG.Location = New System.Drawing.Point(796, 12)
      Me.SUM_ERG.Margin = New System.Windows.Forms.Padding(4)
      Me.SUM_ERG.MaskInput = "nnnn.nn"
      Me.SUM_ERG.MaxValue = CType(9999.0R, Double)
      Me.SUM_ERG.MinValue = CType(0R, Double)
      Me.SUM_ERG.Name = "SUM_ERG"
      Me.SUM_ERG.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
      Me.SUM_ERG.ReadOnly = True
      Me.SUM_ERG.Size = New System.Drawing.Size(80, 25)
      Me.SUM_ERG.TabIndex = 291
      Me.SUM_ERG.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
      UltraToolTipInfo10.ToolTipText = "Gesamtsumme Löhne"
      Me.UTOOLTIP.SetUltraToolTip(Me.SUM_ERG, UltraToolTipInfo10)
      '
      'IBSLabel2
      '
      Me.IBSLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.IBSLabel2.iBSMerkmal01 = Nothing
      Me.IBSLabel2.iBSMerkmal02 = Nothing
      Me.IBSLabel2.Location = New System.Drawing.Point(663, 12)
      Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.IBSLabel2.Name = "IBSLabel2"
      Me.IBSLabel2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
      Me.IBSLabel2.Size = New System.Drawing.Size(132, 25)
      Me.IBSLabel2.TabIndex = 290
      Me.IBSLabel2.Text = "Summe der Löhne"
      Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      '
      'MLN_Label
      '
      Me.MLN_Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.MLN_Label.iBSMerkmal01 = Nothing
      Me.MLN_Label.iBSMerkmal02 = Nothing
      Me.MLN_Label.Location = New System.Drawing.Point(1089, 12)
      Me.MLN_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.MLN_Label.Name = "MLN_Label"
      Me.MLN_Label.RightToLeft = System.Windows.Forms.RightToLeft.Yes
      Me.MLN_Label.Size = New System.Drawing.Size(76, 25)
      Me.MLN_Label.TabIndex = 289
      Me.MLN_Label.Text = "Netto ML1"
      Me.MLN_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
      '
      'UTOOLTIP
      '
      Me.UTOOLTIP.ContainingControl = Me
      '
      'CB_ANZ
      '
      Me.CB_ANZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.CB_ANZ.iBSMerkmal01 = Nothing
      Me.CB_ANZ.iBSMerkmal02 = Nothing
      Me.CB_ANZ.Location = New System.Drawing.Point(8, 888)
      Me.CB_ANZ.Margin = New System.Windows.Forms.Padding(4)
      Me.CB_ANZ.Name = "CB_ANZ"
      Me.CB_ANZ.Size = New System.Drawing.Size(300, 25)
      Me.CB_ANZ.TabIndex = 334
      Me.CB_ANZ.Text = "Anzahl < 1, dann 1 x Stundenlohn"
      UltraToolTipInfo11.ToolTipText = "Aktiviert: Eine Eingabe von < 1,0  im Feld 'Anzahl' bewertet das Ergebnis mit '1 " &
    "x Stundenlohn'."
      UltraToolTipInfo11.ToolTipTitle = "Adresse"
      Me.UTOOLTIP.SetUltraToolTip(Me.CB_ANZ, UltraToolTipInfo11)
      Me.CB_ANZ.UseVisualStyleBackColor = True
      '
      'UPB
      '
      Me.UPB.Location = New System.Drawing.Point(8, 888)
      Me.UPB.Margin = New System.Windows.Forms.Padding(4)
      Me.UPB.Name = "UPB"
      Me.UPB.Size = New System.Drawing.Size(250, 25)
      Me.UPB.TabIndex = 295
      Me.UPB.Text = "[Formatted]"
      '
      'F11
      '
      Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.F11.Location = New System.Drawing.Point(1131, 890)
      Me.F11.Margin = New System.Windows.Forms.Padding(4)
      Me.F11.Name = "F11"
      Me.F11.Size = New System.Drawing.Size(133, 25)
      Me.F11.TabIndex = 333
      Me.F11.Text = "F11: Drucken"
      '
      'KABML220
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
      Me.AutoScroll = True
      Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
      Me.ClientSize = New System.Drawing.Size(1272, 953)
      Me.Controls.Add(Me.CB_ANZ)
      Me.Controls.Add(Me.F11)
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
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "KABML220"
      Me.ShowInTaskbar = True
      Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Mittellohnberechnung"
      Me.Controls.SetChildIndex(Me.mnuPGM, 0)
      Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
      Me.Controls.SetChildIndex(Me.START_GE, 0)
      Me.Controls.SetChildIndex(Me.F7, 0)
      Me.Controls.SetChildIndex(Me.Panel1, 0)
      Me.Controls.SetChildIndex(Me.F8, 0)
      Me.Controls.SetChildIndex(Me.UPB, 0)
      Me.Controls.SetChildIndex(Me.F11, 0)
      Me.Controls.SetChildIndex(Me.CB_ANZ, 0)
      Me.toolstripPGM.ResumeLayout(False)
      Me.toolstripPGM.PerformLayout()
      Me.mnuPGM.ResumeLayout(False)
      Me.mnuPGM.PerformLayout()
      Me.cmnAnzeige.ResumeLayout(False)
      CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
      Me.cnm218.ResumeLayout(False)
      Me.Panel1.ResumeLayout(False)
      Me.SPLITTER_VER.Panel1.ResumeLayout(False)
      Me.SPLITTER_VER.Panel2.ResumeLayout(False)
      CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
      Me.SPLITTER_VER.ResumeLayout(False)
      Me.DRANZ_PANEL.ResumeLayout(False)
      CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.MLEIN, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.H_LNB, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.H_SKB, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ML_B, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.LN_PRO, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ML_N2, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.SK_PRO, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ZLEIN, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
      Me.GB_PROJEKT.ResumeLayout(False)
      CType(Me.SUM_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.ML_N1, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.SUM_ERG, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub

End Class
