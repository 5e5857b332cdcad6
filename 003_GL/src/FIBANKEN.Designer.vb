Imports CYLARIA.ENTW.iBS

Partial Class FIBANKEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FIBANKEN))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.ucboSEPA_LASTSCHRIFT = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel24 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.ucboSEPA_UEBERWEISUNG = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel23 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.ucboKZ_VERARB = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.uosDRUCK_SCHECK_BELEG = New CYLARIA.ENTW.iBS.iBSuOptionSet
        Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uosDRUCK_SCHECK = New CYLARIA.ENTW.iBS.iBSuOptionSet
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneSCHECKNR = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.uteBEGINN_PFAD_DATENTRAEGER = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel21 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.ucboKZ_VERFAHREN = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.IBSLabel32 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneINSTITUTIONSKENNZEICHEN2 = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel27 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneINSTITUTIONSKENNZEICHEN = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.btnBLZKTO2BICIBAN = New System.Windows.Forms.Button
        Me.uteSACH_KTO_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ucboFW_CODE = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel22 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteBANKKTO = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteIBAN = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteORT = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteSTRASSE = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteBEZ1 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteSWIFT = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneBLZ = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneSACH_KTO = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.uteVERRECHKTO_FW_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteVERRECHKTO_LAST_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteVERRECHKTO_SCH_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteVERRECHKTO_UEB_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneVERRECHKTO_SCH = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneVERRECHKTO_LAST = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneVERRECHKTO_UEB = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uneVERRECHKTO_FW = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.btnSpeichern = New System.Windows.Forms.Button
        Me.btnEnde = New System.Windows.Forms.Button
        Me.btnNeu = New System.Windows.Forms.Button
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.grpROHDEDMS = New System.Windows.Forms.GroupBox
        Me.uteROHDEDMS_BANKVERB_INDEX = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel31 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.IBSLabel30 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.ucboBELKR_AZV = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.ucboNDL_AZV = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel28 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel29 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.ucboBELKR_BUCHEN = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.ucboNDL_BUCHEN = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel25 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel26 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uteMULTILINE_AUFTRAGGEBER = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.uteBANKKTO_AUSZUG = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneSL_BL = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.uteBEZ2 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.uneBANKNR = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.ugAnzeige = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.cmnAusgabeExcel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiAusgabeExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.mnuPGM = New System.Windows.Forms.MenuStrip
        Me.tsmiMaske = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeSuchen = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeNeuerSatz = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeSpeichern = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeLoeschen = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiHilfe = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiHilfeHilfe = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiHilfeInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip
        Me.tsbNeu = New System.Windows.Forms.ToolStripButton
        Me.tsbSpeichern = New System.Windows.Forms.ToolStripButton
        Me.tsbLoeschen = New System.Windows.Forms.ToolStripButton
        Me.tsbEnde = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbSuchen = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton
        Me.xlsAusgabe = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.utcPGM = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraTabPageControl1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.ucboSEPA_LASTSCHRIFT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboSEPA_UEBERWEISUNG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.ucboKZ_VERARB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.uosDRUCK_SCHECK_BELEG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uosDRUCK_SCHECK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneSCHECKNR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.uteBEGINN_PFAD_DATENTRAEGER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboKZ_VERFAHREN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.uneINSTITUTIONSKENNZEICHEN2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneINSTITUTIONSKENNZEICHEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSACH_KTO_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboFW_CODE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBANKKTO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteIBAN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSTRASSE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBEZ1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteSWIFT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneBLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneSACH_KTO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.uteVERRECHKTO_FW_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteVERRECHKTO_LAST_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteVERRECHKTO_SCH_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteVERRECHKTO_UEB_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneVERRECHKTO_SCH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneVERRECHKTO_LAST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneVERRECHKTO_UEB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneVERRECHKTO_FW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.grpROHDEDMS.SuspendLayout()
        CType(Me.uteROHDEDMS_BANKVERB_INDEX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        CType(Me.ucboBELKR_AZV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboNDL_AZV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        CType(Me.ucboBELKR_BUCHEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ucboNDL_BUCHEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteMULTILINE_AUFTRAGGEBER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBANKKTO_AUSZUG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneSL_BL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uteBEZ2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneBANKNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnAusgabeExcel.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.utcPGM.SuspendLayout()
        Me.UltraTabSharedControlsPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox7)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox4)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox6)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox5)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox3)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(996, 478)
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.ucboSEPA_LASTSCHRIFT)
        Me.GroupBox7.Controls.Add(Me.IBSLabel24)
        Me.GroupBox7.Controls.Add(Me.ucboSEPA_UEBERWEISUNG)
        Me.GroupBox7.Controls.Add(Me.IBSLabel23)
        Me.GroupBox7.Location = New System.Drawing.Point(344, 231)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(343, 115)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Angaben bei SEPA"
        '
        'ucboSEPA_LASTSCHRIFT
        '
        Me.ucboSEPA_LASTSCHRIFT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucboSEPA_LASTSCHRIFT.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboSEPA_LASTSCHRIFT.iBSMerkmal01 = Nothing
        Me.ucboSEPA_LASTSCHRIFT.iBSMerkmal02 = Nothing
        Me.ucboSEPA_LASTSCHRIFT.Location = New System.Drawing.Point(120, 56)
        Me.ucboSEPA_LASTSCHRIFT.Name = "ucboSEPA_LASTSCHRIFT"
        Me.ucboSEPA_LASTSCHRIFT.Size = New System.Drawing.Size(217, 22)
        Me.ucboSEPA_LASTSCHRIFT.TabIndex = 1
        '
        'IBSLabel24
        '
        Me.IBSLabel24.AutoSize = True
        Me.IBSLabel24.iBSMerkmal01 = Nothing
        Me.IBSLabel24.iBSMerkmal02 = Nothing
        Me.IBSLabel24.Location = New System.Drawing.Point(18, 61)
        Me.IBSLabel24.Name = "IBSLabel24"
        Me.IBSLabel24.Size = New System.Drawing.Size(82, 13)
        Me.IBSLabel24.TabIndex = 46
        Me.IBSLabel24.Text = "für Lastschriften"
        '
        'ucboSEPA_UEBERWEISUNG
        '
        Me.ucboSEPA_UEBERWEISUNG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucboSEPA_UEBERWEISUNG.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboSEPA_UEBERWEISUNG.iBSMerkmal01 = Nothing
        Me.ucboSEPA_UEBERWEISUNG.iBSMerkmal02 = Nothing
        Me.ucboSEPA_UEBERWEISUNG.Location = New System.Drawing.Point(120, 18)
        Me.ucboSEPA_UEBERWEISUNG.Name = "ucboSEPA_UEBERWEISUNG"
        Me.ucboSEPA_UEBERWEISUNG.Size = New System.Drawing.Size(217, 22)
        Me.ucboSEPA_UEBERWEISUNG.TabIndex = 0
        '
        'IBSLabel23
        '
        Me.IBSLabel23.AutoSize = True
        Me.IBSLabel23.iBSMerkmal01 = Nothing
        Me.IBSLabel23.iBSMerkmal02 = Nothing
        Me.IBSLabel23.Location = New System.Drawing.Point(18, 23)
        Me.IBSLabel23.Name = "IBSLabel23"
        Me.IBSLabel23.Size = New System.Drawing.Size(96, 13)
        Me.IBSLabel23.TabIndex = 44
        Me.IBSLabel23.Text = "für Überweisungen"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.ucboKZ_VERARB)
        Me.GroupBox4.Location = New System.Drawing.Point(693, 357)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(298, 87)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Verarbeitungsmethode Kontoauszug"
        '
        'ucboKZ_VERARB
        '
        Me.ucboKZ_VERARB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucboKZ_VERARB.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboKZ_VERARB.iBSMerkmal01 = Nothing
        Me.ucboKZ_VERARB.iBSMerkmal02 = Nothing
        Me.ucboKZ_VERARB.Location = New System.Drawing.Point(19, 23)
        Me.ucboKZ_VERARB.Name = "ucboKZ_VERARB"
        Me.ucboKZ_VERARB.Size = New System.Drawing.Size(273, 22)
        Me.ucboKZ_VERARB.TabIndex = 0
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.uosDRUCK_SCHECK_BELEG)
        Me.GroupBox6.Controls.Add(Me.IBSLabel18)
        Me.GroupBox6.Controls.Add(Me.uosDRUCK_SCHECK)
        Me.GroupBox6.Controls.Add(Me.IBSLabel17)
        Me.GroupBox6.Controls.Add(Me.IBSLabel16)
        Me.GroupBox6.Controls.Add(Me.uneSCHECKNR)
        Me.GroupBox6.Location = New System.Drawing.Point(693, 231)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(298, 120)
        Me.GroupBox6.TabIndex = 3
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Scheck"
        '
        'uosDRUCK_SCHECK_BELEG
        '
        Me.uosDRUCK_SCHECK_BELEG.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosDRUCK_SCHECK_BELEG.iBSHilfe_Einsprung = Nothing
        Me.uosDRUCK_SCHECK_BELEG.iBSMerkmal01 = Nothing
        Me.uosDRUCK_SCHECK_BELEG.iBSMerkmal02 = Nothing
        ValueListItem1.DataValue = True
        ValueListItem1.DisplayText = "ja"
        ValueListItem2.DataValue = False
        ValueListItem2.DisplayText = "nein"
        Me.uosDRUCK_SCHECK_BELEG.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.uosDRUCK_SCHECK_BELEG.ItemSpacingHorizontal = 5
        Me.uosDRUCK_SCHECK_BELEG.ItemSpacingVertical = 5
        Me.uosDRUCK_SCHECK_BELEG.Location = New System.Drawing.Point(135, 85)
        Me.uosDRUCK_SCHECK_BELEG.Name = "uosDRUCK_SCHECK_BELEG"
        Me.uosDRUCK_SCHECK_BELEG.Size = New System.Drawing.Size(157, 20)
        Me.uosDRUCK_SCHECK_BELEG.TabIndex = 2
        '
        'IBSLabel18
        '
        Me.IBSLabel18.AutoSize = True
        Me.IBSLabel18.iBSMerkmal01 = Nothing
        Me.IBSLabel18.iBSMerkmal02 = Nothing
        Me.IBSLabel18.Location = New System.Drawing.Point(16, 87)
        Me.IBSLabel18.Name = "IBSLabel18"
        Me.IBSLabel18.Size = New System.Drawing.Size(87, 13)
        Me.IBSLabel18.TabIndex = 46
        Me.IBSLabel18.Text = "als Belegnummer"
        '
        'uosDRUCK_SCHECK
        '
        Me.uosDRUCK_SCHECK.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.uosDRUCK_SCHECK.iBSHilfe_Einsprung = Nothing
        Me.uosDRUCK_SCHECK.iBSMerkmal01 = Nothing
        Me.uosDRUCK_SCHECK.iBSMerkmal02 = Nothing
        ValueListItem3.DataValue = True
        ValueListItem3.DisplayText = "ja"
        ValueListItem4.DataValue = False
        ValueListItem4.DisplayText = "nein"
        Me.uosDRUCK_SCHECK.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.uosDRUCK_SCHECK.ItemSpacingHorizontal = 5
        Me.uosDRUCK_SCHECK.ItemSpacingVertical = 5
        Me.uosDRUCK_SCHECK.Location = New System.Drawing.Point(135, 59)
        Me.uosDRUCK_SCHECK.Name = "uosDRUCK_SCHECK"
        Me.uosDRUCK_SCHECK.Size = New System.Drawing.Size(157, 20)
        Me.uosDRUCK_SCHECK.TabIndex = 1
        '
        'IBSLabel17
        '
        Me.IBSLabel17.AutoSize = True
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(16, 61)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(113, 13)
        Me.IBSLabel17.TabIndex = 44
        Me.IBSLabel17.Text = "Druck Schecknummer"
        '
        'IBSLabel16
        '
        Me.IBSLabel16.AutoSize = True
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(16, 28)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(81, 13)
        Me.IBSLabel16.TabIndex = 43
        Me.IBSLabel16.Text = "Schecknummer"
        '
        'uneSCHECKNR
        '
        Me.uneSCHECKNR.FormatString = "0"
        Me.uneSCHECKNR.iBSAutoSelect = True
        Me.uneSCHECKNR.iBSFNr = CType(0, Short)
        Me.uneSCHECKNR.iBSMerkmal01 = Nothing
        Me.uneSCHECKNR.iBSMerkmal02 = Nothing
        Me.uneSCHECKNR.iBSPruefStatus = Nothing
        Me.uneSCHECKNR.iBSSMOD_ok = False
        Me.uneSCHECKNR.Location = New System.Drawing.Point(103, 24)
        Me.uneSCHECKNR.MaskInput = "nnnnnnnnnnnnnnn"
        Me.uneSCHECKNR.MaxValue = 999999999999999L
        Me.uneSCHECKNR.MinValue = 0
        Me.uneSCHECKNR.Name = "uneSCHECKNR"
        Me.uneSCHECKNR.Nullable = True
        Me.uneSCHECKNR.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneSCHECKNR.Size = New System.Drawing.Size(136, 21)
        Me.uneSCHECKNR.TabIndex = 0
        Me.uneSCHECKNR.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.uteBEGINN_PFAD_DATENTRAEGER)
        Me.GroupBox5.Controls.Add(Me.IBSLabel21)
        Me.GroupBox5.Controls.Add(Me.ucboKZ_VERFAHREN)
        Me.GroupBox5.Controls.Add(Me.IBSLabel15)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 226)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(335, 120)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Datenaustausch"
        '
        'uteBEGINN_PFAD_DATENTRAEGER
        '
        Me.uteBEGINN_PFAD_DATENTRAEGER.iBSAutoSelect = True
        Me.uteBEGINN_PFAD_DATENTRAEGER.iBSFNr = CType(0, Short)
        Me.uteBEGINN_PFAD_DATENTRAEGER.iBSMerkmal01 = Nothing
        Me.uteBEGINN_PFAD_DATENTRAEGER.iBSMerkmal02 = Nothing
        Me.uteBEGINN_PFAD_DATENTRAEGER.iBSPruefStatus = Nothing
        Me.uteBEGINN_PFAD_DATENTRAEGER.iBSSMOD_ok = False
        Me.uteBEGINN_PFAD_DATENTRAEGER.Location = New System.Drawing.Point(85, 64)
        Me.uteBEGINN_PFAD_DATENTRAEGER.MaxLength = 35
        Me.uteBEGINN_PFAD_DATENTRAEGER.Name = "uteBEGINN_PFAD_DATENTRAEGER"
        Me.uteBEGINN_PFAD_DATENTRAEGER.Size = New System.Drawing.Size(150, 21)
        Me.uteBEGINN_PFAD_DATENTRAEGER.TabIndex = 1
        '
        'IBSLabel21
        '
        Me.IBSLabel21.AutoSize = True
        Me.IBSLabel21.iBSMerkmal01 = Nothing
        Me.IBSLabel21.iBSMerkmal02 = Nothing
        Me.IBSLabel21.Location = New System.Drawing.Point(8, 61)
        Me.IBSLabel21.Name = "IBSLabel21"
        Me.IBSLabel21.Size = New System.Drawing.Size(65, 26)
        Me.IBSLabel21.TabIndex = 43
        Me.IBSLabel21.Text = "Beginn Pfad" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Datenträger"
        '
        'ucboKZ_VERFAHREN
        '
        Me.ucboKZ_VERFAHREN.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboKZ_VERFAHREN.iBSMerkmal01 = Nothing
        Me.ucboKZ_VERFAHREN.iBSMerkmal02 = Nothing
        Me.ucboKZ_VERFAHREN.Location = New System.Drawing.Point(85, 23)
        Me.ucboKZ_VERFAHREN.Name = "ucboKZ_VERFAHREN"
        Me.ucboKZ_VERFAHREN.Size = New System.Drawing.Size(150, 22)
        Me.ucboKZ_VERFAHREN.TabIndex = 0
        '
        'IBSLabel15
        '
        Me.IBSLabel15.AutoSize = True
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(8, 28)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(53, 13)
        Me.IBSLabel15.TabIndex = 42
        Me.IBSLabel15.Text = "Verfahren"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.IBSLabel32)
        Me.GroupBox1.Controls.Add(Me.uneINSTITUTIONSKENNZEICHEN2)
        Me.GroupBox1.Controls.Add(Me.IBSLabel27)
        Me.GroupBox1.Controls.Add(Me.uneINSTITUTIONSKENNZEICHEN)
        Me.GroupBox1.Controls.Add(Me.btnBLZKTO2BICIBAN)
        Me.GroupBox1.Controls.Add(Me.uteSACH_KTO_BEZ)
        Me.GroupBox1.Controls.Add(Me.ucboFW_CODE)
        Me.GroupBox1.Controls.Add(Me.IBSLabel22)
        Me.GroupBox1.Controls.Add(Me.uteBANKKTO)
        Me.GroupBox1.Controls.Add(Me.IBSLabel12)
        Me.GroupBox1.Controls.Add(Me.uteIBAN)
        Me.GroupBox1.Controls.Add(Me.IBSLabel11)
        Me.GroupBox1.Controls.Add(Me.uteORT)
        Me.GroupBox1.Controls.Add(Me.uteSTRASSE)
        Me.GroupBox1.Controls.Add(Me.IBSLabel10)
        Me.GroupBox1.Controls.Add(Me.uteBEZ1)
        Me.GroupBox1.Controls.Add(Me.IBSLabel9)
        Me.GroupBox1.Controls.Add(Me.uteSWIFT)
        Me.GroupBox1.Controls.Add(Me.IBSLabel1)
        Me.GroupBox1.Controls.Add(Me.uneBLZ)
        Me.GroupBox1.Controls.Add(Me.uneSACH_KTO)
        Me.GroupBox1.Controls.Add(Me.IBSLabel6)
        Me.GroupBox1.Controls.Add(Me.IBSLabel2)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(988, 217)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'IBSLabel32
        '
        Me.IBSLabel32.AutoSize = True
        Me.IBSLabel32.iBSMerkmal01 = Nothing
        Me.IBSLabel32.iBSMerkmal02 = Nothing
        Me.IBSLabel32.Location = New System.Drawing.Point(543, 104)
        Me.IBSLabel32.Name = "IBSLabel32"
        Me.IBSLabel32.Size = New System.Drawing.Size(127, 13)
        Me.IBSLabel32.TabIndex = 50
        Me.IBSLabel32.Text = "Institutionskennzeichen 2"
        '
        'uneINSTITUTIONSKENNZEICHEN2
        '
        Appearance5.TextHAlignAsString = "Center"
        Me.uneINSTITUTIONSKENNZEICHEN2.Appearance = Appearance5
        Me.uneINSTITUTIONSKENNZEICHEN2.FormatString = "000000000"
        Me.uneINSTITUTIONSKENNZEICHEN2.iBSAutoSelect = True
        Me.uneINSTITUTIONSKENNZEICHEN2.iBSFNr = CType(0, Short)
        Me.uneINSTITUTIONSKENNZEICHEN2.iBSMerkmal01 = Nothing
        Me.uneINSTITUTIONSKENNZEICHEN2.iBSMerkmal02 = Nothing
        Me.uneINSTITUTIONSKENNZEICHEN2.iBSPruefStatus = Nothing
        Me.uneINSTITUTIONSKENNZEICHEN2.iBSSMOD_ok = False
        Me.uneINSTITUTIONSKENNZEICHEN2.Location = New System.Drawing.Point(690, 100)
        Me.uneINSTITUTIONSKENNZEICHEN2.MaskInput = "nnnnnnnnn"
        Me.uneINSTITUTIONSKENNZEICHEN2.MaxValue = 999999999
        Me.uneINSTITUTIONSKENNZEICHEN2.MinValue = 0
        Me.uneINSTITUTIONSKENNZEICHEN2.Name = "uneINSTITUTIONSKENNZEICHEN2"
        Me.uneINSTITUTIONSKENNZEICHEN2.Nullable = True
        Me.uneINSTITUTIONSKENNZEICHEN2.Size = New System.Drawing.Size(75, 21)
        Me.uneINSTITUTIONSKENNZEICHEN2.TabIndex = 49
        '
        'IBSLabel27
        '
        Me.IBSLabel27.AutoSize = True
        Me.IBSLabel27.iBSMerkmal01 = Nothing
        Me.IBSLabel27.iBSMerkmal02 = Nothing
        Me.IBSLabel27.Location = New System.Drawing.Point(543, 77)
        Me.IBSLabel27.Name = "IBSLabel27"
        Me.IBSLabel27.Size = New System.Drawing.Size(127, 13)
        Me.IBSLabel27.TabIndex = 48
        Me.IBSLabel27.Text = "Institutionskennzeichen 1"
        '
        'uneINSTITUTIONSKENNZEICHEN
        '
        Appearance6.TextHAlignAsString = "Center"
        Me.uneINSTITUTIONSKENNZEICHEN.Appearance = Appearance6
        Me.uneINSTITUTIONSKENNZEICHEN.FormatString = "000000000"
        Me.uneINSTITUTIONSKENNZEICHEN.iBSAutoSelect = True
        Me.uneINSTITUTIONSKENNZEICHEN.iBSFNr = CType(0, Short)
        Me.uneINSTITUTIONSKENNZEICHEN.iBSMerkmal01 = Nothing
        Me.uneINSTITUTIONSKENNZEICHEN.iBSMerkmal02 = Nothing
        Me.uneINSTITUTIONSKENNZEICHEN.iBSPruefStatus = Nothing
        Me.uneINSTITUTIONSKENNZEICHEN.iBSSMOD_ok = False
        Me.uneINSTITUTIONSKENNZEICHEN.Location = New System.Drawing.Point(690, 73)
        Me.uneINSTITUTIONSKENNZEICHEN.MaskInput = "nnnnnnnnn"
        Me.uneINSTITUTIONSKENNZEICHEN.MaxValue = 999999999
        Me.uneINSTITUTIONSKENNZEICHEN.MinValue = 0
        Me.uneINSTITUTIONSKENNZEICHEN.Name = "uneINSTITUTIONSKENNZEICHEN"
        Me.uneINSTITUTIONSKENNZEICHEN.Nullable = True
        Me.uneINSTITUTIONSKENNZEICHEN.Size = New System.Drawing.Size(75, 21)
        Me.uneINSTITUTIONSKENNZEICHEN.TabIndex = 47
        '
        'btnBLZKTO2BICIBAN
        '
        Me.btnBLZKTO2BICIBAN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBLZKTO2BICIBAN.Location = New System.Drawing.Point(11, 187)
        Me.btnBLZKTO2BICIBAN.Name = "btnBLZKTO2BICIBAN"
        Me.btnBLZKTO2BICIBAN.Size = New System.Drawing.Size(373, 24)
        Me.btnBLZKTO2BICIBAN.TabIndex = 46
        Me.btnBLZKTO2BICIBAN.Text = "BIC/SWIFT und IBAN aus BLZ und Kontonummer ermitteln"
        '
        'uteSACH_KTO_BEZ
        '
        Me.uteSACH_KTO_BEZ.iBSAutoSelect = False
        Me.uteSACH_KTO_BEZ.iBSFNr = CType(0, Short)
        Me.uteSACH_KTO_BEZ.iBSMerkmal01 = Nothing
        Me.uteSACH_KTO_BEZ.iBSMerkmal02 = Nothing
        Me.uteSACH_KTO_BEZ.iBSPruefStatus = Nothing
        Me.uteSACH_KTO_BEZ.iBSSMOD_ok = False
        Me.uteSACH_KTO_BEZ.Location = New System.Drawing.Point(174, 154)
        Me.uteSACH_KTO_BEZ.Name = "uteSACH_KTO_BEZ"
        Me.uteSACH_KTO_BEZ.ReadOnly = True
        Me.uteSACH_KTO_BEZ.Size = New System.Drawing.Size(210, 21)
        Me.uteSACH_KTO_BEZ.TabIndex = 41
        Me.uteSACH_KTO_BEZ.TabStop = False
        '
        'ucboFW_CODE
        '
        Me.ucboFW_CODE.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboFW_CODE.iBSMerkmal01 = Nothing
        Me.ucboFW_CODE.iBSMerkmal02 = Nothing
        Me.ucboFW_CODE.Location = New System.Drawing.Point(690, 27)
        Me.ucboFW_CODE.Name = "ucboFW_CODE"
        Me.ucboFW_CODE.Size = New System.Drawing.Size(250, 22)
        Me.ucboFW_CODE.TabIndex = 8
        '
        'IBSLabel22
        '
        Me.IBSLabel22.AutoSize = True
        Me.IBSLabel22.iBSMerkmal01 = Nothing
        Me.IBSLabel22.iBSMerkmal02 = Nothing
        Me.IBSLabel22.Location = New System.Drawing.Point(543, 32)
        Me.IBSLabel22.Name = "IBSLabel22"
        Me.IBSLabel22.Size = New System.Drawing.Size(51, 13)
        Me.IBSLabel22.TabIndex = 40
        Me.IBSLabel22.Text = "Währung"
        '
        'uteBANKKTO
        '
        Me.uteBANKKTO.iBSAutoSelect = True
        Me.uteBANKKTO.iBSFNr = CType(0, Short)
        Me.uteBANKKTO.iBSMerkmal01 = Nothing
        Me.uteBANKKTO.iBSMerkmal02 = Nothing
        Me.uteBANKKTO.iBSPruefStatus = Nothing
        Me.uteBANKKTO.iBSSMOD_ok = False
        Me.uteBANKKTO.Location = New System.Drawing.Point(83, 100)
        Me.uteBANKKTO.MaxLength = 15
        Me.uteBANKKTO.Name = "uteBANKKTO"
        Me.uteBANKKTO.Size = New System.Drawing.Size(140, 21)
        Me.uteBANKKTO.TabIndex = 5
        '
        'IBSLabel12
        '
        Me.IBSLabel12.AutoSize = True
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(8, 104)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(72, 13)
        Me.IBSLabel12.TabIndex = 33
        Me.IBSLabel12.Text = "Kontonummer"
        '
        'uteIBAN
        '
        Me.uteIBAN.iBSAutoSelect = True
        Me.uteIBAN.iBSFNr = CType(0, Short)
        Me.uteIBAN.iBSMerkmal01 = Nothing
        Me.uteIBAN.iBSMerkmal02 = Nothing
        Me.uteIBAN.iBSPruefStatus = Nothing
        Me.uteIBAN.iBSSMOD_ok = False
        Me.uteIBAN.Location = New System.Drawing.Point(83, 127)
        Me.uteIBAN.MaxLength = 35
        Me.uteIBAN.Name = "uteIBAN"
        Me.uteIBAN.Size = New System.Drawing.Size(301, 21)
        Me.uteIBAN.TabIndex = 6
        '
        'IBSLabel11
        '
        Me.IBSLabel11.AutoSize = True
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(8, 131)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(32, 13)
        Me.IBSLabel11.TabIndex = 31
        Me.IBSLabel11.Text = "IBAN"
        '
        'uteORT
        '
        Me.uteORT.iBSAutoSelect = True
        Me.uteORT.iBSFNr = CType(0, Short)
        Me.uteORT.iBSMerkmal01 = Nothing
        Me.uteORT.iBSMerkmal02 = Nothing
        Me.uteORT.iBSPruefStatus = Nothing
        Me.uteORT.iBSSMOD_ok = False
        Me.uteORT.Location = New System.Drawing.Point(153, 73)
        Me.uteORT.MaxLength = 35
        Me.uteORT.Name = "uteORT"
        Me.uteORT.Size = New System.Drawing.Size(231, 21)
        Me.uteORT.TabIndex = 4
        Me.uteORT.TabStop = False
        '
        'uteSTRASSE
        '
        Me.uteSTRASSE.iBSAutoSelect = True
        Me.uteSTRASSE.iBSFNr = CType(0, Short)
        Me.uteSTRASSE.iBSMerkmal01 = Nothing
        Me.uteSTRASSE.iBSMerkmal02 = Nothing
        Me.uteSTRASSE.iBSPruefStatus = Nothing
        Me.uteSTRASSE.iBSSMOD_ok = False
        Me.uteSTRASSE.Location = New System.Drawing.Point(83, 73)
        Me.uteSTRASSE.MaxLength = 35
        Me.uteSTRASSE.Name = "uteSTRASSE"
        Me.uteSTRASSE.Size = New System.Drawing.Size(64, 21)
        Me.uteSTRASSE.TabIndex = 3
        Me.uteSTRASSE.TabStop = False
        '
        'IBSLabel10
        '
        Me.IBSLabel10.AutoSize = True
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(8, 77)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(52, 13)
        Me.IBSLabel10.TabIndex = 28
        Me.IBSLabel10.Text = "PLZ / Ort"
        '
        'uteBEZ1
        '
        Me.uteBEZ1.iBSAutoSelect = True
        Me.uteBEZ1.iBSFNr = CType(0, Short)
        Me.uteBEZ1.iBSMerkmal01 = Nothing
        Me.uteBEZ1.iBSMerkmal02 = Nothing
        Me.uteBEZ1.iBSPruefStatus = Nothing
        Me.uteBEZ1.iBSSMOD_ok = False
        Me.uteBEZ1.Location = New System.Drawing.Point(83, 46)
        Me.uteBEZ1.MaxLength = 35
        Me.uteBEZ1.Name = "uteBEZ1"
        Me.uteBEZ1.Size = New System.Drawing.Size(301, 21)
        Me.uteBEZ1.TabIndex = 2
        Me.uteBEZ1.TabStop = False
        '
        'IBSLabel9
        '
        Me.IBSLabel9.AutoSize = True
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(8, 50)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(69, 13)
        Me.IBSLabel9.TabIndex = 26
        Me.IBSLabel9.Text = "Bezeichnung"
        '
        'uteSWIFT
        '
        Me.uteSWIFT.iBSAutoSelect = True
        Me.uteSWIFT.iBSFNr = CType(0, Short)
        Me.uteSWIFT.iBSMerkmal01 = Nothing
        Me.uteSWIFT.iBSMerkmal02 = Nothing
        Me.uteSWIFT.iBSPruefStatus = Nothing
        Me.uteSWIFT.iBSSMOD_ok = False
        Me.uteSWIFT.Location = New System.Drawing.Point(233, 19)
        Me.uteSWIFT.MaxLength = 11
        Me.uteSWIFT.Name = "uteSWIFT"
        Me.uteSWIFT.Size = New System.Drawing.Size(151, 21)
        Me.uteSWIFT.TabIndex = 1
        '
        'IBSLabel1
        '
        Me.IBSLabel1.AutoSize = True
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(8, 23)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(64, 13)
        Me.IBSLabel1.TabIndex = 23
        Me.IBSLabel1.Text = "Bankleitzahl"
        '
        'uneBLZ
        '
        Appearance1.TextHAlignAsString = "Center"
        Me.uneBLZ.Appearance = Appearance1
        Me.uneBLZ.FormatString = "### ### ##"
        Me.uneBLZ.iBSAutoSelect = True
        Me.uneBLZ.iBSFNr = CType(0, Short)
        Me.uneBLZ.iBSMerkmal01 = Nothing
        Me.uneBLZ.iBSMerkmal02 = Nothing
        Me.uneBLZ.iBSPruefStatus = Nothing
        Me.uneBLZ.iBSSMOD_ok = False
        Me.uneBLZ.Location = New System.Drawing.Point(83, 19)
        Me.uneBLZ.MaskInput = "nnnnnnnn"
        Me.uneBLZ.MaxValue = 99999999
        Me.uneBLZ.MinValue = 0
        Me.uneBLZ.Name = "uneBLZ"
        Me.uneBLZ.Nullable = True
        Me.uneBLZ.Size = New System.Drawing.Size(75, 21)
        Me.uneBLZ.TabIndex = 0
        '
        'uneSACH_KTO
        '
        Me.uneSACH_KTO.FormatString = "0"
        Me.uneSACH_KTO.iBSAutoSelect = True
        Me.uneSACH_KTO.iBSFNr = CType(0, Short)
        Me.uneSACH_KTO.iBSMerkmal01 = Nothing
        Me.uneSACH_KTO.iBSMerkmal02 = Nothing
        Me.uneSACH_KTO.iBSPruefStatus = Nothing
        Me.uneSACH_KTO.iBSSMOD_ok = False
        Me.uneSACH_KTO.Location = New System.Drawing.Point(83, 154)
        Me.uneSACH_KTO.MaskInput = "nnnnnnnnnn"
        Me.uneSACH_KTO.MaxValue = 9999999999.0R
        Me.uneSACH_KTO.MinValue = 0.0R
        Me.uneSACH_KTO.Name = "uneSACH_KTO"
        Me.uneSACH_KTO.Nullable = True
        Me.uneSACH_KTO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneSACH_KTO.Size = New System.Drawing.Size(85, 21)
        Me.uneSACH_KTO.TabIndex = 7
        '
        'IBSLabel6
        '
        Me.IBSLabel6.AutoSize = True
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(8, 158)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(59, 13)
        Me.IBSLabel6.TabIndex = 13
        Me.IBSLabel6.Text = "Sachkonto"
        '
        'IBSLabel2
        '
        Me.IBSLabel2.AutoSize = True
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(164, 23)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(63, 13)
        Me.IBSLabel2.TabIndex = 24
        Me.IBSLabel2.Text = "BIC/SWIFT"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.uteVERRECHKTO_FW_BEZ)
        Me.GroupBox3.Controls.Add(Me.uteVERRECHKTO_LAST_BEZ)
        Me.GroupBox3.Controls.Add(Me.uteVERRECHKTO_SCH_BEZ)
        Me.GroupBox3.Controls.Add(Me.uteVERRECHKTO_UEB_BEZ)
        Me.GroupBox3.Controls.Add(Me.IBSLabel8)
        Me.GroupBox3.Controls.Add(Me.IBSLabel7)
        Me.GroupBox3.Controls.Add(Me.IBSLabel5)
        Me.GroupBox3.Controls.Add(Me.IBSLabel3)
        Me.GroupBox3.Controls.Add(Me.uneVERRECHKTO_SCH)
        Me.GroupBox3.Controls.Add(Me.uneVERRECHKTO_LAST)
        Me.GroupBox3.Controls.Add(Me.uneVERRECHKTO_UEB)
        Me.GroupBox3.Controls.Add(Me.uneVERRECHKTO_FW)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 352)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(684, 92)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Verrechnungskonten"
        '
        'uteVERRECHKTO_FW_BEZ
        '
        Me.uteVERRECHKTO_FW_BEZ.iBSAutoSelect = False
        Me.uteVERRECHKTO_FW_BEZ.iBSFNr = CType(0, Short)
        Me.uteVERRECHKTO_FW_BEZ.iBSMerkmal01 = Nothing
        Me.uteVERRECHKTO_FW_BEZ.iBSMerkmal02 = Nothing
        Me.uteVERRECHKTO_FW_BEZ.iBSPruefStatus = Nothing
        Me.uteVERRECHKTO_FW_BEZ.iBSSMOD_ok = False
        Me.uteVERRECHKTO_FW_BEZ.Location = New System.Drawing.Point(185, 54)
        Me.uteVERRECHKTO_FW_BEZ.Name = "uteVERRECHKTO_FW_BEZ"
        Me.uteVERRECHKTO_FW_BEZ.ReadOnly = True
        Me.uteVERRECHKTO_FW_BEZ.Size = New System.Drawing.Size(150, 21)
        Me.uteVERRECHKTO_FW_BEZ.TabIndex = 45
        Me.uteVERRECHKTO_FW_BEZ.TabStop = False
        '
        'uteVERRECHKTO_LAST_BEZ
        '
        Me.uteVERRECHKTO_LAST_BEZ.iBSAutoSelect = False
        Me.uteVERRECHKTO_LAST_BEZ.iBSFNr = CType(0, Short)
        Me.uteVERRECHKTO_LAST_BEZ.iBSMerkmal01 = Nothing
        Me.uteVERRECHKTO_LAST_BEZ.iBSMerkmal02 = Nothing
        Me.uteVERRECHKTO_LAST_BEZ.iBSPruefStatus = Nothing
        Me.uteVERRECHKTO_LAST_BEZ.iBSSMOD_ok = False
        Me.uteVERRECHKTO_LAST_BEZ.Location = New System.Drawing.Point(496, 54)
        Me.uteVERRECHKTO_LAST_BEZ.Name = "uteVERRECHKTO_LAST_BEZ"
        Me.uteVERRECHKTO_LAST_BEZ.ReadOnly = True
        Me.uteVERRECHKTO_LAST_BEZ.Size = New System.Drawing.Size(150, 21)
        Me.uteVERRECHKTO_LAST_BEZ.TabIndex = 44
        Me.uteVERRECHKTO_LAST_BEZ.TabStop = False
        '
        'uteVERRECHKTO_SCH_BEZ
        '
        Me.uteVERRECHKTO_SCH_BEZ.iBSAutoSelect = False
        Me.uteVERRECHKTO_SCH_BEZ.iBSFNr = CType(0, Short)
        Me.uteVERRECHKTO_SCH_BEZ.iBSMerkmal01 = Nothing
        Me.uteVERRECHKTO_SCH_BEZ.iBSMerkmal02 = Nothing
        Me.uteVERRECHKTO_SCH_BEZ.iBSPruefStatus = Nothing
        Me.uteVERRECHKTO_SCH_BEZ.iBSSMOD_ok = False
        Me.uteVERRECHKTO_SCH_BEZ.Location = New System.Drawing.Point(496, 24)
        Me.uteVERRECHKTO_SCH_BEZ.Name = "uteVERRECHKTO_SCH_BEZ"
        Me.uteVERRECHKTO_SCH_BEZ.ReadOnly = True
        Me.uteVERRECHKTO_SCH_BEZ.Size = New System.Drawing.Size(150, 21)
        Me.uteVERRECHKTO_SCH_BEZ.TabIndex = 43
        Me.uteVERRECHKTO_SCH_BEZ.TabStop = False
        '
        'uteVERRECHKTO_UEB_BEZ
        '
        Me.uteVERRECHKTO_UEB_BEZ.iBSAutoSelect = False
        Me.uteVERRECHKTO_UEB_BEZ.iBSFNr = CType(0, Short)
        Me.uteVERRECHKTO_UEB_BEZ.iBSMerkmal01 = Nothing
        Me.uteVERRECHKTO_UEB_BEZ.iBSMerkmal02 = Nothing
        Me.uteVERRECHKTO_UEB_BEZ.iBSPruefStatus = Nothing
        Me.uteVERRECHKTO_UEB_BEZ.iBSSMOD_ok = False
        Me.uteVERRECHKTO_UEB_BEZ.Location = New System.Drawing.Point(185, 24)
        Me.uteVERRECHKTO_UEB_BEZ.Name = "uteVERRECHKTO_UEB_BEZ"
        Me.uteVERRECHKTO_UEB_BEZ.ReadOnly = True
        Me.uteVERRECHKTO_UEB_BEZ.Size = New System.Drawing.Size(150, 21)
        Me.uteVERRECHKTO_UEB_BEZ.TabIndex = 42
        Me.uteVERRECHKTO_UEB_BEZ.TabStop = False
        '
        'IBSLabel8
        '
        Me.IBSLabel8.AutoSize = True
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(8, 60)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(77, 13)
        Me.IBSLabel8.TabIndex = 33
        Me.IBSLabel8.Text = "Fremdwährung"
        '
        'IBSLabel7
        '
        Me.IBSLabel7.AutoSize = True
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(344, 60)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(55, 13)
        Me.IBSLabel7.TabIndex = 32
        Me.IBSLabel7.Text = "Lastschrift"
        '
        'IBSLabel5
        '
        Me.IBSLabel5.AutoSize = True
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(344, 28)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(44, 13)
        Me.IBSLabel5.TabIndex = 31
        Me.IBSLabel5.Text = "Scheck"
        '
        'IBSLabel3
        '
        Me.IBSLabel3.AutoSize = True
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(8, 28)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(69, 13)
        Me.IBSLabel3.TabIndex = 30
        Me.IBSLabel3.Text = "Überweisung"
        '
        'uneVERRECHKTO_SCH
        '
        Me.uneVERRECHKTO_SCH.FormatString = "0"
        Me.uneVERRECHKTO_SCH.iBSAutoSelect = True
        Me.uneVERRECHKTO_SCH.iBSFNr = CType(0, Short)
        Me.uneVERRECHKTO_SCH.iBSMerkmal01 = Nothing
        Me.uneVERRECHKTO_SCH.iBSMerkmal02 = Nothing
        Me.uneVERRECHKTO_SCH.iBSPruefStatus = Nothing
        Me.uneVERRECHKTO_SCH.iBSSMOD_ok = False
        Me.uneVERRECHKTO_SCH.Location = New System.Drawing.Point(405, 24)
        Me.uneVERRECHKTO_SCH.MaskInput = "nnnnnnnnnn"
        Me.uneVERRECHKTO_SCH.MaxValue = 9999999999.0R
        Me.uneVERRECHKTO_SCH.MinValue = 0.0R
        Me.uneVERRECHKTO_SCH.Name = "uneVERRECHKTO_SCH"
        Me.uneVERRECHKTO_SCH.Nullable = True
        Me.uneVERRECHKTO_SCH.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneVERRECHKTO_SCH.Size = New System.Drawing.Size(85, 21)
        Me.uneVERRECHKTO_SCH.TabIndex = 1
        '
        'uneVERRECHKTO_LAST
        '
        Me.uneVERRECHKTO_LAST.FormatString = "0"
        Me.uneVERRECHKTO_LAST.iBSAutoSelect = True
        Me.uneVERRECHKTO_LAST.iBSFNr = CType(0, Short)
        Me.uneVERRECHKTO_LAST.iBSMerkmal01 = Nothing
        Me.uneVERRECHKTO_LAST.iBSMerkmal02 = Nothing
        Me.uneVERRECHKTO_LAST.iBSPruefStatus = Nothing
        Me.uneVERRECHKTO_LAST.iBSSMOD_ok = False
        Me.uneVERRECHKTO_LAST.Location = New System.Drawing.Point(405, 54)
        Me.uneVERRECHKTO_LAST.MaskInput = "nnnnnnnnnn"
        Me.uneVERRECHKTO_LAST.MaxValue = 9999999999.0R
        Me.uneVERRECHKTO_LAST.MinValue = 0.0R
        Me.uneVERRECHKTO_LAST.Name = "uneVERRECHKTO_LAST"
        Me.uneVERRECHKTO_LAST.Nullable = True
        Me.uneVERRECHKTO_LAST.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneVERRECHKTO_LAST.Size = New System.Drawing.Size(85, 21)
        Me.uneVERRECHKTO_LAST.TabIndex = 3
        '
        'uneVERRECHKTO_UEB
        '
        Me.uneVERRECHKTO_UEB.FormatString = "0"
        Me.uneVERRECHKTO_UEB.iBSAutoSelect = True
        Me.uneVERRECHKTO_UEB.iBSFNr = CType(0, Short)
        Me.uneVERRECHKTO_UEB.iBSMerkmal01 = Nothing
        Me.uneVERRECHKTO_UEB.iBSMerkmal02 = Nothing
        Me.uneVERRECHKTO_UEB.iBSPruefStatus = Nothing
        Me.uneVERRECHKTO_UEB.iBSSMOD_ok = False
        Me.uneVERRECHKTO_UEB.Location = New System.Drawing.Point(91, 24)
        Me.uneVERRECHKTO_UEB.MaskInput = "nnnnnnnnnn"
        Me.uneVERRECHKTO_UEB.MaxValue = 9999999999.0R
        Me.uneVERRECHKTO_UEB.MinValue = 0.0R
        Me.uneVERRECHKTO_UEB.Name = "uneVERRECHKTO_UEB"
        Me.uneVERRECHKTO_UEB.Nullable = True
        Me.uneVERRECHKTO_UEB.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneVERRECHKTO_UEB.Size = New System.Drawing.Size(85, 21)
        Me.uneVERRECHKTO_UEB.TabIndex = 0
        '
        'uneVERRECHKTO_FW
        '
        Me.uneVERRECHKTO_FW.FormatString = "0"
        Me.uneVERRECHKTO_FW.iBSAutoSelect = True
        Me.uneVERRECHKTO_FW.iBSFNr = CType(0, Short)
        Me.uneVERRECHKTO_FW.iBSMerkmal01 = Nothing
        Me.uneVERRECHKTO_FW.iBSMerkmal02 = Nothing
        Me.uneVERRECHKTO_FW.iBSPruefStatus = Nothing
        Me.uneVERRECHKTO_FW.iBSSMOD_ok = False
        Me.uneVERRECHKTO_FW.Location = New System.Drawing.Point(91, 54)
        Me.uneVERRECHKTO_FW.MaskInput = "nnnnnnnnnn"
        Me.uneVERRECHKTO_FW.MaxValue = 9999999999.0R
        Me.uneVERRECHKTO_FW.MinValue = 0.0R
        Me.uneVERRECHKTO_FW.Name = "uneVERRECHKTO_FW"
        Me.uneVERRECHKTO_FW.Nullable = True
        Me.uneVERRECHKTO_FW.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneVERRECHKTO_FW.Size = New System.Drawing.Size(85, 21)
        Me.uneVERRECHKTO_FW.TabIndex = 2
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSpeichern.Location = New System.Drawing.Point(911, 451)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(80, 24)
        Me.btnSpeichern.TabIndex = 5
        Me.btnSpeichern.Text = "Speichern"
        '
        'btnEnde
        '
        Me.btnEnde.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnde.Location = New System.Drawing.Point(825, 451)
        Me.btnEnde.Name = "btnEnde"
        Me.btnEnde.Size = New System.Drawing.Size(80, 24)
        Me.btnEnde.TabIndex = 6
        Me.btnEnde.Text = "Ende"
        '
        'btnNeu
        '
        Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNeu.Location = New System.Drawing.Point(8, 451)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(80, 24)
        Me.btnNeu.TabIndex = 7
        Me.btnNeu.Text = "Neu"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.grpROHDEDMS)
        Me.UltraTabPageControl2.Controls.Add(Me.GroupBox9)
        Me.UltraTabPageControl2.Controls.Add(Me.GroupBox8)
        Me.UltraTabPageControl2.Controls.Add(Me.uteMULTILINE_AUFTRAGGEBER)
        Me.UltraTabPageControl2.Controls.Add(Me.uteBANKKTO_AUSZUG)
        Me.UltraTabPageControl2.Controls.Add(Me.IBSLabel20)
        Me.UltraTabPageControl2.Controls.Add(Me.IBSLabel19)
        Me.UltraTabPageControl2.Controls.Add(Me.IBSLabel13)
        Me.UltraTabPageControl2.Controls.Add(Me.uneSL_BL)
        Me.UltraTabPageControl2.Controls.Add(Me.uteBEZ2)
        Me.UltraTabPageControl2.Controls.Add(Me.IBSLabel14)
        Me.UltraTabPageControl2.Controls.Add(Me.btnSpeichern)
        Me.UltraTabPageControl2.Controls.Add(Me.btnEnde)
        Me.UltraTabPageControl2.Controls.Add(Me.btnNeu)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(996, 478)
        '
        'grpROHDEDMS
        '
        Me.grpROHDEDMS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpROHDEDMS.Controls.Add(Me.uteROHDEDMS_BANKVERB_INDEX)
        Me.grpROHDEDMS.Controls.Add(Me.IBSLabel31)
        Me.grpROHDEDMS.Location = New System.Drawing.Point(3, 310)
        Me.grpROHDEDMS.Name = "grpROHDEDMS"
        Me.grpROHDEDMS.Size = New System.Drawing.Size(988, 71)
        Me.grpROHDEDMS.TabIndex = 53
        Me.grpROHDEDMS.TabStop = False
        Me.grpROHDEDMS.Text = "DMS Starke"
        Me.grpROHDEDMS.Visible = False
        '
        'uteROHDEDMS_BANKVERB_INDEX
        '
        Me.uteROHDEDMS_BANKVERB_INDEX.iBSAutoSelect = True
        Me.uteROHDEDMS_BANKVERB_INDEX.iBSFNr = CType(0, Short)
        Me.uteROHDEDMS_BANKVERB_INDEX.iBSMerkmal01 = Nothing
        Me.uteROHDEDMS_BANKVERB_INDEX.iBSMerkmal02 = Nothing
        Me.uteROHDEDMS_BANKVERB_INDEX.iBSPruefStatus = Nothing
        Me.uteROHDEDMS_BANKVERB_INDEX.iBSSMOD_ok = False
        Me.uteROHDEDMS_BANKVERB_INDEX.Location = New System.Drawing.Point(194, 30)
        Me.uteROHDEDMS_BANKVERB_INDEX.MaxLength = 2
        Me.uteROHDEDMS_BANKVERB_INDEX.Name = "uteROHDEDMS_BANKVERB_INDEX"
        Me.uteROHDEDMS_BANKVERB_INDEX.Size = New System.Drawing.Size(46, 21)
        Me.uteROHDEDMS_BANKVERB_INDEX.TabIndex = 38
        '
        'IBSLabel31
        '
        Me.IBSLabel31.AutoSize = True
        Me.IBSLabel31.iBSMerkmal01 = Nothing
        Me.IBSLabel31.iBSMerkmal02 = Nothing
        Me.IBSLabel31.Location = New System.Drawing.Point(22, 34)
        Me.IBSLabel31.Name = "IBSLabel31"
        Me.IBSLabel31.Size = New System.Drawing.Size(114, 13)
        Me.IBSLabel31.TabIndex = 39
        Me.IBSLabel31.Text = "Bankverbindung-Index"
        '
        'GroupBox9
        '
        Me.GroupBox9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox9.Controls.Add(Me.IBSLabel30)
        Me.GroupBox9.Controls.Add(Me.ucboBELKR_AZV)
        Me.GroupBox9.Controls.Add(Me.ucboNDL_AZV)
        Me.GroupBox9.Controls.Add(Me.IBSLabel28)
        Me.GroupBox9.Controls.Add(Me.IBSLabel29)
        Me.GroupBox9.Location = New System.Drawing.Point(491, 154)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(500, 150)
        Me.GroupBox9.TabIndex = 52
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Diese Werte werden im automatischen Zahlungsverkehr verwendet"
        '
        'IBSLabel30
        '
        Me.IBSLabel30.AutoSize = True
        Me.IBSLabel30.ForeColor = System.Drawing.Color.DodgerBlue
        Me.IBSLabel30.iBSMerkmal01 = Nothing
        Me.IBSLabel30.iBSMerkmal02 = Nothing
        Me.IBSLabel30.Location = New System.Drawing.Point(22, 104)
        Me.IBSLabel30.Name = "IBSLabel30"
        Me.IBSLabel30.Size = New System.Drawing.Size(286, 13)
        Me.IBSLabel30.TabIndex = 51
        Me.IBSLabel30.Text = "Die Zahlungsbuchungen werden mit diesen Werten erstellt."
        '
        'ucboBELKR_AZV
        '
        Me.ucboBELKR_AZV.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboBELKR_AZV.iBSMerkmal01 = Nothing
        Me.ucboBELKR_AZV.iBSMerkmal02 = Nothing
        Me.ucboBELKR_AZV.Location = New System.Drawing.Point(194, 28)
        Me.ucboBELKR_AZV.Name = "ucboBELKR_AZV"
        Me.ucboBELKR_AZV.Size = New System.Drawing.Size(250, 22)
        Me.ucboBELKR_AZV.TabIndex = 4
        '
        'ucboNDL_AZV
        '
        Me.ucboNDL_AZV.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboNDL_AZV.iBSMerkmal01 = Nothing
        Me.ucboNDL_AZV.iBSMerkmal02 = Nothing
        Me.ucboNDL_AZV.Location = New System.Drawing.Point(194, 56)
        Me.ucboNDL_AZV.Name = "ucboNDL_AZV"
        Me.ucboNDL_AZV.Size = New System.Drawing.Size(250, 22)
        Me.ucboNDL_AZV.TabIndex = 49
        '
        'IBSLabel28
        '
        Me.IBSLabel28.AutoSize = True
        Me.IBSLabel28.iBSMerkmal01 = Nothing
        Me.IBSLabel28.iBSMerkmal02 = Nothing
        Me.IBSLabel28.Location = New System.Drawing.Point(22, 33)
        Me.IBSLabel28.Name = "IBSLabel28"
        Me.IBSLabel28.Size = New System.Drawing.Size(56, 13)
        Me.IBSLabel28.TabIndex = 48
        Me.IBSLabel28.Text = "Belegkreis"
        '
        'IBSLabel29
        '
        Me.IBSLabel29.AutoSize = True
        Me.IBSLabel29.iBSMerkmal01 = Nothing
        Me.IBSLabel29.iBSMerkmal02 = Nothing
        Me.IBSLabel29.Location = New System.Drawing.Point(22, 61)
        Me.IBSLabel29.Name = "IBSLabel29"
        Me.IBSLabel29.Size = New System.Drawing.Size(129, 13)
        Me.IBSLabel29.TabIndex = 50
        Me.IBSLabel29.Text = "Abteilung / Niederlassung"
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.ucboBELKR_BUCHEN)
        Me.GroupBox8.Controls.Add(Me.ucboNDL_BUCHEN)
        Me.GroupBox8.Controls.Add(Me.IBSLabel25)
        Me.GroupBox8.Controls.Add(Me.IBSLabel26)
        Me.GroupBox8.Location = New System.Drawing.Point(3, 154)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(482, 150)
        Me.GroupBox8.TabIndex = 51
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Vorschlagewerte für Bankbuchungen (FIBUZA)"
        '
        'ucboBELKR_BUCHEN
        '
        Me.ucboBELKR_BUCHEN.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboBELKR_BUCHEN.iBSMerkmal01 = Nothing
        Me.ucboBELKR_BUCHEN.iBSMerkmal02 = Nothing
        Me.ucboBELKR_BUCHEN.Location = New System.Drawing.Point(194, 28)
        Me.ucboBELKR_BUCHEN.Name = "ucboBELKR_BUCHEN"
        Me.ucboBELKR_BUCHEN.Size = New System.Drawing.Size(250, 22)
        Me.ucboBELKR_BUCHEN.TabIndex = 4
        '
        'ucboNDL_BUCHEN
        '
        Me.ucboNDL_BUCHEN.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.ucboNDL_BUCHEN.iBSMerkmal01 = Nothing
        Me.ucboNDL_BUCHEN.iBSMerkmal02 = Nothing
        Me.ucboNDL_BUCHEN.Location = New System.Drawing.Point(194, 56)
        Me.ucboNDL_BUCHEN.Name = "ucboNDL_BUCHEN"
        Me.ucboNDL_BUCHEN.Size = New System.Drawing.Size(250, 22)
        Me.ucboNDL_BUCHEN.TabIndex = 49
        '
        'IBSLabel25
        '
        Me.IBSLabel25.AutoSize = True
        Me.IBSLabel25.iBSMerkmal01 = Nothing
        Me.IBSLabel25.iBSMerkmal02 = Nothing
        Me.IBSLabel25.Location = New System.Drawing.Point(22, 33)
        Me.IBSLabel25.Name = "IBSLabel25"
        Me.IBSLabel25.Size = New System.Drawing.Size(56, 13)
        Me.IBSLabel25.TabIndex = 48
        Me.IBSLabel25.Text = "Belegkreis"
        '
        'IBSLabel26
        '
        Me.IBSLabel26.AutoSize = True
        Me.IBSLabel26.iBSMerkmal01 = Nothing
        Me.IBSLabel26.iBSMerkmal02 = Nothing
        Me.IBSLabel26.Location = New System.Drawing.Point(22, 61)
        Me.IBSLabel26.Name = "IBSLabel26"
        Me.IBSLabel26.Size = New System.Drawing.Size(129, 13)
        Me.IBSLabel26.TabIndex = 50
        Me.IBSLabel26.Text = "Abteilung / Niederlassung"
        '
        'uteMULTILINE_AUFTRAGGEBER
        '
        Me.uteMULTILINE_AUFTRAGGEBER.iBSAutoSelect = True
        Me.uteMULTILINE_AUFTRAGGEBER.iBSFNr = CType(0, Short)
        Me.uteMULTILINE_AUFTRAGGEBER.iBSMerkmal01 = Nothing
        Me.uteMULTILINE_AUFTRAGGEBER.iBSMerkmal02 = Nothing
        Me.uteMULTILINE_AUFTRAGGEBER.iBSPruefStatus = Nothing
        Me.uteMULTILINE_AUFTRAGGEBER.iBSSMOD_ok = False
        Me.uteMULTILINE_AUFTRAGGEBER.Location = New System.Drawing.Point(197, 18)
        Me.uteMULTILINE_AUFTRAGGEBER.MaxLength = 16
        Me.uteMULTILINE_AUFTRAGGEBER.Name = "uteMULTILINE_AUFTRAGGEBER"
        Me.uteMULTILINE_AUFTRAGGEBER.Size = New System.Drawing.Size(250, 21)
        Me.uteMULTILINE_AUFTRAGGEBER.TabIndex = 0
        '
        'uteBANKKTO_AUSZUG
        '
        Me.uteBANKKTO_AUSZUG.iBSAutoSelect = True
        Me.uteBANKKTO_AUSZUG.iBSFNr = CType(0, Short)
        Me.uteBANKKTO_AUSZUG.iBSMerkmal01 = Nothing
        Me.uteBANKKTO_AUSZUG.iBSMerkmal02 = Nothing
        Me.uteBANKKTO_AUSZUG.iBSPruefStatus = Nothing
        Me.uteBANKKTO_AUSZUG.iBSSMOD_ok = False
        Me.uteBANKKTO_AUSZUG.Location = New System.Drawing.Point(197, 45)
        Me.uteBANKKTO_AUSZUG.MaxLength = 50
        Me.uteBANKKTO_AUSZUG.Name = "uteBANKKTO_AUSZUG"
        Me.uteBANKKTO_AUSZUG.Size = New System.Drawing.Size(250, 21)
        Me.uteBANKKTO_AUSZUG.TabIndex = 1
        '
        'IBSLabel20
        '
        Me.IBSLabel20.AutoSize = True
        Me.IBSLabel20.iBSMerkmal01 = Nothing
        Me.IBSLabel20.iBSMerkmal02 = Nothing
        Me.IBSLabel20.Location = New System.Drawing.Point(25, 22)
        Me.IBSLabel20.Name = "IBSLabel20"
        Me.IBSLabel20.Size = New System.Drawing.Size(158, 13)
        Me.IBSLabel20.TabIndex = 45
        Me.IBSLabel20.Text = "Kennzeichen des Auftraggebers"
        '
        'IBSLabel19
        '
        Me.IBSLabel19.AutoSize = True
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(25, 49)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(148, 13)
        Me.IBSLabel19.TabIndex = 43
        Me.IBSLabel19.Text = "Kontonummer in Kontoauszug"
        '
        'IBSLabel13
        '
        Me.IBSLabel13.AutoSize = True
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(25, 76)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(106, 13)
        Me.IBSLabel13.TabIndex = 35
        Me.IBSLabel13.Text = "Bundeslandschlüssel"
        '
        'uneSL_BL
        '
        Me.uneSL_BL.FormatString = "0"
        Me.uneSL_BL.iBSAutoSelect = True
        Me.uneSL_BL.iBSFNr = CType(0, Short)
        Me.uneSL_BL.iBSMerkmal01 = Nothing
        Me.uneSL_BL.iBSMerkmal02 = Nothing
        Me.uneSL_BL.iBSPruefStatus = Nothing
        Me.uneSL_BL.iBSSMOD_ok = False
        Me.uneSL_BL.Location = New System.Drawing.Point(197, 72)
        Me.uneSL_BL.MaskInput = "nn"
        Me.uneSL_BL.MaxValue = 99
        Me.uneSL_BL.MinValue = 0
        Me.uneSL_BL.Name = "uneSL_BL"
        Me.uneSL_BL.Nullable = True
        Me.uneSL_BL.Size = New System.Drawing.Size(36, 21)
        Me.uneSL_BL.TabIndex = 2
        '
        'uteBEZ2
        '
        Me.uteBEZ2.iBSAutoSelect = True
        Me.uteBEZ2.iBSFNr = CType(0, Short)
        Me.uteBEZ2.iBSMerkmal01 = Nothing
        Me.uteBEZ2.iBSMerkmal02 = Nothing
        Me.uteBEZ2.iBSPruefStatus = Nothing
        Me.uteBEZ2.iBSSMOD_ok = False
        Me.uteBEZ2.Location = New System.Drawing.Point(197, 99)
        Me.uteBEZ2.MaxLength = 8
        Me.uteBEZ2.Name = "uteBEZ2"
        Me.uteBEZ2.Size = New System.Drawing.Size(85, 21)
        Me.uteBEZ2.TabIndex = 3
        '
        'IBSLabel14
        '
        Me.IBSLabel14.AutoSize = True
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(25, 103)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(156, 13)
        Me.IBSLabel14.TabIndex = 37
        Me.IBSLabel14.Text = "Firmennummer der Bundesbank"
        '
        'IBSLabel4
        '
        Me.IBSLabel4.AutoSize = True
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(8, 23)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(69, 13)
        Me.IBSLabel4.TabIndex = 10
        Me.IBSLabel4.Text = "Banknummer"
        '
        'uneBANKNR
        '
        Me.uneBANKNR.FormatString = "0"
        Me.uneBANKNR.iBSAutoSelect = True
        Me.uneBANKNR.iBSFNr = CType(0, Short)
        Me.uneBANKNR.iBSMerkmal01 = Nothing
        Me.uneBANKNR.iBSMerkmal02 = Nothing
        Me.uneBANKNR.iBSPruefStatus = Nothing
        Me.uneBANKNR.iBSSMOD_ok = False
        Me.uneBANKNR.Location = New System.Drawing.Point(83, 19)
        Me.uneBANKNR.MaskInput = "nnn"
        Me.uneBANKNR.MaxValue = 999
        Me.uneBANKNR.MinValue = 0
        Me.uneBANKNR.Name = "uneBANKNR"
        Me.uneBANKNR.Nullable = True
        Me.uneBANKNR.Size = New System.Drawing.Size(45, 21)
        Me.uneBANKNR.TabIndex = 0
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
        Me.ugAnzeige.Size = New System.Drawing.Size(1000, 125)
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
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(882, 526)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaske, Me.tsmiHilfe})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1010, 24)
        Me.mnuPGM.TabIndex = 31
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmiMaske
        '
        Me.tsmiMaske.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMaskeSuchen, Me.tsmiMaskeNeuerSatz, Me.tsmiMaskeSpeichern, Me.tsmiMaskeLoeschen, Me.ToolStripMenuItem3, Me.tsmiMaskeBeenden})
        Me.tsmiMaske.Name = "tsmiMaske"
        Me.tsmiMaske.Size = New System.Drawing.Size(53, 20)
        Me.tsmiMaske.Text = "&Maske"
        '
        'tsmiMaskeSuchen
        '
        Me.tsmiMaskeSuchen.Enabled = False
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
        'tsmiMaskeBeenden
        '
        Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
        Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(221, 22)
        Me.tsmiMaskeBeenden.Text = "&Beenden"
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
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.uneBANKNR)
        Me.GroupBox2.Controls.Add(Me.IBSLabel4)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 183)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1000, 50)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNeu, Me.tsbSpeichern, Me.tsbLoeschen, Me.tsbEnde, Me.ToolStripSeparator2, Me.tsbSuchen, Me.ToolStripSeparator3, Me.tsbHardCopy})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1010, 25)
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
        Me.tsbSuchen.Enabled = False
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
        'utcPGM
        '
        Me.utcPGM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.utcPGM.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl1)
        Me.utcPGM.Controls.Add(Me.UltraTabPageControl2)
        Me.utcPGM.Location = New System.Drawing.Point(4, 239)
        Me.utcPGM.Name = "utcPGM"
        Me.utcPGM.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.btnSpeichern, Me.btnEnde, Me.btnNeu})
        Me.utcPGM.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.utcPGM.Size = New System.Drawing.Size(1000, 504)
        Me.utcPGM.TabIndex = 2
        UltraTab1.Key = "HAUPT"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Hauptdaten"
        UltraTab2.Key = "DIVERS"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Diverses"
        Me.utcPGM.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnSpeichern)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnEnde)
        Me.UltraTabSharedControlsPage1.Controls.Add(Me.btnNeu)
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(996, 478)
        '
        'FIBANKEN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1010, 772)
        Me.Controls.Add(Me.utcPGM)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.ugAnzeige)
        Me.iBSArtF2Taste = CType(1, CYLARIA.ENTW.iBS.iBSForm.iBSEnumArtF2Taste)
        Me.iBSRelease = "01.00"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Name = "FIBANKEN"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Verwaltung Banken"
        Me.Controls.SetChildIndex(Me.ugAnzeige, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.utcPGM, 0)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.ucboSEPA_LASTSCHRIFT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboSEPA_UEBERWEISUNG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.ucboKZ_VERARB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.uosDRUCK_SCHECK_BELEG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uosDRUCK_SCHECK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSCHECKNR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.uteBEGINN_PFAD_DATENTRAEGER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboKZ_VERFAHREN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.uneINSTITUTIONSKENNZEICHEN2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneINSTITUTIONSKENNZEICHEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSACH_KTO_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboFW_CODE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBANKKTO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteIBAN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSTRASSE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBEZ1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteSWIFT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneBLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSACH_KTO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.uteVERRECHKTO_FW_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteVERRECHKTO_LAST_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteVERRECHKTO_SCH_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteVERRECHKTO_UEB_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneVERRECHKTO_SCH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneVERRECHKTO_LAST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneVERRECHKTO_UEB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneVERRECHKTO_FW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        Me.grpROHDEDMS.ResumeLayout(False)
        Me.grpROHDEDMS.PerformLayout()
        CType(Me.uteROHDEDMS_BANKVERB_INDEX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.ucboBELKR_AZV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboNDL_AZV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.ucboBELKR_BUCHEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ucboNDL_BUCHEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteMULTILINE_AUFTRAGGEBER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBANKKTO_AUSZUG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneSL_BL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uteBEZ2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneBANKNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ugAnzeige, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnAusgabeExcel.ResumeLayout(False)
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        CType(Me.utcPGM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.utcPGM.ResumeLayout(False)
        Me.UltraTabSharedControlsPage1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
