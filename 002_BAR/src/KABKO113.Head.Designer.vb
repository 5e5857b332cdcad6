' Head of the designer code: creates the controls the parts and the code use.
' The designer layout of this form is not in the tree: the controls get their names, stand in
' their strips and in the containers their names and the screen's code imply, and carry texts.
Partial Class KABKO113

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ZIANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.QUANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.SCHRITTWEITE = New System.Windows.Forms.NumericUpDown()
        Me.tsm_AUF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_PRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Q = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_Z = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsb_EXCEL = New System.Windows.Forms.ToolStripButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SPLITTER_HLI = New System.Windows.Forms.SplitContainer()
        Me.tsm_KOOPT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KAL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MAS = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AUS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_IND = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EP = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_OZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_KOAB_PR = New System.Windows.Forms.ToolStripButton()
        Me.tsb_KOAB_ST = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_AUST = New System.Windows.Forms.ToolStripMenuItem()
        Me.LL_RTFTexte = New combit.Reporting.ListLabel(Me.components)
        Me.RTF_LANG = New combit.Reporting.ListLabelRTFControl()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SOFORT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsb_ZIEL = New System.Windows.Forms.ToolStripButton()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_MARK = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.B_ALLE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.tstb_NN = New System.Windows.Forms.ToolStripTextBox()
        Me.tstb_NNE = New System.Windows.Forms.ToolStripTextBox()
        Me.toolstripPGM = New ToolStrip()
        Me.ToolStripSeparator1 = New ToolStripSeparator()
        Me.tsbHardCopy = New ToolStripButton()
        Me.mnuPGM = New MenuStrip()
        Me.cmnAnzeige = New ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New ToolStripMenuItem()
        Me.EP = New ErrorProvider(Me.components)
        Me.tipFTaste = New ToolTip(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.cnm218 = New ContextMenuStrip(Me.components)
        Me.cnm218_Rechner = New ToolStripMenuItem()
        Me.cnm218_Editor = New ToolStripMenuItem()
        Me.ToolStripSeparator6 = New ToolStripSeparator()
        Me.cnm_CUT = New ToolStripMenuItem()
        Me.cnm_COPY = New ToolStripMenuItem()
        Me.cnm_PASTE = New ToolStripMenuItem()
        Me.ToolStripSeparator9 = New ToolStripSeparator()
        Me.tsmFernwartung = New ToolStripMenuItem()
        Me.tsm_FUNKTIONEN = New ToolStripMenuItem()
        Me.ToolStripSeparator4 = New ToolStripSeparator()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.tsm_NORM = New ToolStripMenuItem()
        Me.tsb_CALC = New ToolStripButton()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.SPLITTER_VLI = New SplitContainer()
        Me.Panel1 = New Panel()
        Me.PRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SPLITTER_HRE = New SplitContainer()
        Me.SPLITTER_VR1 = New SplitContainer()
        Me.GB_Q = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.GB_Z = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.SPLITTER_VR2 = New SplitContainer()
        Me.LANG_Q = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LANG_Z = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_Q = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Q_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Z_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_PROJEKT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.F4 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.SuspendLayout()
        Me.ZIANZ.Name = "ZIANZ"
        Me.QUANZ.Name = "QUANZ"
        Me.F11.Name = "F11"
        Me.SCHRITTWEITE.Name = "SCHRITTWEITE"
        Me.tsm_AUF.Name = "tsm_AUF"
        Me.tsm_PRO.Name = "tsm_PRO"
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.tsm_Q.Name = "tsm_Q"
        Me.tsm_Z.Name = "tsm_Z"
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsb_EXCEL.Name = "tsb_EXCEL"
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_TT.Name = "tsm_TT"
        Me.UPB.Name = "UPB"
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART_EXCEL.Name = "tsm_EXART_EXCEL"
        Me.tsm_EXART_PDF.Name = "tsm_EXART_PDF"
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_08.Name = "tsm_08"
        Me.tsm_09.Name = "tsm_09"
        Me.tsm_10.Name = "tsm_10"
        Me.tsm_11.Name = "tsm_11"
        Me.tsm_12.Name = "tsm_12"
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.OZANZ.Name = "OZANZ"
        Me.SPLITTER_HLI.Name = "SPLITTER_HLI"
        Me.tsm_KOOPT.Name = "tsm_KOOPT"
        Me.tsm_KAL.Name = "tsm_KAL"
        Me.tsm_MAS.Name = "tsm_MAS"
        Me.tsm_AUS.Name = "tsm_AUS"
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.tsm_IND.Name = "tsm_IND"
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.tsm_EP.Name = "tsm_EP"
        Me.tsm_OZ.Name = "tsm_OZ"
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.tsb_KOAB_PR.Name = "tsb_KOAB_PR"
        Me.tsb_KOAB_ST.Name = "tsb_KOAB_ST"
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.tsm_AUST.Name = "tsm_AUST"
        Me.RTF_LANG.Name = "RTF_LANG"
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.tsm_SOFORT.Name = "tsm_SOFORT"
        Me.tsb_ZIEL.Name = "tsb_ZIEL"
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.tsb_MARK.Name = "tsb_MARK"
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.B_ALLE.Name = "B_ALLE"
        Me.tstb_NN.Name = "tstb_NN"
        Me.tstb_NNE.Name = "tstb_NNE"
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.mnuPGM.Name = "mnuPGM"
        Me.cmnAnzeige.Name = "cmnAnzeige"
        Me.tsmiLoeschen.Name = "tsmiLoeschen"
        Me.START_GE.Name = "START_GE"
        Me.cnm218.Name = "cnm218"
        Me.cnm218_Rechner.Name = "cnm218_Rechner"
        Me.cnm218_Editor.Name = "cnm218_Editor"
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_PASTE.Name = "cnm_PASTE"
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.tsmFernwartung.Name = "tsmFernwartung"
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.F8.Name = "F8"
        Me.F7.Name = "F7"
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.F5.Name = "F5"
        Me.F6.Name = "F6"
        Me.F2.Name = "F2"
        Me.F3.Name = "F3"
        Me.F12.Name = "F12"
        Me.SPLITTER_VLI.Name = "SPLITTER_VLI"
        Me.Panel1.Name = "Panel1"
        Me.PRANZ.Name = "PRANZ"
        Me.SPLITTER_HRE.Name = "SPLITTER_HRE"
        Me.SPLITTER_VR1.Name = "SPLITTER_VR1"
        Me.GB_Q.Name = "GB_Q"
        Me.GB_Z.Name = "GB_Z"
        Me.SPLITTER_VR2.Name = "SPLITTER_VR2"
        Me.LANG_Q.Name = "LANG_Q"
        Me.LANG_Z.Name = "LANG_Z"
        Me.ANZ_Q.Name = "ANZ_Q"
        Me.Q_PROJEKT.Name = "Q_PROJEKT"
        Me.Z_PROJEKT.Name = "Z_PROJEKT"
        Me.GB_PROJEKT.Name = "GB_PROJEKT"
        Me.B_SUCH.Name = "B_SUCH"
        Me.SUEIN.Name = "SUEIN"
        Me.F4.Name = "F4"
        ' The texts say what each handler does, in the form the other screens give the same names;
        ' tsm_EXCEL's and tsb_ZIEL's are those the code itself sets. The menus hold their items as
        ' the handlers' ShowDropDown calls imply (tsm_OPTIONEN > tsm_GRAD, tsm_EXART; tsm_KOOPT).
        Me.F2.Text = "F2: Projekte"
        Me.F3.Text = "F3"
        Me.F4.Text = "F4"
        Me.F5.Text = "F5: Markierte -->Ziel"
        Me.F6.Text = "F6: Quellpositionen"
        Me.F7.Text = "F7: Ende"
        Me.F8.Text = "F8: Einlesen"
        Me.F11.Text = "F11: Nummerierung Aus"
        Me.F12.Text = "F12: Nummerierung Ein"
        Me.START_GE.Text = "Gesamt"
        Me.B_SUCH.Text = "Suchen"
        Me.B_ALLE.Text = "Alle"
        Me.tipFTaste.SetToolTip(Me.SCHRITTWEITE, "Um diese Schrittweite wird die Positionsnummer erhöht")
        ' The step starts at 1: a step of 0 numbers every position 0.
        Me.SCHRITTWEITE.Minimum = 1
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        Me.tsm_EXCEL.Text = "Export --> Excel|PDF"
        Me.tsm_EXCEL.ToolTipText = "Die Zielpositionen werden nach Excel und/oder nach PDF ausgegeben."
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        Me.tsm_AUF.Text = "&Aufsetzen mit..."
        Me.tsm_PRO.Text = "Projektwechsel"
        Me.tsm_Q.Text = "Quellpositionen"
        Me.tsm_Z.Text = "Zielpositionen"
        Me.tsm_KOOPT.Text = "&Kopieroptionen"
        Me.tsm_KAL.Text = "Mit Kalkulationsdaten"
        Me.tsm_MAS.Text = "Mit Mengenermittlungsdaten"
        Me.tsm_AUS.Text = "Mit Ausschreibungsdaten"
        Me.tsm_EP.Text = "EP's nicht übernehmen"
        Me.tsm_EP.ToolTipText = "Aktiviert: Die EP's der Zielpositionen werden auf 0 gesetzt."
        Me.tsm_OZ.Text = "Original OZ beibehalten"
        Me.tsm_AUST.Text = "Automatische Stufennummernübernahme"
        Me.tsm_IND.Text = "Mit Positionsnummer Index"
        Me.tsm_OPTIONEN.Text = "&Optionen"
        Me.tsm_SOFORT.Text = "Markierte Quellposition sofort übernehmen"
        Me.tsm_SOFORT.ToolTipText = "Aktiviert: Eine per Klick markierte Quellposition wird sofort in die Zielpositionen übernommen."
        Me.tsm_EXART.Text = "Exportart"
        Me.tsm_EXART_EXCEL.Text = "Excel"
        Me.tsm_EXART_PDF.Text = "PDF"
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        Me.tsm_GRAD.Text = "Schriftgrad [Export]"
        Me.tsm_08.Text = "8 Punkte"
        Me.tsm_09.Text = "9 Punkte"
        Me.tsm_10.Text = "10 Punkte"
        Me.tsm_11.Text = "11 Punkte"
        Me.tsm_12.Text = "12 Punkte"
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        Me.tsm_TT.Text = "Tooltips anzeigen"
        Me.tsm_HILFE.Text = "?"
        Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        Me.tsm_FAVI.Text = "Fernwartung"
        Me.tsmFernwartung.Text = "Fernwartung"
        Me.tsmiLoeschen.Text = "Satz löschen"
        Me.cnm218_Rechner.Text = "Rechner"
        Me.cnm218_Editor.Text = "Editor"
        Me.cnm_CUT.Text = "Ausschneiden"
        Me.cnm_COPY.Text = "Kopieren"
        Me.cnm_PASTE.Text = "Einfügen"
        Me.tsb_EXCEL.Text = "Excel"
        Me.tsb_EXCEL.ToolTipText = "Übergabe der Zielpositionen nach Excel."
        Me.tsb_KOAB_PR.Text = "Kostenabgleich Positionen"
        Me.tsb_KOAB_PR.ToolTipText = "Kostenabgleich: Zielpositionen mit Quellpositionen."
        Me.tsb_KOAB_ST.Text = "Kostenabgleich Stufen"
        Me.tsb_KOAB_ST.ToolTipText = "Kostenabgleich zweier markierter Stufen [Los/Titel]: die erste ist die Quelle."
        Me.tsb_ZIEL.Text = "Vorhandene Zielpositionen ausblenden"
        Me.tsb_NORM.Text = "Maske normieren"
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        Me.tsb_MARK.Text = "Markieren/Demarkieren"
        Me.tsb_MARK.ToolTipText = "Alle Quellpositionen markieren oder demarkieren"
        Me.tstb_NN.Text = "Nachtrag Nr."
        Me.tstb_NNE.ToolTipText = "Nachtragsnummer (1,2,...,99) der Zielpositionen"
        Me.tsbHardCopy.Text = "Hardcopy"
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        Me.tsb_CALC.Text = "Rechner"
        ' The options a click switches, as their handlers and the copy read them from Checked.
        For Each item As System.Windows.Forms.ToolStripMenuItem In New System.Windows.Forms.ToolStripMenuItem() {Me.tsm_KAL, Me.tsm_MAS, Me.tsm_AUS, Me.tsm_EP, Me.tsm_OZ, Me.tsm_AUST, Me.tsm_IND, Me.tsm_SOFORT, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.tsm_QUER, Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12, Me.tsm_SW, Me.tsm_SCHRIST, Me.tsm_TT}
            item.CheckOnClick = True
        Next
        Me.tsb_ZIEL.CheckOnClick = True
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_NORM, Me.ToolStripSeparator3, Me.tsm_ENDE})
        Me.tsm_AUF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PRO, Me.tsm_Q, Me.tsm_Z})
        Me.tsm_KOOPT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_KAL, Me.tsm_MAS, Me.tsm_AUS, Me.ToolStripSeparator5, Me.tsm_EP, Me.ToolStripSeparator7, Me.tsm_OZ, Me.tsm_AUST, Me.tsm_IND})
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator8, Me.tsm_QUER})
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_SOFORT, Me.ToolStripSeparator10, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator11, Me.tsm_SCHRIST, Me.tsm_TT})
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator12, Me.tsm_FAVI})
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_AUF, Me.tsm_KOOPT, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_EXCEL, Me.tsb_KOAB_PR, Me.tsb_KOAB_ST, Me.tsb_ZIEL, Me.tsb_NORM, Me.tsb_MARK, Me.tstb_NN, Me.tstb_NNE, Me.tsbHardCopy, Me.tsb_CALC})
        Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        ' Panel1 holds the screen's splitters: left the projects (PRANZ) over the position tree
        ' (OZANZ), right the source (QUANZ) beside the target (ZIANZ) over their long texts.
        Me.SPLITTER_VLI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HLI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HLI.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SPLITTER_HRE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HRE.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SPLITTER_VR1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_VR2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GB_PROJEKT.Dock = System.Windows.Forms.DockStyle.Top
        Me.GB_PROJEKT.Height = 56
        Me.GB_Q.Dock = System.Windows.Forms.DockStyle.Top
        Me.GB_Q.Height = 56
        Me.GB_Z.Dock = System.Windows.Forms.DockStyle.Top
        Me.GB_Z.Height = 56
        Me.LANG_Q.Multiline = True
        Me.LANG_Q.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LANG_Z.Multiline = True
        Me.LANG_Z.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QUANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ZIANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTF_LANG.Visible = False
        Me.SUEIN.SetBounds(8, 24, 200, 21)
        Me.B_SUCH.SetBounds(216, 23, 60, 23)
        Me.B_ALLE.SetBounds(284, 23, 60, 23)
        Me.GB_PROJEKT.Controls.AddRange(New System.Windows.Forms.Control() {Me.SUEIN, Me.B_SUCH, Me.B_ALLE})
        Me.Q_PROJEKT.SetBounds(8, 24, 320, 21)
        Me.ANZ_Q.SetBounds(336, 24, 80, 21)
        Me.GB_Q.Controls.AddRange(New System.Windows.Forms.Control() {Me.Q_PROJEKT, Me.ANZ_Q})
        Me.Z_PROJEKT.SetBounds(8, 24, 320, 21)
        Me.GB_Z.Controls.Add(Me.Z_PROJEKT)
        Me.SPLITTER_HLI.Panel1.Controls.Add(Me.PRANZ)
        Me.SPLITTER_HLI.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.OZANZ, Me.RTF_LANG})
        Me.SPLITTER_VLI.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.SPLITTER_HLI, Me.GB_PROJEKT})
        Me.SPLITTER_VR1.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.QUANZ, Me.GB_Q})
        Me.SPLITTER_VR1.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.ZIANZ, Me.GB_Z})
        Me.SPLITTER_VR2.Panel1.Controls.Add(Me.LANG_Q)
        Me.SPLITTER_VR2.Panel2.Controls.Add(Me.LANG_Z)
        Me.SPLITTER_HRE.Panel1.Controls.Add(Me.SPLITTER_VR1)
        Me.SPLITTER_HRE.Panel2.Controls.Add(Me.SPLITTER_VR2)
        Me.SPLITTER_VLI.Panel2.Controls.Add(Me.SPLITTER_HRE)
        Me.Panel1.Controls.Add(Me.SPLITTER_VLI)
        Me.Panel1.SetBounds(0, 57, 1272, 828)
        Me.Panel1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Controls.Add(Me.Panel1)
        ' The step width and the function keys stand in a row below it; the progress bar, shown
        ' only while a run lasts, at the right of the menu line.
        Me.UPB.SetBounds(1014, 2, 250, 20)
        Me.UPB.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Controls.Add(Me.UPB)
        Me.SCHRITTWEITE.Width = 60
        Dim x As Integer = 8
        For Each ctl As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Me.SCHRITTWEITE, Me.START_GE, Me.F2, Me.F3, Me.F4, Me.F5, Me.F6, Me.F7, Me.F8, Me.F11, Me.F12}
            ' Wide enough for the key's text in the bold font it takes under the mouse.
            If TypeOf ctl Is CYLARIA.ENTW.iBS.iBSButton Then ctl.Width = Math.Max(80, System.Windows.Forms.TextRenderer.MeasureText(ctl.Text, New System.Drawing.Font(ctl.Font, System.Drawing.FontStyle.Bold)).Width + 12)
            ctl.Location = New System.Drawing.Point(x, 890)
            ctl.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
            Me.Controls.Add(ctl)
            x += ctl.Width + 4
        Next
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.MainMenuStrip = Me.mnuPGM
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1272, 951)
        Me.Name = "KABKO113"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
