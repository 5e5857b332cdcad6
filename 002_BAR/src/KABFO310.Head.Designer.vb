' Head of the designer code: creates the controls the parts and the code use.
' The designer layout of this form is not in the tree: the controls get their names, stand in
' their strips and are placed in rows; the screen's code does the rest.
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
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsm_KASFO080, Me.tsm_Fernwartung, Me.tsmFunktion, Me.tsm_OPTIONEN, Me.tsm_NORM, Me.tsm_TT, Me.tsm_HILFE, Me.tsm_INFO, Me.tsm_FAVI, Me.tsm_NFE, Me.tsm_SCHRIST, Me.tsm_ENDE})
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbHardCopy, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsb_NORM})
        Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE})
        Me.Controls.Add(Me.E02)
        Me.Controls.Add(Me.V01)
        Me.Controls.Add(Me.E01)
        Me.Controls.Add(Me.SPLITTER_VER)
        Me.Controls.Add(Me.RBANZ)
        Me.Controls.Add(Me.R01)
        Me.Controls.Add(Me.R07)
        Me.Controls.Add(Me.V07)
        Me.Controls.Add(Me.E07)
        Me.Controls.Add(Me.R06)
        Me.Controls.Add(Me.R05)
        Me.Controls.Add(Me.R02)
        Me.Controls.Add(Me.R03)
        Me.Controls.Add(Me.R04)
        Me.Controls.Add(Me.R08)
        Me.Controls.Add(Me.V08)
        Me.Controls.Add(Me.E08)
        Me.Controls.Add(Me.CB_REB)
        Me.Controls.Add(Me.FNR)
        Me.Controls.Add(Me.KZ)
        Me.Controls.Add(Me.FAKTOR)
        Me.Controls.Add(Me.KOM_9)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.B_FNR)
        Me.Controls.Add(Me.B_KZ)
        Me.Controls.Add(Me.B_REB)
        Me.Controls.Add(Me.B_KOM_9)
        Me.Controls.Add(Me.B_FAKTOR)
        Me.Controls.Add(Me.B_ADRESSE)
        Me.Controls.Add(Me.ADRESSE)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.F4)
        Me.Controls.Add(Me.PANEL_FOR)
        Me.Controls.Add(Me.GB_FOR)
        Me.Controls.Add(Me.SPLITTER_FOR)
        Me.Controls.Add(Me.FOANZ)
        Me.Controls.Add(Me.PB_FOR)
        Me.Controls.Add(Me.V06)
        Me.Controls.Add(Me.E06)
        Me.Controls.Add(Me.V05)
        Me.Controls.Add(Me.E05)
        Me.Controls.Add(Me.V04)
        Me.Controls.Add(Me.E04)
        Me.Controls.Add(Me.V03)
        Me.Controls.Add(Me.E03)
        Me.Controls.Add(Me.FOR_AUF)
        Me.Controls.Add(Me.V02)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.B_BLATT)
        Me.Controls.Add(Me.BLATT)
        Me.Controls.Add(Me.SPLITTER_HOU)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.toolstripPGM)
        Me.MainMenuStrip = Me.mnuPGM
        Dim x As Integer = 8, y As Integer = 64, h As Integer = 0
        For Each ctl As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Me.E02, Me.V01, Me.E01, Me.SPLITTER_VER, Me.RBANZ, Me.R01, Me.R07, Me.V07, Me.E07, Me.R06, Me.R05, Me.R02, Me.R03, Me.R04, Me.R08, Me.V08, Me.E08, Me.CB_REB, Me.FNR, Me.KZ, Me.FAKTOR, Me.KOM_9, Me.GroupBox3, Me.GroupBox4, Me.B_FNR, Me.B_KZ, Me.B_REB, Me.B_KOM_9, Me.B_FAKTOR, Me.B_ADRESSE, Me.ADRESSE, Me.START_GE, Me.F8, Me.F7, Me.F4, Me.PANEL_FOR, Me.GB_FOR, Me.SPLITTER_FOR, Me.FOANZ, Me.PB_FOR, Me.V06, Me.E06, Me.V05, Me.E05, Me.V04, Me.E04, Me.V03, Me.E03, Me.FOR_AUF, Me.V02, Me.F11, Me.B_BLATT, Me.BLATT, Me.SPLITTER_HOU}
            If x + ctl.Width > 1200 Then x = 8 : y += h + 8 : h = 0
            ctl.Location = New System.Drawing.Point(x, y)
            x += ctl.Width + 8 : h = Math.Max(h, ctl.Height)
        Next
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1216, 720)
        Me.Name = "KABFO310"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
