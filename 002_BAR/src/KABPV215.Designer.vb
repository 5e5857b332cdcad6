Imports System.ComponentModel

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinProgressBar
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors

Imports CYLARIA.ENTW.iBS

Partial Class KABPV215
       Inherits CYLARIA.ENTW.iBS.iBSForm

       'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
       'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
       'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
       <System.Diagnostics.DebuggerStepThrough()>
       Private Sub InitializeComponent()
           Me.components = New System.ComponentModel.Container()
           Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABPV215))
           Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die eingegebenen Zuschläge werden in das Projekt und die Positionen übernommen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
           Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
           Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktuelle Position", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
           Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
           Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
           Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Löschen der markierten Variablen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
           Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
           Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
           Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
           Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
           Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
           Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
           Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
           Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
           Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
           Me.mnuPGM = New System.Windows.Forms.MenuStrip()
           Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
           Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
           Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
           Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
           Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
           Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
           Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
           Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
           Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
           Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
           Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
           Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
           Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
           Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
           Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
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
           Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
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
           Me.A_OZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
           Me.PVEIN = New CYLARIA.ENTW.iBS.iBSuGrid()
           Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
           Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
           Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
           Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
           Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
           Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
           Me.toolstripPGM.SuspendLayout()
           Me.mnuPGM.SuspendLayout()
           Me.cmnAnzeige.SuspendLayout()
           CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
           Me.cnm218.SuspendLayout()
           Me.Panel1.SuspendLayout()
           CType(Me.A_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
           CType(Me.PVEIN, System.ComponentModel.ISupportInitialize).BeginInit()
           Me.SuspendLayout()
           '
           'toolstripPGM
           '
           Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
           Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsb_CALC, Me.ToolStripSeparator15, Me.tsb_EDITOR, Me.ToolStripSeparator16, Me.tsbHardCopy, Me.ToolStripSeparator7, Me.tsb_NORM})
           Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
           Me.toolstripPGM.Name = "toolstripPGM"
           Me.toolstripPGM.Size = New System.Drawing.Size(1187, 25)
           Me.toolstripPGM.TabIndex = 126
           '
           'ToolStripSeparator14
           '
           Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
           Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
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
           'ToolStripSeparator15
           '
           Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
           Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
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
           'ToolStripSeparator16
           '
           Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
           Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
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
           Me.mnuPGM.Size = New System.Drawing.Size(1187, 28)
           Me.mnuPGM.TabIndex = 9
           Me.mnuPGM.Text = "MenuStrip1"
           '
           'tsm_FUNKTIONEN
           '
           Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator11, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_NORM, Me.ToolStripSeparator12, Me.tsm_ENDE, Me.ToolStripSeparator10})
           Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
           Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
           Me.tsm_FUNKTIONEN.Text = "Funktionen"
           Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
           '
           'ToolStripSeparator11
           '
           Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
           Me.ToolStripSeparator11.Size = New System.Drawing.Size(236, 6)
           '
           'tsm_EXCEL
           '
           Me.tsm_EXCEL.Image = CType(resources.GetObject("tsm_EXCEL.Image"), System.Drawing.Image)
           Me.tsm_EXCEL.Name = "tsm_EXCEL"
           Me.tsm_EXCEL.Size = New System.Drawing.Size(239, 24)
           Me.tsm_EXCEL.Text = "Export --> Excel|PDF"
           '
           'ToolStripSeparator2
           '
           Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
           Me.ToolStripSeparator2.Size = New System.Drawing.Size(236, 6)
           '
           'tsm_NORM
           '
           Me.tsm_NORM.Name = "tsm_NORM"
           Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
           Me.tsm_NORM.Size = New System.Drawing.Size(239, 24)
           Me.tsm_NORM.Text = "Maske normieren"
           Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
           '
           'ToolStripSeparator12
           '
           Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
           Me.ToolStripSeparator12.Size = New System.Drawing.Size(236, 6)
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
           'ToolStripSeparator10
           '
           Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
           Me.ToolStripSeparator10.Size = New System.Drawing.Size(236, 6)
           '
           'tsm_OPTIONEN
           '
           Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator8})
           Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
           Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
           Me.tsm_OPTIONEN.Text = "Optionen"
           '
           'ToolStripSeparator13
           '
           Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
           Me.ToolStripSeparator13.Size = New System.Drawing.Size(225, 6)
           '
           'tsm_EXART
           '
           Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator17, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator18})
           Me.tsm_EXART.Name = "tsm_EXART"
           Me.tsm_EXART.Size = New System.Drawing.Size(228, 24)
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
           'ToolStripSeparator8
           '
           Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
           Me.ToolStripSeparator8.Size = New System.Drawing.Size(225, 6)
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
           Me.F8.Location = New System.Drawing.Point(902, 640)
           Me.F8.Margin = New System.Windows.Forms.Padding(4)
           Me.F8.Name = "F8"
           Me.F8.Size = New System.Drawing.Size(133, 25)
           Me.F8.TabIndex = 820
           Me.F8.Text = "F8:  OK"
           UltraToolTipInfo3.ToolTipText = "Die eingegebenen Zuschläge werden in das Projekt und die Positionen übernommen"
           Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo3)
           Me.F8.UseVisualStyleBackColor = False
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
           Me.START_GE.Location = New System.Drawing.Point(344, 938)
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
           Me.F7.Location = New System.Drawing.Point(769, 640)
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
           Me.Panel1.Controls.Add(Me.A_OZ)
           Me.Panel1.Controls.Add(Me.PVEIN)
           Me.Panel1.Location = New System.Drawing.Point(0, 52)
           Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
           Me.Panel1.Name = "Panel1"
           Me.Panel1.Size = New System.Drawing.Size(1183, 582)
           Me.Panel1.TabIndex = 295
           '
           'A_OZ
           '
           Me.A_OZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
           Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
           Appearance17.BackColor = System.Drawing.Color.White
           Appearance17.Cursor = System.Windows.Forms.Cursors.Arrow
           Me.A_OZ.Appearance = Appearance17
           Me.A_OZ.AutoSize = False
           Me.A_OZ.BackColor = System.Drawing.Color.White
           Me.A_OZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
           Me.A_OZ.iBSAutoSelect = False
           Me.A_OZ.iBSFNr = 0
           Me.A_OZ.iBSMerkmal01 = Nothing
           Me.A_OZ.iBSMerkmal02 = Nothing
           Me.A_OZ.iBSPruefStatus = Nothing
           Me.A_OZ.iBSSMOD_ok = False
           Me.A_OZ.Location = New System.Drawing.Point(7, 4)
           Me.A_OZ.Margin = New System.Windows.Forms.Padding(4)
           Me.A_OZ.Name = "A_OZ"
           Me.A_OZ.ReadOnly = True
           Me.A_OZ.Size = New System.Drawing.Size(1172, 25)
           Me.A_OZ.TabIndex = 284
           Me.A_OZ.Text = " "
           UltraToolTipInfo1.ToolTipText = "Aktuelle Position"
           Me.UTOOLTIP.SetUltraToolTip(Me.A_OZ, UltraToolTipInfo1)
           '
           'PVEIN
           '
           Me.PVEIN.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
           Or System.Windows.Forms.AnchorStyles.Left) _
           Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
           Appearance18.BackColor = System.Drawing.SystemColors.Window
           Appearance18.BorderColor = System.Drawing.SystemColors.InactiveCaption
           Me.PVEIN.DisplayLayout.Appearance = Appearance18
           Me.PVEIN.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
           Me.PVEIN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
           Appearance1.BackColor = System.Drawing.SystemColors.ActiveBorder
           Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
           Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
           Appearance1.BorderColor = System.Drawing.SystemColors.Window
           Me.PVEIN.DisplayLayout.GroupByBox.Appearance = Appearance1
           Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
           Me.PVEIN.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2
           Me.PVEIN.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
           Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
           Appearance3.BackColor2 = System.Drawing.SystemColors.Control
           Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
           Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
           Me.PVEIN.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
           Me.PVEIN.DisplayLayout.MaxColScrollRegions = 1
           Me.PVEIN.DisplayLayout.MaxRowScrollRegions = 1
           Appearance4.BackColor = System.Drawing.SystemColors.Window
           Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
           Me.PVEIN.DisplayLayout.Override.ActiveCellAppearance = Appearance4
           Appearance5.BackColor = System.Drawing.SystemColors.Highlight
           Appearance5.ForeColor = System.Drawing.SystemColors.HighlightText
           Me.PVEIN.DisplayLayout.Override.ActiveRowAppearance = Appearance5
           Me.PVEIN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
           Me.PVEIN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
           Appearance6.BackColor = System.Drawing.SystemColors.Window
           Me.PVEIN.DisplayLayout.Override.CardAreaAppearance = Appearance6
           Appearance7.BorderColor = System.Drawing.Color.Silver
           Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
           Me.PVEIN.DisplayLayout.Override.CellAppearance = Appearance7
           Me.PVEIN.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
           Me.PVEIN.DisplayLayout.Override.CellPadding = 0
           Appearance8.BackColor = System.Drawing.SystemColors.Control
           Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
           Appearance8.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
           Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
           Appearance8.BorderColor = System.Drawing.SystemColors.Window
           Me.PVEIN.DisplayLayout.Override.GroupByRowAppearance = Appearance8
           Appearance9.TextHAlignAsString = "Left"
           Me.PVEIN.DisplayLayout.Override.HeaderAppearance = Appearance9
           Me.PVEIN.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
           Me.PVEIN.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
           Appearance10.BackColor = System.Drawing.SystemColors.Window
           Appearance10.BorderColor = System.Drawing.Color.Silver
           Me.PVEIN.DisplayLayout.Override.RowAppearance = Appearance10
           Me.PVEIN.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
           Appearance11.BackColor = System.Drawing.SystemColors.ControlLight
           Me.PVEIN.DisplayLayout.Override.TemplateAddRowAppearance = Appearance11
           Me.PVEIN.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
           Me.PVEIN.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
           Me.PVEIN.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
           Me.PVEIN.iBSHilfe_Einsprung = Nothing
           Me.PVEIN.iBSMerkmal01 = Nothing
           Me.PVEIN.iBSMerkmal02 = Nothing
           Me.PVEIN.Location = New System.Drawing.Point(7, 30)
           Me.PVEIN.Margin = New System.Windows.Forms.Padding(4)
           Me.PVEIN.Name = "PVEIN"
           Me.PVEIN.Size = New System.Drawing.Size(1176, 551)
           Me.PVEIN.TabIndex = 283
           '
           'UTOOLTIP
           '
           Me.UTOOLTIP.ContainingControl = Me
           '
           'F12
           '
           Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
           Me.F12.Image = Global.BAR.My.Resources.Resources.trash_161
           Me.F12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
           Me.F12.Location = New System.Drawing.Point(1035, 640)
           Me.F12.Margin = New System.Windows.Forms.Padding(4)
           Me.F12.Name = "F12"
           Me.F12.Size = New System.Drawing.Size(140, 25)
           Me.F12.TabIndex = 822
           Me.F12.Text = "F12: Löschen"
           UltraToolTipInfo2.ToolTipText = "Löschen der markierten Variablen."
           Me.UTOOLTIP.SetUltraToolTip(Me.F12, UltraToolTipInfo2)
           Me.F12.UseVisualStyleBackColor = True
           '
           'UPB
           '
           Me.UPB.Location = New System.Drawing.Point(7, 640)
           Me.UPB.Margin = New System.Windows.Forms.Padding(4)
           Me.UPB.Name = "UPB"
           Me.UPB.Size = New System.Drawing.Size(250, 25)
           Me.UPB.TabIndex = 821
           Me.UPB.Text = "[Formatted]"
           '
           'ToolStripSeparator17
           '
           Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
           Me.ToolStripSeparator17.Size = New System.Drawing.Size(220, 6)
           '
           'ToolStripSeparator18
           '
           Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
           Me.ToolStripSeparator18.Size = New System.Drawing.Size(220, 6)
           '
           'KABPV215
           '
           Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
           Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
           Me.AutoScroll = True
           Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
           Me.ClientSize = New System.Drawing.Size(1187, 703)
           Me.Controls.Add(Me.F12)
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
           Me.Name = "KABPV215"
           Me.ShowInTaskbar = True
           Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
           Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
           Me.Text = "KABPV215 - Positionsvariablen"
           Me.Controls.SetChildIndex(Me.mnuPGM, 0)
           Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
           Me.Controls.SetChildIndex(Me.START_GE, 0)
           Me.Controls.SetChildIndex(Me.F7, 0)
           Me.Controls.SetChildIndex(Me.Panel1, 0)
           Me.Controls.SetChildIndex(Me.F8, 0)
           Me.Controls.SetChildIndex(Me.UPB, 0)
           Me.Controls.SetChildIndex(Me.F12, 0)
           Me.toolstripPGM.ResumeLayout(False)
           Me.toolstripPGM.PerformLayout()
           Me.mnuPGM.ResumeLayout(False)
           Me.mnuPGM.PerformLayout()
           Me.cmnAnzeige.ResumeLayout(False)
           CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
           Me.cnm218.ResumeLayout(False)
           Me.Panel1.ResumeLayout(False)
           CType(Me.A_OZ, System.ComponentModel.ISupportInitialize).EndInit()
           CType(Me.PVEIN, System.ComponentModel.ISupportInitialize).EndInit()
           Me.ResumeLayout(False)
           Me.PerformLayout()

       End Sub

   End Class
