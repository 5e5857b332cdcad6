Partial Class FISTEUERSCHLUESSEL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'WICHTIG: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem20 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem17 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem15 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem16 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FISTEUERSCHLUESSEL))
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.lblNUM6 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uosNUM3 = New CYLARIA.ENTW.iBS.iBSuOptionSet
        Me.uosNUM6 = New CYLARIA.ENTW.iBS.iBSuOptionSet
        Me.uosKZ_SPERRE = New CYLARIA.ENTW.iBS.iBSuOptionSet
        Me.uosNUM2 = New CYLARIA.ENTW.iBS.iBSuOptionSet
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.uteNUM1_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteBELA_ANZ_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteBELA_AB_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteBELA_SKONTO_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteBELA_WERW_EUST_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteNUM5_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteBELA_ANF_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteBELA_STEUER_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteKTO_ANZ_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteKTO_ANF_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteKTO_WERW_EUST_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteNUM4_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteKTO_AB_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteKTO_SKONTO_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteKTO_STEUER_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.ucboRNG = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.ucboART = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneSATZ = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.cmnEntsperren = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiEntsperren = New System.Windows.Forms.ToolStripMenuItem
        Me.unePROZ_AB = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneNUM1 = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneBELA_AB = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneBELA_ANZ = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneBELA_ANF = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneBELA_WERW_EUST = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneNUM5 = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneBELA_SKONTO = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneBELA_STEUER = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneKTO_ANZ = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneKTO_ANF = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneKTO_WERW_EUST = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneNUM4 = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneKTO_SKONTO = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneKTO_AB = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneKTO_STEUER = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.uchkFUER_KASSENBUCH = New CYLARIA.ENTW.iBS.iBSuCheckEditor
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.ucboZM_UMSATZART = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.uneKZ_VOR_VST_PAR17 = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneKZ_VOR_BG_PAR17 = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uchkKZ_VOR_NUR_GRUNDLAGE = New CYLARIA.ENTW.iBS.iBSuCheckEditor
        Me.uchkKZ_ERKL_ST = New CYLARIA.ENTW.iBS.iBSuCheckEditor
        Me.uneKZ_ERKL_MWST = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneKZ_ERKL_VST = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneKZ_ERKL_BG = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uchkKZ_VOR_ST = New CYLARIA.ENTW.iBS.iBSuCheckEditor
        Me.uneKZ_VOR_MWST = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneKZ_VOR_VST = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel25 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel24 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneKZ_VOR_BG = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel23 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel22 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel21 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.btnNeu = New System.Windows.Forms.Button
        Me.uteBEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneSL_UST = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.ugAnzeige = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.cmnAusgabeExcel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiAusgabeExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.btnEnde = New System.Windows.Forms.Button
        Me.btnSpeichern = New System.Windows.Forms.Button
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.mnuPGM = New System.Windows.Forms.MenuStrip
        Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeSuchen = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeNeuerSatz = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeSpeichern = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeMaskeNeueSuche = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFKT = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiFKTFISteuerschluesselKopieren = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiHilfe = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiHilfeHilfe = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiHilfeInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpSL_UST = New System.Windows.Forms.GroupBox
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton
        Me.panHauptBereich = New System.Windows.Forms.Panel
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.uchkNeuKopieren = New CYLARIA.ENTW.iBS.iBSuCheckEditor()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.uosNUM3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosNUM6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosKZ_SPERRE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosNUM2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uteNUM1_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBELA_ANZ_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBELA_AB_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBELA_SKONTO_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBELA_WERW_EUST_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNUM5_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBELA_ANF_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBELA_STEUER_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteKTO_ANZ_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteKTO_ANF_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteKTO_WERW_EUST_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteNUM4_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteKTO_AB_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteKTO_SKONTO_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteKTO_STEUER_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboRNG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneSATZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnEntsperren.SuspendLayout()
        CType(Me.unePROZ_AB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneNUM1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneBELA_AB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneBELA_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneBELA_ANF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneBELA_WERW_EUST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneNUM5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneBELA_SKONTO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneBELA_STEUER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKTO_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKTO_ANF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKTO_WERW_EUST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneNUM4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKTO_SKONTO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKTO_AB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKTO_STEUER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.uchkFUER_KASSENBUCH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.ucboZM_UMSATZART, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.uneKZ_VOR_VST_PAR17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKZ_VOR_BG_PAR17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkKZ_VOR_NUR_GRUNDLAGE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkKZ_ERKL_ST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKZ_ERKL_MWST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKZ_ERKL_VST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKZ_ERKL_BG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uchkKZ_VOR_ST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKZ_VOR_MWST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKZ_VOR_VST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneKZ_VOR_BG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneSL_UST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnAusgabeExcel.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.grpSL_UST.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.panHauptBereich.SuspendLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        CType(Me.uchkNeuKopieren, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox2)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(953, 370)
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.IBSLabel14)
        Me.GroupBox2.Controls.Add(Me.lblNUM6)
        Me.GroupBox2.Controls.Add(Me.IBSLabel12)
        Me.GroupBox2.Controls.Add(Me.IBSLabel10)
        Me.GroupBox2.Controls.Add(Me.uosNUM3)
        Me.GroupBox2.Controls.Add(Me.uosNUM6)
        Me.GroupBox2.Controls.Add(Me.uosKZ_SPERRE)
        Me.GroupBox2.Controls.Add(Me.uosNUM2)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 262)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(946, 105)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sonstige Daten"
        '
        'IBSLabel14
        '
        Me.IBSLabel14.AutoSize = True
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(9, 82)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(192, 13)
        Me.IBSLabel14.TabIndex = 33
        Me.IBSLabel14.Text = "Sperre für Vorsteuerkorrektur Bauträger"
        '
        'lblNUM6
        '
        Me.lblNUM6.AutoSize = True
        Me.lblNUM6.iBSMerkmal01 = Nothing
        Me.lblNUM6.iBSMerkmal02 = Nothing
        Me.lblNUM6.Location = New System.Drawing.Point(9, 61)
        Me.lblNUM6.Name = "lblNUM6"
        Me.lblNUM6.Size = New System.Drawing.Size(65, 13)
        Me.lblNUM6.TabIndex = 32
        Me.lblNUM6.Text = "Anforderung"
        '
        'IBSLabel12
        '
        Me.IBSLabel12.AutoSize = True
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(9, 40)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(183, 13)
        Me.IBSLabel12.TabIndex = 31
        Me.IBSLabel12.Text = "Steuerschlüssel für Buchung gesperrt"
        '
        'IBSLabel10
        '
        Me.IBSLabel10.AutoSize = True
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(9, 19)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(152, 13)
        Me.IBSLabel10.TabIndex = 30
        Me.IBSLabel10.Text = "Steuerschlüssel für Deb./Kred."
        '
        'uosNUM3
        '
        Me.uosNUM3.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosNUM3.iBSHilfe_Einsprung = Nothing
        Me.uosNUM3.iBSMerkmal01 = Nothing
        Me.uosNUM3.iBSMerkmal02 = Nothing
        ValueListItem11.DataValue = CType(0, Short)
        ValueListItem11.DisplayText = "nein"
        ValueListItem12.DataValue = CType(1, Short)
        ValueListItem12.DisplayText = "ja"
        Me.uosNUM3.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem11, ValueListItem12})
        Me.uosNUM3.Location = New System.Drawing.Point(298, 82)
        Me.uosNUM3.MinColumnWidth = 150
        Me.uosNUM3.Name = "uosNUM3"
        Me.uosNUM3.Size = New System.Drawing.Size(313, 15)
        Me.uosNUM3.TabIndex = 3
        '
        'uosNUM6
        '
        Me.uosNUM6.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosNUM6.iBSHilfe_Einsprung = Nothing
        Me.uosNUM6.iBSMerkmal01 = Nothing
        Me.uosNUM6.iBSMerkmal02 = Nothing
        ValueListItem19.DataValue = CType(1, Short)
        ValueListItem19.DisplayText = "Steuer verarbeiten"
        ValueListItem20.DataValue = CType(0, Short)
        ValueListItem20.DisplayText = "Steuer nicht verarbeiten"
        Me.uosNUM6.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem19, ValueListItem20})
        Me.uosNUM6.Location = New System.Drawing.Point(298, 61)
        Me.uosNUM6.MinColumnWidth = 150
        Me.uosNUM6.Name = "uosNUM6"
        Me.uosNUM6.Size = New System.Drawing.Size(313, 15)
        Me.uosNUM6.TabIndex = 2
        '
        'uosKZ_SPERRE
        '
        Me.uosKZ_SPERRE.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosKZ_SPERRE.iBSHilfe_Einsprung = Nothing
        Me.uosKZ_SPERRE.iBSMerkmal01 = Nothing
        Me.uosKZ_SPERRE.iBSMerkmal02 = Nothing
        ValueListItem17.DataValue = "N"
        ValueListItem17.DisplayText = "nicht gesperrt"
        ValueListItem18.DataValue = "J"
        ValueListItem18.DisplayText = "gesperrt"
        Me.uosKZ_SPERRE.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem17, ValueListItem18})
        Me.uosKZ_SPERRE.Location = New System.Drawing.Point(298, 40)
        Me.uosKZ_SPERRE.MinColumnWidth = 150
        Me.uosKZ_SPERRE.Name = "uosKZ_SPERRE"
        Me.uosKZ_SPERRE.Size = New System.Drawing.Size(313, 15)
        Me.uosKZ_SPERRE.TabIndex = 1
        '
        'uosNUM2
        '
        Me.uosNUM2.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosNUM2.iBSHilfe_Einsprung = Nothing
        Me.uosNUM2.iBSMerkmal01 = Nothing
        Me.uosNUM2.iBSMerkmal02 = Nothing
        ValueListItem15.DataValue = CType(0, Short)
        ValueListItem15.DisplayText = "nein"
        ValueListItem16.DataValue = CType(1, Short)
        ValueListItem16.DisplayText = "ja"
        Me.uosNUM2.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem15, ValueListItem16})
        Me.uosNUM2.Location = New System.Drawing.Point(298, 19)
        Me.uosNUM2.MinColumnWidth = 150
        Me.uosNUM2.Name = "uosNUM2"
        Me.uosNUM2.Size = New System.Drawing.Size(313, 15)
        Me.uosNUM2.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.uteNUM1_BEZ)
        Me.GroupBox1.Controls.Add(Me.uteBELA_ANZ_BEZ)
        Me.GroupBox1.Controls.Add(Me.uteBELA_AB_BEZ)
        Me.GroupBox1.Controls.Add(Me.uteBELA_SKONTO_BEZ)
        Me.GroupBox1.Controls.Add(Me.uteBELA_WERW_EUST_BEZ)
        Me.GroupBox1.Controls.Add(Me.uteNUM5_BEZ)
        Me.GroupBox1.Controls.Add(Me.uteBELA_ANF_BEZ)
        Me.GroupBox1.Controls.Add(Me.uteBELA_STEUER_BEZ)
        Me.GroupBox1.Controls.Add(Me.uteKTO_ANZ_BEZ)
        Me.GroupBox1.Controls.Add(Me.uteKTO_ANF_BEZ)
        Me.GroupBox1.Controls.Add(Me.uteKTO_WERW_EUST_BEZ)
        Me.GroupBox1.Controls.Add(Me.uteNUM4_BEZ)
        Me.GroupBox1.Controls.Add(Me.uteKTO_AB_BEZ)
        Me.GroupBox1.Controls.Add(Me.uteKTO_SKONTO_BEZ)
        Me.GroupBox1.Controls.Add(Me.uteKTO_STEUER_BEZ)
        Me.GroupBox1.Controls.Add(Me.IBSLabel20)
        Me.GroupBox1.Controls.Add(Me.IBSLabel19)
        Me.GroupBox1.Controls.Add(Me.ucboRNG)
        Me.GroupBox1.Controls.Add(Me.ucboART)
        Me.GroupBox1.Controls.Add(Me.IBSLabel18)
        Me.GroupBox1.Controls.Add(Me.uneSATZ)
        Me.GroupBox1.Controls.Add(Me.unePROZ_AB)
        Me.GroupBox1.Controls.Add(Me.uneNUM1)
        Me.GroupBox1.Controls.Add(Me.uneBELA_AB)
        Me.GroupBox1.Controls.Add(Me.uneBELA_ANZ)
        Me.GroupBox1.Controls.Add(Me.uneBELA_ANF)
        Me.GroupBox1.Controls.Add(Me.uneBELA_WERW_EUST)
        Me.GroupBox1.Controls.Add(Me.uneNUM5)
        Me.GroupBox1.Controls.Add(Me.uneBELA_SKONTO)
        Me.GroupBox1.Controls.Add(Me.uneBELA_STEUER)
        Me.GroupBox1.Controls.Add(Me.uneKTO_ANZ)
        Me.GroupBox1.Controls.Add(Me.IBSLabel8)
        Me.GroupBox1.Controls.Add(Me.uneKTO_ANF)
        Me.GroupBox1.Controls.Add(Me.IBSLabel7)
        Me.GroupBox1.Controls.Add(Me.uneKTO_WERW_EUST)
        Me.GroupBox1.Controls.Add(Me.IBSLabel6)
        Me.GroupBox1.Controls.Add(Me.uneNUM4)
        Me.GroupBox1.Controls.Add(Me.IBSLabel5)
        Me.GroupBox1.Controls.Add(Me.uneKTO_SKONTO)
        Me.GroupBox1.Controls.Add(Me.IBSLabel3)
        Me.GroupBox1.Controls.Add(Me.uneKTO_AB)
        Me.GroupBox1.Controls.Add(Me.IBSLabel2)
        Me.GroupBox1.Controls.Add(Me.uneKTO_STEUER)
        Me.GroupBox1.Controls.Add(Me.IBSLabel11)
        Me.GroupBox1.Controls.Add(Me.IBSLabel9)
        Me.GroupBox1.Controls.Add(Me.IBSLabel17)
        Me.GroupBox1.Controls.Add(Me.IBSLabel16)
        Me.GroupBox1.Controls.Add(Me.IBSLabel15)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(946, 253)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Steuerkonten, Belegarten, ..."
        '
        'uteNUM1_BEZ
        '
        Me.uteNUM1_BEZ.iBSAutoSelect = False
        Me.uteNUM1_BEZ.iBSFNr = 0
        Me.uteNUM1_BEZ.iBSMerkmal01 = Nothing
        Me.uteNUM1_BEZ.iBSMerkmal02 = Nothing
        Me.uteNUM1_BEZ.iBSPruefStatus = Nothing
        Me.uteNUM1_BEZ.iBSSMOD_ok = False
        Me.uteNUM1_BEZ.Location = New System.Drawing.Point(819, 19)
        Me.uteNUM1_BEZ.Name = "uteNUM1_BEZ"
        Me.uteNUM1_BEZ.ReadOnly = True
        Me.uteNUM1_BEZ.ShowOverflowIndicator = True
        Me.uteNUM1_BEZ.Size = New System.Drawing.Size(120, 21)
        Me.uteNUM1_BEZ.TabIndex = 75
        Me.uteNUM1_BEZ.TabStop = False
        '
        'uteBELA_ANZ_BEZ
        '
        Me.uteBELA_ANZ_BEZ.iBSAutoSelect = False
        Me.uteBELA_ANZ_BEZ.iBSFNr = 0
        Me.uteBELA_ANZ_BEZ.iBSMerkmal01 = Nothing
        Me.uteBELA_ANZ_BEZ.iBSMerkmal02 = Nothing
        Me.uteBELA_ANZ_BEZ.iBSPruefStatus = Nothing
        Me.uteBELA_ANZ_BEZ.iBSSMOD_ok = False
        Me.uteBELA_ANZ_BEZ.Location = New System.Drawing.Point(617, 40)
        Me.uteBELA_ANZ_BEZ.Name = "uteBELA_ANZ_BEZ"
        Me.uteBELA_ANZ_BEZ.ReadOnly = True
        Me.uteBELA_ANZ_BEZ.ShowOverflowIndicator = True
        Me.uteBELA_ANZ_BEZ.Size = New System.Drawing.Size(120, 21)
        Me.uteBELA_ANZ_BEZ.TabIndex = 74
        Me.uteBELA_ANZ_BEZ.TabStop = False
        '
        'uteBELA_AB_BEZ
        '
        Me.uteBELA_AB_BEZ.iBSAutoSelect = False
        Me.uteBELA_AB_BEZ.iBSFNr = 0
        Me.uteBELA_AB_BEZ.iBSMerkmal01 = Nothing
        Me.uteBELA_AB_BEZ.iBSMerkmal02 = Nothing
        Me.uteBELA_AB_BEZ.iBSPruefStatus = Nothing
        Me.uteBELA_AB_BEZ.iBSSMOD_ok = False
        Me.uteBELA_AB_BEZ.Location = New System.Drawing.Point(617, 145)
        Me.uteBELA_AB_BEZ.Name = "uteBELA_AB_BEZ"
        Me.uteBELA_AB_BEZ.ReadOnly = True
        Me.uteBELA_AB_BEZ.ShowOverflowIndicator = True
        Me.uteBELA_AB_BEZ.Size = New System.Drawing.Size(120, 21)
        Me.uteBELA_AB_BEZ.TabIndex = 73
        Me.uteBELA_AB_BEZ.TabStop = False
        '
        'uteBELA_SKONTO_BEZ
        '
        Me.uteBELA_SKONTO_BEZ.iBSAutoSelect = False
        Me.uteBELA_SKONTO_BEZ.iBSFNr = 0
        Me.uteBELA_SKONTO_BEZ.iBSMerkmal01 = Nothing
        Me.uteBELA_SKONTO_BEZ.iBSMerkmal02 = Nothing
        Me.uteBELA_SKONTO_BEZ.iBSPruefStatus = Nothing
        Me.uteBELA_SKONTO_BEZ.iBSSMOD_ok = False
        Me.uteBELA_SKONTO_BEZ.Location = New System.Drawing.Point(617, 124)
        Me.uteBELA_SKONTO_BEZ.Name = "uteBELA_SKONTO_BEZ"
        Me.uteBELA_SKONTO_BEZ.ReadOnly = True
        Me.uteBELA_SKONTO_BEZ.ShowOverflowIndicator = True
        Me.uteBELA_SKONTO_BEZ.Size = New System.Drawing.Size(120, 21)
        Me.uteBELA_SKONTO_BEZ.TabIndex = 72
        Me.uteBELA_SKONTO_BEZ.TabStop = False
        '
        'uteBELA_WERW_EUST_BEZ
        '
        Me.uteBELA_WERW_EUST_BEZ.iBSAutoSelect = False
        Me.uteBELA_WERW_EUST_BEZ.iBSFNr = 0
        Me.uteBELA_WERW_EUST_BEZ.iBSMerkmal01 = Nothing
        Me.uteBELA_WERW_EUST_BEZ.iBSMerkmal02 = Nothing
        Me.uteBELA_WERW_EUST_BEZ.iBSPruefStatus = Nothing
        Me.uteBELA_WERW_EUST_BEZ.iBSSMOD_ok = False
        Me.uteBELA_WERW_EUST_BEZ.Location = New System.Drawing.Point(617, 82)
        Me.uteBELA_WERW_EUST_BEZ.Name = "uteBELA_WERW_EUST_BEZ"
        Me.uteBELA_WERW_EUST_BEZ.ReadOnly = True
        Me.uteBELA_WERW_EUST_BEZ.ShowOverflowIndicator = True
        Me.uteBELA_WERW_EUST_BEZ.Size = New System.Drawing.Size(120, 21)
        Me.uteBELA_WERW_EUST_BEZ.TabIndex = 71
        Me.uteBELA_WERW_EUST_BEZ.TabStop = False
        '
        'uteNUM5_BEZ
        '
        Me.uteNUM5_BEZ.iBSAutoSelect = False
        Me.uteNUM5_BEZ.iBSFNr = 0
        Me.uteNUM5_BEZ.iBSMerkmal01 = Nothing
        Me.uteNUM5_BEZ.iBSMerkmal02 = Nothing
        Me.uteNUM5_BEZ.iBSPruefStatus = Nothing
        Me.uteNUM5_BEZ.iBSSMOD_ok = False
        Me.uteNUM5_BEZ.Location = New System.Drawing.Point(617, 103)
        Me.uteNUM5_BEZ.Name = "uteNUM5_BEZ"
        Me.uteNUM5_BEZ.ReadOnly = True
        Me.uteNUM5_BEZ.ShowOverflowIndicator = True
        Me.uteNUM5_BEZ.Size = New System.Drawing.Size(120, 21)
        Me.uteNUM5_BEZ.TabIndex = 70
        Me.uteNUM5_BEZ.TabStop = False
        '
        'uteBELA_ANF_BEZ
        '
        Me.uteBELA_ANF_BEZ.iBSAutoSelect = False
        Me.uteBELA_ANF_BEZ.iBSFNr = 0
        Me.uteBELA_ANF_BEZ.iBSMerkmal01 = Nothing
        Me.uteBELA_ANF_BEZ.iBSMerkmal02 = Nothing
        Me.uteBELA_ANF_BEZ.iBSPruefStatus = Nothing
        Me.uteBELA_ANF_BEZ.iBSSMOD_ok = False
        Me.uteBELA_ANF_BEZ.Location = New System.Drawing.Point(617, 61)
        Me.uteBELA_ANF_BEZ.Name = "uteBELA_ANF_BEZ"
        Me.uteBELA_ANF_BEZ.ReadOnly = True
        Me.uteBELA_ANF_BEZ.ShowOverflowIndicator = True
        Me.uteBELA_ANF_BEZ.Size = New System.Drawing.Size(120, 21)
        Me.uteBELA_ANF_BEZ.TabIndex = 69
        Me.uteBELA_ANF_BEZ.TabStop = False
        '
        'uteBELA_STEUER_BEZ
        '
        Me.uteBELA_STEUER_BEZ.iBSAutoSelect = False
        Me.uteBELA_STEUER_BEZ.iBSFNr = 0
        Me.uteBELA_STEUER_BEZ.iBSMerkmal01 = Nothing
        Me.uteBELA_STEUER_BEZ.iBSMerkmal02 = Nothing
        Me.uteBELA_STEUER_BEZ.iBSPruefStatus = Nothing
        Me.uteBELA_STEUER_BEZ.iBSSMOD_ok = False
        Me.uteBELA_STEUER_BEZ.Location = New System.Drawing.Point(617, 19)
        Me.uteBELA_STEUER_BEZ.Name = "uteBELA_STEUER_BEZ"
        Me.uteBELA_STEUER_BEZ.ReadOnly = True
        Me.uteBELA_STEUER_BEZ.ShowOverflowIndicator = True
        Me.uteBELA_STEUER_BEZ.Size = New System.Drawing.Size(120, 21)
        Me.uteBELA_STEUER_BEZ.TabIndex = 68
        Me.uteBELA_STEUER_BEZ.TabStop = False
        '
        'uteKTO_ANZ_BEZ
        '
        Me.uteKTO_ANZ_BEZ.iBSAutoSelect = False
        Me.uteKTO_ANZ_BEZ.iBSFNr = 0
        Me.uteKTO_ANZ_BEZ.iBSMerkmal01 = Nothing
        Me.uteKTO_ANZ_BEZ.iBSMerkmal02 = Nothing
        Me.uteKTO_ANZ_BEZ.iBSPruefStatus = Nothing
        Me.uteKTO_ANZ_BEZ.iBSSMOD_ok = False
        Me.uteKTO_ANZ_BEZ.Location = New System.Drawing.Point(386, 40)
        Me.uteKTO_ANZ_BEZ.Name = "uteKTO_ANZ_BEZ"
        Me.uteKTO_ANZ_BEZ.ReadOnly = True
        Me.uteKTO_ANZ_BEZ.ShowOverflowIndicator = True
        Me.uteKTO_ANZ_BEZ.Size = New System.Drawing.Size(147, 21)
        Me.uteKTO_ANZ_BEZ.TabIndex = 67
        Me.uteKTO_ANZ_BEZ.TabStop = False
        '
        'uteKTO_ANF_BEZ
        '
        Me.uteKTO_ANF_BEZ.iBSAutoSelect = False
        Me.uteKTO_ANF_BEZ.iBSFNr = 0
        Me.uteKTO_ANF_BEZ.iBSMerkmal01 = Nothing
        Me.uteKTO_ANF_BEZ.iBSMerkmal02 = Nothing
        Me.uteKTO_ANF_BEZ.iBSPruefStatus = Nothing
        Me.uteKTO_ANF_BEZ.iBSSMOD_ok = False
        Me.uteKTO_ANF_BEZ.Location = New System.Drawing.Point(386, 61)
        Me.uteKTO_ANF_BEZ.Name = "uteKTO_ANF_BEZ"
        Me.uteKTO_ANF_BEZ.ReadOnly = True
        Me.uteKTO_ANF_BEZ.ShowOverflowIndicator = True
        Me.uteKTO_ANF_BEZ.Size = New System.Drawing.Size(147, 21)
        Me.uteKTO_ANF_BEZ.TabIndex = 66
        Me.uteKTO_ANF_BEZ.TabStop = False
        '
        'uteKTO_WERW_EUST_BEZ
        '
        Me.uteKTO_WERW_EUST_BEZ.iBSAutoSelect = False
        Me.uteKTO_WERW_EUST_BEZ.iBSFNr = 0
        Me.uteKTO_WERW_EUST_BEZ.iBSMerkmal01 = Nothing
        Me.uteKTO_WERW_EUST_BEZ.iBSMerkmal02 = Nothing
        Me.uteKTO_WERW_EUST_BEZ.iBSPruefStatus = Nothing
        Me.uteKTO_WERW_EUST_BEZ.iBSSMOD_ok = False
        Me.uteKTO_WERW_EUST_BEZ.Location = New System.Drawing.Point(386, 82)
        Me.uteKTO_WERW_EUST_BEZ.Name = "uteKTO_WERW_EUST_BEZ"
        Me.uteKTO_WERW_EUST_BEZ.ReadOnly = True
        Me.uteKTO_WERW_EUST_BEZ.ShowOverflowIndicator = True
        Me.uteKTO_WERW_EUST_BEZ.Size = New System.Drawing.Size(147, 21)
        Me.uteKTO_WERW_EUST_BEZ.TabIndex = 65
        Me.uteKTO_WERW_EUST_BEZ.TabStop = False
        '
        'uteNUM4_BEZ
        '
        Me.uteNUM4_BEZ.iBSAutoSelect = False
        Me.uteNUM4_BEZ.iBSFNr = 0
        Me.uteNUM4_BEZ.iBSMerkmal01 = Nothing
        Me.uteNUM4_BEZ.iBSMerkmal02 = Nothing
        Me.uteNUM4_BEZ.iBSPruefStatus = Nothing
        Me.uteNUM4_BEZ.iBSSMOD_ok = False
        Me.uteNUM4_BEZ.Location = New System.Drawing.Point(386, 103)
        Me.uteNUM4_BEZ.Name = "uteNUM4_BEZ"
        Me.uteNUM4_BEZ.ReadOnly = True
        Me.uteNUM4_BEZ.ShowOverflowIndicator = True
        Me.uteNUM4_BEZ.Size = New System.Drawing.Size(147, 21)
        Me.uteNUM4_BEZ.TabIndex = 64
        Me.uteNUM4_BEZ.TabStop = False
        '
        'uteKTO_AB_BEZ
        '
        Me.uteKTO_AB_BEZ.iBSAutoSelect = False
        Me.uteKTO_AB_BEZ.iBSFNr = 0
        Me.uteKTO_AB_BEZ.iBSMerkmal01 = Nothing
        Me.uteKTO_AB_BEZ.iBSMerkmal02 = Nothing
        Me.uteKTO_AB_BEZ.iBSPruefStatus = Nothing
        Me.uteKTO_AB_BEZ.iBSSMOD_ok = False
        Me.uteKTO_AB_BEZ.Location = New System.Drawing.Point(386, 145)
        Me.uteKTO_AB_BEZ.Name = "uteKTO_AB_BEZ"
        Me.uteKTO_AB_BEZ.ReadOnly = True
        Me.uteKTO_AB_BEZ.ShowOverflowIndicator = True
        Me.uteKTO_AB_BEZ.Size = New System.Drawing.Size(147, 21)
        Me.uteKTO_AB_BEZ.TabIndex = 63
        Me.uteKTO_AB_BEZ.TabStop = False
        '
        'uteKTO_SKONTO_BEZ
        '
        Me.uteKTO_SKONTO_BEZ.iBSAutoSelect = False
        Me.uteKTO_SKONTO_BEZ.iBSFNr = 0
        Me.uteKTO_SKONTO_BEZ.iBSMerkmal01 = Nothing
        Me.uteKTO_SKONTO_BEZ.iBSMerkmal02 = Nothing
        Me.uteKTO_SKONTO_BEZ.iBSPruefStatus = Nothing
        Me.uteKTO_SKONTO_BEZ.iBSSMOD_ok = False
        Me.uteKTO_SKONTO_BEZ.Location = New System.Drawing.Point(386, 124)
        Me.uteKTO_SKONTO_BEZ.Name = "uteKTO_SKONTO_BEZ"
        Me.uteKTO_SKONTO_BEZ.ReadOnly = True
        Me.uteKTO_SKONTO_BEZ.ShowOverflowIndicator = True
        Me.uteKTO_SKONTO_BEZ.Size = New System.Drawing.Size(147, 21)
        Me.uteKTO_SKONTO_BEZ.TabIndex = 62
        Me.uteKTO_SKONTO_BEZ.TabStop = False
        '
        'uteKTO_STEUER_BEZ
        '
        Me.uteKTO_STEUER_BEZ.iBSAutoSelect = False
        Me.uteKTO_STEUER_BEZ.iBSFNr = 0
        Me.uteKTO_STEUER_BEZ.iBSMerkmal01 = Nothing
        Me.uteKTO_STEUER_BEZ.iBSMerkmal02 = Nothing
        Me.uteKTO_STEUER_BEZ.iBSPruefStatus = Nothing
        Me.uteKTO_STEUER_BEZ.iBSSMOD_ok = False
        Me.uteKTO_STEUER_BEZ.Location = New System.Drawing.Point(386, 19)
        Me.uteKTO_STEUER_BEZ.Name = "uteKTO_STEUER_BEZ"
        Me.uteKTO_STEUER_BEZ.ReadOnly = True
        Me.uteKTO_STEUER_BEZ.ShowOverflowIndicator = True
        Me.uteKTO_STEUER_BEZ.Size = New System.Drawing.Size(147, 21)
        Me.uteKTO_STEUER_BEZ.TabIndex = 61
        Me.uteKTO_STEUER_BEZ.TabStop = False
        '
        'IBSLabel20
        '
        Me.IBSLabel20.AutoSize = True
        Me.IBSLabel20.iBSMerkmal01 = Nothing
        Me.IBSLabel20.iBSMerkmal02 = Nothing
        Me.IBSLabel20.Location = New System.Drawing.Point(9, 204)
        Me.IBSLabel20.Name = "IBSLabel20"
        Me.IBSLabel20.Size = New System.Drawing.Size(50, 13)
        Me.IBSLabel20.TabIndex = 60
        Me.IBSLabel20.Text = "Steuerart"
        '
        'IBSLabel19
        '
        Me.IBSLabel19.AutoSize = True
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(9, 232)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(83, 13)
        Me.IBSLabel19.TabIndex = 59
        Me.IBSLabel19.Text = "Steuerrechnung"
        '
        'ucboRNG
        '
        Me.ucboRNG.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboRNG.iBSMerkmal01 = Nothing
        Me.ucboRNG.iBSMerkmal02 = Nothing
        Me.ucboRNG.Location = New System.Drawing.Point(298, 227)
        Me.ucboRNG.Name = "ucboRNG"
        Me.ucboRNG.Size = New System.Drawing.Size(235, 22)
        Me.ucboRNG.TabIndex = 18
        '
        'ucboART
        '
        Me.ucboART.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboART.iBSMerkmal01 = Nothing
        Me.ucboART.iBSMerkmal02 = Nothing
        Me.ucboART.Location = New System.Drawing.Point(298, 199)
        Me.ucboART.Name = "ucboART"
        Me.ucboART.Size = New System.Drawing.Size(235, 22)
        Me.ucboART.TabIndex = 17
        '
        'IBSLabel18
        '
        Me.IBSLabel18.AutoSize = True
        Me.IBSLabel18.iBSMerkmal01 = Nothing
        Me.IBSLabel18.iBSMerkmal02 = Nothing
        Me.IBSLabel18.Location = New System.Drawing.Point(9, 176)
        Me.IBSLabel18.Name = "IBSLabel18"
        Me.IBSLabel18.Size = New System.Drawing.Size(62, 13)
        Me.IBSLabel18.TabIndex = 56
        Me.IBSLabel18.Text = "Prozentsatz"
        '
        'uneSATZ
        '
        Me.uneSATZ.ContextMenuStrip = Me.cmnEntsperren
        Me.uneSATZ.FormatString = "N2"
        Me.uneSATZ.iBSAutoSelect = True
        Me.uneSATZ.iBSFNr = 0
        Me.uneSATZ.iBSMerkmal01 = Nothing
        Me.uneSATZ.iBSMerkmal02 = Nothing
        Me.uneSATZ.iBSPruefStatus = Nothing
        Me.uneSATZ.iBSSMOD_ok = False
        Me.uneSATZ.Location = New System.Drawing.Point(298, 172)
        Me.uneSATZ.MaskInput = "nnn.nn"
        Me.uneSATZ.MaxValue = CType(999.99, Object)
        Me.uneSATZ.MinValue = 0
        Me.uneSATZ.Name = "uneSATZ"
        Me.uneSATZ.Nullable = True
        Me.uneSATZ.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneSATZ.Size = New System.Drawing.Size(82, 21)
        Me.uneSATZ.TabIndex = 16
        Me.uneSATZ.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'cmnEntsperren
        '
        Me.cmnEntsperren.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiEntsperren})
        Me.cmnEntsperren.Name = "ContextMenuStrip1"
        Me.cmnEntsperren.Size = New System.Drawing.Size(131, 26)
        '
        'tsmiEntsperren
        '
        Me.tsmiEntsperren.Name = "tsmiEntsperren"
        Me.tsmiEntsperren.Size = New System.Drawing.Size(130, 22)
        Me.tsmiEntsperren.Text = "Entsperren"
        '
        'unePROZ_AB
        '
        Me.unePROZ_AB.ContextMenuStrip = Me.cmnEntsperren
        Me.unePROZ_AB.FormatString = "N2"
        Me.unePROZ_AB.iBSAutoSelect = True
        Me.unePROZ_AB.iBSFNr = 0
        Me.unePROZ_AB.iBSMerkmal01 = Nothing
        Me.unePROZ_AB.iBSMerkmal02 = Nothing
        Me.unePROZ_AB.iBSPruefStatus = Nothing
        Me.unePROZ_AB.iBSSMOD_ok = False
        Me.unePROZ_AB.Location = New System.Drawing.Point(754, 145)
        Me.unePROZ_AB.MaskInput = "nnn.nn"
        Me.unePROZ_AB.MaxValue = CType(999.99, Object)
        Me.unePROZ_AB.MinValue = 0
        Me.unePROZ_AB.Name = "unePROZ_AB"
        Me.unePROZ_AB.Nullable = True
        Me.unePROZ_AB.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.unePROZ_AB.Size = New System.Drawing.Size(59, 21)
        Me.unePROZ_AB.TabIndex = 15
        Me.unePROZ_AB.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        '
        'uneNUM1
        '
        Appearance1.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneNUM1.Appearance = Appearance1
        Me.uneNUM1.FormatString = "0"
        Me.uneNUM1.iBSAutoSelect = True
        Me.uneNUM1.iBSFNr = 0
        Me.uneNUM1.iBSMerkmal01 = Nothing
        Me.uneNUM1.iBSMerkmal02 = Nothing
        Me.uneNUM1.iBSPruefStatus = Nothing
        Me.uneNUM1.iBSSMOD_ok = False
        Me.uneNUM1.Location = New System.Drawing.Point(768, 19)
        Me.uneNUM1.MaskInput = "nnn"
        Me.uneNUM1.MaxValue = CType(999, Object)
        Me.uneNUM1.MinValue = 0
        Me.uneNUM1.Name = "uneNUM1"
        Me.uneNUM1.Nullable = True
        Me.uneNUM1.Size = New System.Drawing.Size(45, 21)
        Me.uneNUM1.TabIndex = 2
        '
        'uneBELA_AB
        '
        Appearance2.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneBELA_AB.Appearance = Appearance2
        Me.uneBELA_AB.FormatString = "0"
        Me.uneBELA_AB.iBSAutoSelect = True
        Me.uneBELA_AB.iBSFNr = 0
        Me.uneBELA_AB.iBSMerkmal01 = Nothing
        Me.uneBELA_AB.iBSMerkmal02 = Nothing
        Me.uneBELA_AB.iBSPruefStatus = Nothing
        Me.uneBELA_AB.iBSSMOD_ok = False
        Me.uneBELA_AB.Location = New System.Drawing.Point(566, 145)
        Me.uneBELA_AB.MaskInput = "nnn"
        Me.uneBELA_AB.MaxValue = CType(999, Object)
        Me.uneBELA_AB.MinValue = 0
        Me.uneBELA_AB.Name = "uneBELA_AB"
        Me.uneBELA_AB.Nullable = True
        Me.uneBELA_AB.Size = New System.Drawing.Size(45, 21)
        Me.uneBELA_AB.TabIndex = 14
        '
        'uneBELA_ANZ
        '
        Appearance3.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneBELA_ANZ.Appearance = Appearance3
        Me.uneBELA_ANZ.FormatString = "0"
        Me.uneBELA_ANZ.iBSAutoSelect = True
        Me.uneBELA_ANZ.iBSFNr = 0
        Me.uneBELA_ANZ.iBSMerkmal01 = Nothing
        Me.uneBELA_ANZ.iBSMerkmal02 = Nothing
        Me.uneBELA_ANZ.iBSPruefStatus = Nothing
        Me.uneBELA_ANZ.iBSSMOD_ok = False
        Me.uneBELA_ANZ.Location = New System.Drawing.Point(566, 40)
        Me.uneBELA_ANZ.MaskInput = "nnn"
        Me.uneBELA_ANZ.MaxValue = CType(999, Object)
        Me.uneBELA_ANZ.MinValue = 0
        Me.uneBELA_ANZ.Name = "uneBELA_ANZ"
        Me.uneBELA_ANZ.Nullable = True
        Me.uneBELA_ANZ.Size = New System.Drawing.Size(45, 21)
        Me.uneBELA_ANZ.TabIndex = 4
        '
        'uneBELA_ANF
        '
        Appearance4.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneBELA_ANF.Appearance = Appearance4
        Me.uneBELA_ANF.FormatString = "0"
        Me.uneBELA_ANF.iBSAutoSelect = True
        Me.uneBELA_ANF.iBSFNr = 0
        Me.uneBELA_ANF.iBSMerkmal01 = Nothing
        Me.uneBELA_ANF.iBSMerkmal02 = Nothing
        Me.uneBELA_ANF.iBSPruefStatus = Nothing
        Me.uneBELA_ANF.iBSSMOD_ok = False
        Me.uneBELA_ANF.Location = New System.Drawing.Point(566, 61)
        Me.uneBELA_ANF.MaskInput = "nnn"
        Me.uneBELA_ANF.MaxValue = CType(999, Object)
        Me.uneBELA_ANF.MinValue = 0
        Me.uneBELA_ANF.Name = "uneBELA_ANF"
        Me.uneBELA_ANF.Nullable = True
        Me.uneBELA_ANF.Size = New System.Drawing.Size(45, 21)
        Me.uneBELA_ANF.TabIndex = 6
        '
        'uneBELA_WERW_EUST
        '
        Appearance51.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneBELA_WERW_EUST.Appearance = Appearance51
        Me.uneBELA_WERW_EUST.FormatString = "0"
        Me.uneBELA_WERW_EUST.iBSAutoSelect = True
        Me.uneBELA_WERW_EUST.iBSFNr = 0
        Me.uneBELA_WERW_EUST.iBSMerkmal01 = Nothing
        Me.uneBELA_WERW_EUST.iBSMerkmal02 = Nothing
        Me.uneBELA_WERW_EUST.iBSPruefStatus = Nothing
        Me.uneBELA_WERW_EUST.iBSSMOD_ok = False
        Me.uneBELA_WERW_EUST.Location = New System.Drawing.Point(566, 82)
        Me.uneBELA_WERW_EUST.MaskInput = "nnn"
        Me.uneBELA_WERW_EUST.MaxValue = CType(999, Object)
        Me.uneBELA_WERW_EUST.MinValue = 0
        Me.uneBELA_WERW_EUST.Name = "uneBELA_WERW_EUST"
        Me.uneBELA_WERW_EUST.Nullable = True
        Me.uneBELA_WERW_EUST.Size = New System.Drawing.Size(45, 21)
        Me.uneBELA_WERW_EUST.TabIndex = 8
        '
        'uneNUM5
        '
        Appearance52.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneNUM5.Appearance = Appearance52
        Me.uneNUM5.FormatString = "0"
        Me.uneNUM5.iBSAutoSelect = True
        Me.uneNUM5.iBSFNr = 0
        Me.uneNUM5.iBSMerkmal01 = Nothing
        Me.uneNUM5.iBSMerkmal02 = Nothing
        Me.uneNUM5.iBSPruefStatus = Nothing
        Me.uneNUM5.iBSSMOD_ok = False
        Me.uneNUM5.Location = New System.Drawing.Point(566, 103)
        Me.uneNUM5.MaskInput = "nnn"
        Me.uneNUM5.MaxValue = CType(999, Object)
        Me.uneNUM5.MinValue = 0
        Me.uneNUM5.Name = "uneNUM5"
        Me.uneNUM5.Nullable = True
        Me.uneNUM5.Size = New System.Drawing.Size(45, 21)
        Me.uneNUM5.TabIndex = 10
        '
        'uneBELA_SKONTO
        '
        Appearance53.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneBELA_SKONTO.Appearance = Appearance53
        Me.uneBELA_SKONTO.FormatString = "0"
        Me.uneBELA_SKONTO.iBSAutoSelect = True
        Me.uneBELA_SKONTO.iBSFNr = 0
        Me.uneBELA_SKONTO.iBSMerkmal01 = Nothing
        Me.uneBELA_SKONTO.iBSMerkmal02 = Nothing
        Me.uneBELA_SKONTO.iBSPruefStatus = Nothing
        Me.uneBELA_SKONTO.iBSSMOD_ok = False
        Me.uneBELA_SKONTO.Location = New System.Drawing.Point(566, 124)
        Me.uneBELA_SKONTO.MaskInput = "nnn"
        Me.uneBELA_SKONTO.MaxValue = CType(999, Object)
        Me.uneBELA_SKONTO.MinValue = 0
        Me.uneBELA_SKONTO.Name = "uneBELA_SKONTO"
        Me.uneBELA_SKONTO.Nullable = True
        Me.uneBELA_SKONTO.Size = New System.Drawing.Size(45, 21)
        Me.uneBELA_SKONTO.TabIndex = 12
        '
        'uneBELA_STEUER
        '
        Appearance54.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneBELA_STEUER.Appearance = Appearance54
        Me.uneBELA_STEUER.FormatString = "0"
        Me.uneBELA_STEUER.iBSAutoSelect = True
        Me.uneBELA_STEUER.iBSFNr = 0
        Me.uneBELA_STEUER.iBSMerkmal01 = Nothing
        Me.uneBELA_STEUER.iBSMerkmal02 = Nothing
        Me.uneBELA_STEUER.iBSPruefStatus = Nothing
        Me.uneBELA_STEUER.iBSSMOD_ok = False
        Me.uneBELA_STEUER.Location = New System.Drawing.Point(566, 19)
        Me.uneBELA_STEUER.MaskInput = "nnn"
        Me.uneBELA_STEUER.MaxValue = CType(999, Object)
        Me.uneBELA_STEUER.MinValue = 0
        Me.uneBELA_STEUER.Name = "uneBELA_STEUER"
        Me.uneBELA_STEUER.Nullable = True
        Me.uneBELA_STEUER.Size = New System.Drawing.Size(45, 21)
        Me.uneBELA_STEUER.TabIndex = 1
        '
        'uneKTO_ANZ
        '
        Appearance55.TextHAlign = Infragistics.Win.HAlign.Right
        Me.uneKTO_ANZ.Appearance = Appearance55
        Me.uneKTO_ANZ.FormatString = "0"
        Me.uneKTO_ANZ.iBSAutoSelect = True
        Me.uneKTO_ANZ.iBSFNr = 0
        Me.uneKTO_ANZ.iBSMerkmal01 = Nothing
        Me.uneKTO_ANZ.iBSMerkmal02 = Nothing
        Me.uneKTO_ANZ.iBSPruefStatus = Nothing
        Me.uneKTO_ANZ.iBSSMOD_ok = False
        Me.uneKTO_ANZ.Location = New System.Drawing.Point(298, 40)
        Me.uneKTO_ANZ.MaskInput = "nnnnnnnnnn"
        Me.uneKTO_ANZ.MaxValue = CType(9999999999, Long)
        Me.uneKTO_ANZ.MinValue = 0
        Me.uneKTO_ANZ.Name = "uneKTO_ANZ"
        Me.uneKTO_ANZ.Nullable = True
        Me.uneKTO_ANZ.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneKTO_ANZ.Size = New System.Drawing.Size(82, 21)
        Me.uneKTO_ANZ.TabIndex = 3
        '
        'IBSLabel8
        '
        Me.IBSLabel8.AutoSize = True
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(9, 44)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(133, 13)
        Me.IBSLabel8.TabIndex = 41
        Me.IBSLabel8.Text = "Steuerkonto für Anzahlung"
        '
        'uneKTO_ANF
        '
        Appearance56.TextHAlign = Infragistics.Win.HAlign.Right
        Me.uneKTO_ANF.Appearance = Appearance56
        Me.uneKTO_ANF.FormatString = "0"
        Me.uneKTO_ANF.iBSAutoSelect = True
        Me.uneKTO_ANF.iBSFNr = 0
        Me.uneKTO_ANF.iBSMerkmal01 = Nothing
        Me.uneKTO_ANF.iBSMerkmal02 = Nothing
        Me.uneKTO_ANF.iBSPruefStatus = Nothing
        Me.uneKTO_ANF.iBSSMOD_ok = False
        Me.uneKTO_ANF.Location = New System.Drawing.Point(298, 61)
        Me.uneKTO_ANF.MaskInput = "nnnnnnnnnn"
        Me.uneKTO_ANF.MaxValue = CType(9999999999, Long)
        Me.uneKTO_ANF.MinValue = 0
        Me.uneKTO_ANF.Name = "uneKTO_ANF"
        Me.uneKTO_ANF.Nullable = True
        Me.uneKTO_ANF.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneKTO_ANF.Size = New System.Drawing.Size(82, 21)
        Me.uneKTO_ANF.TabIndex = 5
        '
        'IBSLabel7
        '
        Me.IBSLabel7.AutoSize = True
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(9, 65)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(141, 13)
        Me.IBSLabel7.TabIndex = 39
        Me.IBSLabel7.Text = "Steuerkonto für Anforderung"
        '
        'uneKTO_WERW_EUST
        '
        Appearance57.TextHAlign = Infragistics.Win.HAlign.Right
        Me.uneKTO_WERW_EUST.Appearance = Appearance57
        Me.uneKTO_WERW_EUST.FormatString = "0"
        Me.uneKTO_WERW_EUST.iBSAutoSelect = True
        Me.uneKTO_WERW_EUST.iBSFNr = 0
        Me.uneKTO_WERW_EUST.iBSMerkmal01 = Nothing
        Me.uneKTO_WERW_EUST.iBSMerkmal02 = Nothing
        Me.uneKTO_WERW_EUST.iBSPruefStatus = Nothing
        Me.uneKTO_WERW_EUST.iBSSMOD_ok = False
        Me.uneKTO_WERW_EUST.Location = New System.Drawing.Point(298, 82)
        Me.uneKTO_WERW_EUST.MaskInput = "nnnnnnnnnn"
        Me.uneKTO_WERW_EUST.MaxValue = CType(9999999999, Long)
        Me.uneKTO_WERW_EUST.MinValue = 0
        Me.uneKTO_WERW_EUST.Name = "uneKTO_WERW_EUST"
        Me.uneKTO_WERW_EUST.Nullable = True
        Me.uneKTO_WERW_EUST.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneKTO_WERW_EUST.Size = New System.Drawing.Size(82, 21)
        Me.uneKTO_WERW_EUST.TabIndex = 7
        '
        'IBSLabel6
        '
        Me.IBSLabel6.AutoSize = True
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(9, 86)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(207, 13)
        Me.IBSLabel6.TabIndex = 37
        Me.IBSLabel6.Text = "Steuerkonto Vorsteuer aus WErwSt/MwSt"
        '
        'uneNUM4
        '
        Appearance58.TextHAlign = Infragistics.Win.HAlign.Right
        Me.uneNUM4.Appearance = Appearance58
        Me.uneNUM4.FormatString = "0"
        Me.uneNUM4.iBSAutoSelect = True
        Me.uneNUM4.iBSFNr = 0
        Me.uneNUM4.iBSMerkmal01 = Nothing
        Me.uneNUM4.iBSMerkmal02 = Nothing
        Me.uneNUM4.iBSPruefStatus = Nothing
        Me.uneNUM4.iBSSMOD_ok = False
        Me.uneNUM4.Location = New System.Drawing.Point(298, 103)
        Me.uneNUM4.MaskInput = "nnnnnnnnnn"
        Me.uneNUM4.MaxValue = CType(9999999999, Long)
        Me.uneNUM4.MinValue = 0
        Me.uneNUM4.Name = "uneNUM4"
        Me.uneNUM4.Nullable = True
        Me.uneNUM4.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneNUM4.Size = New System.Drawing.Size(82, 21)
        Me.uneNUM4.TabIndex = 9
        '
        'IBSLabel5
        '
        Me.IBSLabel5.AutoSize = True
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(9, 107)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(283, 13)
        Me.IBSLabel5.TabIndex = 35
        Me.IBSLabel5.Text = "Steuerkonto Vorsteuer aus WErwSt/MwSt für Anforderung"
        '
        'uneKTO_SKONTO
        '
        Appearance59.TextHAlign = Infragistics.Win.HAlign.Right
        Me.uneKTO_SKONTO.Appearance = Appearance59
        Me.uneKTO_SKONTO.FormatString = "0"
        Me.uneKTO_SKONTO.iBSAutoSelect = True
        Me.uneKTO_SKONTO.iBSFNr = 0
        Me.uneKTO_SKONTO.iBSMerkmal01 = Nothing
        Me.uneKTO_SKONTO.iBSMerkmal02 = Nothing
        Me.uneKTO_SKONTO.iBSPruefStatus = Nothing
        Me.uneKTO_SKONTO.iBSSMOD_ok = False
        Me.uneKTO_SKONTO.Location = New System.Drawing.Point(298, 124)
        Me.uneKTO_SKONTO.MaskInput = "nnnnnnnnnn"
        Me.uneKTO_SKONTO.MaxValue = CType(9999999999, Long)
        Me.uneKTO_SKONTO.MinValue = 0
        Me.uneKTO_SKONTO.Name = "uneKTO_SKONTO"
        Me.uneKTO_SKONTO.Nullable = True
        Me.uneKTO_SKONTO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneKTO_SKONTO.Size = New System.Drawing.Size(82, 21)
        Me.uneKTO_SKONTO.TabIndex = 11
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(9, 128)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(68, 13)
        Me.IBSLabel3.TabIndex = 33
        Me.IBSLabel3.Text = "Skontokonto"
        '
        'uneKTO_AB
        '
        Appearance60.TextHAlign = Infragistics.Win.HAlign.Right
        Me.uneKTO_AB.Appearance = Appearance60
        Me.uneKTO_AB.FormatString = "0"
        Me.uneKTO_AB.iBSAutoSelect = True
        Me.uneKTO_AB.iBSFNr = 0
        Me.uneKTO_AB.iBSMerkmal01 = Nothing
        Me.uneKTO_AB.iBSMerkmal02 = Nothing
        Me.uneKTO_AB.iBSPruefStatus = Nothing
        Me.uneKTO_AB.iBSSMOD_ok = False
        Me.uneKTO_AB.Location = New System.Drawing.Point(298, 145)
        Me.uneKTO_AB.MaskInput = "nnnnnnnnnn"
        Me.uneKTO_AB.MaxValue = CType(9999999999, Long)
        Me.uneKTO_AB.MinValue = 0
        Me.uneKTO_AB.Name = "uneKTO_AB"
        Me.uneKTO_AB.Nullable = True
        Me.uneKTO_AB.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneKTO_AB.Size = New System.Drawing.Size(82, 21)
        Me.uneKTO_AB.TabIndex = 13
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 149)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(160, 13)
        Me.IBSLabel2.TabIndex = 31
        Me.IBSLabel2.Text = "Steuerkonto für Bauabzugsteuer"
        '
        'uneKTO_STEUER
        '
        Appearance61.TextHAlign = Infragistics.Win.HAlign.Right
        Me.uneKTO_STEUER.Appearance = Appearance61
        Me.uneKTO_STEUER.FormatString = "0"
        Me.uneKTO_STEUER.iBSAutoSelect = True
        Me.uneKTO_STEUER.iBSFNr = 0
        Me.uneKTO_STEUER.iBSMerkmal01 = Nothing
        Me.uneKTO_STEUER.iBSMerkmal02 = Nothing
        Me.uneKTO_STEUER.iBSPruefStatus = Nothing
        Me.uneKTO_STEUER.iBSSMOD_ok = False
        Me.uneKTO_STEUER.Location = New System.Drawing.Point(298, 19)
        Me.uneKTO_STEUER.MaskInput = "nnnnnnnnnn"
        Me.uneKTO_STEUER.MaxValue = CType(9999999999, Long)
        Me.uneKTO_STEUER.MinValue = 0
        Me.uneKTO_STEUER.Name = "uneKTO_STEUER"
        Me.uneKTO_STEUER.Nullable = True
        Me.uneKTO_STEUER.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneKTO_STEUER.Size = New System.Drawing.Size(82, 21)
        Me.uneKTO_STEUER.TabIndex = 0
        '
        'IBSLabel11
        '
        Me.IBSLabel11.AutoSize = True
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(9, 23)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(65, 13)
        Me.IBSLabel11.TabIndex = 29
        Me.IBSLabel11.Text = "Steuerkonto"
        '
        'IBSLabel9
        '
        Me.IBSLabel9.AutoSize = True
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(321, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(59, 13)
        Me.IBSLabel9.TabIndex = 42
        Me.IBSLabel9.Text = "Sachkonto"
        '
        'IBSLabel17
        '
        Me.IBSLabel17.AutoSize = True
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(751, 129)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(62, 13)
        Me.IBSLabel17.TabIndex = 54
        Me.IBSLabel17.Text = "Prozentsatz"
        '
        'IBSLabel16
        '
        Me.IBSLabel16.AutoSize = True
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(736, 0)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(77, 13)
        Me.IBSLabel16.TabIndex = 51
        Me.IBSLabel16.Text = "Gegenbelegart"
        '
        'IBSLabel15
        '
        Me.IBSLabel15.AutoSize = True
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(565, 0)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(46, 13)
        Me.IBSLabel15.TabIndex = 43
        Me.IBSLabel15.Text = "Belegart"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.GroupBox5)
        Me.UltraTabPageControl2.Controls.Add(Me.GroupBox4)
        Me.UltraTabPageControl2.Controls.Add(Me.GroupBox3)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(953, 370)
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.uchkFUER_KASSENBUCH)
        Me.GroupBox5.Location = New System.Drawing.Point(4, 279)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(946, 88)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Sonstiges"
        '
        'uchkFUER_KASSENBUCH
        '
        Me.uchkFUER_KASSENBUCH.iBSMerkmal01 = Nothing
        Me.uchkFUER_KASSENBUCH.iBSMerkmal02 = Nothing
        Me.uchkFUER_KASSENBUCH.Location = New System.Drawing.Point(12, 30)
        Me.uchkFUER_KASSENBUCH.Name = "uchkFUER_KASSENBUCH"
        Me.uchkFUER_KASSENBUCH.Size = New System.Drawing.Size(426, 20)
        Me.uchkFUER_KASSENBUCH.TabIndex = 4
        Me.uchkFUER_KASSENBUCH.Text = "Steuerschlüssel kann im externen Kassenbuch verwendet werden"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.IBSLabel1)
        Me.GroupBox4.Controls.Add(Me.ucboZM_UMSATZART)
        Me.GroupBox4.Location = New System.Drawing.Point(4, 195)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(946, 78)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Zusammenfassende Meldung"
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(9, 33)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(130, 13)
        Me.IBSLabel1.TabIndex = 62
        Me.IBSLabel1.Text = "Umsatzart für die Meldung"
        '
        'ucboZM_UMSATZART
        '
        Me.ucboZM_UMSATZART.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboZM_UMSATZART.iBSMerkmal01 = Nothing
        Me.ucboZM_UMSATZART.iBSMerkmal02 = Nothing
        Me.ucboZM_UMSATZART.Location = New System.Drawing.Point(242, 28)
        Me.ucboZM_UMSATZART.Name = "ucboZM_UMSATZART"
        Me.ucboZM_UMSATZART.Size = New System.Drawing.Size(196, 22)
        Me.ucboZM_UMSATZART.TabIndex = 61
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.IBSLabel13)
        Me.GroupBox3.Controls.Add(Me.uneKZ_VOR_VST_PAR17)
        Me.GroupBox3.Controls.Add(Me.uneKZ_VOR_BG_PAR17)
        Me.GroupBox3.Controls.Add(Me.uchkKZ_VOR_NUR_GRUNDLAGE)
        Me.GroupBox3.Controls.Add(Me.uchkKZ_ERKL_ST)
        Me.GroupBox3.Controls.Add(Me.uneKZ_ERKL_MWST)
        Me.GroupBox3.Controls.Add(Me.uneKZ_ERKL_VST)
        Me.GroupBox3.Controls.Add(Me.uneKZ_ERKL_BG)
        Me.GroupBox3.Controls.Add(Me.uchkKZ_VOR_ST)
        Me.GroupBox3.Controls.Add(Me.uneKZ_VOR_MWST)
        Me.GroupBox3.Controls.Add(Me.uneKZ_VOR_VST)
        Me.GroupBox3.Controls.Add(Me.IBSLabel25)
        Me.GroupBox3.Controls.Add(Me.IBSLabel24)
        Me.GroupBox3.Controls.Add(Me.uneKZ_VOR_BG)
        Me.GroupBox3.Controls.Add(Me.IBSLabel23)
        Me.GroupBox3.Controls.Add(Me.IBSLabel22)
        Me.GroupBox3.Controls.Add(Me.IBSLabel21)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(946, 186)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Elsterdaten"
        '
        'uneKZ_VOR_VST_PAR17
        '
        Appearance62.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneKZ_VOR_VST_PAR17.Appearance = Appearance62
        Me.uneKZ_VOR_VST_PAR17.FormatString = "0"
        Me.uneKZ_VOR_VST_PAR17.iBSAutoSelect = True
        Me.uneKZ_VOR_VST_PAR17.iBSFNr = 0
        Me.uneKZ_VOR_VST_PAR17.iBSMerkmal01 = Nothing
        Me.uneKZ_VOR_VST_PAR17.iBSMerkmal02 = Nothing
        Me.uneKZ_VOR_VST_PAR17.iBSPruefStatus = Nothing
        Me.uneKZ_VOR_VST_PAR17.iBSSMOD_ok = False
        Me.uneKZ_VOR_VST_PAR17.Location = New System.Drawing.Point(369, 59)
        Me.uneKZ_VOR_VST_PAR17.MaskInput = "nn"
        Me.uneKZ_VOR_VST_PAR17.MaxValue = CType(99, Object)
        Me.uneKZ_VOR_VST_PAR17.MinValue = 0
        Me.uneKZ_VOR_VST_PAR17.Name = "uneKZ_VOR_VST_PAR17"
        Me.uneKZ_VOR_VST_PAR17.Nullable = True
        Me.uneKZ_VOR_VST_PAR17.Size = New System.Drawing.Size(45, 21)
        Me.uneKZ_VOR_VST_PAR17.TabIndex = 4
        '
        'uneKZ_VOR_BG_PAR17
        '
        Appearance63.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneKZ_VOR_BG_PAR17.Appearance = Appearance63
        Me.uneKZ_VOR_BG_PAR17.FormatString = "0"
        Me.uneKZ_VOR_BG_PAR17.iBSAutoSelect = True
        Me.uneKZ_VOR_BG_PAR17.iBSFNr = 0
        Me.uneKZ_VOR_BG_PAR17.iBSMerkmal01 = Nothing
        Me.uneKZ_VOR_BG_PAR17.iBSMerkmal02 = Nothing
        Me.uneKZ_VOR_BG_PAR17.iBSPruefStatus = Nothing
        Me.uneKZ_VOR_BG_PAR17.iBSSMOD_ok = False
        Me.uneKZ_VOR_BG_PAR17.Location = New System.Drawing.Point(218, 59)
        Me.uneKZ_VOR_BG_PAR17.MaskInput = "nn"
        Me.uneKZ_VOR_BG_PAR17.MaxValue = CType(99, Object)
        Me.uneKZ_VOR_BG_PAR17.MinValue = 0
        Me.uneKZ_VOR_BG_PAR17.Name = "uneKZ_VOR_BG_PAR17"
        Me.uneKZ_VOR_BG_PAR17.Nullable = True
        Me.uneKZ_VOR_BG_PAR17.Size = New System.Drawing.Size(45, 21)
        Me.uneKZ_VOR_BG_PAR17.TabIndex = 1
        '
        'uchkKZ_VOR_NUR_GRUNDLAGE
        '
        Me.uchkKZ_VOR_NUR_GRUNDLAGE.iBSMerkmal01 = Nothing
        Me.uchkKZ_VOR_NUR_GRUNDLAGE.iBSMerkmal02 = Nothing
        Me.uchkKZ_VOR_NUR_GRUNDLAGE.Location = New System.Drawing.Point(575, 33)
        Me.uchkKZ_VOR_NUR_GRUNDLAGE.Name = "uchkKZ_VOR_NUR_GRUNDLAGE"
        Me.uchkKZ_VOR_NUR_GRUNDLAGE.Size = New System.Drawing.Size(365, 20)
        Me.uchkKZ_VOR_NUR_GRUNDLAGE.TabIndex = 6
        Me.uchkKZ_VOR_NUR_GRUNDLAGE.Text = "MwSt aus Bemessungsgrundlage nicht berechnen und nicht melden"
        '
        'uchkKZ_ERKL_ST
        '
        Me.uchkKZ_ERKL_ST.iBSMerkmal01 = Nothing
        Me.uchkKZ_ERKL_ST.iBSMerkmal02 = Nothing
        Me.uchkKZ_ERKL_ST.Location = New System.Drawing.Point(437, 125)
        Me.uchkKZ_ERKL_ST.Name = "uchkKZ_ERKL_ST"
        Me.uchkKZ_ERKL_ST.Size = New System.Drawing.Size(120, 20)
        Me.uchkKZ_ERKL_ST.TabIndex = 10
        Me.uchkKZ_ERKL_ST.Text = "nicht verarbeiten"
        '
        'uneKZ_ERKL_MWST
        '
        Appearance64.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneKZ_ERKL_MWST.Appearance = Appearance64
        Me.uneKZ_ERKL_MWST.FormatString = "0"
        Me.uneKZ_ERKL_MWST.iBSAutoSelect = True
        Me.uneKZ_ERKL_MWST.iBSFNr = 0
        Me.uneKZ_ERKL_MWST.iBSMerkmal01 = Nothing
        Me.uneKZ_ERKL_MWST.iBSMerkmal02 = Nothing
        Me.uneKZ_ERKL_MWST.iBSPruefStatus = Nothing
        Me.uneKZ_ERKL_MWST.iBSSMOD_ok = False
        Me.uneKZ_ERKL_MWST.Location = New System.Drawing.Point(305, 124)
        Me.uneKZ_ERKL_MWST.MaskInput = "nnn"
        Me.uneKZ_ERKL_MWST.MaxValue = CType(999, Object)
        Me.uneKZ_ERKL_MWST.MinValue = 0
        Me.uneKZ_ERKL_MWST.Name = "uneKZ_ERKL_MWST"
        Me.uneKZ_ERKL_MWST.Nullable = True
        Me.uneKZ_ERKL_MWST.Size = New System.Drawing.Size(45, 21)
        Me.uneKZ_ERKL_MWST.TabIndex = 8
        '
        'uneKZ_ERKL_VST
        '
        Appearance65.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneKZ_ERKL_VST.Appearance = Appearance65
        Me.uneKZ_ERKL_VST.FormatString = "0"
        Me.uneKZ_ERKL_VST.iBSAutoSelect = True
        Me.uneKZ_ERKL_VST.iBSFNr = 0
        Me.uneKZ_ERKL_VST.iBSMerkmal01 = Nothing
        Me.uneKZ_ERKL_VST.iBSMerkmal02 = Nothing
        Me.uneKZ_ERKL_VST.iBSPruefStatus = Nothing
        Me.uneKZ_ERKL_VST.iBSSMOD_ok = False
        Me.uneKZ_ERKL_VST.Location = New System.Drawing.Point(369, 124)
        Me.uneKZ_ERKL_VST.MaskInput = "nnn"
        Me.uneKZ_ERKL_VST.MaxValue = CType(999, Object)
        Me.uneKZ_ERKL_VST.MinValue = 0
        Me.uneKZ_ERKL_VST.Name = "uneKZ_ERKL_VST"
        Me.uneKZ_ERKL_VST.Nullable = True
        Me.uneKZ_ERKL_VST.Size = New System.Drawing.Size(45, 21)
        Me.uneKZ_ERKL_VST.TabIndex = 9
        '
        'uneKZ_ERKL_BG
        '
        Appearance66.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneKZ_ERKL_BG.Appearance = Appearance66
        Me.uneKZ_ERKL_BG.FormatString = "0"
        Me.uneKZ_ERKL_BG.iBSAutoSelect = True
        Me.uneKZ_ERKL_BG.iBSFNr = 0
        Me.uneKZ_ERKL_BG.iBSMerkmal01 = Nothing
        Me.uneKZ_ERKL_BG.iBSMerkmal02 = Nothing
        Me.uneKZ_ERKL_BG.iBSPruefStatus = Nothing
        Me.uneKZ_ERKL_BG.iBSSMOD_ok = False
        Me.uneKZ_ERKL_BG.Location = New System.Drawing.Point(218, 124)
        Me.uneKZ_ERKL_BG.MaskInput = "nnn"
        Me.uneKZ_ERKL_BG.MaxValue = CType(999, Object)
        Me.uneKZ_ERKL_BG.MinValue = 0
        Me.uneKZ_ERKL_BG.Name = "uneKZ_ERKL_BG"
        Me.uneKZ_ERKL_BG.Nullable = True
        Me.uneKZ_ERKL_BG.Size = New System.Drawing.Size(45, 21)
        Me.uneKZ_ERKL_BG.TabIndex = 7
        '
        'uchkKZ_VOR_ST
        '
        Me.uchkKZ_VOR_ST.iBSMerkmal01 = Nothing
        Me.uchkKZ_VOR_ST.iBSMerkmal02 = Nothing
        Me.uchkKZ_VOR_ST.Location = New System.Drawing.Point(437, 33)
        Me.uchkKZ_VOR_ST.Name = "uchkKZ_VOR_ST"
        Me.uchkKZ_VOR_ST.Size = New System.Drawing.Size(120, 20)
        Me.uchkKZ_VOR_ST.TabIndex = 5
        Me.uchkKZ_VOR_ST.Text = "nicht verarbeiten"
        '
        'uneKZ_VOR_MWST
        '
        Appearance67.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneKZ_VOR_MWST.Appearance = Appearance67
        Me.uneKZ_VOR_MWST.FormatString = "0"
        Me.uneKZ_VOR_MWST.iBSAutoSelect = True
        Me.uneKZ_VOR_MWST.iBSFNr = 0
        Me.uneKZ_VOR_MWST.iBSMerkmal01 = Nothing
        Me.uneKZ_VOR_MWST.iBSMerkmal02 = Nothing
        Me.uneKZ_VOR_MWST.iBSPruefStatus = Nothing
        Me.uneKZ_VOR_MWST.iBSSMOD_ok = False
        Me.uneKZ_VOR_MWST.Location = New System.Drawing.Point(305, 32)
        Me.uneKZ_VOR_MWST.MaskInput = "nn"
        Me.uneKZ_VOR_MWST.MaxValue = CType(99, Object)
        Me.uneKZ_VOR_MWST.MinValue = 0
        Me.uneKZ_VOR_MWST.Name = "uneKZ_VOR_MWST"
        Me.uneKZ_VOR_MWST.Nullable = True
        Me.uneKZ_VOR_MWST.Size = New System.Drawing.Size(45, 21)
        Me.uneKZ_VOR_MWST.TabIndex = 2
        '
        'uneKZ_VOR_VST
        '
        Appearance68.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneKZ_VOR_VST.Appearance = Appearance68
        Me.uneKZ_VOR_VST.FormatString = "0"
        Me.uneKZ_VOR_VST.iBSAutoSelect = True
        Me.uneKZ_VOR_VST.iBSFNr = 0
        Me.uneKZ_VOR_VST.iBSMerkmal01 = Nothing
        Me.uneKZ_VOR_VST.iBSMerkmal02 = Nothing
        Me.uneKZ_VOR_VST.iBSPruefStatus = Nothing
        Me.uneKZ_VOR_VST.iBSSMOD_ok = False
        Me.uneKZ_VOR_VST.Location = New System.Drawing.Point(369, 32)
        Me.uneKZ_VOR_VST.MaskInput = "nn"
        Me.uneKZ_VOR_VST.MaxValue = CType(99, Object)
        Me.uneKZ_VOR_VST.MinValue = 0
        Me.uneKZ_VOR_VST.Name = "uneKZ_VOR_VST"
        Me.uneKZ_VOR_VST.Nullable = True
        Me.uneKZ_VOR_VST.Size = New System.Drawing.Size(45, 21)
        Me.uneKZ_VOR_VST.TabIndex = 3
        '
        'IBSLabel25
        '
        Me.IBSLabel25.AutoSize = True
        Me.IBSLabel25.iBSMerkmal01 = Nothing
        Me.IBSLabel25.iBSMerkmal02 = Nothing
        Me.IBSLabel25.Location = New System.Drawing.Point(310, 16)
        Me.IBSLabel25.Name = "IBSLabel25"
        Me.IBSLabel25.Size = New System.Drawing.Size(34, 13)
        Me.IBSLabel25.TabIndex = 48
        Me.IBSLabel25.Text = "MwSt"
        '
        'IBSLabel24
        '
        Me.IBSLabel24.AutoSize = True
        Me.IBSLabel24.iBSMerkmal01 = Nothing
        Me.IBSLabel24.iBSMerkmal02 = Nothing
        Me.IBSLabel24.Location = New System.Drawing.Point(379, 16)
        Me.IBSLabel24.Name = "IBSLabel24"
        Me.IBSLabel24.Size = New System.Drawing.Size(24, 13)
        Me.IBSLabel24.TabIndex = 47
        Me.IBSLabel24.Text = "VSt"
        '
        'uneKZ_VOR_BG
        '
        Appearance50.TextHAlign = Infragistics.Win.HAlign.Center
        Me.uneKZ_VOR_BG.Appearance = Appearance50
        Me.uneKZ_VOR_BG.FormatString = "0"
        Me.uneKZ_VOR_BG.iBSAutoSelect = True
        Me.uneKZ_VOR_BG.iBSFNr = 0
        Me.uneKZ_VOR_BG.iBSMerkmal01 = Nothing
        Me.uneKZ_VOR_BG.iBSMerkmal02 = Nothing
        Me.uneKZ_VOR_BG.iBSPruefStatus = Nothing
        Me.uneKZ_VOR_BG.iBSSMOD_ok = False
        Me.uneKZ_VOR_BG.Location = New System.Drawing.Point(218, 32)
        Me.uneKZ_VOR_BG.MaskInput = "nn"
        Me.uneKZ_VOR_BG.MaxValue = CType(99, Object)
        Me.uneKZ_VOR_BG.MinValue = 0
        Me.uneKZ_VOR_BG.Name = "uneKZ_VOR_BG"
        Me.uneKZ_VOR_BG.Nullable = True
        Me.uneKZ_VOR_BG.Size = New System.Drawing.Size(45, 21)
        Me.uneKZ_VOR_BG.TabIndex = 0
        '
        'IBSLabel23
        '
        Me.IBSLabel23.AutoSize = True
        Me.IBSLabel23.iBSMerkmal01 = Nothing
        Me.IBSLabel23.iBSMerkmal02 = Nothing
        Me.IBSLabel23.Location = New System.Drawing.Point(9, 128)
        Me.IBSLabel23.Name = "IBSLabel23"
        Me.IBSLabel23.Size = New System.Drawing.Size(147, 13)
        Me.IBSLabel23.TabIndex = 45
        Me.IBSLabel23.Text = "Kennziffer für Steuererklärung"
        '
        'IBSLabel22
        '
        Me.IBSLabel22.AutoSize = True
        Me.IBSLabel22.iBSMerkmal01 = Nothing
        Me.IBSLabel22.iBSMerkmal02 = Nothing
        Me.IBSLabel22.Location = New System.Drawing.Point(9, 36)
        Me.IBSLabel22.Name = "IBSLabel22"
        Me.IBSLabel22.Size = New System.Drawing.Size(170, 13)
        Me.IBSLabel22.TabIndex = 44
        Me.IBSLabel22.Text = "Kennziffer für Steuervoranmeldung"
        '
        'IBSLabel21
        '
        Me.IBSLabel21.AutoSize = True
        Me.IBSLabel21.iBSMerkmal01 = Nothing
        Me.IBSLabel21.iBSMerkmal02 = Nothing
        Me.IBSLabel21.Location = New System.Drawing.Point(182, 16)
        Me.IBSLabel21.Name = "IBSLabel21"
        Me.IBSLabel21.Size = New System.Drawing.Size(114, 13)
        Me.IBSLabel21.TabIndex = 43
        Me.IBSLabel21.Text = "Bemessungsgrundlage"
        '
        'btnNeu
        '
        Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNeu.Location = New System.Drawing.Point(3, 681)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(80, 24)
        Me.btnNeu.TabIndex = 3
        Me.btnNeu.Text = "Neu"
        '
        'uteBEZ
        '
        Me.uteBEZ.iBSAutoSelect = True
        Me.uteBEZ.iBSFNr = 0
        Me.uteBEZ.iBSMerkmal01 = Nothing
        Me.uteBEZ.iBSMerkmal02 = Nothing
        Me.uteBEZ.iBSPruefStatus = Nothing
        Me.uteBEZ.iBSSMOD_ok = False
        Me.uteBEZ.iBSSuchFeld = True
        Me.uteBEZ.Location = New System.Drawing.Point(223, 19)
        Me.uteBEZ.MaxLength = 30
        Me.uteBEZ.Name = "uteBEZ"
        Me.uteBEZ.ShowOverflowIndicator = True
        Me.uteBEZ.Size = New System.Drawing.Size(250, 21)
        Me.uteBEZ.TabIndex = 1
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(8, 23)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(81, 13)
        Me.IBSLabel4.TabIndex = 10
        Me.IBSLabel4.Text = "Steuerschlüssel"
        '
        'uneSL_UST
        '
        Me.uneSL_UST.FormatString = "0"
        Me.uneSL_UST.iBSAutoSelect = True
        Me.uneSL_UST.iBSFNr = 0
        Me.uneSL_UST.iBSMerkmal01 = Nothing
        Me.uneSL_UST.iBSMerkmal02 = Nothing
        Me.uneSL_UST.iBSPruefStatus = Nothing
        Me.uneSL_UST.iBSSMOD_ok = False
        Me.uneSL_UST.iBSSuchFeld = True
        Me.uneSL_UST.Location = New System.Drawing.Point(95, 19)
        Me.uneSL_UST.MaskInput = "nnn"
        Me.uneSL_UST.MaxValue = CType(999, Object)
        Me.uneSL_UST.MinValue = 0
        Me.uneSL_UST.Name = "uneSL_UST"
        Me.uneSL_UST.Nullable = True
        Me.uneSL_UST.Size = New System.Drawing.Size(45, 21)
        Me.uneSL_UST.TabIndex = 0
        '
        'ugAnzeige
        '
        Me.ugAnzeige.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ugAnzeige.ContextMenuStrip = Me.cmnAusgabeExcel
        Me.ugAnzeige.iBSHilfe_Einsprung = Nothing
        Me.ugAnzeige.iBSLayoutVerwalten = True
        Me.ugAnzeige.iBSMerkmal01 = Nothing
        Me.ugAnzeige.iBSMerkmal02 = Nothing
        Me.ugAnzeige.Location = New System.Drawing.Point(4, 52)
        Me.ugAnzeige.Name = "ugAnzeige"
        Me.ugAnzeige.Size = New System.Drawing.Size(963, 159)
        Me.ugAnzeige.TabIndex = 0
        '
        'cmnAusgabeExcel
        '
        Me.cmnAusgabeExcel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAusgabeExcel})
        Me.cmnAusgabeExcel.Name = "cmnAusgabeExcel"
        Me.cmnAusgabeExcel.Size = New System.Drawing.Size(180, 26)
        '
        'tsmiAusgabeExcel
        '
        Me.tsmiAusgabeExcel.Name = "tsmiAusgabeExcel"
        Me.tsmiAusgabeExcel.Size = New System.Drawing.Size(179, 22)
        Me.tsmiAusgabeExcel.Text = "Ausgabe nach Excel"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(799, 681)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(80, 24)
        Me.btnEnde.TabIndex = 2
        Me.btnEnde.Text = "Ende"
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(885, 681)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(80, 24)
        Me.btnSpeichern.TabIndex = 1
        Me.btnSpeichern.Text = "Speichern"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(882, 526)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiFKT, Me.tsmiHilfe})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(971, 24)
        Me.mnuPGM.TabIndex = 31
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiMaske
        '
        Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeSuchen, Me.tsmiMaskeNeuerSatz, Me.tsmiMaskeSpeichern, Me.tsmiMaskeLoeschen, Me.ToolStripMenuItem3, Me.tsmiMaskeMaskeNeueSuche, Me.ToolStripMenuItem1, Me.tsmiMaskeBeenden})
        Me.tsmiMaske.Name = "tsmiMaske"
        Me.tsmiMaske.Size = New System.Drawing.Size(53, 20)
        Me.tsmiMaske.Text = "&Maske"
        '
        'tsmiMaskeSuchen
        '
        Me.tsmiMaskeSuchen.Image = My.Resources.Resources.srch_16
        Me.tsmiMaskeSuchen.Name = "tsmiMaskeSuchen"
        Me.tsmiMaskeSuchen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiMaskeSuchen.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeSuchen.Text = "Datensätze suchen"
        '
        'tsmiMaskeNeuerSatz
        '
        Me.tsmiMaskeNeuerSatz.Image = My.Resources.Resources.new_16
        Me.tsmiMaskeNeuerSatz.Name = "tsmiMaskeNeuerSatz"
        Me.tsmiMaskeNeuerSatz.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiMaskeNeuerSatz.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeNeuerSatz.Text = "Neuer Datensatz"
        '
        'tsmiMaskeSpeichern
        '
        Me.tsmiMaskeSpeichern.Image = My.Resources.Resources.save_16
        Me.tsmiMaskeSpeichern.Name = "tsmiMaskeSpeichern"
        Me.tsmiMaskeSpeichern.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiMaskeSpeichern.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeSpeichern.Text = "Datensatz speichern"
        '
        'tsmiMaskeLoeschen
        '
        Me.tsmiMaskeLoeschen.Enabled = False
        Me.tsmiMaskeLoeschen.Image = My.Resources.Resources.trash_16
        Me.tsmiMaskeLoeschen.Name = "tsmiMaskeLoeschen"
        Me.tsmiMaskeLoeschen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmiMaskeLoeschen.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeLoeschen.Text = "Datensatz löschen"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(221, 22)
        Me.ToolStripMenuItem3.Text = "----------------------------"
        '
        'tsmiMaskeMaskeNeueSuche
        '
        Me.tsmiMaskeMaskeNeueSuche.Name = "tsmiMaskeMaskeNeueSuche"
        Me.tsmiMaskeMaskeNeueSuche.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.tsmiMaskeMaskeNeueSuche.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeMaskeNeueSuche.Text = "Neue Suche"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(221, 22)
        Me.ToolStripMenuItem1.Text = "----------------------------"
        '
        'tsmiMaskeBeenden
        '
        Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
        Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeBeenden.Text = "&Beenden"
        '
        'tsmiFKT
        '
        Me.tsmiFKT.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFKTFISteuerschluesselKopieren})
        Me.tsmiFKT.Name = "tsmiFKT"
        Me.tsmiFKT.Size = New System.Drawing.Size(66, 20)
        Me.tsmiFKT.Text = "Funktion"
        '
        'tsmiFKTFISteuerschluesselKopieren
        '
        Me.tsmiFKTFISteuerschluesselKopieren.Name = "tsmiFKTFISteuerschluesselKopieren"
        Me.tsmiFKTFISteuerschluesselKopieren.Size = New System.Drawing.Size(346, 22)
        Me.tsmiFKTFISteuerschluesselKopieren.Text = "Steuerschlüssel in andere Firmen/Gruppen kopieren"
        '
        'tsmiHilfe
        '
        Me.tsmiHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHilfeHilfe, Me.tsmiHilfeInfo})
        Me.tsmiHilfe.Name = "tsmiHilfe"
        Me.tsmiHilfe.Size = New System.Drawing.Size(24, 20)
        Me.tsmiHilfe.Text = "?"
        '
        'tsmiHilfeHilfe
        '
        Me.tsmiHilfeHilfe.Name = "tsmiHilfeHilfe"
        Me.tsmiHilfeHilfe.Size = New System.Drawing.Size(104, 22)
        Me.tsmiHilfeHilfe.Text = "Hilfe"
        '
        'tsmiHilfeInfo
        '
        Me.tsmiHilfeInfo.Name = "tsmiHilfeInfo"
        Me.tsmiHilfeInfo.Size = New System.Drawing.Size(104, 22)
        Me.tsmiHilfeInfo.Text = "Info..."
        '
        'grpSL_UST
        '
        Me.grpSL_UST.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSL_UST.Controls.Add(Me.uneSL_UST)
        Me.grpSL_UST.Controls.Add(Me.IBSLabel4)
        Me.grpSL_UST.Controls.Add(Me.uteBEZ)
        Me.grpSL_UST.Location = New System.Drawing.Point(3, 3)
        Me.grpSL_UST.Name = "grpSL_UST"
        Me.grpSL_UST.Size = New System.Drawing.Size(957, 50)
        Me.grpSL_UST.TabIndex = 0
        Me.grpSL_UST.TabStop = False
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(971, 25)
        Me.toolstripPGM.TabIndex = 34
        '
        'tsbNeu
        '
        Me.tsbNeu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNeu.Image = CType(resources.GetObject("tsbNeu.Image"), System.Drawing.Image)
        Me.tsbNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNeu.Name = "tsbNeu"
        Me.tsbNeu.Size = New System.Drawing.Size(23, 22)
        Me.tsbNeu.Text = "ToolStripButton1"
        Me.tsbNeu.ToolTipText = "Neuer Datensatz"
        '
        'tsbSpeichern
        '
        Me.tsbSpeichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSpeichern.Image = CType(resources.GetObject("tsbSpeichern.Image"), System.Drawing.Image)
        Me.tsbSpeichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSpeichern.Name = "tsbSpeichern"
        Me.tsbSpeichern.Size = New System.Drawing.Size(23, 22)
        Me.tsbSpeichern.Text = "ToolStripButton1"
        Me.tsbSpeichern.ToolTipText = "Speichern"
        '
        'tsbLoeschen
        '
        Me.tsbLoeschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLoeschen.Enabled = False
        Me.tsbLoeschen.Image = CType(resources.GetObject("tsbLoeschen.Image"), System.Drawing.Image)
        Me.tsbLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoeschen.Name = "tsbLoeschen"
        Me.tsbLoeschen.Size = New System.Drawing.Size(23, 22)
        Me.tsbLoeschen.Text = "Löschen"
        '
        'tsbEnde
        '
        Me.tsbEnde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEnde.Image = CType(resources.GetObject("tsbEnde.Image"), System.Drawing.Image)
        Me.tsbEnde.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEnde.Name = "tsbEnde"
        Me.tsbEnde.Size = New System.Drawing.Size(23, 22)
        Me.tsbEnde.Text = "Ende"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbSuchen
        '
        Me.tsbSuchen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSuchen.Image = CType(resources.GetObject("tsbSuchen.Image"), System.Drawing.Image)
        Me.tsbSuchen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSuchen.Name = "tsbSuchen"
        Me.tsbSuchen.Size = New System.Drawing.Size(23, 22)
        Me.tsbSuchen.Text = "Suchen"
        Me.tsbSuchen.ToolTipText = "Neue Suche"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        '
        'panHauptBereich
        '
        Me.panHauptBereich.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panHauptBereich.Controls.Add(Me.utcPGM)
        Me.panHauptBereich.Controls.Add(Me.grpSL_UST)
        Me.panHauptBereich.Location = New System.Drawing.Point(4, 217)
        Me.panHauptBereich.Name = "panHauptBereich"
        Me.panHauptBereich.Size = New System.Drawing.Size(963, 458)
        Me.panHauptBereich.TabIndex = 35
        '
        'utcPGM
        '
        Me.utcPGM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl2)
        Me.utcPGM.Location = New System.Drawing.Point(3, 59)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(957, 396)
        Me.utcPGM.TabIndex = 1
        UltraTab2.Key = "ALLGEMEIN"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "Allgemeine Daten"
        UltraTab1.Key = "ZUSATZ"
        UltraTab1.TabPage = Me.UltraTabPageControl2
        UltraTab1.Text = "Zusatzdaten"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab1})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(953, 370)
        '
        'uchkNeuKopieren
        '
        Me.uchkNeuKopieren.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uchkNeuKopieren.iBSMerkmal01 = Nothing
        Me.uchkNeuKopieren.iBSMerkmal02 = Nothing
        Me.uchkNeuKopieren.Location = New System.Drawing.Point(89, 685)
        Me.uchkNeuKopieren.Name = "uchkNeuKopieren"
        Me.uchkNeuKopieren.Size = New System.Drawing.Size(307, 20)
        Me.uchkNeuKopieren.TabIndex = 200
        Me.uchkNeuKopieren.Text = "bei 'Neu' Werte aus angezeigtem Satz kopieren"
        '
        'IBSLabel13
        '
        Me.IBSLabel13.AutoSize = True
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(22, 63)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(169, 13)
        Me.IBSLabel13.TabIndex = 49
        Me.IBSLabel13.Text = "Erg. Angaben zur Mind. nach § 17"
        '
        'FISTEUERSCHLUESSEL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(971, 734)
        Me.Controls.Add(Me.uchkNeuKopieren)
        Me.Controls.Add(Me.panHauptBereich)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.btnNeu)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.btnEnde)
        Me.Controls.Add(Me.ugAnzeige)
        Me.Controls.Add(Me.btnSpeichern)
        Me.iBSArtF2Taste = CYLARIA.ENTW.iBS.iBSForm.iBSEnumArtF2Taste.AddierenUeberAlleMarkierten
        Me.iBSRelease = "01.00"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "FISTEUERSCHLUESSEL"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Verwaltung Steuerschlüssel"
        Me.Controls.SetChildIndex(Me.btnSpeichern, 0)
        Me.Controls.SetChildIndex(Me.ugAnzeige, 0)
        Me.Controls.SetChildIndex(Me.btnEnde, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.btnNeu, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.panHauptBereich, 0)
        Me.Controls.SetChildIndex(Me.uchkNeuKopieren, 0)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.uosNUM3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosNUM6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosKZ_SPERRE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosNUM2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.uteNUM1_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBELA_ANZ_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBELA_AB_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBELA_SKONTO_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBELA_WERW_EUST_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNUM5_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBELA_ANF_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBELA_STEUER_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteKTO_ANZ_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteKTO_ANF_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteKTO_WERW_EUST_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteNUM4_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteKTO_AB_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteKTO_SKONTO_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteKTO_STEUER_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboRNG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSATZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnEntsperren.ResumeLayout(False)
        CType(Me.unePROZ_AB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneNUM1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneBELA_AB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneBELA_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneBELA_ANF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneBELA_WERW_EUST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneNUM5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneBELA_SKONTO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneBELA_STEUER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKTO_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKTO_ANF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKTO_WERW_EUST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneNUM4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKTO_SKONTO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKTO_AB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKTO_STEUER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.uchkFUER_KASSENBUCH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.ucboZM_UMSATZART, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.uneKZ_VOR_VST_PAR17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKZ_VOR_BG_PAR17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkKZ_VOR_NUR_GRUNDLAGE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkKZ_ERKL_ST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKZ_ERKL_MWST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKZ_ERKL_VST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKZ_ERKL_BG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uchkKZ_VOR_ST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKZ_VOR_MWST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKZ_VOR_VST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneKZ_VOR_BG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSL_UST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnAusgabeExcel.ResumeLayout(False)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.grpSL_UST.ResumeLayout(False)
        Me.grpSL_UST.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.panHauptBereich.ResumeLayout(False)
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        CType(Me.uchkNeuKopieren, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
