' Head of the designer code: creates the controls the parts and the code use.
' The designer layout of this form is not in the tree: the controls get their names, stand in
' their strips and in the containers their names and the screen's code imply, and carry texts.
Partial Class KABFO310

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.E02 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.V01 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.E01 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KASFO080 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.RBANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.R01 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.R07 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.V07 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.E07 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.R06 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.R05 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.R02 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.R03 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.R04 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.R08 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.V08 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.E08 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.CB_REB = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.FNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.FAKTOR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KOM_9 = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.B_FNR = New Infragistics.Win.Misc.UltraButton()
        Me.B_KZ = New Infragistics.Win.Misc.UltraButton()
        Me.B_REB = New Infragistics.Win.Misc.UltraButton()
        Me.B_KOM_9 = New Infragistics.Win.Misc.UltraButton()
        Me.B_FAKTOR = New Infragistics.Win.Misc.UltraButton()
        Me.B_ADRESSE = New Infragistics.Win.Misc.UltraButton()
        Me.ADRESSE = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.cnm218 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cnm218_Rechner = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm218_Editor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cnm_CUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm_COPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.cnm_PASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_Fernwartung = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.F4 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.PANEL_FOR = New Panel()
        Me.GB_FOR = New Infragistics.Win.Misc.UltraGroupBox()
        Me.SPLITTER_FOR = New SplitContainer()
        Me.FOANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.PB_FOR = New PictureBox()
        Me.V06 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.E06 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.V05 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.E05 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.V04 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.E04 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.V03 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.E03 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.FOR_AUF = New Infragistics.Win.Misc.UltraButton()
        Me.V02 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.tsm_NFE = New ToolStripMenuItem()
        Me.B_BLATT = New Infragistics.Win.Misc.UltraButton()
        Me.BLATT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.SPLITTER_HOU = New System.Windows.Forms.SplitContainer()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.SuspendLayout()
        Me.E02.Name = "E02"
        Me.V01.Name = "V01"
        Me.E01.Name = "E01"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_KASFO080.Name = "tsm_KASFO080"
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        Me.RBANZ.Name = "RBANZ"
        Me.R01.Name = "R01"
        Me.R07.Name = "R07"
        Me.V07.Name = "V07"
        Me.E07.Name = "E07"
        Me.R06.Name = "R06"
        Me.R05.Name = "R05"
        Me.R02.Name = "R02"
        Me.R03.Name = "R03"
        Me.R04.Name = "R04"
        Me.R08.Name = "R08"
        Me.V08.Name = "V08"
        Me.E08.Name = "E08"
        Me.CB_REB.Name = "CB_REB"
        Me.FNR.Name = "FNR"
        Me.KZ.Name = "KZ"
        Me.FAKTOR.Name = "FAKTOR"
        Me.KOM_9.Name = "KOM_9"
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox4.Name = "GroupBox4"
        Me.B_FNR.Name = "B_FNR"
        Me.B_KZ.Name = "B_KZ"
        Me.B_REB.Name = "B_REB"
        Me.B_KOM_9.Name = "B_KOM_9"
        Me.B_FAKTOR.Name = "B_FAKTOR"
        Me.B_ADRESSE.Name = "B_ADRESSE"
        Me.ADRESSE.Name = "ADRESSE"
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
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
        Me.tsm_Fernwartung.Name = "tsm_Fernwartung"
        Me.tsmFunktion.Name = "tsmFunktion"
        Me.F8.Name = "F8"
        Me.F7.Name = "F7"
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.F4.Name = "F4"
        Me.PANEL_FOR.Name = "PANEL_FOR"
        Me.GB_FOR.Name = "GB_FOR"
        Me.SPLITTER_FOR.Name = "SPLITTER_FOR"
        Me.FOANZ.Name = "FOANZ"
        Me.PB_FOR.Name = "PB_FOR"
        Me.V06.Name = "V06"
        Me.E06.Name = "E06"
        Me.V05.Name = "V05"
        Me.E05.Name = "E05"
        Me.V04.Name = "V04"
        Me.E04.Name = "E04"
        Me.V03.Name = "V03"
        Me.E03.Name = "E03"
        Me.FOR_AUF.Name = "FOR_AUF"
        Me.V02.Name = "V02"
        Me.F11.Name = "F11"
        Me.tsm_NFE.Name = "tsm_NFE"
        Me.B_BLATT.Name = "B_BLATT"
        Me.BLATT.Name = "BLATT"
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.SPLITTER_HOU.Name = "SPLITTER_HOU"
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        ' The texts each key, button and menu item has on the other screens, or what its handler does;
        ' F7's is the one its handler compares and sets back.
        Me.START_GE.Text = "Gesamt"
        Me.F4.Text = "F4: Ausblenden"
        Me.F7.Text = "F7: Ende"
        Me.F8.Text = "F8: OK"
        Me.F11.Text = "F11: Adr.+1"
        Me.B_BLATT.Text = "Blatt"
        Me.B_ADRESSE.Text = "Adresse"
        Me.B_REB.Text = "REB"
        Me.CB_REB.Text = "REB Formeln"
        Me.B_FNR.Text = "Fnr."
        Me.B_KZ.Text = "Kz"
        Me.B_KOM_9.Text = "Kommentar"
        Me.B_FAKTOR.Text = "Faktor"
        Me.tsbHardCopy.Text = "Hardcopy"
        Me.tsb_CALC.Text = "Rechner"
        Me.tsb_EDITOR.Text = "Editor"
        Me.tsb_NORM.Text = "Maske normieren"
        Me.tsm_PROGRAMME.Text = "&Programme"
        Me.tsm_KASFO080.Text = "080 &Formeln"
        Me.tsmFunktion.Text = "&Funktionen"
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_OPTIONEN.Text = "&Optionen"
        Me.tsm_NFE.Text = "Nach der Auswahl: Ausblenden"
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_TT.Text = "Tooltips anzeigen"
        Me.tsm_HILFE.Text = "?"
        Me.tsm_INFO.Text = "Info"
        Me.tsm_FAVI.Text = "Fernwartung"
        Me.cnm218_Rechner.Text = "Rechner"
        Me.cnm218_Editor.Text = "Editor"
        Me.cnm_CUT.Text = "Ausschneiden"
        Me.cnm_COPY.Text = "Kopieren"
        Me.cnm_PASTE.Text = "Einfügen"
        Me.tsm_Fernwartung.Text = "Fernwartung"
        Me.tsmiLoeschen.Text = "Satz löschen"
        ' tsm_NFE, tsm_SCHRIST and tsm_TT are options: F8, L_SCHRIST and tsm_TT_Click read them as checked.
        For Each tsm As System.Windows.Forms.ToolStripMenuItem In New System.Windows.Forms.ToolStripMenuItem() {Me.tsm_NFE, Me.tsm_SCHRIST, Me.tsm_TT}
            tsm.CheckOnClick = True
        Next
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbHardCopy, Me.ToolStripSeparator1, Me.tsb_CALC, Me.tsb_EDITOR, Me.ToolStripSeparator2, Me.tsb_NORM})
        Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsm_Fernwartung})
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_KASFO080})
        Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_NORM, Me.ToolStripSeparator5, Me.tsm_ENDE})
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_NFE, Me.ToolStripSeparator7, Me.tsm_SCHRIST, Me.tsm_TT})
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator8, Me.tsm_FAVI})
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsmFunktion, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        ' PANEL_FOR holds the splitters: left the REB formulas (RBANZ) over the own ones (FOANZ),
        ' right the entry line, each field under its caption button, over the formula's variables
        ' (V name, E value, R operator) with the formula text (FOR_AUF) and its picture in GB_FOR.
        Me.PANEL_FOR.SetBounds(0, 57, 732, 727)
        Me.PANEL_FOR.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ' The splitters get here the frame L_HOLE_VG gives them: given first there, once the windows
        ' exist, Mono makes their panels anew and leaves the old windows standing behind the fields.
        For Each splitter As System.Windows.Forms.SplitContainer In New System.Windows.Forms.SplitContainer() {Me.SPLITTER_VER, Me.SPLITTER_FOR, Me.SPLITTER_HOU}
            splitter.Dock = System.Windows.Forms.DockStyle.Fill
            splitter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Next
        Me.SPLITTER_FOR.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SPLITTER_HOU.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.PANEL_FOR.Controls.Add(Me.SPLITTER_VER)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SPLITTER_FOR)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.SPLITTER_HOU)
        Me.RBANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_FOR.Panel1.Controls.Add(Me.RBANZ)
        Me.FOANZ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_FOR.Panel2.Controls.Add(Me.FOANZ)
        Me.B_BLATT.SetBounds(8, 3, 80, 25)
        Me.BLATT.SetBounds(8, 28, 80, 25)
        Me.B_ADRESSE.SetBounds(88, 3, 80, 25)
        Me.ADRESSE.SetBounds(88, 28, 80, 25)
        Me.B_REB.SetBounds(168, 3, 120, 25)
        Me.CB_REB.SetBounds(168, 28, 120, 25)
        Me.B_FNR.SetBounds(288, 3, 40, 25)
        Me.FNR.SetBounds(288, 28, 40, 25)
        Me.B_KZ.SetBounds(8, 56, 40, 25)
        Me.KZ.SetBounds(8, 81, 40, 25)
        Me.B_KOM_9.SetBounds(48, 56, 120, 25)
        Me.KOM_9.SetBounds(48, 81, 120, 25)
        Me.B_FAKTOR.SetBounds(168, 56, 80, 25)
        Me.FAKTOR.SetBounds(168, 81, 80, 25)
        Me.GroupBox3.SetBounds(8, 116, 352, 2)
        Me.SPLITTER_HOU.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.B_BLATT, Me.BLATT, Me.B_ADRESSE, Me.ADRESSE, Me.B_REB, Me.CB_REB, Me.B_FNR, Me.FNR, Me.B_KZ, Me.KZ, Me.B_KOM_9, Me.KOM_9, Me.B_FAKTOR, Me.FAKTOR, Me.GroupBox3})
        Me.GB_FOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HOU.Panel2.Controls.Add(Me.GB_FOR)
        Me.FOR_AUF.SetBounds(8, 20, 352, 25)
        Me.GB_FOR.Controls.Add(Me.FOR_AUF)
        Dim zeile As Integer = 0
        For Each variable As System.Windows.Forms.Control() In New System.Windows.Forms.Control()() {New System.Windows.Forms.Control() {Me.V01, Me.E01, Me.R01}, New System.Windows.Forms.Control() {Me.V02, Me.E02, Me.R02}, New System.Windows.Forms.Control() {Me.V03, Me.E03, Me.R03}, New System.Windows.Forms.Control() {Me.V04, Me.E04, Me.R04}, New System.Windows.Forms.Control() {Me.V05, Me.E05, Me.R05}, New System.Windows.Forms.Control() {Me.V06, Me.E06, Me.R06}, New System.Windows.Forms.Control() {Me.V07, Me.E07, Me.R07}, New System.Windows.Forms.Control() {Me.V08, Me.E08, Me.R08}}
            variable(0).SetBounds(8, 50 + zeile * 27, 120, 25)
            variable(1).SetBounds(132, 50 + zeile * 27, 120, 25)
            variable(2).SetBounds(256, 50 + zeile * 27, 40, 25)
            Me.GB_FOR.Controls.AddRange(variable)
            zeile += 1
        Next
        Me.GroupBox4.SetBounds(8, 268, 352, 2)
        Me.PB_FOR.SetBounds(8, 276, 352, 280)
        Me.PB_FOR.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.GB_FOR.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox4, Me.PB_FOR})
        Me.Controls.Add(Me.PANEL_FOR)
        ' The function keys stand in a row below it.
        Dim x As Integer = 4
        For Each ctl As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Me.START_GE, Me.F4, Me.F7, Me.F8, Me.F11}
            ctl.SetBounds(x, 790, 140, 25)
            ctl.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
            Me.Controls.Add(ctl)
            x += 144
        Next
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.MainMenuStrip = Me.mnuPGM
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(732, 853)
        Me.Name = "KABFO310"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
