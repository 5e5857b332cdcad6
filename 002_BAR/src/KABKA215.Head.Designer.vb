' Head of the designer code: creates the controls the parts and the code use.
' The designer layout of this form is not in the tree: the controls get their names, stand in
' their strips and in the containers their names and the screen's code imply.
Partial Class KABKA215

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.tsmFernwartung = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.SPLITTER_VLI = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_HRE = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_VR1 = New System.Windows.Forms.SplitContainer()
        Me.GB_Q = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.GB_Z = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.SPLITTER_VR2 = New System.Windows.Forms.SplitContainer()
        Me.LANG_Q = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LANG_Z = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Q_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.Z_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_PROJEKT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.ZPANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.QPANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_QP = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.GB_ZP = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.GB_PR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.tsm_REF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ZEP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.SuspendLayout()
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
        Me.SPLITTER_VLI.Name = "SPLITTER_VLI"
        Me.SPLITTER_HRE.Name = "SPLITTER_HRE"
        Me.SPLITTER_VR1.Name = "SPLITTER_VR1"
        Me.GB_Q.Name = "GB_Q"
        Me.GB_Z.Name = "GB_Z"
        Me.SPLITTER_VR2.Name = "SPLITTER_VR2"
        Me.LANG_Q.Name = "LANG_Q"
        Me.LANG_Z.Name = "LANG_Z"
        Me.Q_PROJEKT.Name = "Q_PROJEKT"
        Me.Z_PROJEKT.Name = "Z_PROJEKT"
        Me.GB_PROJEKT.Name = "GB_PROJEKT"
        Me.ZPANZ.Name = "ZPANZ"
        Me.QPANZ.Name = "QPANZ"
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_TT.Name = "tsm_TT"
        Me.UPB.Name = "UPB"
        Me.tsm_HILFE.Name = "tsm_HILFE"
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.Panel1.Name = "Panel1"
        Me.PRANZ.Name = "PRANZ"
        Me.SUEIN.Name = "SUEIN"
        Me.GB_QP.Name = "GB_QP"
        Me.GB_ZP.Name = "GB_ZP"
        Me.F11.Name = "F11"
        Me.GB_PR.Name = "GB_PR"
        Me.F3.Name = "F3"
        Me.F12.Name = "F12"
        Me.tsm_REF.Name = "tsm_REF"
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ZEP.Name = "tsm_ZEP"
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        ' The texts each key, button and menu item has on the other screens, or what its handler does.
        Me.START_GE.Text = "Gesamt"
        Me.F3.Text = "F3: Alles Anzeigen"
        Me.F7.Text = "F7: Ende"
        Me.F8.Text = "F8: Abgleichen"
        Me.F11.Text = "F11: Quelle Demarkieren"
        Me.F12.Text = "F12: Ziel Demarkieren"
        Me.tsbHardCopy.Text = "Hardcopy"
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        Me.tsb_CALC.Text = "Rechner"
        Me.tsb_NORM.Text = "Maske normieren"
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        Me.tsm_OPTIONEN.Text = "&Optionen"
        Me.tsm_REF.Text = "Nur Referenzprojekte anzeigen"
        Me.tsm_REF.ToolTipText = "Aktiviert: Die Projektliste zeigt nur die Referenzprojekte."
        Me.tsm_ZEP.Text = "Ziel-EP übernehmen"
        Me.tsm_ZEP.ToolTipText = "Aktiviert: Der Ziel-EP der Quellposition wird in die Zielposition übernommen."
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
        ' The options are read as checked states (and the options menu reopens after each one).
        For Each tsm As System.Windows.Forms.ToolStripMenuItem In New System.Windows.Forms.ToolStripMenuItem() {Me.tsm_REF, Me.tsm_ZEP, Me.tsm_SCHRIST, Me.tsm_TT}
            tsm.CheckOnClick = True
        Next
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbHardCopy, Me.ToolStripSeparator1, Me.tsb_CALC, Me.tsb_NORM})
        Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_NORM, Me.ToolStripSeparator2, Me.tsm_ENDE})
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_REF, Me.tsm_ZEP, Me.ToolStripSeparator3, Me.tsm_SCHRIST, Me.tsm_TT})
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator8, Me.tsm_FAVI})
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        ' Panel1 holds the screen's splitters: left the projects (PRANZ) under their search (SUEIN
        ' in GB_PR), right the source (QPANZ in GB_QP) beside the target positions (ZPANZ in GB_ZP)
        ' under the two projects (GB_PROJEKT), over their long texts (LANG_Q in GB_Q, LANG_Z in GB_Z).
        Me.SPLITTER_VLI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HRE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_HRE.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SPLITTER_VR1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SPLITTER_VR2.Dock = System.Windows.Forms.DockStyle.Fill
        For Each gb As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Me.GB_QP, Me.GB_ZP, Me.GB_Q, Me.GB_Z}
            gb.Dock = System.Windows.Forms.DockStyle.Fill
        Next
        Me.GB_PR.Dock = System.Windows.Forms.DockStyle.Top
        Me.GB_PR.Height = 56
        Me.GB_PROJEKT.Dock = System.Windows.Forms.DockStyle.Top
        Me.GB_PROJEKT.Height = 56
        Me.LANG_Q.Multiline = True
        Me.LANG_Q.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LANG_Z.Multiline = True
        Me.LANG_Z.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SUEIN.SetBounds(8, 24, 200, 21)
        Me.GB_PR.Controls.Add(Me.SUEIN)
        Me.Q_PROJEKT.SetBounds(8, 24, 432, 21)
        Me.Z_PROJEKT.SetBounds(460, 24, 432, 21)
        Me.GB_PROJEKT.Controls.AddRange(New System.Windows.Forms.Control() {Me.Q_PROJEKT, Me.Z_PROJEKT})
        Me.GB_QP.Controls.Add(Me.QPANZ)
        Me.GB_ZP.Controls.Add(Me.ZPANZ)
        Me.GB_Q.Controls.Add(Me.LANG_Q)
        Me.GB_Z.Controls.Add(Me.LANG_Z)
        Me.SPLITTER_VLI.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.PRANZ, Me.GB_PR})
        Me.SPLITTER_VR1.Panel1.Controls.Add(Me.GB_QP)
        Me.SPLITTER_VR1.Panel2.Controls.Add(Me.GB_ZP)
        Me.SPLITTER_VR2.Panel1.Controls.Add(Me.GB_Q)
        Me.SPLITTER_VR2.Panel2.Controls.Add(Me.GB_Z)
        Me.SPLITTER_HRE.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.SPLITTER_VR1, Me.GB_PROJEKT})
        Me.SPLITTER_HRE.Panel2.Controls.Add(Me.SPLITTER_VR2)
        Me.SPLITTER_VLI.Panel2.Controls.Add(Me.SPLITTER_HRE)
        Me.Panel1.Controls.Add(Me.SPLITTER_VLI)
        Me.Panel1.SetBounds(0, 57, 1272, 828)
        Me.Panel1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Controls.Add(Me.Panel1)
        ' The progress bar and the function keys stand in a row below it.
        Me.UPB.Width = 250
        Dim x As Integer = 8
        For Each ctl As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Me.UPB, Me.START_GE, Me.F3, Me.F7, Me.F8, Me.F11, Me.F12}
            If TypeOf ctl Is CYLARIA.ENTW.iBS.iBSButton Then ctl.Size = New System.Drawing.Size(150, 25)
            ctl.Location = New System.Drawing.Point(x, 890)
            ctl.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
            Me.Controls.Add(ctl)
            x += ctl.Width + 8
        Next
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.MainMenuStrip = Me.mnuPGM
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1272, 951)
        Me.Name = "KABKA215"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
