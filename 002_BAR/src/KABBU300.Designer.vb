Partial Class KABBU300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Alle angezeigten Rechnungen werden markiert", Infragistics.Win.ToolTipImage.Info, "Markieren", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird  kein Buchungstext übergeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Programmabbruch.", Infragistics.Win.ToolTipImage.Info, "F7 Taste", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Belegartenschlüssel bei gemischten Umsatzsteuersätzen in einer Gutschrift", Infragistics.Win.ToolTipImage.[Default], "Sachkontenbuchung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Belegartenschlüssel bei gemischten Umsatzsteuersätzen in einer Rechnung", Infragistics.Win.ToolTipImage.[Default], "Sachkontenbuchung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Buchungstext wird aus dem Feld 'Bearbeitung' der Rechnung übernommen. Nicht aktiviert: Der Buchungstext wird aus dem Feld 'Betrefftext' der Rechnung übernommen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Belegartenschlüssel bei identischen Umsatzsteuersätzen in einer Rechnung", Infragistics.Win.ToolTipImage.[Default], "Sachkontenbuchung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die abgeschlossenen [KZ = A] Rechnungen werden angezeigt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die gebuchten Rechnungen werden angezeigt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die stornierten Rechnungen werden angezeigt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die  gedruckten, aber noch nicht gebuchten Rechnungen werden angezeigt.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktivieren der gewünschten Aktion, z.B. Buchen.", Infragistics.Win.ToolTipImage.Info, "F8 Taste", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Alle markierten Rechnungen werden demarkiert", Infragistics.Win.ToolTipImage.Info, "Markieren", Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Belegkreis bei Rechnungen[Stammdaten-->008 Belegkreise]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der eingegebene Kommentar wird in die aktuelle Druckvorlage übernommen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABBU300))
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Rechnungsnummer eingeben und mit Enter bestätigen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.B_ALL = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.FIRMA = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CB_KTX = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.BA_SKG_GEM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BA_SK_GEM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_BUTE = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.PRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.BELEGKREIS_TS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BELEGKREIS_SR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BELEGKREIS_AR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BELEGKREIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BA_TSS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BA_SRS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BA_ARS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BA_SKG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BA_SK = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BA_TSP = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BA_SRP = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BA_ARP = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BA_GUTSCHRIFT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BA_RECHNUNG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuGroupBox3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BUMO = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_KZ_A = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KZ_B = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KZ_S = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KZ_D = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DD_BKR_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_DEM = New CYLARIA.ENTW.iBS.iBSuButton()
        Me.RKANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.DD_BKR = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.GB_DV = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_DRUVOR = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KTR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Valnolio = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Miberen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_I_Fenrivia = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Galdavel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.NUR_RNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FIRMA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.BA_SKG_GEM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BA_SK_GEM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BELEGKREIS_TS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BELEGKREIS_SR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BELEGKREIS_AR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BELEGKREIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BA_TSS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BA_SRS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BA_ARS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BA_SKG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BA_SK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BA_TSP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BA_SRP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BA_ARP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BA_GUTSCHRIFT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BA_RECHNUNG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BUMO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RKANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_BKR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_DV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        CType(Me.NUR_RNR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'B_ALL
        '
        Me.B_ALL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_ALL.iBSHilfe_Einsprung = Nothing
        Me.B_ALL.iBSMerkmal01 = Nothing
        Me.B_ALL.iBSMerkmal02 = Nothing
        Me.B_ALL.Location = New System.Drawing.Point(6, 736)
        Me.B_ALL.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ALL.Name = "B_ALL"
        Me.B_ALL.Size = New System.Drawing.Size(145, 25)
        Me.B_ALL.TabIndex = 6
        Me.B_ALL.Text = "Alle Markieren"
        Me.tipFTaste.SetToolTip(Me.B_ALL, "Es werden alle noch nicht gedruckten Rechnungen... angezeigt und selektiert.")
        UltraToolTipInfo1.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo1.ToolTipText = "Alle angezeigten Rechnungen werden markiert"
        UltraToolTipInfo1.ToolTipTitle = "Markieren"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ALL, UltraToolTipInfo1)
        '
        'FIRMA
        '
        Me.FIRMA.AutoSize = False
        Me.FIRMA.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FIRMA.iBSAutoSelect = False
        Me.FIRMA.iBSFNr = 0
        Me.FIRMA.iBSMerkmal01 = Nothing
        Me.FIRMA.iBSMerkmal02 = Nothing
        Me.FIRMA.iBSPruefStatus = Nothing
        Me.FIRMA.iBSSMOD_ok = False
        Me.FIRMA.Location = New System.Drawing.Point(857, 595)
        Me.FIRMA.Margin = New System.Windows.Forms.Padding(4)
        Me.FIRMA.MaxLength = 3
        Me.FIRMA.Name = "FIRMA"
        Me.FIRMA.Size = New System.Drawing.Size(40, 25)
        Me.FIRMA.TabIndex = 30
        Me.tipFTaste.SetToolTip(Me.FIRMA, "Firmennummer")
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 1045)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.IBSLabel3)
        Me.Panel1.Controls.Add(Me.NUR_RNR)
        Me.Panel1.Controls.Add(Me.CB_KTX)
        Me.Panel1.Controls.Add(Me.F7)
        Me.Panel1.Controls.Add(Me.BA_SKG_GEM)
        Me.Panel1.Controls.Add(Me.BA_SK_GEM)
        Me.Panel1.Controls.Add(Me.CB_BUTE)
        Me.Panel1.Controls.Add(Me.PRANZ)
        Me.Panel1.Controls.Add(Me.BELEGKREIS_TS)
        Me.Panel1.Controls.Add(Me.BELEGKREIS_SR)
        Me.Panel1.Controls.Add(Me.BELEGKREIS_AR)
        Me.Panel1.Controls.Add(Me.BELEGKREIS)
        Me.Panel1.Controls.Add(Me.BA_TSS)
        Me.Panel1.Controls.Add(Me.BA_SRS)
        Me.Panel1.Controls.Add(Me.BA_ARS)
        Me.Panel1.Controls.Add(Me.BA_SKG)
        Me.Panel1.Controls.Add(Me.BA_SK)
        Me.Panel1.Controls.Add(Me.BA_TSP)
        Me.Panel1.Controls.Add(Me.BA_SRP)
        Me.Panel1.Controls.Add(Me.BA_ARP)
        Me.Panel1.Controls.Add(Me.BA_GUTSCHRIFT)
        Me.Panel1.Controls.Add(Me.BA_RECHNUNG)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox3)
        Me.Panel1.Controls.Add(Me.IBSLabel11)
        Me.Panel1.Controls.Add(Me.IBSLabel10)
        Me.Panel1.Controls.Add(Me.IBSLabel9)
        Me.Panel1.Controls.Add(Me.IBSLabel8)
        Me.Panel1.Controls.Add(Me.IBSLabel7)
        Me.Panel1.Controls.Add(Me.IBSLabel6)
        Me.Panel1.Controls.Add(Me.IBSLabel5)
        Me.Panel1.Controls.Add(Me.IBSLabel4)
        Me.Panel1.Controls.Add(Me.IBSLabel2)
        Me.Panel1.Controls.Add(Me.BUMO)
        Me.Panel1.Controls.Add(Me.IBSLabel1)
        Me.Panel1.Controls.Add(Me.IBSLabel13)
        Me.Panel1.Controls.Add(Me.FIRMA)
        Me.Panel1.Controls.Add(Me.CB_KZ_A)
        Me.Panel1.Controls.Add(Me.CB_KZ_B)
        Me.Panel1.Controls.Add(Me.CB_KZ_S)
        Me.Panel1.Controls.Add(Me.CB_KZ_D)
        Me.Panel1.Controls.Add(Me.DD_BKR_Label)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox2)
        Me.Panel1.Controls.Add(Me.F8)
        Me.Panel1.Controls.Add(Me.B_DEM)
        Me.Panel1.Controls.Add(Me.B_ALL)
        Me.Panel1.Controls.Add(Me.RKANZ)
        Me.Panel1.Controls.Add(Me.DD_BKR)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox1)
        Me.Panel1.Controls.Add(Me.UPB)
        Me.Panel1.Controls.Add(Me.GB_DV)
        Me.Panel1.Controls.Add(Me.B_DRUVOR)
        Me.Panel1.Location = New System.Drawing.Point(0, 5)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(992, 772)
        Me.Panel1.TabIndex = 263
        '
        'CB_KTX
        '
        Me.CB_KTX.iBSMerkmal01 = Nothing
        Me.CB_KTX.iBSMerkmal02 = Nothing
        Me.CB_KTX.Location = New System.Drawing.Point(733, 698)
        Me.CB_KTX.Name = "CB_KTX"
        Me.CB_KTX.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KTX.Size = New System.Drawing.Size(240, 25)
        Me.CB_KTX.TabIndex = 423
        Me.CB_KTX.Text = "Keine Übergabe Buchungstext"
        Me.CB_KTX.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2.ToolTipText = "Aktiviert: Es wird  kein Buchungstext übergeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KTX, UltraToolTipInfo2)
        Me.CB_KTX.UseVisualStyleBackColor = True
        '
        'F7
        '
        Me.F7.Location = New System.Drawing.Point(332, 736)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(320, 25)
        Me.F7.TabIndex = 422
        Me.F7.Text = "F7: Abbruch"
        UltraToolTipInfo3.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo3.ToolTipText = "Programmabbruch."
        UltraToolTipInfo3.ToolTipTitle = "F7 Taste"
        Me.UTOOLTIP.SetUltraToolTip(Me.F7, UltraToolTipInfo3)
        Me.F7.UseVisualStyleBackColor = True
        '
        'BA_SKG_GEM
        '
        Me.BA_SKG_GEM.AutoSize = False
        Me.BA_SKG_GEM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_SKG_GEM.iBSAutoSelect = False
        Me.BA_SKG_GEM.iBSFNr = 0
        Me.BA_SKG_GEM.iBSMerkmal01 = Nothing
        Me.BA_SKG_GEM.iBSMerkmal02 = Nothing
        Me.BA_SKG_GEM.iBSPruefStatus = Nothing
        Me.BA_SKG_GEM.iBSSMOD_ok = False
        Me.BA_SKG_GEM.Location = New System.Drawing.Point(282, 653)
        Me.BA_SKG_GEM.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_SKG_GEM.MaxLength = 3
        Me.BA_SKG_GEM.Name = "BA_SKG_GEM"
        Me.BA_SKG_GEM.Size = New System.Drawing.Size(40, 25)
        Me.BA_SKG_GEM.TabIndex = 22
        UltraToolTipInfo4.ToolTipText = "Belegartenschlüssel bei gemischten Umsatzsteuersätzen in einer Gutschrift"
        UltraToolTipInfo4.ToolTipTitle = "Sachkontenbuchung"
        Me.UTOOLTIP.SetUltraToolTip(Me.BA_SKG_GEM, UltraToolTipInfo4)
        '
        'BA_SK_GEM
        '
        Me.BA_SK_GEM.AutoSize = False
        Me.BA_SK_GEM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_SK_GEM.iBSAutoSelect = False
        Me.BA_SK_GEM.iBSFNr = 0
        Me.BA_SK_GEM.iBSMerkmal01 = Nothing
        Me.BA_SK_GEM.iBSMerkmal02 = Nothing
        Me.BA_SK_GEM.iBSPruefStatus = Nothing
        Me.BA_SK_GEM.iBSSMOD_ok = False
        Me.BA_SK_GEM.Location = New System.Drawing.Point(192, 653)
        Me.BA_SK_GEM.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_SK_GEM.MaxLength = 3
        Me.BA_SK_GEM.Name = "BA_SK_GEM"
        Me.BA_SK_GEM.Size = New System.Drawing.Size(40, 25)
        Me.BA_SK_GEM.TabIndex = 421
        UltraToolTipInfo5.ToolTipText = "Belegartenschlüssel bei gemischten Umsatzsteuersätzen in einer Rechnung"
        UltraToolTipInfo5.ToolTipTitle = "Sachkontenbuchung"
        Me.UTOOLTIP.SetUltraToolTip(Me.BA_SK_GEM, UltraToolTipInfo5)
        '
        'CB_BUTE
        '
        Me.CB_BUTE.iBSMerkmal01 = Nothing
        Me.CB_BUTE.iBSMerkmal02 = Nothing
        Me.CB_BUTE.Location = New System.Drawing.Point(733, 672)
        Me.CB_BUTE.Name = "CB_BUTE"
        Me.CB_BUTE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BUTE.Size = New System.Drawing.Size(240, 25)
        Me.CB_BUTE.TabIndex = 32
        Me.CB_BUTE.Text = "Buchungstext=Feld Bearbeitung"
        Me.CB_BUTE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo6.ToolTipText = "Aktiviert: Der Buchungstext wird aus dem Feld 'Bearbeitung' der Rechnung übernom" & _
            "men. Nicht aktiviert: Der Buchungstext wird aus dem Feld 'Betrefftext' der Rech" & _
            "nung übernommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BUTE, UltraToolTipInfo6)
        Me.CB_BUTE.UseVisualStyleBackColor = True
        '
        'PRANZ
        '
        Me.PRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PRANZ.DisplayLayout.Appearance = Appearance1
        Me.PRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.PRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.PRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.PRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PRANZ.DisplayLayout.Override.CellAppearance = Appearance8
        Me.PRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.PRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.PRANZ.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.PRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.PRANZ.DisplayLayout.Override.RowAppearance = Appearance11
        Me.PRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.PRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PRANZ.iBSHilfe_Einsprung = Nothing
        Me.PRANZ.iBSMerkmal01 = Nothing
        Me.PRANZ.iBSMerkmal02 = Nothing
        Me.PRANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PRANZ.Location = New System.Drawing.Point(499, 180)
        Me.PRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PRANZ.Name = "PRANZ"
        Me.PRANZ.Size = New System.Drawing.Size(255, 200)
        Me.PRANZ.TabIndex = 420
        Me.PRANZ.Visible = False
        '
        'BELEGKREIS_TS
        '
        Me.BELEGKREIS_TS.AutoSize = False
        Me.BELEGKREIS_TS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BELEGKREIS_TS.iBSAutoSelect = False
        Me.BELEGKREIS_TS.iBSFNr = 0
        Me.BELEGKREIS_TS.iBSMerkmal01 = Nothing
        Me.BELEGKREIS_TS.iBSMerkmal02 = Nothing
        Me.BELEGKREIS_TS.iBSPruefStatus = Nothing
        Me.BELEGKREIS_TS.iBSSMOD_ok = False
        Me.BELEGKREIS_TS.Location = New System.Drawing.Point(512, 698)
        Me.BELEGKREIS_TS.Margin = New System.Windows.Forms.Padding(4)
        Me.BELEGKREIS_TS.MaxLength = 2
        Me.BELEGKREIS_TS.Name = "BELEGKREIS_TS"
        Me.BELEGKREIS_TS.Size = New System.Drawing.Size(40, 25)
        Me.BELEGKREIS_TS.TabIndex = 28
        '
        'BELEGKREIS_SR
        '
        Me.BELEGKREIS_SR.AutoSize = False
        Me.BELEGKREIS_SR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BELEGKREIS_SR.iBSAutoSelect = False
        Me.BELEGKREIS_SR.iBSFNr = 0
        Me.BELEGKREIS_SR.iBSMerkmal01 = Nothing
        Me.BELEGKREIS_SR.iBSMerkmal02 = Nothing
        Me.BELEGKREIS_SR.iBSPruefStatus = Nothing
        Me.BELEGKREIS_SR.iBSSMOD_ok = False
        Me.BELEGKREIS_SR.Location = New System.Drawing.Point(422, 698)
        Me.BELEGKREIS_SR.Margin = New System.Windows.Forms.Padding(4)
        Me.BELEGKREIS_SR.MaxLength = 2
        Me.BELEGKREIS_SR.Name = "BELEGKREIS_SR"
        Me.BELEGKREIS_SR.Size = New System.Drawing.Size(40, 25)
        Me.BELEGKREIS_SR.TabIndex = 27
        '
        'BELEGKREIS_AR
        '
        Me.BELEGKREIS_AR.AutoSize = False
        Me.BELEGKREIS_AR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BELEGKREIS_AR.iBSAutoSelect = False
        Me.BELEGKREIS_AR.iBSFNr = 0
        Me.BELEGKREIS_AR.iBSMerkmal01 = Nothing
        Me.BELEGKREIS_AR.iBSMerkmal02 = Nothing
        Me.BELEGKREIS_AR.iBSPruefStatus = Nothing
        Me.BELEGKREIS_AR.iBSSMOD_ok = False
        Me.BELEGKREIS_AR.Location = New System.Drawing.Point(332, 698)
        Me.BELEGKREIS_AR.Margin = New System.Windows.Forms.Padding(4)
        Me.BELEGKREIS_AR.MaxLength = 2
        Me.BELEGKREIS_AR.Name = "BELEGKREIS_AR"
        Me.BELEGKREIS_AR.Size = New System.Drawing.Size(40, 25)
        Me.BELEGKREIS_AR.TabIndex = 26
        '
        'BELEGKREIS
        '
        Me.BELEGKREIS.AutoSize = False
        Me.BELEGKREIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BELEGKREIS.iBSAutoSelect = False
        Me.BELEGKREIS.iBSFNr = 0
        Me.BELEGKREIS.iBSMerkmal01 = Nothing
        Me.BELEGKREIS.iBSMerkmal02 = Nothing
        Me.BELEGKREIS.iBSPruefStatus = Nothing
        Me.BELEGKREIS.iBSSMOD_ok = False
        Me.BELEGKREIS.Location = New System.Drawing.Point(152, 698)
        Me.BELEGKREIS.Margin = New System.Windows.Forms.Padding(4)
        Me.BELEGKREIS.MaxLength = 2
        Me.BELEGKREIS.Name = "BELEGKREIS"
        Me.BELEGKREIS.Size = New System.Drawing.Size(40, 25)
        Me.BELEGKREIS.TabIndex = 25
        '
        'BA_TSS
        '
        Me.BA_TSS.AutoSize = False
        Me.BA_TSS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_TSS.iBSAutoSelect = False
        Me.BA_TSS.iBSFNr = 0
        Me.BA_TSS.iBSMerkmal01 = Nothing
        Me.BA_TSS.iBSMerkmal02 = Nothing
        Me.BA_TSS.iBSPruefStatus = Nothing
        Me.BA_TSS.iBSSMOD_ok = False
        Me.BA_TSS.Location = New System.Drawing.Point(512, 653)
        Me.BA_TSS.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_TSS.MaxLength = 3
        Me.BA_TSS.Name = "BA_TSS"
        Me.BA_TSS.Size = New System.Drawing.Size(40, 25)
        Me.BA_TSS.TabIndex = 24
        '
        'BA_SRS
        '
        Me.BA_SRS.AutoSize = False
        Me.BA_SRS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_SRS.iBSAutoSelect = False
        Me.BA_SRS.iBSFNr = 0
        Me.BA_SRS.iBSMerkmal01 = Nothing
        Me.BA_SRS.iBSMerkmal02 = Nothing
        Me.BA_SRS.iBSPruefStatus = Nothing
        Me.BA_SRS.iBSSMOD_ok = False
        Me.BA_SRS.Location = New System.Drawing.Point(422, 653)
        Me.BA_SRS.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_SRS.MaxLength = 3
        Me.BA_SRS.Name = "BA_SRS"
        Me.BA_SRS.Size = New System.Drawing.Size(40, 25)
        Me.BA_SRS.TabIndex = 23
        '
        'BA_ARS
        '
        Me.BA_ARS.AutoSize = False
        Me.BA_ARS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_ARS.iBSAutoSelect = False
        Me.BA_ARS.iBSFNr = 0
        Me.BA_ARS.iBSMerkmal01 = Nothing
        Me.BA_ARS.iBSMerkmal02 = Nothing
        Me.BA_ARS.iBSPruefStatus = Nothing
        Me.BA_ARS.iBSSMOD_ok = False
        Me.BA_ARS.Location = New System.Drawing.Point(332, 653)
        Me.BA_ARS.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_ARS.MaxLength = 3
        Me.BA_ARS.Name = "BA_ARS"
        Me.BA_ARS.Size = New System.Drawing.Size(40, 25)
        Me.BA_ARS.TabIndex = 22
        '
        'BA_SKG
        '
        Me.BA_SKG.AutoSize = False
        Me.BA_SKG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_SKG.iBSAutoSelect = False
        Me.BA_SKG.iBSFNr = 0
        Me.BA_SKG.iBSMerkmal01 = Nothing
        Me.BA_SKG.iBSMerkmal02 = Nothing
        Me.BA_SKG.iBSPruefStatus = Nothing
        Me.BA_SKG.iBSSMOD_ok = False
        Me.BA_SKG.Location = New System.Drawing.Point(242, 653)
        Me.BA_SKG.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_SKG.MaxLength = 3
        Me.BA_SKG.Name = "BA_SKG"
        Me.BA_SKG.Size = New System.Drawing.Size(40, 25)
        Me.BA_SKG.TabIndex = 21
        '
        'BA_SK
        '
        Me.BA_SK.AutoSize = False
        Me.BA_SK.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_SK.iBSAutoSelect = False
        Me.BA_SK.iBSFNr = 0
        Me.BA_SK.iBSMerkmal01 = Nothing
        Me.BA_SK.iBSMerkmal02 = Nothing
        Me.BA_SK.iBSPruefStatus = Nothing
        Me.BA_SK.iBSSMOD_ok = False
        Me.BA_SK.Location = New System.Drawing.Point(152, 653)
        Me.BA_SK.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_SK.MaxLength = 3
        Me.BA_SK.Name = "BA_SK"
        Me.BA_SK.Size = New System.Drawing.Size(40, 25)
        Me.BA_SK.TabIndex = 20
        UltraToolTipInfo7.ToolTipText = "Belegartenschlüssel bei identischen Umsatzsteuersätzen in einer Rechnung"
        UltraToolTipInfo7.ToolTipTitle = "Sachkontenbuchung"
        Me.UTOOLTIP.SetUltraToolTip(Me.BA_SK, UltraToolTipInfo7)
        '
        'BA_TSP
        '
        Me.BA_TSP.AutoSize = False
        Me.BA_TSP.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_TSP.iBSAutoSelect = False
        Me.BA_TSP.iBSFNr = 0
        Me.BA_TSP.iBSMerkmal01 = Nothing
        Me.BA_TSP.iBSMerkmal02 = Nothing
        Me.BA_TSP.iBSPruefStatus = Nothing
        Me.BA_TSP.iBSSMOD_ok = False
        Me.BA_TSP.Location = New System.Drawing.Point(512, 624)
        Me.BA_TSP.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_TSP.MaxLength = 3
        Me.BA_TSP.Name = "BA_TSP"
        Me.BA_TSP.Size = New System.Drawing.Size(40, 25)
        Me.BA_TSP.TabIndex = 14
        '
        'BA_SRP
        '
        Me.BA_SRP.AutoSize = False
        Me.BA_SRP.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_SRP.iBSAutoSelect = False
        Me.BA_SRP.iBSFNr = 0
        Me.BA_SRP.iBSMerkmal01 = Nothing
        Me.BA_SRP.iBSMerkmal02 = Nothing
        Me.BA_SRP.iBSPruefStatus = Nothing
        Me.BA_SRP.iBSSMOD_ok = False
        Me.BA_SRP.Location = New System.Drawing.Point(422, 624)
        Me.BA_SRP.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_SRP.MaxLength = 3
        Me.BA_SRP.Name = "BA_SRP"
        Me.BA_SRP.Size = New System.Drawing.Size(40, 25)
        Me.BA_SRP.TabIndex = 13
        '
        'BA_ARP
        '
        Me.BA_ARP.AutoSize = False
        Me.BA_ARP.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_ARP.iBSAutoSelect = False
        Me.BA_ARP.iBSFNr = 0
        Me.BA_ARP.iBSMerkmal01 = Nothing
        Me.BA_ARP.iBSMerkmal02 = Nothing
        Me.BA_ARP.iBSPruefStatus = Nothing
        Me.BA_ARP.iBSSMOD_ok = False
        Me.BA_ARP.Location = New System.Drawing.Point(332, 624)
        Me.BA_ARP.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_ARP.MaxLength = 3
        Me.BA_ARP.Name = "BA_ARP"
        Me.BA_ARP.Size = New System.Drawing.Size(40, 25)
        Me.BA_ARP.TabIndex = 12
        '
        'BA_GUTSCHRIFT
        '
        Me.BA_GUTSCHRIFT.AutoSize = False
        Me.BA_GUTSCHRIFT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_GUTSCHRIFT.iBSAutoSelect = False
        Me.BA_GUTSCHRIFT.iBSFNr = 0
        Me.BA_GUTSCHRIFT.iBSMerkmal01 = Nothing
        Me.BA_GUTSCHRIFT.iBSMerkmal02 = Nothing
        Me.BA_GUTSCHRIFT.iBSPruefStatus = Nothing
        Me.BA_GUTSCHRIFT.iBSSMOD_ok = False
        Me.BA_GUTSCHRIFT.Location = New System.Drawing.Point(242, 624)
        Me.BA_GUTSCHRIFT.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_GUTSCHRIFT.MaxLength = 3
        Me.BA_GUTSCHRIFT.Name = "BA_GUTSCHRIFT"
        Me.BA_GUTSCHRIFT.Size = New System.Drawing.Size(40, 25)
        Me.BA_GUTSCHRIFT.TabIndex = 11
        '
        'BA_RECHNUNG
        '
        Me.BA_RECHNUNG.AutoSize = False
        Me.BA_RECHNUNG.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_RECHNUNG.iBSAutoSelect = False
        Me.BA_RECHNUNG.iBSFNr = 0
        Me.BA_RECHNUNG.iBSMerkmal01 = Nothing
        Me.BA_RECHNUNG.iBSMerkmal02 = Nothing
        Me.BA_RECHNUNG.iBSPruefStatus = Nothing
        Me.BA_RECHNUNG.iBSSMOD_ok = False
        Me.BA_RECHNUNG.Location = New System.Drawing.Point(152, 624)
        Me.BA_RECHNUNG.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_RECHNUNG.MaxLength = 3
        Me.BA_RECHNUNG.Name = "BA_RECHNUNG"
        Me.BA_RECHNUNG.Size = New System.Drawing.Size(40, 25)
        Me.BA_RECHNUNG.TabIndex = 10
        '
        'IBSuGroupBox3
        '
        Me.IBSuGroupBox3.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox3.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox3.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox3.Location = New System.Drawing.Point(6, 690)
        Me.IBSuGroupBox3.Name = "IBSuGroupBox3"
        Me.IBSuGroupBox3.Size = New System.Drawing.Size(546, 2)
        Me.IBSuGroupBox3.TabIndex = 407
        '
        'IBSLabel11
        '
        Me.IBSLabel11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(6, 698)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(140, 25)
        Me.IBSLabel11.TabIndex = 406
        Me.IBSLabel11.Text = "B e l e g k r e i s"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel10
        '
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(5, 653)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(140, 25)
        Me.IBSLabel10.TabIndex = 405
        Me.IBSLabel10.Text = "Sachkonten"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(5, 624)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(140, 25)
        Me.IBSLabel9.TabIndex = 404
        Me.IBSLabel9.Text = "Personenkonten"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(512, 595)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel8.TabIndex = 403
        Me.IBSLabel8.Text = "Teilschluss"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(422, 595)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel7.TabIndex = 402
        Me.IBSLabel7.Text = "Schluss"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(332, 595)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel6.TabIndex = 401
        Me.IBSLabel6.Text = "Abschläge"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(242, 595)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel5.TabIndex = 400
        Me.IBSLabel5.Text = "Gutschriften"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(152, 595)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(90, 25)
        Me.IBSLabel4.TabIndex = 399
        Me.IBSLabel4.Text = "Rechnungen"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(6, 595)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(140, 25)
        Me.IBSLabel2.TabIndex = 398
        Me.IBSLabel2.Text = "B e l e g a r t e n"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BUMO
        '
        Me.BUMO.AutoSize = False
        Me.BUMO.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BUMO.iBSAutoSelect = True
        Me.BUMO.iBSFNr = 0
        Me.BUMO.iBSMerkmal01 = Nothing
        Me.BUMO.iBSMerkmal02 = Nothing
        Me.BUMO.iBSPruefStatus = Nothing
        Me.BUMO.iBSSMOD_ok = False
        Me.BUMO.Location = New System.Drawing.Point(857, 620)
        Me.BUMO.Margin = New System.Windows.Forms.Padding(4)
        Me.BUMO.Name = "BUMO"
        Me.BUMO.Size = New System.Drawing.Size(117, 25)
        Me.BUMO.TabIndex = 31
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(733, 622)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel1.TabIndex = 396
        Me.IBSLabel1.Text = "Buchungsmonat"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(733, 595)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel13.TabIndex = 394
        Me.IBSLabel13.Text = "Buchungsfirma"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_KZ_A
        '
        Me.CB_KZ_A.iBSMerkmal01 = Nothing
        Me.CB_KZ_A.iBSMerkmal02 = Nothing
        Me.CB_KZ_A.Location = New System.Drawing.Point(842, 56)
        Me.CB_KZ_A.Name = "CB_KZ_A"
        Me.CB_KZ_A.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KZ_A.Size = New System.Drawing.Size(130, 25)
        Me.CB_KZ_A.TabIndex = 392
        Me.CB_KZ_A.Text = "Abgeschlossen"
        UltraToolTipInfo8.ToolTipText = "Aktiviert: Die abgeschlossenen [KZ = A] Rechnungen werden angezeigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KZ_A, UltraToolTipInfo8)
        Me.CB_KZ_A.UseVisualStyleBackColor = True
        '
        'CB_KZ_B
        '
        Me.CB_KZ_B.iBSMerkmal01 = Nothing
        Me.CB_KZ_B.iBSMerkmal02 = Nothing
        Me.CB_KZ_B.Location = New System.Drawing.Point(582, 56)
        Me.CB_KZ_B.Name = "CB_KZ_B"
        Me.CB_KZ_B.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KZ_B.Size = New System.Drawing.Size(130, 25)
        Me.CB_KZ_B.TabIndex = 391
        Me.CB_KZ_B.Text = "Gebucht"
        UltraToolTipInfo9.ToolTipText = "Aktiviert: Die gebuchten Rechnungen werden angezeigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KZ_B, UltraToolTipInfo9)
        Me.CB_KZ_B.UseVisualStyleBackColor = True
        '
        'CB_KZ_S
        '
        Me.CB_KZ_S.iBSMerkmal01 = Nothing
        Me.CB_KZ_S.iBSMerkmal02 = Nothing
        Me.CB_KZ_S.Location = New System.Drawing.Point(712, 56)
        Me.CB_KZ_S.Name = "CB_KZ_S"
        Me.CB_KZ_S.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KZ_S.Size = New System.Drawing.Size(130, 25)
        Me.CB_KZ_S.TabIndex = 390
        Me.CB_KZ_S.Text = "Storniert"
        UltraToolTipInfo10.ToolTipText = "Aktiviert: Die stornierten Rechnungen werden angezeigt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KZ_S, UltraToolTipInfo10)
        Me.CB_KZ_S.UseVisualStyleBackColor = True
        '
        'CB_KZ_D
        '
        Me.CB_KZ_D.iBSMerkmal01 = Nothing
        Me.CB_KZ_D.iBSMerkmal02 = Nothing
        Me.CB_KZ_D.Location = New System.Drawing.Point(452, 56)
        Me.CB_KZ_D.Name = "CB_KZ_D"
        Me.CB_KZ_D.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KZ_D.Size = New System.Drawing.Size(130, 25)
        Me.CB_KZ_D.TabIndex = 389
        Me.CB_KZ_D.Text = "Gedruckt"
        UltraToolTipInfo11.ToolTipText = "Aktiviert: Die  gedruckten, aber noch nicht gebuchten Rechnungen werden angezeig" & _
            "t."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_KZ_D, UltraToolTipInfo11)
        Me.CB_KZ_D.UseVisualStyleBackColor = True
        '
        'DD_BKR_Label
        '
        Me.DD_BKR_Label.iBSMerkmal01 = Nothing
        Me.DD_BKR_Label.iBSMerkmal02 = Nothing
        Me.DD_BKR_Label.Location = New System.Drawing.Point(11, 56)
        Me.DD_BKR_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.DD_BKR_Label.Name = "DD_BKR_Label"
        Me.DD_BKR_Label.Size = New System.Drawing.Size(84, 25)
        Me.DD_BKR_Label.TabIndex = 387
        Me.DD_BKR_Label.Text = "Belegkreis"
        Me.DD_BKR_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(6, 726)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(967, 2)
        Me.IBSuGroupBox2.TabIndex = 386
        '
        'F8
        '
        Me.F8.Location = New System.Drawing.Point(658, 736)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(320, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo12.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo12.ToolTipText = "Aktivieren der gewünschten Aktion, z.B. Buchen."
        UltraToolTipInfo12.ToolTipTitle = "F8 Taste"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo12)
        Me.F8.UseVisualStyleBackColor = True
        '
        'B_DEM
        '
        Me.B_DEM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_DEM.iBSHilfe_Einsprung = Nothing
        Me.B_DEM.iBSMerkmal01 = Nothing
        Me.B_DEM.iBSMerkmal02 = Nothing
        Me.B_DEM.Location = New System.Drawing.Point(152, 736)
        Me.B_DEM.Margin = New System.Windows.Forms.Padding(4)
        Me.B_DEM.Name = "B_DEM"
        Me.B_DEM.Size = New System.Drawing.Size(145, 25)
        Me.B_DEM.TabIndex = 7
        Me.B_DEM.Text = "Alle Demarkieren"
        UltraToolTipInfo13.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo13.ToolTipText = "Alle markierten Rechnungen werden demarkiert"
        UltraToolTipInfo13.ToolTipTitle = "Markieren"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_DEM, UltraToolTipInfo13)
        '
        'RKANZ
        '
        Me.RKANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.RKANZ.DisplayLayout.Appearance = Appearance13
        Me.RKANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.RKANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.RKANZ.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RKANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.RKANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.RKANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.RKANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.RKANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RKANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.RKANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.RKANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.RKANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.RKANZ.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.RKANZ.DisplayLayout.Override.CellAppearance = Appearance20
        Me.RKANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.RKANZ.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.RKANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.RKANZ.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.RKANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.RKANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.RKANZ.DisplayLayout.Override.RowAppearance = Appearance23
        Me.RKANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.RKANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.RKANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.RKANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.RKANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.RKANZ.iBSHilfe_Einsprung = Nothing
        Me.RKANZ.iBSMerkmal01 = Nothing
        Me.RKANZ.iBSMerkmal02 = Nothing
        Me.RKANZ.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RKANZ.Location = New System.Drawing.Point(6, 107)
        Me.RKANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.RKANZ.Name = "RKANZ"
        Me.RKANZ.Size = New System.Drawing.Size(968, 475)
        Me.RKANZ.TabIndex = 10
        '
        'DD_BKR
        '
        Me.DD_BKR.AutoSize = False
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_BKR.DisplayLayout.Appearance = Appearance25
        Me.DD_BKR.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_BKR.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_BKR.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_BKR.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.DD_BKR.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_BKR.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.DD_BKR.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_BKR.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_BKR.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_BKR.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.DD_BKR.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_BKR.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Me.DD_BKR.DisplayLayout.Override.CardAreaAppearance = Appearance31
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_BKR.DisplayLayout.Override.CellAppearance = Appearance32
        Me.DD_BKR.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_BKR.DisplayLayout.Override.CellPadding = 0
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_BKR.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Appearance34.TextHAlignAsString = "Left"
        Me.DD_BKR.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.DD_BKR.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_BKR.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.DD_BKR.DisplayLayout.Override.RowAppearance = Appearance35
        Me.DD_BKR.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_BKR.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.DD_BKR.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_BKR.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_BKR.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_BKR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_BKR.iBSMerkmal01 = Nothing
        Me.DD_BKR.iBSMerkmal02 = Nothing
        Me.DD_BKR.Location = New System.Drawing.Point(99, 56)
        Me.DD_BKR.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_BKR.Name = "DD_BKR"
        Me.DD_BKR.Size = New System.Drawing.Size(333, 25)
        Me.DD_BKR.TabIndex = 2
        UltraToolTipInfo14.ToolTipText = "Belegkreis bei Rechnungen[Stammdaten-->008 Belegkreise]"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_BKR, UltraToolTipInfo14)
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(6, 93)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(971, 2)
        Me.IBSuGroupBox1.TabIndex = 332
        '
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(6, 736)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(50, 25)
        Me.UPB.TabIndex = 330
        Me.UPB.Text = "[Formatted]"
        '
        'GB_DV
        '
        Me.GB_DV.iBSHilfe_Einsprung = Nothing
        Me.GB_DV.iBSMerkmal01 = Nothing
        Me.GB_DV.iBSMerkmal02 = Nothing
        Me.GB_DV.Location = New System.Drawing.Point(6, 590)
        Me.GB_DV.Name = "GB_DV"
        Me.GB_DV.Size = New System.Drawing.Size(967, 2)
        Me.GB_DV.TabIndex = 269
        '
        'B_DRUVOR
        '
        Me.B_DRUVOR.Location = New System.Drawing.Point(783, 741)
        Me.B_DRUVOR.Margin = New System.Windows.Forms.Padding(4)
        Me.B_DRUVOR.Name = "B_DRUVOR"
        Me.B_DRUVOR.Size = New System.Drawing.Size(88, 20)
        Me.B_DRUVOR.TabIndex = 22
        Me.B_DRUVOR.Text = "-->Vorlage"
        UltraToolTipInfo15.ToolTipText = "Der eingegebene Kommentar wird in die aktuelle Druckvorlage übernommen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_DRUVOR, UltraToolTipInfo15)
        Me.B_DRUVOR.UseVisualStyleBackColor = True
        Me.B_DRUVOR.Visible = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_EXART, Me.tsm_OPTIONEN, Me.ToolStripMenuItem2})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(992, 24)
        Me.mnuPGM.TabIndex = 264
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_NORM, Me.tsm_ENDE, Me.ToolStripSeparator3})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 20)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(200, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(203, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen [1920 x 1080]"
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(203, 22)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(200, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator9, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator10})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(67, 20)
        Me.tsm_EXART.Text = "E&xportart"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(98, 6)
        '
        'tsm_EXART_EXCEL
        '
        Me.tsm_EXART_EXCEL.CheckOnClick = True
        Me.tsm_EXART_EXCEL.Name = "tsm_EXART_EXCEL"
        Me.tsm_EXART_EXCEL.Size = New System.Drawing.Size(101, 22)
        Me.tsm_EXART_EXCEL.Text = "Excel"
        '
        'tsm_EXART_PDF
        '
        Me.tsm_EXART_PDF.CheckOnClick = True
        Me.tsm_EXART_PDF.Name = "tsm_EXART_PDF"
        Me.tsm_EXART_PDF.Size = New System.Drawing.Size(101, 22)
        Me.tsm_EXART_PDF.Text = "PDF"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(98, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator4, Me.tsm_KTR, Me.ToolStripSeparator5, Me.tsm_SCHRIST, Me.ToolStripSeparator6})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 20)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(202, 6)
        '
        'tsm_KTR
        '
        Me.tsm_KTR.CheckOnClick = True
        Me.tsm_KTR.Name = "tsm_KTR"
        Me.tsm_KTR.Size = New System.Drawing.Size(205, 22)
        Me.tsm_KTR.Text = "Buchen mit Kostenträger"
        Me.tsm_KTR.ToolTipText = "Aktiviert: Beim Buchen mit Kostenträgern wird bei Einzelbuchungen statt 'einer' z" & _
            "wei Buchungen ausgegeben."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(202, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(205, 22)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(202, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator2, Me.tsm_FAVI})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem2.Text = "?"
        Me.ToolStripMenuItem2.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator39, Me.tsm_INFO_I, Me.ToolStripSeparator44, Me.tsm_I_Valnolio, Me.ToolStripSeparator40, Me.tsm_I_Miberen, Me.tsm_I_Fenrivia, Me.ToolStripSeparator41, Me.tsm_I_Galdavel, Me.ToolStripSeparator43})
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(141, 22)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_INFO_I
        '
        Me.tsm_INFO_I.Image = My.Resources.Resources.about_16
        Me.tsm_INFO_I.Name = "tsm_INFO_I"
        Me.tsm_INFO_I.Size = New System.Drawing.Size(377, 22)
        Me.tsm_INFO_I.Text = "Programminformation"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_I_Valnolio
        '
        Me.tsm_I_Valnolio.Image = CType(resources.GetObject("tsm_I_Valnolio.Image"), System.Drawing.Image)
        Me.tsm_I_Valnolio.Name = "tsm_I_Valnolio"
        Me.tsm_I_Valnolio.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Valnolio.Text = "EDV-Service Musterstadt · 01234 56 789 · www.service.example/"
        Me.tsm_I_Valnolio.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_I_Miberen
        '
        Me.tsm_I_Miberen.Image = CType(resources.GetObject("tsm_I_Miberen.Image"), System.Drawing.Image)
        Me.tsm_I_Miberen.Name = "tsm_I_Miberen"
        Me.tsm_I_Miberen.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Miberen.Text = "M. Muster · 01234 567890 · kontakt@support.example"
        Me.tsm_I_Miberen.ToolTipText = "Bauauftragsrechnung"
        '
        'tsm_I_Fenrivia
        '
        Me.tsm_I_Fenrivia.Image = CType(resources.GetObject("tsm_I_Fenrivia.Image"), System.Drawing.Image)
        Me.tsm_I_Fenrivia.Name = "tsm_I_Fenrivia"
        Me.tsm_I_Fenrivia.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Fenrivia.Text = "A. Beispiel · 01234 56789 · a_beispiel@service.example"
        Me.tsm_I_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_I_Galdavel
        '
        Me.tsm_I_Galdavel.Image = CType(resources.GetObject("tsm_I_Galdavel.Image"), System.Drawing.Image)
        Me.tsm_I_Galdavel.Name = "tsm_I_Galdavel"
        Me.tsm_I_Galdavel.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Galdavel.Text = "B. Probe · 01234 5678901 · b_probe@service.example"
        Me.tsm_I_Galdavel.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(374, 6)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(138, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Image = My.Resources.Resources.phone_32
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(141, 22)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_CALC, Me.ToolStripSeparator8, Me.tsbHardCopy, Me.tsb_NORM, Me.ToolStripSeparator7})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(992, 25)
        Me.toolstripPGM.TabIndex = 265
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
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
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 22)
        Me.tsb_NORM.ToolTipText = "Maske normieren (Grundeinstellungen der Maske einstellen)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(32, 19)
        '
        'UltraGridExcelExporter
        '
        '
        'UltraGridDocumentExporter
        '
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(579, 595)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel3.TabIndex = 425
        Me.IBSLabel3.Text = "Nur Rechnung"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUR_RNR
        '
        Me.NUR_RNR.AutoSize = False
        Me.NUR_RNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NUR_RNR.iBSAutoSelect = False
        Me.NUR_RNR.iBSFNr = 0
        Me.NUR_RNR.iBSMerkmal01 = Nothing
        Me.NUR_RNR.iBSMerkmal02 = Nothing
        Me.NUR_RNR.iBSPruefStatus = Nothing
        Me.NUR_RNR.iBSSMOD_ok = False
        Me.NUR_RNR.Location = New System.Drawing.Point(579, 624)
        Me.NUR_RNR.Margin = New System.Windows.Forms.Padding(4)
        Me.NUR_RNR.MaxLength = 10
        Me.NUR_RNR.Name = "NUR_RNR"
        Me.NUR_RNR.Size = New System.Drawing.Size(120, 25)
        Me.NUR_RNR.TabIndex = 424
        UltraToolTipInfo16.ToolTipText = "Rechnungsnummer eingeben und mit Enter bestätigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.NUR_RNR, UltraToolTipInfo16)
        '
        'KABBU300
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(992, 810)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KABBU300"
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABBU300 - Buchen"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FIRMA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.BA_SKG_GEM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BA_SK_GEM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BELEGKREIS_TS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BELEGKREIS_SR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BELEGKREIS_AR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BELEGKREIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BA_TSS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BA_SRS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BA_ARS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BA_SKG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BA_SK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BA_TSP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BA_SRP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BA_ARP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BA_GUTSCHRIFT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BA_RECHNUNG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BUMO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RKANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_BKR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_DV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        CType(Me.NUR_RNR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
