Partial Friend Class KABAZ111
	Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Vom Windows Form-Designer generierter Code"

	'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABAZ111))
		Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ggf. Kostenträger mit eigenem Rechnungskreis", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
		Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Stornierung, Abgeschlossen... von Rechnungen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Anzahlung", Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Skontobetrag", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Mehrwertsteuersatz", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Berechnung des Leistungsstandes für die angezeigte Rechnung", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nummer der Abschlagsrechnung", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Belegkreis für die  Rechnungsschreibung[Programme-->Belegkreise]", Infragistics.Win.ToolTipImage.Default, "Belegkreis", Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Skontobetrag", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Skontobetrag", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Skontobetrag", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Anzahlungen", Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Skontobetrag", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Skontobetrag", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Anzahlungen", Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Anzahlungen", Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Anzahlungen", Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Anzahlungen", Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übergabe und Anzeige in Excel", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
		Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
		Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
		Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
		Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
		Me.tsb_EXCEL = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsb_LOESCHEN = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
		Me.mnuPGM = New System.Windows.Forms.MenuStrip()
		Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_UM = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_UNULL = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsm_GEBUCHT = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
		Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_OP = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsm_SORT_DATUM = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsm_SORT_NUMMER = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
		Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
		Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_LEISTUNG = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
		Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
		Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
		Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
		Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
		Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
		Me.IBSLabel54 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
		Me.DD_KTR = New CYLARIA.ENTW.iBS.iBSuCombo()
		Me.KZ_STORNO = New CYLARIA.ENTW.iBS.iBSuCombo()
		Me.ZSUM_E = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
		Me.SSUM_E = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
		Me.RSUM_E = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
		Me.MWST = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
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
		Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
		Me.UMANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
		Me.OPANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
		Me.AZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
		Me.GB_ALG = New CYLARIA.ENTW.iBS.iBSuGroupBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.A_BENUTZER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
		Me.IBSLabel31 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.B_LSTAND = New CYLARIA.ENTW.iBS.iBSButton()
		Me.IBSLabel30 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.LSTAND = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
		Me.IBSLabel29 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.BLVONBIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
		Me.H_TEXT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
		Me.FBANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
		Me.SB_ARNR = New System.Windows.Forms.NumericUpDown()
		Me.SB_ARNR_Label = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.AUSF = New CYLARIA.ENTW.iBS.iBSuTextEditor()
		Me.DD_BKR = New CYLARIA.ENTW.iBS.iBSuCombo()
		Me.ZVOM_5 = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
		Me.SSUM_5 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
		Me.IBSLabel28 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel27 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel26 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel25 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.ZVOM_4 = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
		Me.SSUM_4 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
		Me.IBSLabel24 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.ZVOM_3 = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
		Me.IBSLabel23 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.SSUM_3 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
		Me.ZSUM_2 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
		Me.ZVOM_2 = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
		Me.IBSLabel22 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.SSUM_2 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
		Me.IBSLabel21 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.ZVOM_1 = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
		Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.SSUM_1 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
		Me.IBSLabel18 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.ZSUM_5 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
		Me.ZSUM_4 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
		Me.ZSUM_3 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
		Me.ZSUM_1 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
		Me.GB_ANZ = New System.Windows.Forms.GroupBox()
		Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.RVOM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
		Me.ZVOM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor()
		Me.A_TOTAL = New CYLARIA.ENTW.iBS.iBSuTextEditor()
		Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.A_MKZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
		Me.ART = New CYLARIA.ENTW.iBS.iBSuTextEditor()
		Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.BNR = New CYLARIA.ENTW.iBS.iBSuTextEditor()
		Me.GB_KA_NR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
		Me.NUMMER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
		Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
		Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
		Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
		Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
		Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
		Me.B_Excel = New CYLARIA.ENTW.iBS.iBSButton()
		Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
		Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
		Me.toolstripPGM.SuspendLayout()
		Me.mnuPGM.SuspendLayout()
		Me.cmnAnzeige.SuspendLayout()
		CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DD_KTR, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.KZ_STORNO, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ZSUM_E, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SSUM_E, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.RSUM_E, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MWST, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.cnm218.SuspendLayout()
		Me.Panel1.SuspendLayout()
		CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SPLITTER_VER.Panel1.SuspendLayout()
		Me.SPLITTER_VER.Panel2.SuspendLayout()
		Me.SPLITTER_VER.SuspendLayout()
		CType(Me.UMANZ, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.OPANZ, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.AZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GB_ALG.SuspendLayout()
		CType(Me.A_BENUTZER, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.LSTAND, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.BLVONBIS, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.H_TEXT, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.FBANZ, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SB_ARNR, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.AUSF, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DD_BKR, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ZVOM_5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SSUM_5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ZVOM_4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SSUM_4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ZVOM_3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SSUM_3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ZSUM_2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ZVOM_2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SSUM_2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ZVOM_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SSUM_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ZSUM_5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ZSUM_4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ZSUM_3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ZSUM_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.RVOM, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ZVOM, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.A_TOTAL, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.A_MKZ, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ART, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.BNR, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GB_KA_NR.SuspendLayout()
		CType(Me.NUMMER, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'toolstripPGM
		Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
		Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.tsb_EXCEL, Me.ToolStripSeparator7, Me.tsb_LOESCHEN, Me.ToolStripSeparator11, Me.tsb_NORM})
		Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
		Me.toolstripPGM.Name = "toolstripPGM"
		Me.toolstripPGM.Size = New System.Drawing.Size(1036, 25)
		Me.toolstripPGM.TabIndex = 126
		'tsb_CALC
		Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsb_CALC.Image = My.Resources.Resources.calc_24
		Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsb_CALC.Name = "tsb_CALC"
		Me.tsb_CALC.Size = New System.Drawing.Size(23, 22)
		Me.tsb_CALC.Text = "Rechner"
		'tsb_EDITOR
		Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsb_EDITOR.Image = My.Resources.Resources.edit_16
		Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsb_EDITOR.Name = "tsb_EDITOR"
		Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 22)
		Me.tsb_EDITOR.Text = "Editor"
		'tsbHardCopy
		Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
		Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsbHardCopy.Name = "tsbHardCopy"
		Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
		Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
		'tsb_EXCEL
		Me.tsb_EXCEL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsb_EXCEL.Image = CType(resources.GetObject("tsb_EXCEL.Image"), System.Drawing.Image)
		Me.tsb_EXCEL.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsb_EXCEL.Name = "tsb_EXCEL"
		Me.tsb_EXCEL.Size = New System.Drawing.Size(23, 22)
		'ToolStripSeparator7
		Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
		Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
		'tsb_LOESCHEN
		Me.tsb_LOESCHEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsb_LOESCHEN.Image = My.Resources.Resources.trash_16
		Me.tsb_LOESCHEN.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsb_LOESCHEN.Name = "tsb_LOESCHEN"
		Me.tsb_LOESCHEN.Size = New System.Drawing.Size(23, 22)
		'ToolStripSeparator11
		Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
		Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
		'tsb_NORM
		Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
		Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.tsb_NORM.Image = My.Resources.Resources.opts_16
		Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.tsb_NORM.Name = "tsb_NORM"
		Me.tsb_NORM.Size = New System.Drawing.Size(23, 22)
		Me.tsb_NORM.ToolTipText = "Maske normieren"
		'mnuPGM
		Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE})
		Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
		Me.mnuPGM.Name = "mnuPGM"
		Me.mnuPGM.Size = New System.Drawing.Size(1036, 24)
		Me.mnuPGM.TabIndex = 9
		Me.mnuPGM.Text = "MenuStrip1"
		'tsm_FUNKTIONEN
		Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator16, Me.tsm_UM, Me.ToolStripSeparator12, Me.tsm_OP, Me.ToolStripSeparator8, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_NORM, Me.ToolStripSeparator17, Me.tsm_ENDE, Me.ToolStripSeparator23, Me.ToolStripSeparator10})
		Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
		Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 20)
		Me.tsm_FUNKTIONEN.Text = "Funktionen"
		Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
		'ToolStripSeparator16
		Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
		Me.ToolStripSeparator16.Size = New System.Drawing.Size(222, 6)
		'tsm_UM
		Me.tsm_UM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator18, Me.tsm_UNULL, Me.tsm_GEBUCHT, Me.ToolStripSeparator19})
		Me.tsm_UM.Name = "tsm_UM"
		Me.tsm_UM.Size = New System.Drawing.Size(225, 22)
		Me.tsm_UM.Text = "Rechnungsausgangsbuch"
		Me.tsm_UM.ToolTipText = "Der Export der aktuellen Umsätze [Von/Bis] nach Excel"
		'ToolStripSeparator18
		Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
		Me.ToolStripSeparator18.Size = New System.Drawing.Size(215, 6)
		'tsm_UNULL
		Me.tsm_UNULL.CheckOnClick = True
		Me.tsm_UNULL.Name = "tsm_UNULL"
		Me.tsm_UNULL.Size = New System.Drawing.Size(218, 22)
		Me.tsm_UNULL.Text = "Nur Rechnungsummen > 0"
		Me.tsm_UNULL.ToolTipText = "Aktiviert: Es werden nur Rechnungen ausgewertet, deren Rechnungsbetrag > 0 ist."
		'tsm_GEBUCHT
		Me.tsm_GEBUCHT.CheckOnClick = True
		Me.tsm_GEBUCHT.Name = "tsm_GEBUCHT"
		Me.tsm_GEBUCHT.Size = New System.Drawing.Size(218, 22)
		Me.tsm_GEBUCHT.Text = "Nur gebuchte Rechnungen"
		Me.tsm_GEBUCHT.ToolTipText = "Aktiviert: Es werden nur bereits gebuchte Rechnungen ausgewertet."
		'ToolStripSeparator19
		Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
		Me.ToolStripSeparator19.Size = New System.Drawing.Size(215, 6)
		'ToolStripSeparator12
		Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
		Me.ToolStripSeparator12.Size = New System.Drawing.Size(222, 6)
		'tsm_OP
		Me.tsm_OP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_SORT_DATUM, Me.tsm_SORT_NUMMER, Me.ToolStripSeparator13})
		Me.tsm_OP.Name = "tsm_OP"
		Me.tsm_OP.Size = New System.Drawing.Size(225, 22)
		Me.tsm_OP.Text = "&OP Liste"
		Me.tsm_OP.ToolTipText = "Export der OP Liste nach Excel"
		'tsm_SORT_DATUM
		Me.tsm_SORT_DATUM.CheckOnClick = True
		Me.tsm_SORT_DATUM.Name = "tsm_SORT_DATUM"
		Me.tsm_SORT_DATUM.Size = New System.Drawing.Size(179, 22)
		Me.tsm_SORT_DATUM.Text = "Rechnungsdatum"
		Me.tsm_SORT_DATUM.ToolTipText = "Aktiviert: Die Sortierung erfolgt nach Rechnungsdatum aufwärts."
		'tsm_SORT_NUMMER
		Me.tsm_SORT_NUMMER.CheckOnClick = True
		Me.tsm_SORT_NUMMER.Name = "tsm_SORT_NUMMER"
		Me.tsm_SORT_NUMMER.Size = New System.Drawing.Size(179, 22)
		Me.tsm_SORT_NUMMER.Text = "Rechnungsnummer"
		Me.tsm_SORT_NUMMER.ToolTipText = "Aktiviert: Die Sortierung erfolgt nach Rechnungsnummer aufwärts."
		'ToolStripSeparator13
		Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
		Me.ToolStripSeparator13.Size = New System.Drawing.Size(176, 6)
		'ToolStripSeparator8
		Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
		Me.ToolStripSeparator8.Size = New System.Drawing.Size(222, 6)
		'tsm_EXCEL
		Me.tsm_EXCEL.Name = "tsm_EXCEL"
		Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
		Me.tsm_EXCEL.Size = New System.Drawing.Size(225, 22)
		Me.tsm_EXCEL.Text = "Export --> Excel|PDF"
		'ToolStripSeparator2
		Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
		Me.ToolStripSeparator2.Size = New System.Drawing.Size(222, 6)
		'tsm_NORM
		Me.tsm_NORM.Name = "tsm_NORM"
		Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
		Me.tsm_NORM.Size = New System.Drawing.Size(225, 22)
		Me.tsm_NORM.Text = "Maske normieren"
		Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
		'ToolStripSeparator17
		Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
		Me.ToolStripSeparator17.Size = New System.Drawing.Size(222, 6)
		'tsm_ENDE
		Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
		Me.tsm_ENDE.Name = "tsm_ENDE"
		Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
		Me.tsm_ENDE.Size = New System.Drawing.Size(225, 22)
		Me.tsm_ENDE.Text = "&Beenden (ESC)"
		Me.tsm_ENDE.ToolTipText = "Programmende"
		'ToolStripSeparator23
		Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
		Me.ToolStripSeparator23.Size = New System.Drawing.Size(222, 6)
		'ToolStripSeparator10
		Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
		Me.ToolStripSeparator10.Size = New System.Drawing.Size(222, 6)
		'tsm_OPTIONEN
		Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.tsm_LEISTUNG, Me.ToolStripSeparator1, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator14, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator15})
		Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
		Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 20)
		Me.tsm_OPTIONEN.Text = "Optionen"
		'ToolStripSeparator21
		Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
		Me.ToolStripSeparator21.Size = New System.Drawing.Size(206, 6)
		'tsm_LEISTUNG
		Me.tsm_LEISTUNG.CheckOnClick = True
		Me.tsm_LEISTUNG.Name = "tsm_LEISTUNG"
		Me.tsm_LEISTUNG.Size = New System.Drawing.Size(209, 22)
		Me.tsm_LEISTUNG.Text = "Leistungsstandermittlung"
		Me.tsm_LEISTUNG.ToolTipText = "Aktiviert: Beim Programmstart wird der aktuelle Leistungsstand ermittelt und ange" & _
	"zeigt."
		'ToolStripSeparator1
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(206, 6)
		'tsm_EXART
		Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator20, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator22})
		Me.tsm_EXART.Name = "tsm_EXART"
		Me.tsm_EXART.Size = New System.Drawing.Size(209, 22)
		Me.tsm_EXART.Text = "Exportart"
		'ToolStripSeparator20
		Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
		Me.ToolStripSeparator20.Size = New System.Drawing.Size(188, 6)
		'tsm_EXART_EXCEL
		Me.tsm_EXART_EXCEL.CheckOnClick = True
		Me.tsm_EXART_EXCEL.Name = "tsm_EXART_EXCEL"
		Me.tsm_EXART_EXCEL.Size = New System.Drawing.Size(191, 22)
		Me.tsm_EXART_EXCEL.Text = "Excel"
		'tsm_EXART_PDF
		Me.tsm_EXART_PDF.CheckOnClick = True
		Me.tsm_EXART_PDF.Name = "tsm_EXART_PDF"
		Me.tsm_EXART_PDF.Size = New System.Drawing.Size(191, 22)
		Me.tsm_EXART_PDF.Text = "PDF"
		'ToolStripSeparator3
		Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
		Me.ToolStripSeparator3.Size = New System.Drawing.Size(188, 6)
		'tsm_QUER
		Me.tsm_QUER.CheckOnClick = True
		Me.tsm_QUER.Name = "tsm_QUER"
		Me.tsm_QUER.Size = New System.Drawing.Size(191, 22)
		Me.tsm_QUER.Text = "Querformat [Nur PDF]"
		Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
		'ToolStripSeparator22
		Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
		Me.ToolStripSeparator22.Size = New System.Drawing.Size(188, 6)
		'tsm_GRAD
		Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
		Me.tsm_GRAD.Name = "tsm_GRAD"
		Me.tsm_GRAD.Size = New System.Drawing.Size(209, 22)
		Me.tsm_GRAD.Text = "Schriftgrad [Export]"
		'tsm_08
		Me.tsm_08.CheckOnClick = True
		Me.tsm_08.Name = "tsm_08"
		Me.tsm_08.Size = New System.Drawing.Size(126, 22)
		Me.tsm_08.Text = "8 Punkte"
		'tsm_09
		Me.tsm_09.CheckOnClick = True
		Me.tsm_09.Name = "tsm_09"
		Me.tsm_09.Size = New System.Drawing.Size(126, 22)
		Me.tsm_09.Text = "9 Punkte"
		'tsm_10
		Me.tsm_10.CheckOnClick = True
		Me.tsm_10.Name = "tsm_10"
		Me.tsm_10.Size = New System.Drawing.Size(126, 22)
		Me.tsm_10.Text = "10 Punkte"
		'tsm_11
		Me.tsm_11.CheckOnClick = True
		Me.tsm_11.Name = "tsm_11"
		Me.tsm_11.Size = New System.Drawing.Size(126, 22)
		Me.tsm_11.Text = "11 Punkte"
		'tsm_12
		Me.tsm_12.CheckOnClick = True
		Me.tsm_12.Name = "tsm_12"
		Me.tsm_12.Size = New System.Drawing.Size(126, 22)
		Me.tsm_12.Text = "12 Punkte"
		'tsm_SW
		Me.tsm_SW.CheckOnClick = True
		Me.tsm_SW.Name = "tsm_SW"
		Me.tsm_SW.Size = New System.Drawing.Size(209, 22)
		Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
		'ToolStripSeparator14
		Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
		Me.ToolStripSeparator14.Size = New System.Drawing.Size(206, 6)
		'tsm_SCHRIST
		Me.tsm_SCHRIST.CheckOnClick = True
		Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
		Me.tsm_SCHRIST.Size = New System.Drawing.Size(209, 22)
		Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
		Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
		'tsm_TT
		Me.tsm_TT.Name = "tsm_TT"
		Me.tsm_TT.Size = New System.Drawing.Size(209, 22)
		Me.tsm_TT.Text = "Tooltips anzeigen"
		'ToolStripSeparator15
		Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
		Me.ToolStripSeparator15.Size = New System.Drawing.Size(206, 6)
		'tsm_HILFE
		Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator4, Me.tsm_FAVI, Me.ToolStripSeparator5})
		Me.tsm_HILFE.Name = "tsm_HILFE"
		Me.tsm_HILFE.Size = New System.Drawing.Size(24, 20)
		Me.tsm_HILFE.Text = "?"
		Me.tsm_HILFE.ToolTipText = "Unterstützung für dieses Programm"
		'tsm_INFO
		Me.tsm_INFO.Name = "tsm_INFO"
		Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
		Me.tsm_INFO.Size = New System.Drawing.Size(141, 22)
		Me.tsm_INFO.Text = "Info"
		Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
		'ToolStripSeparator4
		Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
		Me.ToolStripSeparator4.Size = New System.Drawing.Size(138, 6)
		'tsm_FAVI
		Me.tsm_FAVI.Name = "tsm_FAVI"
		Me.tsm_FAVI.Size = New System.Drawing.Size(141, 22)
		Me.tsm_FAVI.Text = "Fernwartung"
		'ToolStripSeparator5
		Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
		Me.ToolStripSeparator5.Size = New System.Drawing.Size(138, 6)
		'cmnAnzeige
		Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
		Me.cmnAnzeige.Name = "cmnAnzeige"
		Me.cmnAnzeige.Size = New System.Drawing.Size(140, 26)
		'tsmiLoeschen
		Me.tsmiLoeschen.Name = "tsmiLoeschen"
		Me.tsmiLoeschen.Size = New System.Drawing.Size(139, 22)
		Me.tsmiLoeschen.Text = "Satz löschen"
		'EP
		Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
		Me.EP.ContainerControl = Me
		'IBSLabel54
		Me.IBSLabel54.iBSMerkmal01 = Nothing
		Me.IBSLabel54.iBSMerkmal02 = Nothing
		Me.IBSLabel54.Location = New System.Drawing.Point(226, 11)
		Me.IBSLabel54.Name = "IBSLabel54"
		Me.IBSLabel54.Size = New System.Drawing.Size(72, 20)
		Me.IBSLabel54.TabIndex = 294
		Me.IBSLabel54.Text = "Kostenträger"
		Me.IBSLabel54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.tipFTaste.SetToolTip(Me.IBSLabel54, "Kostenträger = 0-->Hauptprojekt")
		'F8
		Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.F8.BackColor = System.Drawing.SystemColors.Control
		Me.F8.Location = New System.Drawing.Point(830, 502)
		Me.F8.Name = "F8"
		Me.F8.Size = New System.Drawing.Size(100, 20)
		Me.F8.TabIndex = 60
		Me.F8.Text = "F8:  OK"
		UltraToolTipInfo1.ToolTipText = "Speichern der eingegebenen Daten"
		Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
		Me.F8.UseVisualStyleBackColor = False
		'DD_KTR
		Appearance1.BackColor = System.Drawing.SystemColors.Window
		Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
		Me.DD_KTR.DisplayLayout.Appearance = Appearance1
		Me.DD_KTR.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Me.DD_KTR.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
		Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
		Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		Appearance2.BorderColor = System.Drawing.SystemColors.Window
		Me.DD_KTR.DisplayLayout.GroupByBox.Appearance = Appearance2
		Appearance9.ForeColor = System.Drawing.SystemColors.GrayText
		Me.DD_KTR.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance9
		Me.DD_KTR.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Appearance10.BackColor = System.Drawing.SystemColors.ControlLightLight
		Appearance10.BackColor2 = System.Drawing.SystemColors.Control
		Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
		Me.DD_KTR.DisplayLayout.GroupByBox.PromptAppearance = Appearance10
		Me.DD_KTR.DisplayLayout.MaxColScrollRegions = 1
		Me.DD_KTR.DisplayLayout.MaxRowScrollRegions = 1
		Appearance18.BackColor = System.Drawing.SystemColors.Window
		Appearance18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.DD_KTR.DisplayLayout.Override.ActiveCellAppearance = Appearance18
		Appearance19.BackColor = System.Drawing.SystemColors.Highlight
		Appearance19.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.DD_KTR.DisplayLayout.Override.ActiveRowAppearance = Appearance19
		Me.DD_KTR.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
		Me.DD_KTR.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
		Appearance20.BackColor = System.Drawing.SystemColors.Window
		Me.DD_KTR.DisplayLayout.Override.CardAreaAppearance = Appearance20
		Appearance21.BorderColor = System.Drawing.Color.Silver
		Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		Me.DD_KTR.DisplayLayout.Override.CellAppearance = Appearance21
		Me.DD_KTR.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
		Me.DD_KTR.DisplayLayout.Override.CellPadding = 0
		Appearance22.BackColor = System.Drawing.SystemColors.Control
		Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
		Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance22.BorderColor = System.Drawing.SystemColors.Window
		Me.DD_KTR.DisplayLayout.Override.GroupByRowAppearance = Appearance22
		Appearance23.TextHAlignAsString = "Left"
		Me.DD_KTR.DisplayLayout.Override.HeaderAppearance = Appearance23
		Me.DD_KTR.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
		Me.DD_KTR.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
		Appearance24.BackColor = System.Drawing.SystemColors.Window
		Appearance24.BorderColor = System.Drawing.Color.Silver
		Me.DD_KTR.DisplayLayout.Override.RowAppearance = Appearance24
		Me.DD_KTR.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
		Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
		Me.DD_KTR.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
		Me.DD_KTR.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
		Me.DD_KTR.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
		Me.DD_KTR.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
		Me.DD_KTR.iBSMerkmal01 = Nothing
		Me.DD_KTR.iBSMerkmal02 = Nothing
		Me.DD_KTR.Location = New System.Drawing.Point(332, 11)
		Me.DD_KTR.Name = "DD_KTR"
		Me.DD_KTR.Size = New System.Drawing.Size(277, 22)
		Me.DD_KTR.TabIndex = 100
		UltraToolTipInfo2.ToolTipText = "Ggf. Kostenträger mit eigenem Rechnungskreis"
		Me.UTOOLTIP.SetUltraToolTip(Me.DD_KTR, UltraToolTipInfo2)
		'KZ_STORNO
		Appearance32.BackColor = System.Drawing.SystemColors.Window
		Appearance32.BorderColor = System.Drawing.SystemColors.InactiveCaption
		Me.KZ_STORNO.DisplayLayout.Appearance = Appearance32
		Me.KZ_STORNO.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Me.KZ_STORNO.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
		Appearance33.BackColor = System.Drawing.SystemColors.ActiveBorder
		Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		Appearance33.BorderColor = System.Drawing.SystemColors.Window
		Me.KZ_STORNO.DisplayLayout.GroupByBox.Appearance = Appearance33
		Appearance34.ForeColor = System.Drawing.SystemColors.GrayText
		Me.KZ_STORNO.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance34
		Me.KZ_STORNO.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Appearance35.BackColor = System.Drawing.SystemColors.ControlLightLight
		Appearance35.BackColor2 = System.Drawing.SystemColors.Control
		Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance35.ForeColor = System.Drawing.SystemColors.GrayText
		Me.KZ_STORNO.DisplayLayout.GroupByBox.PromptAppearance = Appearance35
		Me.KZ_STORNO.DisplayLayout.MaxColScrollRegions = 1
		Me.KZ_STORNO.DisplayLayout.MaxRowScrollRegions = 1
		Appearance36.BackColor = System.Drawing.SystemColors.Window
		Appearance36.ForeColor = System.Drawing.SystemColors.ControlText
		Me.KZ_STORNO.DisplayLayout.Override.ActiveCellAppearance = Appearance36
		Appearance37.BackColor = System.Drawing.SystemColors.Highlight
		Appearance37.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.KZ_STORNO.DisplayLayout.Override.ActiveRowAppearance = Appearance37
		Me.KZ_STORNO.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
		Me.KZ_STORNO.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
		Appearance38.BackColor = System.Drawing.SystemColors.Window
		Me.KZ_STORNO.DisplayLayout.Override.CardAreaAppearance = Appearance38
		Appearance39.BorderColor = System.Drawing.Color.Silver
		Appearance39.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		Me.KZ_STORNO.DisplayLayout.Override.CellAppearance = Appearance39
		Me.KZ_STORNO.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
		Me.KZ_STORNO.DisplayLayout.Override.CellPadding = 0
		Appearance40.BackColor = System.Drawing.SystemColors.Control
		Appearance40.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance40.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
		Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance40.BorderColor = System.Drawing.SystemColors.Window
		Me.KZ_STORNO.DisplayLayout.Override.GroupByRowAppearance = Appearance40
		Appearance41.TextHAlignAsString = "Left"
		Me.KZ_STORNO.DisplayLayout.Override.HeaderAppearance = Appearance41
		Me.KZ_STORNO.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
		Me.KZ_STORNO.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
		Appearance42.BackColor = System.Drawing.SystemColors.Window
		Appearance42.BorderColor = System.Drawing.Color.Silver
		Me.KZ_STORNO.DisplayLayout.Override.RowAppearance = Appearance42
		Me.KZ_STORNO.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
		Appearance43.BackColor = System.Drawing.SystemColors.ControlLight
		Me.KZ_STORNO.DisplayLayout.Override.TemplateAddRowAppearance = Appearance43
		Me.KZ_STORNO.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
		Me.KZ_STORNO.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
		Me.KZ_STORNO.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
		Me.KZ_STORNO.iBSMerkmal01 = Nothing
		Me.KZ_STORNO.iBSMerkmal02 = Nothing
		Me.KZ_STORNO.Location = New System.Drawing.Point(107, 244)
		Me.KZ_STORNO.MaxLength = 1
		Me.KZ_STORNO.Name = "KZ_STORNO"
		Me.KZ_STORNO.Size = New System.Drawing.Size(324, 22)
		Me.KZ_STORNO.TabIndex = 50
		UltraToolTipInfo3.ToolTipText = "Stornierung, Abgeschlossen... von Rechnungen"
		Me.UTOOLTIP.SetUltraToolTip(Me.KZ_STORNO, UltraToolTipInfo3)
		'ZSUM_E
		Me.ZSUM_E.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ZSUM_E.iBSAutoSelect = True
		Me.ZSUM_E.iBSFNr = 0
		Me.ZSUM_E.iBSMerkmal01 = Nothing
		Me.ZSUM_E.iBSMerkmal02 = Nothing
		Me.ZSUM_E.iBSPruefStatus = Nothing
		Me.ZSUM_E.iBSSMOD_ok = False
		Me.ZSUM_E.Location = New System.Drawing.Point(107, 62)
		Me.ZSUM_E.MaskInput = "-nnn,nnn,nnn.nn"
		Me.ZSUM_E.Name = "ZSUM_E"
		Me.ZSUM_E.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.ZSUM_E.Size = New System.Drawing.Size(100, 21)
		Me.ZSUM_E.TabIndex = 10
		Me.ZSUM_E.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo4.ToolTipTextFormatted = "Anzahlungssumme 1 laut Bankbeleg (also ohne Skontobetrag!)."
		UltraToolTipInfo4.ToolTipTitle = "Anzahlung"
		Me.UTOOLTIP.SetUltraToolTip(Me.ZSUM_E, UltraToolTipInfo4)
		'SSUM_E
		Me.SSUM_E.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSUM_E.iBSAutoSelect = True
		Me.SSUM_E.iBSFNr = 0
		Me.SSUM_E.iBSMerkmal01 = Nothing
		Me.SSUM_E.iBSMerkmal02 = Nothing
		Me.SSUM_E.iBSPruefStatus = Nothing
		Me.SSUM_E.iBSSMOD_ok = False
		Me.SSUM_E.Location = New System.Drawing.Point(332, 62)
		Me.SSUM_E.MaskInput = "-nnn,nnn,nnn.nn"
		Me.SSUM_E.Name = "SSUM_E"
		Me.SSUM_E.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.SSUM_E.Size = New System.Drawing.Size(100, 21)
		Me.SSUM_E.TabIndex = 11
		Me.SSUM_E.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo5.ToolTipText = "Skontobetrag"
		Me.UTOOLTIP.SetUltraToolTip(Me.SSUM_E, UltraToolTipInfo5)
		'RSUM_E
		Me.RSUM_E.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.RSUM_E.iBSAutoSelect = True
		Me.RSUM_E.iBSFNr = 0
		Me.RSUM_E.iBSMerkmal01 = Nothing
		Me.RSUM_E.iBSMerkmal02 = Nothing
		Me.RSUM_E.iBSPruefStatus = Nothing
		Me.RSUM_E.iBSSMOD_ok = False
		Me.RSUM_E.Location = New System.Drawing.Point(332, 13)
		Me.RSUM_E.MaskInput = "-nnn,nnn,nnn.nn"
		Me.RSUM_E.Name = "RSUM_E"
		Me.RSUM_E.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.RSUM_E.Size = New System.Drawing.Size(100, 21)
		Me.RSUM_E.TabIndex = 2
		Me.RSUM_E.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo6.ToolTipTextFormatted = "Rechnungssumme inkl. Umsatzsteuer."
		Me.UTOOLTIP.SetUltraToolTip(Me.RSUM_E, UltraToolTipInfo6)
		'MWST
		Me.MWST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MWST.iBSAutoSelect = True
		Me.MWST.iBSFNr = 0
		Me.MWST.iBSMerkmal01 = Nothing
		Me.MWST.iBSMerkmal02 = Nothing
		Me.MWST.iBSPruefStatus = Nothing
		Me.MWST.iBSSMOD_ok = False
		Me.MWST.Location = New System.Drawing.Point(557, 265)
		Me.MWST.MaskInput = "nnn.nn"
		Me.MWST.Name = "MWST"
		Me.MWST.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.MWST.Size = New System.Drawing.Size(52, 21)
		Me.MWST.TabIndex = 54
		Me.MWST.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo7.ToolTipText = "Mehrwertsteuersatz"
		Me.UTOOLTIP.SetUltraToolTip(Me.MWST, UltraToolTipInfo7)
		'cnm218
		Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
		Me.cnm218.Name = "cnm218"
		Me.cnm218.Size = New System.Drawing.Size(149, 148)
		'cnm218_Rechner
		Me.cnm218_Rechner.Image = My.Resources.Resources.calc_32
		Me.cnm218_Rechner.Name = "cnm218_Rechner"
		Me.cnm218_Rechner.Size = New System.Drawing.Size(148, 22)
		Me.cnm218_Rechner.Text = "Rechner"
		'cnm218_Editor
		Me.cnm218_Editor.Name = "cnm218_Editor"
		Me.cnm218_Editor.Size = New System.Drawing.Size(148, 22)
		Me.cnm218_Editor.Text = "Editor"
		'ToolStripSeparator6
		Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
		Me.ToolStripSeparator6.Size = New System.Drawing.Size(145, 6)
		'cnm_CUT
		Me.cnm_CUT.Image = My.Resources.Resources.cut_32
		Me.cnm_CUT.Name = "cnm_CUT"
		Me.cnm_CUT.Size = New System.Drawing.Size(148, 22)
		Me.cnm_CUT.Text = "Ausschneiden"
		'cnm_COPY
		Me.cnm_COPY.Image = My.Resources.Resources.copy_32
		Me.cnm_COPY.Name = "cnm_COPY"
		Me.cnm_COPY.Size = New System.Drawing.Size(148, 22)
		Me.cnm_COPY.Text = "Kopieren"
		'cnm_PASTE
		Me.cnm_PASTE.Image = My.Resources.Resources.docs_32
		Me.cnm_PASTE.Name = "cnm_PASTE"
		Me.cnm_PASTE.Size = New System.Drawing.Size(148, 22)
		Me.cnm_PASTE.Text = "Einfügen"
		'ToolStripSeparator9
		Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
		Me.ToolStripSeparator9.Size = New System.Drawing.Size(145, 6)
		'tsmFernwartung
		Me.tsmFernwartung.Name = "tsmFernwartung"
		Me.tsmFernwartung.Size = New System.Drawing.Size(148, 22)
		Me.tsmFernwartung.Text = "Fernwartung"
		'START_GE
		Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.START_GE.Location = New System.Drawing.Point(258, 743)
		Me.START_GE.Name = "START_GE"
		Me.START_GE.Size = New System.Drawing.Size(75, 23)
		Me.START_GE.TabIndex = 241
		Me.START_GE.Text = "Gesamt"
		Me.START_GE.UseVisualStyleBackColor = True
		'F7
		Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.F7.Location = New System.Drawing.Point(730, 502)
		Me.F7.Name = "F7"
		Me.F7.Size = New System.Drawing.Size(100, 20)
		Me.F7.TabIndex = 61
		Me.F7.Text = "F7: Ende"
		'Panel1
		Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Panel1.Controls.Add(Me.SPLITTER_VER)
		Me.Panel1.Location = New System.Drawing.Point(0, 46)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(1036, 452)
		Me.Panel1.TabIndex = 295
		'SPLITTER_VER
		Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.SPLITTER_VER.Location = New System.Drawing.Point(1, 1)
		Me.SPLITTER_VER.Name = "SPLITTER_VER"
		'SPLITTER_VER.Panel1
		Me.SPLITTER_VER.Panel1.Controls.Add(Me.UMANZ)
		Me.SPLITTER_VER.Panel1.Controls.Add(Me.OPANZ)
		Me.SPLITTER_VER.Panel1.Controls.Add(Me.AZANZ)
		'SPLITTER_VER.Panel2
		Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_ALG)
		Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_KA_NR)
		Me.SPLITTER_VER.Size = New System.Drawing.Size(1035, 450)
		Me.SPLITTER_VER.SplitterDistance = 397
		Me.SPLITTER_VER.TabIndex = 288
		Me.SPLITTER_VER.TabStop = False
		'UMANZ
		Appearance3.BackColor = System.Drawing.SystemColors.Window
		Appearance3.BorderColor = System.Drawing.SystemColors.InactiveCaption
		Me.UMANZ.DisplayLayout.Appearance = Appearance3
		Me.UMANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Me.UMANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
		Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
		Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		Appearance4.BorderColor = System.Drawing.SystemColors.Window
		Me.UMANZ.DisplayLayout.GroupByBox.Appearance = Appearance4
		Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
		Me.UMANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance11
		Me.UMANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Appearance12.BackColor = System.Drawing.SystemColors.ControlLightLight
		Appearance12.BackColor2 = System.Drawing.SystemColors.Control
		Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance12.ForeColor = System.Drawing.SystemColors.GrayText
		Me.UMANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance12
		Me.UMANZ.DisplayLayout.MaxColScrollRegions = 1
		Me.UMANZ.DisplayLayout.MaxRowScrollRegions = 1
		Appearance13.BackColor = System.Drawing.SystemColors.Window
		Appearance13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.UMANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance13
		Appearance14.BackColor = System.Drawing.SystemColors.Highlight
		Appearance14.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.UMANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance14
		Me.UMANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
		Me.UMANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
		Appearance15.BackColor = System.Drawing.SystemColors.Window
		Me.UMANZ.DisplayLayout.Override.CardAreaAppearance = Appearance15
		Appearance16.BorderColor = System.Drawing.Color.Silver
		Appearance16.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		Me.UMANZ.DisplayLayout.Override.CellAppearance = Appearance16
		Me.UMANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
		Me.UMANZ.DisplayLayout.Override.CellPadding = 0
		Appearance17.BackColor = System.Drawing.SystemColors.Control
		Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance17.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
		Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance17.BorderColor = System.Drawing.SystemColors.Window
		Me.UMANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance17
		Appearance8.TextHAlignAsString = "Left"
		Me.UMANZ.DisplayLayout.Override.HeaderAppearance = Appearance8
		Me.UMANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
		Me.UMANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
		Appearance26.BackColor = System.Drawing.SystemColors.Window
		Appearance26.BorderColor = System.Drawing.Color.Silver
		Me.UMANZ.DisplayLayout.Override.RowAppearance = Appearance26
		Me.UMANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
		Appearance27.BackColor = System.Drawing.SystemColors.ControlLight
		Me.UMANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance27
		Me.UMANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
		Me.UMANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
		Me.UMANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
		Me.UMANZ.iBSHilfe_Einsprung = Nothing
		Me.UMANZ.iBSMerkmal01 = Nothing
		Me.UMANZ.iBSMerkmal02 = Nothing
		Me.UMANZ.Location = New System.Drawing.Point(39, 163)
		Me.UMANZ.Margin = New System.Windows.Forms.Padding(2)
		Me.UMANZ.Name = "UMANZ"
		Me.UMANZ.Size = New System.Drawing.Size(166, 121)
		Me.UMANZ.TabIndex = 311
		Me.UMANZ.Visible = False
		'OPANZ
		Appearance28.BackColor = System.Drawing.SystemColors.Window
		Appearance28.BorderColor = System.Drawing.SystemColors.InactiveCaption
		Me.OPANZ.DisplayLayout.Appearance = Appearance28
		Me.OPANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Me.OPANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
		Appearance29.BackColor = System.Drawing.SystemColors.ActiveBorder
		Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		Appearance29.BorderColor = System.Drawing.SystemColors.Window
		Me.OPANZ.DisplayLayout.GroupByBox.Appearance = Appearance29
		Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
		Me.OPANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance30
		Me.OPANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Appearance31.BackColor = System.Drawing.SystemColors.ControlLightLight
		Appearance31.BackColor2 = System.Drawing.SystemColors.Control
		Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
		Me.OPANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance31
		Me.OPANZ.DisplayLayout.MaxColScrollRegions = 1
		Me.OPANZ.DisplayLayout.MaxRowScrollRegions = 1
		Appearance49.BackColor = System.Drawing.SystemColors.Window
		Appearance49.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance49
		Appearance50.BackColor = System.Drawing.SystemColors.Highlight
		Appearance50.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.OPANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance50
		Me.OPANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
		Me.OPANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
		Appearance51.BackColor = System.Drawing.SystemColors.Window
		Me.OPANZ.DisplayLayout.Override.CardAreaAppearance = Appearance51
		Appearance52.BorderColor = System.Drawing.Color.Silver
		Appearance52.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		Me.OPANZ.DisplayLayout.Override.CellAppearance = Appearance52
		Me.OPANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
		Me.OPANZ.DisplayLayout.Override.CellPadding = 0
		Appearance53.BackColor = System.Drawing.SystemColors.Control
		Appearance53.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance53.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
		Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance53.BorderColor = System.Drawing.SystemColors.Window
		Me.OPANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance53
		Appearance54.TextHAlignAsString = "Left"
		Me.OPANZ.DisplayLayout.Override.HeaderAppearance = Appearance54
		Me.OPANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
		Me.OPANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
		Appearance55.BackColor = System.Drawing.SystemColors.Window
		Appearance55.BorderColor = System.Drawing.Color.Silver
		Me.OPANZ.DisplayLayout.Override.RowAppearance = Appearance55
		Me.OPANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
		Appearance56.BackColor = System.Drawing.SystemColors.ControlLight
		Me.OPANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance56
		Me.OPANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
		Me.OPANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
		Me.OPANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
		Me.OPANZ.iBSHilfe_Einsprung = Nothing
		Me.OPANZ.iBSMerkmal01 = Nothing
		Me.OPANZ.iBSMerkmal02 = Nothing
		Me.OPANZ.Location = New System.Drawing.Point(7, 229)
		Me.OPANZ.Margin = New System.Windows.Forms.Padding(2)
		Me.OPANZ.Name = "OPANZ"
		Me.OPANZ.Size = New System.Drawing.Size(166, 121)
		Me.OPANZ.TabIndex = 310
		Me.OPANZ.Visible = False
		'AZANZ
		Appearance57.BackColor = System.Drawing.SystemColors.Window
		Appearance57.BorderColor = System.Drawing.SystemColors.InactiveCaption
		Me.AZANZ.DisplayLayout.Appearance = Appearance57
		Me.AZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Me.AZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
		Appearance58.BackColor = System.Drawing.SystemColors.ActiveBorder
		Appearance58.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		Appearance58.BorderColor = System.Drawing.SystemColors.Window
		Me.AZANZ.DisplayLayout.GroupByBox.Appearance = Appearance58
		Appearance59.ForeColor = System.Drawing.SystemColors.GrayText
		Me.AZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance59
		Me.AZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Appearance60.BackColor = System.Drawing.SystemColors.ControlLightLight
		Appearance60.BackColor2 = System.Drawing.SystemColors.Control
		Appearance60.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance60.ForeColor = System.Drawing.SystemColors.GrayText
		Me.AZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance60
		Me.AZANZ.DisplayLayout.MaxColScrollRegions = 1
		Me.AZANZ.DisplayLayout.MaxRowScrollRegions = 1
		Appearance61.BackColor = System.Drawing.SystemColors.Window
		Appearance61.ForeColor = System.Drawing.SystemColors.ControlText
		Me.AZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance61
		Appearance62.BackColor = System.Drawing.SystemColors.Highlight
		Appearance62.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.AZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance62
		Me.AZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
		Me.AZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
		Appearance63.BackColor = System.Drawing.SystemColors.Window
		Me.AZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance63
		Appearance64.BorderColor = System.Drawing.Color.Silver
		Appearance64.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		Me.AZANZ.DisplayLayout.Override.CellAppearance = Appearance64
		Me.AZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
		Me.AZANZ.DisplayLayout.Override.CellPadding = 0
		Appearance5.BackColor = System.Drawing.SystemColors.Control
		Appearance5.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance5.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
		Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance5.BorderColor = System.Drawing.SystemColors.Window
		Me.AZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance5
		Appearance6.TextHAlignAsString = "Left"
		Me.AZANZ.DisplayLayout.Override.HeaderAppearance = Appearance6
		Me.AZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
		Me.AZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
		Appearance7.BackColor = System.Drawing.SystemColors.Window
		Appearance7.BorderColor = System.Drawing.Color.Silver
		Me.AZANZ.DisplayLayout.Override.RowAppearance = Appearance7
		Me.AZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
		Appearance44.BackColor = System.Drawing.SystemColors.ControlLight
		Me.AZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance44
		Me.AZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
		Me.AZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
		Me.AZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
		Me.AZANZ.iBSHilfe_Einsprung = Nothing
		Me.AZANZ.iBSMerkmal01 = Nothing
		Me.AZANZ.iBSMerkmal02 = Nothing
		Me.AZANZ.Location = New System.Drawing.Point(0, 0)
		Me.AZANZ.Name = "AZANZ"
		Me.AZANZ.Size = New System.Drawing.Size(115, 177)
		Me.AZANZ.TabIndex = 60
		'GB_ALG
		Me.GB_ALG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GB_ALG.Controls.Add(Me.GroupBox1)
		Me.GB_ALG.Controls.Add(Me.A_BENUTZER)
		Me.GB_ALG.Controls.Add(Me.IBSLabel31)
		Me.GB_ALG.Controls.Add(Me.B_LSTAND)
		Me.GB_ALG.Controls.Add(Me.IBSLabel30)
		Me.GB_ALG.Controls.Add(Me.LSTAND)
		Me.GB_ALG.Controls.Add(Me.IBSLabel29)
		Me.GB_ALG.Controls.Add(Me.GroupBox2)
		Me.GB_ALG.Controls.Add(Me.BLVONBIS)
		Me.GB_ALG.Controls.Add(Me.H_TEXT)
		Me.GB_ALG.Controls.Add(Me.FBANZ)
		Me.GB_ALG.Controls.Add(Me.SB_ARNR)
		Me.GB_ALG.Controls.Add(Me.SB_ARNR_Label)
		Me.GB_ALG.Controls.Add(Me.AUSF)
		Me.GB_ALG.Controls.Add(Me.DD_BKR)
		Me.GB_ALG.Controls.Add(Me.ZVOM_5)
		Me.GB_ALG.Controls.Add(Me.SSUM_5)
		Me.GB_ALG.Controls.Add(Me.IBSLabel28)
		Me.GB_ALG.Controls.Add(Me.IBSLabel27)
		Me.GB_ALG.Controls.Add(Me.IBSLabel26)
		Me.GB_ALG.Controls.Add(Me.IBSLabel25)
		Me.GB_ALG.Controls.Add(Me.ZVOM_4)
		Me.GB_ALG.Controls.Add(Me.SSUM_4)
		Me.GB_ALG.Controls.Add(Me.IBSLabel24)
		Me.GB_ALG.Controls.Add(Me.ZVOM_3)
		Me.GB_ALG.Controls.Add(Me.IBSLabel23)
		Me.GB_ALG.Controls.Add(Me.SSUM_3)
		Me.GB_ALG.Controls.Add(Me.ZSUM_2)
		Me.GB_ALG.Controls.Add(Me.ZVOM_2)
		Me.GB_ALG.Controls.Add(Me.IBSLabel22)
		Me.GB_ALG.Controls.Add(Me.SSUM_2)
		Me.GB_ALG.Controls.Add(Me.IBSLabel21)
		Me.GB_ALG.Controls.Add(Me.IBSLabel20)
		Me.GB_ALG.Controls.Add(Me.ZVOM_1)
		Me.GB_ALG.Controls.Add(Me.IBSLabel19)
		Me.GB_ALG.Controls.Add(Me.SSUM_1)
		Me.GB_ALG.Controls.Add(Me.IBSLabel18)
		Me.GB_ALG.Controls.Add(Me.IBSLabel17)
		Me.GB_ALG.Controls.Add(Me.IBSLabel16)
		Me.GB_ALG.Controls.Add(Me.IBSLabel15)
		Me.GB_ALG.Controls.Add(Me.IBSLabel14)
		Me.GB_ALG.Controls.Add(Me.ZSUM_5)
		Me.GB_ALG.Controls.Add(Me.ZSUM_4)
		Me.GB_ALG.Controls.Add(Me.ZSUM_3)
		Me.GB_ALG.Controls.Add(Me.ZSUM_1)
		Me.GB_ALG.Controls.Add(Me.ZSUM_E)
		Me.GB_ALG.Controls.Add(Me.GB_ANZ)
		Me.GB_ALG.Controls.Add(Me.IBSLabel3)
		Me.GB_ALG.Controls.Add(Me.SSUM_E)
		Me.GB_ALG.Controls.Add(Me.IBSLabel13)
		Me.GB_ALG.Controls.Add(Me.IBSLabel12)
		Me.GB_ALG.Controls.Add(Me.RVOM)
		Me.GB_ALG.Controls.Add(Me.ZVOM)
		Me.GB_ALG.Controls.Add(Me.A_TOTAL)
		Me.GB_ALG.Controls.Add(Me.IBSLabel4)
		Me.GB_ALG.Controls.Add(Me.A_MKZ)
		Me.GB_ALG.Controls.Add(Me.ART)
		Me.GB_ALG.Controls.Add(Me.IBSLabel11)
		Me.GB_ALG.Controls.Add(Me.MWST)
		Me.GB_ALG.Controls.Add(Me.RSUM_E)
		Me.GB_ALG.Controls.Add(Me.IBSLabel10)
		Me.GB_ALG.Controls.Add(Me.IBSLabel8)
		Me.GB_ALG.Controls.Add(Me.IBSLabel7)
		Me.GB_ALG.Controls.Add(Me.IBSLabel6)
		Me.GB_ALG.Controls.Add(Me.IBSLabel5)
		Me.GB_ALG.Controls.Add(Me.KZ_STORNO)
		Me.GB_ALG.Controls.Add(Me.IBSLabel9)
		Me.GB_ALG.Controls.Add(Me.IBSLabel2)
		Me.GB_ALG.Controls.Add(Me.BNR)
		Me.GB_ALG.iBSHilfe_Einsprung = Nothing
		Me.GB_ALG.iBSMerkmal01 = Nothing
		Me.GB_ALG.iBSMerkmal02 = Nothing
		Me.GB_ALG.Location = New System.Drawing.Point(3, 56)
		Me.GB_ALG.Name = "GB_ALG"
		Me.GB_ALG.Size = New System.Drawing.Size(613, 393)
		Me.GB_ALG.TabIndex = 291
		'GroupBox1
		Me.GroupBox1.Location = New System.Drawing.Point(7, 352)
		Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
		Me.GroupBox1.Size = New System.Drawing.Size(601, 2)
		Me.GroupBox1.TabIndex = 425
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Anzahlungen"
		'A_BENUTZER
		Me.A_BENUTZER.AutoSize = False
		Me.A_BENUTZER.iBSAutoSelect = True
		Me.A_BENUTZER.iBSFNr = 0
		Me.A_BENUTZER.iBSMerkmal01 = Nothing
		Me.A_BENUTZER.iBSMerkmal02 = Nothing
		Me.A_BENUTZER.iBSPruefStatus = Nothing
		Me.A_BENUTZER.iBSSMOD_ok = False
		Me.A_BENUTZER.Location = New System.Drawing.Point(107, 226)
		Me.A_BENUTZER.MaxLength = 255
		Me.A_BENUTZER.Name = "A_BENUTZER"
		Me.A_BENUTZER.ReadOnly = True
		Me.A_BENUTZER.Size = New System.Drawing.Size(324, 20)
		Me.A_BENUTZER.TabIndex = 821
		Me.A_BENUTZER.TabStop = False
		Me.A_BENUTZER.WordWrap = False
		'IBSLabel31
		Me.IBSLabel31.iBSMerkmal01 = Nothing
		Me.IBSLabel31.iBSMerkmal02 = Nothing
		Me.IBSLabel31.Location = New System.Drawing.Point(7, 226)
		Me.IBSLabel31.Name = "IBSLabel31"
		Me.IBSLabel31.Size = New System.Drawing.Size(100, 20)
		Me.IBSLabel31.TabIndex = 820
		Me.IBSLabel31.Text = "Gedruckt von/am"
		Me.IBSLabel31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'B_LSTAND
		Me.B_LSTAND.Image = My.Resources.Resources.calc_16
		Me.B_LSTAND.Location = New System.Drawing.Point(206, 359)
		Me.B_LSTAND.Name = "B_LSTAND"
		Me.B_LSTAND.Size = New System.Drawing.Size(22, 20)
		Me.B_LSTAND.TabIndex = 819
		UltraToolTipInfo8.ToolTipText = "Berechnung des Leistungsstandes für die angezeigte Rechnung"
		Me.UTOOLTIP.SetUltraToolTip(Me.B_LSTAND, UltraToolTipInfo8)
		Me.B_LSTAND.UseVisualStyleBackColor = True
		'IBSLabel30
		Me.IBSLabel30.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.IBSLabel30.iBSMerkmal01 = Nothing
		Me.IBSLabel30.iBSMerkmal02 = Nothing
		Me.IBSLabel30.Location = New System.Drawing.Point(227, 359)
		Me.IBSLabel30.Name = "IBSLabel30"
		Me.IBSLabel30.Size = New System.Drawing.Size(381, 20)
		Me.IBSLabel30.TabIndex = 472
		Me.IBSLabel30.Text = "[=Summe aller Positionen im definierten Aufmaßblattbereich Von/Bis]"
		Me.IBSLabel30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'LSTAND
		Me.LSTAND.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.LSTAND.iBSAutoSelect = True
		Me.LSTAND.iBSFNr = 0
		Me.LSTAND.iBSMerkmal01 = Nothing
		Me.LSTAND.iBSMerkmal02 = Nothing
		Me.LSTAND.iBSPruefStatus = Nothing
		Me.LSTAND.iBSSMOD_ok = False
		Me.LSTAND.Location = New System.Drawing.Point(106, 359)
		Me.LSTAND.MaskInput = "-nnn,nnn,nnn.nn"
		Me.LSTAND.Name = "LSTAND"
		Me.LSTAND.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.LSTAND.Size = New System.Drawing.Size(100, 21)
		Me.LSTAND.TabIndex = 30
		Me.LSTAND.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo9.ToolTipTextFormatted = "Summe aller Positionen im definierten Aufmaßblattbereich Von/Bis]."
		Me.UTOOLTIP.SetUltraToolTip(Me.LSTAND, UltraToolTipInfo9)
		'IBSLabel29
		Me.IBSLabel29.iBSMerkmal01 = Nothing
		Me.IBSLabel29.iBSMerkmal02 = Nothing
		Me.IBSLabel29.Location = New System.Drawing.Point(7, 359)
		Me.IBSLabel29.Name = "IBSLabel29"
		Me.IBSLabel29.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel29.TabIndex = 470
		Me.IBSLabel29.Text = "Leistungsstand"
		Me.IBSLabel29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'GroupBox2
		Me.GroupBox2.Location = New System.Drawing.Point(7, 217)
		Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2)
		Me.GroupBox2.Size = New System.Drawing.Size(601, 2)
		Me.GroupBox2.TabIndex = 424
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Anzahlungen"
		'BLVONBIS
		Me.BLVONBIS.AutoSize = False
		Me.BLVONBIS.iBSAutoSelect = True
		Me.BLVONBIS.iBSFNr = 0
		Me.BLVONBIS.iBSMerkmal01 = Nothing
		Me.BLVONBIS.iBSMerkmal02 = Nothing
		Me.BLVONBIS.iBSPruefStatus = Nothing
		Me.BLVONBIS.iBSSMOD_ok = False
		Me.BLVONBIS.Location = New System.Drawing.Point(475, 306)
		Me.BLVONBIS.MaxLength = 50
		Me.BLVONBIS.Name = "BLVONBIS"
		Me.BLVONBIS.ReadOnly = True
		Me.BLVONBIS.Size = New System.Drawing.Size(136, 20)
		Me.BLVONBIS.TabIndex = 469
		Me.BLVONBIS.TabStop = False
		UltraToolTipInfo10.ToolTipTextFormatted = "Aufmaßblatt Von/Bis (Wird automatisch bei der Rechnungsschreibung erstellt!)."
		Me.UTOOLTIP.SetUltraToolTip(Me.BLVONBIS, UltraToolTipInfo10)
		Me.BLVONBIS.WordWrap = False
		'H_TEXT
		Me.H_TEXT.AutoSize = False
		Me.H_TEXT.iBSAutoSelect = True
		Me.H_TEXT.iBSFNr = 0
		Me.H_TEXT.iBSMerkmal01 = Nothing
		Me.H_TEXT.iBSMerkmal02 = Nothing
		Me.H_TEXT.iBSPruefStatus = Nothing
		Me.H_TEXT.iBSSMOD_ok = False
		Me.H_TEXT.Location = New System.Drawing.Point(269, 266)
		Me.H_TEXT.MaxLength = 100
		Me.H_TEXT.Name = "H_TEXT"
		Me.H_TEXT.Size = New System.Drawing.Size(162, 20)
		Me.H_TEXT.TabIndex = 52
		Me.H_TEXT.WordWrap = False
		'FBANZ
		Appearance65.BackColor = System.Drawing.SystemColors.Window
		Appearance65.BorderColor = System.Drawing.SystemColors.InactiveCaption
		Me.FBANZ.DisplayLayout.Appearance = Appearance65
		Me.FBANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Me.FBANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
		Appearance66.BackColor = System.Drawing.SystemColors.ActiveBorder
		Appearance66.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance66.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		Appearance66.BorderColor = System.Drawing.SystemColors.Window
		Me.FBANZ.DisplayLayout.GroupByBox.Appearance = Appearance66
		Appearance67.ForeColor = System.Drawing.SystemColors.GrayText
		Me.FBANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance67
		Me.FBANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Appearance68.BackColor = System.Drawing.SystemColors.ControlLightLight
		Appearance68.BackColor2 = System.Drawing.SystemColors.Control
		Appearance68.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance68.ForeColor = System.Drawing.SystemColors.GrayText
		Me.FBANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance68
		Me.FBANZ.DisplayLayout.MaxColScrollRegions = 1
		Me.FBANZ.DisplayLayout.MaxRowScrollRegions = 1
		Appearance69.BackColor = System.Drawing.SystemColors.Window
		Appearance69.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FBANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance69
		Appearance70.BackColor = System.Drawing.SystemColors.Highlight
		Appearance70.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.FBANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance70
		Me.FBANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
		Me.FBANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
		Appearance71.BackColor = System.Drawing.SystemColors.Window
		Me.FBANZ.DisplayLayout.Override.CardAreaAppearance = Appearance71
		Appearance72.BorderColor = System.Drawing.Color.Silver
		Appearance72.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		Me.FBANZ.DisplayLayout.Override.CellAppearance = Appearance72
		Me.FBANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
		Me.FBANZ.DisplayLayout.Override.CellPadding = 0
		Appearance73.BackColor = System.Drawing.SystemColors.Control
		Appearance73.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance73.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
		Appearance73.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance73.BorderColor = System.Drawing.SystemColors.Window
		Me.FBANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance73
		Appearance74.TextHAlignAsString = "Left"
		Me.FBANZ.DisplayLayout.Override.HeaderAppearance = Appearance74
		Me.FBANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
		Me.FBANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
		Appearance75.BackColor = System.Drawing.SystemColors.Window
		Appearance75.BorderColor = System.Drawing.Color.Silver
		Me.FBANZ.DisplayLayout.Override.RowAppearance = Appearance75
		Me.FBANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
		Appearance76.BackColor = System.Drawing.SystemColors.ControlLight
		Me.FBANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance76
		Me.FBANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
		Me.FBANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
		Me.FBANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
		Me.FBANZ.iBSHilfe_Einsprung = Nothing
		Me.FBANZ.iBSMerkmal01 = Nothing
		Me.FBANZ.iBSMerkmal02 = Nothing
		Me.FBANZ.Location = New System.Drawing.Point(440, 73)
		Me.FBANZ.Name = "FBANZ"
		Me.FBANZ.Size = New System.Drawing.Size(83, 104)
		Me.FBANZ.TabIndex = 312
		'SB_ARNR
		Me.SB_ARNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SB_ARNR.Location = New System.Drawing.Point(557, 247)
		Me.SB_ARNR.Margin = New System.Windows.Forms.Padding(2)
		Me.SB_ARNR.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
		Me.SB_ARNR.Name = "SB_ARNR"
		Me.SB_ARNR.Size = New System.Drawing.Size(52, 19)
		Me.SB_ARNR.TabIndex = 51
		UltraToolTipInfo11.ToolTipText = "Nummer der Abschlagsrechnung"
		Me.UTOOLTIP.SetUltraToolTip(Me.SB_ARNR, UltraToolTipInfo11)
		'SB_ARNR_Label
		Me.SB_ARNR_Label.iBSMerkmal01 = Nothing
		Me.SB_ARNR_Label.iBSMerkmal02 = Nothing
		Me.SB_ARNR_Label.Location = New System.Drawing.Point(475, 246)
		Me.SB_ARNR_Label.Name = "SB_ARNR_Label"
		Me.SB_ARNR_Label.Size = New System.Drawing.Size(67, 20)
		Me.SB_ARNR_Label.TabIndex = 468
		Me.SB_ARNR_Label.Text = "Abschlag Nr."
		Me.SB_ARNR_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'AUSF
		Me.AUSF.AutoSize = False
		Me.AUSF.iBSAutoSelect = True
		Me.AUSF.iBSFNr = 0
		Me.AUSF.iBSMerkmal01 = Nothing
		Me.AUSF.iBSMerkmal02 = Nothing
		Me.AUSF.iBSPruefStatus = Nothing
		Me.AUSF.iBSSMOD_ok = False
		Me.AUSF.Location = New System.Drawing.Point(475, 286)
		Me.AUSF.MaxLength = 80
		Me.AUSF.Name = "AUSF"
		Me.AUSF.Size = New System.Drawing.Size(136, 20)
		Me.AUSF.TabIndex = 53
		Me.AUSF.TabStop = False
		UltraToolTipInfo12.ToolTipTextFormatted = "Ausführungszeitraum."
		Me.UTOOLTIP.SetUltraToolTip(Me.AUSF, UltraToolTipInfo12)
		Me.AUSF.WordWrap = False
		'DD_BKR
		Me.DD_BKR.AutoSize = False
		Appearance77.BackColor = System.Drawing.SystemColors.Window
		Appearance77.BorderColor = System.Drawing.SystemColors.InactiveCaption
		Me.DD_BKR.DisplayLayout.Appearance = Appearance77
		Me.DD_BKR.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Me.DD_BKR.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
		Appearance78.BackColor = System.Drawing.SystemColors.ActiveBorder
		Appearance78.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance78.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
		Appearance78.BorderColor = System.Drawing.SystemColors.Window
		Me.DD_BKR.DisplayLayout.GroupByBox.Appearance = Appearance78
		Appearance79.ForeColor = System.Drawing.SystemColors.GrayText
		Me.DD_BKR.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance79
		Me.DD_BKR.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
		Appearance80.BackColor = System.Drawing.SystemColors.ControlLightLight
		Appearance80.BackColor2 = System.Drawing.SystemColors.Control
		Appearance80.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance80.ForeColor = System.Drawing.SystemColors.GrayText
		Me.DD_BKR.DisplayLayout.GroupByBox.PromptAppearance = Appearance80
		Me.DD_BKR.DisplayLayout.MaxColScrollRegions = 1
		Me.DD_BKR.DisplayLayout.MaxRowScrollRegions = 1
		Appearance81.BackColor = System.Drawing.SystemColors.Window
		Appearance81.ForeColor = System.Drawing.SystemColors.ControlText
		Me.DD_BKR.DisplayLayout.Override.ActiveCellAppearance = Appearance81
		Appearance82.BackColor = System.Drawing.SystemColors.Highlight
		Appearance82.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.DD_BKR.DisplayLayout.Override.ActiveRowAppearance = Appearance82
		Me.DD_BKR.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
		Me.DD_BKR.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
		Appearance83.BackColor = System.Drawing.SystemColors.Window
		Me.DD_BKR.DisplayLayout.Override.CardAreaAppearance = Appearance83
		Appearance84.BorderColor = System.Drawing.Color.Silver
		Appearance84.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
		Me.DD_BKR.DisplayLayout.Override.CellAppearance = Appearance84
		Me.DD_BKR.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
		Me.DD_BKR.DisplayLayout.Override.CellPadding = 0
		Appearance85.BackColor = System.Drawing.SystemColors.Control
		Appearance85.BackColor2 = System.Drawing.SystemColors.ControlDark
		Appearance85.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
		Appearance85.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
		Appearance85.BorderColor = System.Drawing.SystemColors.Window
		Me.DD_BKR.DisplayLayout.Override.GroupByRowAppearance = Appearance85
		Appearance86.TextHAlignAsString = "Left"
		Me.DD_BKR.DisplayLayout.Override.HeaderAppearance = Appearance86
		Me.DD_BKR.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
		Me.DD_BKR.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
		Appearance87.BackColor = System.Drawing.SystemColors.Window
		Appearance87.BorderColor = System.Drawing.Color.Silver
		Me.DD_BKR.DisplayLayout.Override.RowAppearance = Appearance87
		Me.DD_BKR.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
		Appearance88.BackColor = System.Drawing.SystemColors.ControlLight
		Me.DD_BKR.DisplayLayout.Override.TemplateAddRowAppearance = Appearance88
		Me.DD_BKR.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
		Me.DD_BKR.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
		Me.DD_BKR.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
		Me.DD_BKR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.DD_BKR.iBSMerkmal01 = Nothing
		Me.DD_BKR.iBSMerkmal02 = Nothing
		Me.DD_BKR.Location = New System.Drawing.Point(107, 286)
		Me.DD_BKR.Name = "DD_BKR"
		Me.DD_BKR.ReadOnly = True
		Me.DD_BKR.Size = New System.Drawing.Size(324, 20)
		Me.DD_BKR.TabIndex = 465
		UltraToolTipInfo13.ToolTipText = "Belegkreis für die  Rechnungsschreibung[Programme-->Belegkreise]"
		UltraToolTipInfo13.ToolTipTitle = "Belegkreis"
		Me.UTOOLTIP.SetUltraToolTip(Me.DD_BKR, UltraToolTipInfo13)
		'ZVOM_5
		Me.ZVOM_5.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
		Me.ZVOM_5.AutoSize = False
		Me.ZVOM_5.iBSAutoSelect = True
		Me.ZVOM_5.iBSFNr = 0
		Me.ZVOM_5.iBSMerkmal01 = Nothing
		Me.ZVOM_5.iBSMerkmal02 = Nothing
		Me.ZVOM_5.iBSPruefStatus = Nothing
		Me.ZVOM_5.iBSSMOD_ok = False
		Me.ZVOM_5.Location = New System.Drawing.Point(521, 184)
		Me.ZVOM_5.Name = "ZVOM_5"
		Me.ZVOM_5.Size = New System.Drawing.Size(88, 20)
		Me.ZVOM_5.TabIndex = 27
		'SSUM_5
		Me.SSUM_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSUM_5.iBSAutoSelect = True
		Me.SSUM_5.iBSFNr = 0
		Me.SSUM_5.iBSMerkmal01 = Nothing
		Me.SSUM_5.iBSMerkmal02 = Nothing
		Me.SSUM_5.iBSPruefStatus = Nothing
		Me.SSUM_5.iBSSMOD_ok = False
		Me.SSUM_5.Location = New System.Drawing.Point(332, 184)
		Me.SSUM_5.MaskInput = "-nnn,nnn,nnn.nn"
		Me.SSUM_5.Name = "SSUM_5"
		Me.SSUM_5.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.SSUM_5.Size = New System.Drawing.Size(100, 21)
		Me.SSUM_5.TabIndex = 26
		Me.SSUM_5.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo14.ToolTipText = "Skontobetrag"
		Me.UTOOLTIP.SetUltraToolTip(Me.SSUM_5, UltraToolTipInfo14)
		'IBSLabel28
		Me.IBSLabel28.iBSMerkmal01 = Nothing
		Me.IBSLabel28.iBSMerkmal02 = Nothing
		Me.IBSLabel28.Location = New System.Drawing.Point(475, 184)
		Me.IBSLabel28.Name = "IBSLabel28"
		Me.IBSLabel28.Size = New System.Drawing.Size(44, 20)
		Me.IBSLabel28.TabIndex = 450
		Me.IBSLabel28.Text = "Vom"
		Me.IBSLabel28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel27
		Me.IBSLabel27.iBSMerkmal01 = Nothing
		Me.IBSLabel27.iBSMerkmal02 = Nothing
		Me.IBSLabel27.Location = New System.Drawing.Point(475, 159)
		Me.IBSLabel27.Name = "IBSLabel27"
		Me.IBSLabel27.Size = New System.Drawing.Size(44, 20)
		Me.IBSLabel27.TabIndex = 449
		Me.IBSLabel27.Text = "Vom"
		Me.IBSLabel27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel26
		Me.IBSLabel26.iBSMerkmal01 = Nothing
		Me.IBSLabel26.iBSMerkmal02 = Nothing
		Me.IBSLabel26.Location = New System.Drawing.Point(226, 184)
		Me.IBSLabel26.Name = "IBSLabel26"
		Me.IBSLabel26.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel26.TabIndex = 448
		Me.IBSLabel26.Text = "Skonto €"
		Me.IBSLabel26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel25
		Me.IBSLabel25.iBSMerkmal01 = Nothing
		Me.IBSLabel25.iBSMerkmal02 = Nothing
		Me.IBSLabel25.Location = New System.Drawing.Point(226, 159)
		Me.IBSLabel25.Name = "IBSLabel25"
		Me.IBSLabel25.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel25.TabIndex = 447
		Me.IBSLabel25.Text = "Skonto €"
		Me.IBSLabel25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'ZVOM_4
		Me.ZVOM_4.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
		Me.ZVOM_4.AutoSize = False
		Me.ZVOM_4.iBSAutoSelect = True
		Me.ZVOM_4.iBSFNr = 0
		Me.ZVOM_4.iBSMerkmal01 = Nothing
		Me.ZVOM_4.iBSMerkmal02 = Nothing
		Me.ZVOM_4.iBSPruefStatus = Nothing
		Me.ZVOM_4.iBSSMOD_ok = False
		Me.ZVOM_4.Location = New System.Drawing.Point(521, 159)
		Me.ZVOM_4.Name = "ZVOM_4"
		Me.ZVOM_4.Size = New System.Drawing.Size(88, 20)
		Me.ZVOM_4.TabIndex = 24
		'SSUM_4
		Me.SSUM_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSUM_4.iBSAutoSelect = True
		Me.SSUM_4.iBSFNr = 0
		Me.SSUM_4.iBSMerkmal01 = Nothing
		Me.SSUM_4.iBSMerkmal02 = Nothing
		Me.SSUM_4.iBSPruefStatus = Nothing
		Me.SSUM_4.iBSSMOD_ok = False
		Me.SSUM_4.Location = New System.Drawing.Point(332, 159)
		Me.SSUM_4.MaskInput = "-nnn,nnn,nnn.nn"
		Me.SSUM_4.Name = "SSUM_4"
		Me.SSUM_4.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.SSUM_4.Size = New System.Drawing.Size(100, 21)
		Me.SSUM_4.TabIndex = 23
		Me.SSUM_4.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo15.ToolTipText = "Skontobetrag"
		Me.UTOOLTIP.SetUltraToolTip(Me.SSUM_4, UltraToolTipInfo15)
		'IBSLabel24
		Me.IBSLabel24.iBSMerkmal01 = Nothing
		Me.IBSLabel24.iBSMerkmal02 = Nothing
		Me.IBSLabel24.Location = New System.Drawing.Point(475, 135)
		Me.IBSLabel24.Name = "IBSLabel24"
		Me.IBSLabel24.Size = New System.Drawing.Size(44, 20)
		Me.IBSLabel24.TabIndex = 444
		Me.IBSLabel24.Text = "Vom"
		Me.IBSLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'ZVOM_3
		Me.ZVOM_3.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
		Me.ZVOM_3.AutoSize = False
		Me.ZVOM_3.iBSAutoSelect = True
		Me.ZVOM_3.iBSFNr = 0
		Me.ZVOM_3.iBSMerkmal01 = Nothing
		Me.ZVOM_3.iBSMerkmal02 = Nothing
		Me.ZVOM_3.iBSPruefStatus = Nothing
		Me.ZVOM_3.iBSSMOD_ok = False
		Me.ZVOM_3.Location = New System.Drawing.Point(521, 135)
		Me.ZVOM_3.Name = "ZVOM_3"
		Me.ZVOM_3.Size = New System.Drawing.Size(88, 20)
		Me.ZVOM_3.TabIndex = 21
		'IBSLabel23
		Me.IBSLabel23.iBSMerkmal01 = Nothing
		Me.IBSLabel23.iBSMerkmal02 = Nothing
		Me.IBSLabel23.Location = New System.Drawing.Point(226, 135)
		Me.IBSLabel23.Name = "IBSLabel23"
		Me.IBSLabel23.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel23.TabIndex = 442
		Me.IBSLabel23.Text = "Skonto €"
		Me.IBSLabel23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'SSUM_3
		Me.SSUM_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSUM_3.iBSAutoSelect = True
		Me.SSUM_3.iBSFNr = 0
		Me.SSUM_3.iBSMerkmal01 = Nothing
		Me.SSUM_3.iBSMerkmal02 = Nothing
		Me.SSUM_3.iBSPruefStatus = Nothing
		Me.SSUM_3.iBSSMOD_ok = False
		Me.SSUM_3.Location = New System.Drawing.Point(332, 135)
		Me.SSUM_3.MaskInput = "-nnn,nnn,nnn.nn"
		Me.SSUM_3.Name = "SSUM_3"
		Me.SSUM_3.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.SSUM_3.Size = New System.Drawing.Size(100, 21)
		Me.SSUM_3.TabIndex = 20
		Me.SSUM_3.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo16.ToolTipText = "Skontobetrag"
		Me.UTOOLTIP.SetUltraToolTip(Me.SSUM_3, UltraToolTipInfo16)
		'ZSUM_2
		Me.ZSUM_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ZSUM_2.iBSAutoSelect = True
		Me.ZSUM_2.iBSFNr = 0
		Me.ZSUM_2.iBSMerkmal01 = Nothing
		Me.ZSUM_2.iBSMerkmal02 = Nothing
		Me.ZSUM_2.iBSPruefStatus = Nothing
		Me.ZSUM_2.iBSSMOD_ok = False
		Me.ZSUM_2.Location = New System.Drawing.Point(107, 110)
		Me.ZSUM_2.MaskInput = "-nnn,nnn,nnn.nn"
		Me.ZSUM_2.Name = "ZSUM_2"
		Me.ZSUM_2.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.ZSUM_2.Size = New System.Drawing.Size(100, 21)
		Me.ZSUM_2.TabIndex = 16
		Me.ZSUM_2.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo17.ToolTipTextFormatted = "Anzahlungssumme 3 laut Bankbeleg (also ohne Skontobetrag!)."
		UltraToolTipInfo17.ToolTipTitle = "Anzahlungen"
		Me.UTOOLTIP.SetUltraToolTip(Me.ZSUM_2, UltraToolTipInfo17)
		'ZVOM_2
		Me.ZVOM_2.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
		Me.ZVOM_2.AutoSize = False
		Me.ZVOM_2.iBSAutoSelect = True
		Me.ZVOM_2.iBSFNr = 0
		Me.ZVOM_2.iBSMerkmal01 = Nothing
		Me.ZVOM_2.iBSMerkmal02 = Nothing
		Me.ZVOM_2.iBSPruefStatus = Nothing
		Me.ZVOM_2.iBSSMOD_ok = False
		Me.ZVOM_2.Location = New System.Drawing.Point(521, 110)
		Me.ZVOM_2.Name = "ZVOM_2"
		Me.ZVOM_2.Size = New System.Drawing.Size(88, 20)
		Me.ZVOM_2.TabIndex = 18
		'IBSLabel22
		Me.IBSLabel22.iBSMerkmal01 = Nothing
		Me.IBSLabel22.iBSMerkmal02 = Nothing
		Me.IBSLabel22.Location = New System.Drawing.Point(475, 110)
		Me.IBSLabel22.Name = "IBSLabel22"
		Me.IBSLabel22.Size = New System.Drawing.Size(44, 20)
		Me.IBSLabel22.TabIndex = 440
		Me.IBSLabel22.Text = "Vom"
		Me.IBSLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'SSUM_2
		Me.SSUM_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSUM_2.iBSAutoSelect = True
		Me.SSUM_2.iBSFNr = 0
		Me.SSUM_2.iBSMerkmal01 = Nothing
		Me.SSUM_2.iBSMerkmal02 = Nothing
		Me.SSUM_2.iBSPruefStatus = Nothing
		Me.SSUM_2.iBSSMOD_ok = False
		Me.SSUM_2.Location = New System.Drawing.Point(332, 110)
		Me.SSUM_2.MaskInput = "-nnn,nnn,nnn.nn"
		Me.SSUM_2.Name = "SSUM_2"
		Me.SSUM_2.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.SSUM_2.Size = New System.Drawing.Size(100, 21)
		Me.SSUM_2.TabIndex = 17
		Me.SSUM_2.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo18.ToolTipText = "Skontobetrag"
		Me.UTOOLTIP.SetUltraToolTip(Me.SSUM_2, UltraToolTipInfo18)
		'IBSLabel21
		Me.IBSLabel21.iBSMerkmal01 = Nothing
		Me.IBSLabel21.iBSMerkmal02 = Nothing
		Me.IBSLabel21.Location = New System.Drawing.Point(226, 110)
		Me.IBSLabel21.Name = "IBSLabel21"
		Me.IBSLabel21.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel21.TabIndex = 438
		Me.IBSLabel21.Text = "Skonto €"
		Me.IBSLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel20
		Me.IBSLabel20.iBSMerkmal01 = Nothing
		Me.IBSLabel20.iBSMerkmal02 = Nothing
		Me.IBSLabel20.Location = New System.Drawing.Point(475, 86)
		Me.IBSLabel20.Name = "IBSLabel20"
		Me.IBSLabel20.Size = New System.Drawing.Size(44, 20)
		Me.IBSLabel20.TabIndex = 437
		Me.IBSLabel20.Text = "Vom"
		Me.IBSLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'ZVOM_1
		Me.ZVOM_1.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
		Me.ZVOM_1.AutoSize = False
		Me.ZVOM_1.iBSAutoSelect = True
		Me.ZVOM_1.iBSFNr = 0
		Me.ZVOM_1.iBSMerkmal01 = Nothing
		Me.ZVOM_1.iBSMerkmal02 = Nothing
		Me.ZVOM_1.iBSPruefStatus = Nothing
		Me.ZVOM_1.iBSSMOD_ok = False
		Me.ZVOM_1.Location = New System.Drawing.Point(521, 86)
		Me.ZVOM_1.Name = "ZVOM_1"
		Me.ZVOM_1.Size = New System.Drawing.Size(88, 20)
		Me.ZVOM_1.TabIndex = 15
		'IBSLabel19
		Me.IBSLabel19.iBSMerkmal01 = Nothing
		Me.IBSLabel19.iBSMerkmal02 = Nothing
		Me.IBSLabel19.Location = New System.Drawing.Point(226, 86)
		Me.IBSLabel19.Name = "IBSLabel19"
		Me.IBSLabel19.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel19.TabIndex = 435
		Me.IBSLabel19.Text = "Skonto €"
		Me.IBSLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'SSUM_1
		Me.SSUM_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.SSUM_1.iBSAutoSelect = True
		Me.SSUM_1.iBSFNr = 0
		Me.SSUM_1.iBSMerkmal01 = Nothing
		Me.SSUM_1.iBSMerkmal02 = Nothing
		Me.SSUM_1.iBSPruefStatus = Nothing
		Me.SSUM_1.iBSSMOD_ok = False
		Me.SSUM_1.Location = New System.Drawing.Point(332, 86)
		Me.SSUM_1.MaskInput = "-nnn,nnn,nnn.nn"
		Me.SSUM_1.Name = "SSUM_1"
		Me.SSUM_1.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.SSUM_1.Size = New System.Drawing.Size(100, 21)
		Me.SSUM_1.TabIndex = 14
		Me.SSUM_1.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo19.ToolTipText = "Skontobetrag"
		Me.UTOOLTIP.SetUltraToolTip(Me.SSUM_1, UltraToolTipInfo19)
		'IBSLabel18
		Me.IBSLabel18.iBSMerkmal01 = Nothing
		Me.IBSLabel18.iBSMerkmal02 = Nothing
		Me.IBSLabel18.Location = New System.Drawing.Point(7, 159)
		Me.IBSLabel18.Name = "IBSLabel18"
		Me.IBSLabel18.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel18.TabIndex = 433
		Me.IBSLabel18.Text = "5. Anzahlung €"
		Me.IBSLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel17
		Me.IBSLabel17.iBSMerkmal01 = Nothing
		Me.IBSLabel17.iBSMerkmal02 = Nothing
		Me.IBSLabel17.Location = New System.Drawing.Point(7, 86)
		Me.IBSLabel17.Name = "IBSLabel17"
		Me.IBSLabel17.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel17.TabIndex = 432
		Me.IBSLabel17.Text = "2. Anzahlung €"
		Me.IBSLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel16
		Me.IBSLabel16.iBSMerkmal01 = Nothing
		Me.IBSLabel16.iBSMerkmal02 = Nothing
		Me.IBSLabel16.Location = New System.Drawing.Point(7, 110)
		Me.IBSLabel16.Name = "IBSLabel16"
		Me.IBSLabel16.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel16.TabIndex = 431
		Me.IBSLabel16.Text = "3. Anzahlung €"
		Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel15
		Me.IBSLabel15.iBSMerkmal01 = Nothing
		Me.IBSLabel15.iBSMerkmal02 = Nothing
		Me.IBSLabel15.Location = New System.Drawing.Point(7, 184)
		Me.IBSLabel15.Name = "IBSLabel15"
		Me.IBSLabel15.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel15.TabIndex = 430
		Me.IBSLabel15.Text = "6. Anzahlung €"
		Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel14
		Me.IBSLabel14.iBSMerkmal01 = Nothing
		Me.IBSLabel14.iBSMerkmal02 = Nothing
		Me.IBSLabel14.Location = New System.Drawing.Point(7, 135)
		Me.IBSLabel14.Name = "IBSLabel14"
		Me.IBSLabel14.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel14.TabIndex = 429
		Me.IBSLabel14.Text = "4. Anzahlung €"
		Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'ZSUM_5
		Me.ZSUM_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ZSUM_5.iBSAutoSelect = True
		Me.ZSUM_5.iBSFNr = 0
		Me.ZSUM_5.iBSMerkmal01 = Nothing
		Me.ZSUM_5.iBSMerkmal02 = Nothing
		Me.ZSUM_5.iBSPruefStatus = Nothing
		Me.ZSUM_5.iBSSMOD_ok = False
		Me.ZSUM_5.Location = New System.Drawing.Point(106, 184)
		Me.ZSUM_5.MaskInput = "-nnn,nnn,nnn.nn"
		Me.ZSUM_5.Name = "ZSUM_5"
		Me.ZSUM_5.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.ZSUM_5.Size = New System.Drawing.Size(100, 21)
		Me.ZSUM_5.TabIndex = 25
		Me.ZSUM_5.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo20.ToolTipTextFormatted = "Anzahlungssumme 6 laut Bankbeleg (also ohne Skontobetrag!)."
		UltraToolTipInfo20.ToolTipTitle = "Anzahlungen"
		Me.UTOOLTIP.SetUltraToolTip(Me.ZSUM_5, UltraToolTipInfo20)
		'ZSUM_4
		Me.ZSUM_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ZSUM_4.iBSAutoSelect = True
		Me.ZSUM_4.iBSFNr = 0
		Me.ZSUM_4.iBSMerkmal01 = Nothing
		Me.ZSUM_4.iBSMerkmal02 = Nothing
		Me.ZSUM_4.iBSPruefStatus = Nothing
		Me.ZSUM_4.iBSSMOD_ok = False
		Me.ZSUM_4.Location = New System.Drawing.Point(106, 159)
		Me.ZSUM_4.MaskInput = "-nnn,nnn,nnn.nn"
		Me.ZSUM_4.Name = "ZSUM_4"
		Me.ZSUM_4.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.ZSUM_4.Size = New System.Drawing.Size(100, 21)
		Me.ZSUM_4.TabIndex = 22
		Me.ZSUM_4.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo21.ToolTipTextFormatted = "Anzahlungssumme 5 laut Bankbeleg (also ohne Skontobetrag!)."
		UltraToolTipInfo21.ToolTipTitle = "Anzahlungen"
		Me.UTOOLTIP.SetUltraToolTip(Me.ZSUM_4, UltraToolTipInfo21)
		'ZSUM_3
		Me.ZSUM_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ZSUM_3.iBSAutoSelect = True
		Me.ZSUM_3.iBSFNr = 0
		Me.ZSUM_3.iBSMerkmal01 = Nothing
		Me.ZSUM_3.iBSMerkmal02 = Nothing
		Me.ZSUM_3.iBSPruefStatus = Nothing
		Me.ZSUM_3.iBSSMOD_ok = False
		Me.ZSUM_3.Location = New System.Drawing.Point(106, 135)
		Me.ZSUM_3.MaskInput = "-nnn,nnn,nnn.nn"
		Me.ZSUM_3.Name = "ZSUM_3"
		Me.ZSUM_3.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.ZSUM_3.Size = New System.Drawing.Size(100, 21)
		Me.ZSUM_3.TabIndex = 19
		Me.ZSUM_3.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo22.ToolTipTextFormatted = "Anzahlungssumme 4 laut Bankbeleg (also ohne Skontobetrag!)."
		UltraToolTipInfo22.ToolTipTitle = "Anzahlungen"
		Me.UTOOLTIP.SetUltraToolTip(Me.ZSUM_3, UltraToolTipInfo22)
		'ZSUM_1
		Me.ZSUM_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ZSUM_1.iBSAutoSelect = True
		Me.ZSUM_1.iBSFNr = 0
		Me.ZSUM_1.iBSMerkmal01 = Nothing
		Me.ZSUM_1.iBSMerkmal02 = Nothing
		Me.ZSUM_1.iBSPruefStatus = Nothing
		Me.ZSUM_1.iBSSMOD_ok = False
		Me.ZSUM_1.Location = New System.Drawing.Point(107, 86)
		Me.ZSUM_1.MaskInput = "-nnn,nnn,nnn.nn"
		Me.ZSUM_1.Name = "ZSUM_1"
		Me.ZSUM_1.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
		Me.ZSUM_1.Size = New System.Drawing.Size(100, 21)
		Me.ZSUM_1.TabIndex = 13
		Me.ZSUM_1.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
		UltraToolTipInfo23.ToolTipTextFormatted = "Anzahlungssumme 2 laut Bankbeleg (also ohne Skontobetrag!)."
		UltraToolTipInfo23.ToolTipTitle = "Anzahlungen"
		Me.UTOOLTIP.SetUltraToolTip(Me.ZSUM_1, UltraToolTipInfo23)
		'GB_ANZ
		Me.GB_ANZ.Location = New System.Drawing.Point(7, 46)
		Me.GB_ANZ.Margin = New System.Windows.Forms.Padding(2)
		Me.GB_ANZ.Name = "GB_ANZ"
		Me.GB_ANZ.Padding = New System.Windows.Forms.Padding(2)
		Me.GB_ANZ.Size = New System.Drawing.Size(601, 2)
		Me.GB_ANZ.TabIndex = 423
		Me.GB_ANZ.TabStop = False
		Me.GB_ANZ.Text = "Anzahlungen"
		'IBSLabel3
		Me.IBSLabel3.iBSMerkmal01 = Nothing
		Me.IBSLabel3.iBSMerkmal02 = Nothing
		Me.IBSLabel3.Location = New System.Drawing.Point(7, 62)
		Me.IBSLabel3.Name = "IBSLabel3"
		Me.IBSLabel3.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel3.TabIndex = 317
		Me.IBSLabel3.Text = "1. Anzahlung €"
		Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel13
		Me.IBSLabel13.iBSMerkmal01 = Nothing
		Me.IBSLabel13.iBSMerkmal02 = Nothing
		Me.IBSLabel13.Location = New System.Drawing.Point(475, 13)
		Me.IBSLabel13.Name = "IBSLabel13"
		Me.IBSLabel13.Size = New System.Drawing.Size(44, 20)
		Me.IBSLabel13.TabIndex = 332
		Me.IBSLabel13.Text = "Vom"
		Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel12
		Me.IBSLabel12.iBSMerkmal01 = Nothing
		Me.IBSLabel12.iBSMerkmal02 = Nothing
		Me.IBSLabel12.Location = New System.Drawing.Point(475, 62)
		Me.IBSLabel12.Name = "IBSLabel12"
		Me.IBSLabel12.Size = New System.Drawing.Size(44, 20)
		Me.IBSLabel12.TabIndex = 330
		Me.IBSLabel12.Text = "Vom"
		Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'RVOM
		Me.RVOM.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
		Me.RVOM.AutoSize = False
		Me.RVOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.RVOM.iBSAutoSelect = True
		Me.RVOM.iBSFNr = 0
		Me.RVOM.iBSMerkmal01 = Nothing
		Me.RVOM.iBSMerkmal02 = Nothing
		Me.RVOM.iBSPruefStatus = Nothing
		Me.RVOM.iBSSMOD_ok = False
		Me.RVOM.Location = New System.Drawing.Point(521, 13)
		Me.RVOM.Name = "RVOM"
		Me.RVOM.Size = New System.Drawing.Size(88, 20)
		Me.RVOM.TabIndex = 3
		'ZVOM
		Me.ZVOM.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
		Me.ZVOM.AutoSize = False
		Me.ZVOM.iBSAutoSelect = True
		Me.ZVOM.iBSFNr = 0
		Me.ZVOM.iBSMerkmal01 = Nothing
		Me.ZVOM.iBSMerkmal02 = Nothing
		Me.ZVOM.iBSPruefStatus = Nothing
		Me.ZVOM.iBSSMOD_ok = False
		Me.ZVOM.Location = New System.Drawing.Point(521, 62)
		Me.ZVOM.Name = "ZVOM"
		Me.ZVOM.Size = New System.Drawing.Size(88, 20)
		Me.ZVOM.TabIndex = 12
		'A_TOTAL
		Me.A_TOTAL.AutoSize = False
		Me.A_TOTAL.iBSAutoSelect = True
		Me.A_TOTAL.iBSFNr = 0
		Me.A_TOTAL.iBSMerkmal01 = Nothing
		Me.A_TOTAL.iBSMerkmal02 = Nothing
		Me.A_TOTAL.iBSPruefStatus = Nothing
		Me.A_TOTAL.iBSSMOD_ok = False
		Me.A_TOTAL.Location = New System.Drawing.Point(107, 326)
		Me.A_TOTAL.MaxLength = 100
		Me.A_TOTAL.Name = "A_TOTAL"
		Me.A_TOTAL.ReadOnly = True
		Me.A_TOTAL.Size = New System.Drawing.Size(503, 20)
		Me.A_TOTAL.TabIndex = 55
		Me.A_TOTAL.TabStop = False
		UltraToolTipInfo24.ToolTipTextFormatted = "Projektsummen (Alle Summen inkl. Umsatzsteuer!)."
		Me.UTOOLTIP.SetUltraToolTip(Me.A_TOTAL, UltraToolTipInfo24)
		Me.A_TOTAL.WordWrap = False
		'IBSLabel4
		Me.IBSLabel4.iBSMerkmal01 = Nothing
		Me.IBSLabel4.iBSMerkmal02 = Nothing
		Me.IBSLabel4.Location = New System.Drawing.Point(226, 62)
		Me.IBSLabel4.Name = "IBSLabel4"
		Me.IBSLabel4.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel4.TabIndex = 318
		Me.IBSLabel4.Text = "Skonto €"
		Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'A_MKZ
		Me.A_MKZ.AutoSize = False
		Me.A_MKZ.iBSAutoSelect = True
		Me.A_MKZ.iBSFNr = 0
		Me.A_MKZ.iBSMerkmal01 = Nothing
		Me.A_MKZ.iBSMerkmal02 = Nothing
		Me.A_MKZ.iBSPruefStatus = Nothing
		Me.A_MKZ.iBSSMOD_ok = False
		Me.A_MKZ.Location = New System.Drawing.Point(107, 306)
		Me.A_MKZ.MaxLength = 100
		Me.A_MKZ.Name = "A_MKZ"
		Me.A_MKZ.ReadOnly = True
		Me.A_MKZ.Size = New System.Drawing.Size(324, 20)
		Me.A_MKZ.TabIndex = 54
		Me.A_MKZ.TabStop = False
		Me.A_MKZ.WordWrap = False
		'ART
		Me.ART.AutoSize = False
		Me.ART.iBSAutoSelect = True
		Me.ART.iBSFNr = 0
		Me.ART.iBSMerkmal01 = Nothing
		Me.ART.iBSMerkmal02 = Nothing
		Me.ART.iBSPruefStatus = Nothing
		Me.ART.iBSSMOD_ok = False
		Me.ART.Location = New System.Drawing.Point(107, 266)
		Me.ART.MaxLength = 100
		Me.ART.Name = "ART"
		Me.ART.ReadOnly = True
		Me.ART.Size = New System.Drawing.Size(162, 20)
		Me.ART.TabIndex = 52
		Me.ART.TabStop = False
		Me.ART.WordWrap = False
		'IBSLabel11
		Me.IBSLabel11.iBSMerkmal01 = Nothing
		Me.IBSLabel11.iBSMerkmal02 = Nothing
		Me.IBSLabel11.Location = New System.Drawing.Point(7, 306)
		Me.IBSLabel11.Name = "IBSLabel11"
		Me.IBSLabel11.Size = New System.Drawing.Size(100, 20)
		Me.IBSLabel11.TabIndex = 328
		Me.IBSLabel11.Text = "Mengenherkunft"
		Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel10
		Me.IBSLabel10.iBSMerkmal01 = Nothing
		Me.IBSLabel10.iBSMerkmal02 = Nothing
		Me.IBSLabel10.Location = New System.Drawing.Point(7, 326)
		Me.IBSLabel10.Name = "IBSLabel10"
		Me.IBSLabel10.Size = New System.Drawing.Size(100, 20)
		Me.IBSLabel10.TabIndex = 323
		Me.IBSLabel10.Text = "Summen"
		Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel8
		Me.IBSLabel8.iBSMerkmal01 = Nothing
		Me.IBSLabel8.iBSMerkmal02 = Nothing
		Me.IBSLabel8.Location = New System.Drawing.Point(7, 286)
		Me.IBSLabel8.Name = "IBSLabel8"
		Me.IBSLabel8.Size = New System.Drawing.Size(100, 20)
		Me.IBSLabel8.TabIndex = 322
		Me.IBSLabel8.Text = "Belegkreis"
		Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel7
		Me.IBSLabel7.iBSMerkmal01 = Nothing
		Me.IBSLabel7.iBSMerkmal02 = Nothing
		Me.IBSLabel7.Location = New System.Drawing.Point(7, 266)
		Me.IBSLabel7.Name = "IBSLabel7"
		Me.IBSLabel7.Size = New System.Drawing.Size(100, 20)
		Me.IBSLabel7.TabIndex = 321
		Me.IBSLabel7.Text = "Rechnungsart/Text"
		Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel6
		Me.IBSLabel6.iBSMerkmal01 = Nothing
		Me.IBSLabel6.iBSMerkmal02 = Nothing
		Me.IBSLabel6.Location = New System.Drawing.Point(475, 266)
		Me.IBSLabel6.Name = "IBSLabel6"
		Me.IBSLabel6.Size = New System.Drawing.Size(67, 20)
		Me.IBSLabel6.TabIndex = 320
		Me.IBSLabel6.Text = "USt-Satz %"
		Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel5
		Me.IBSLabel5.iBSMerkmal01 = Nothing
		Me.IBSLabel5.iBSMerkmal02 = Nothing
		Me.IBSLabel5.Location = New System.Drawing.Point(226, 13)
		Me.IBSLabel5.Name = "IBSLabel5"
		Me.IBSLabel5.Size = New System.Drawing.Size(101, 20)
		Me.IBSLabel5.TabIndex = 319
		Me.IBSLabel5.Text = "Rechnungsbetrag €"
		Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel9
		Me.IBSLabel9.iBSMerkmal01 = Nothing
		Me.IBSLabel9.iBSMerkmal02 = Nothing
		Me.IBSLabel9.Location = New System.Drawing.Point(7, 246)
		Me.IBSLabel9.Name = "IBSLabel9"
		Me.IBSLabel9.Size = New System.Drawing.Size(100, 20)
		Me.IBSLabel9.TabIndex = 311
		Me.IBSLabel9.Text = "Kennzeichen"
		Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'IBSLabel2
		Me.IBSLabel2.iBSMerkmal01 = Nothing
		Me.IBSLabel2.iBSMerkmal02 = Nothing
		Me.IBSLabel2.Location = New System.Drawing.Point(7, 13)
		Me.IBSLabel2.Name = "IBSLabel2"
		Me.IBSLabel2.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel2.TabIndex = 294
		Me.IBSLabel2.Text = "Belegnummer"
		Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'BNR
		Me.BNR.AutoSize = False
		Me.BNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.BNR.iBSAutoSelect = True
		Me.BNR.iBSFNr = 0
		Me.BNR.iBSMerkmal01 = Nothing
		Me.BNR.iBSMerkmal02 = Nothing
		Me.BNR.iBSPruefStatus = Nothing
		Me.BNR.iBSSMOD_ok = False
		Me.BNR.Location = New System.Drawing.Point(107, 13)
		Me.BNR.MaxLength = 20
		Me.BNR.Name = "BNR"
		Me.BNR.Size = New System.Drawing.Size(98, 20)
		Me.BNR.TabIndex = 1
		UltraToolTipInfo25.ToolTipTextFormatted = "Rechnungs- bzw. Belegnummer."
		Me.UTOOLTIP.SetUltraToolTip(Me.BNR, UltraToolTipInfo25)
		Me.BNR.WordWrap = False
		'GB_KA_NR
		Me.GB_KA_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GB_KA_NR.Controls.Add(Me.DD_KTR)
		Me.GB_KA_NR.Controls.Add(Me.IBSLabel54)
		Me.GB_KA_NR.Controls.Add(Me.NUMMER)
		Me.GB_KA_NR.Controls.Add(Me.IBSLabel1)
		Me.GB_KA_NR.iBSHilfe_Einsprung = Nothing
		Me.GB_KA_NR.iBSMerkmal01 = Nothing
		Me.GB_KA_NR.iBSMerkmal02 = Nothing
		Me.GB_KA_NR.Location = New System.Drawing.Point(3, 3)
		Me.GB_KA_NR.Name = "GB_KA_NR"
		Me.GB_KA_NR.Size = New System.Drawing.Size(613, 47)
		Me.GB_KA_NR.TabIndex = 290
		'NUMMER
		Me.NUMMER.AutoSize = False
		Me.NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.NUMMER.iBSAutoSelect = True
		Me.NUMMER.iBSFNr = 0
		Me.NUMMER.iBSMerkmal01 = Nothing
		Me.NUMMER.iBSMerkmal02 = Nothing
		Me.NUMMER.iBSPruefStatus = Nothing
		Me.NUMMER.iBSSMOD_ok = False
		Me.NUMMER.Location = New System.Drawing.Point(107, 11)
		Me.NUMMER.MaxLength = 10
		Me.NUMMER.Name = "NUMMER"
		Me.NUMMER.Size = New System.Drawing.Size(98, 20)
		Me.NUMMER.TabIndex = 0
		UltraToolTipInfo26.ToolTipTextFormatted = "Lfd. Nummer der Rechnung (1,2,3...). Zum Anlegen einer neuen Rechnung: Nummer ein" & _
	"geben und mit <span style=""text-decoration:underline;"">Enter</span> auslösen!"
		Me.UTOOLTIP.SetUltraToolTip(Me.NUMMER, UltraToolTipInfo26)
		Me.NUMMER.WordWrap = False
		'IBSLabel1
		Me.IBSLabel1.iBSMerkmal01 = Nothing
		Me.IBSLabel1.iBSMerkmal02 = Nothing
		Me.IBSLabel1.Location = New System.Drawing.Point(7, 11)
		Me.IBSLabel1.Name = "IBSLabel1"
		Me.IBSLabel1.Size = New System.Drawing.Size(97, 20)
		Me.IBSLabel1.TabIndex = 293
		Me.IBSLabel1.Text = "Lfd. Nummer"
		Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'F5
		Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.F5.Location = New System.Drawing.Point(531, 502)
		Me.F5.Name = "F5"
		Me.F5.Size = New System.Drawing.Size(100, 20)
		Me.F5.TabIndex = 64
		Me.F5.Text = "F5: AR -"
		'F6
		Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.F6.Location = New System.Drawing.Point(631, 502)
		Me.F6.Name = "F6"
		Me.F6.Size = New System.Drawing.Size(100, 20)
		Me.F6.TabIndex = 63
		Me.F6.Text = "F6: AR +"
		'F12
		Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.F12.BackColor = System.Drawing.SystemColors.Control
		Me.F12.Location = New System.Drawing.Point(930, 502)
		Me.F12.Name = "F12"
		Me.F12.Size = New System.Drawing.Size(100, 20)
		Me.F12.TabIndex = 62
		Me.F12.Text = "F12:  Löschen"
		Me.F12.UseVisualStyleBackColor = False
		'UTOOLTIP
		Me.UTOOLTIP.ContainingControl = Me
		'B_Excel
		Me.B_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.B_Excel.Image = CType(resources.GetObject("B_Excel.Image"), System.Drawing.Image)
		Me.B_Excel.Location = New System.Drawing.Point(3, 502)
		Me.B_Excel.Name = "B_Excel"
		Me.B_Excel.Size = New System.Drawing.Size(22, 20)
		Me.B_Excel.TabIndex = 817
		UltraToolTipInfo27.ToolTipText = "Übergabe und Anzeige in Excel"
		Me.UTOOLTIP.SetUltraToolTip(Me.B_Excel, UltraToolTipInfo27)
		Me.B_Excel.UseVisualStyleBackColor = True
		'UPB
		Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.UPB.Location = New System.Drawing.Point(38, 502)
		Me.UPB.Margin = New System.Windows.Forms.Padding(2)
		Me.UPB.Name = "UPB"
		Me.UPB.Size = New System.Drawing.Size(40, 20)
		Me.UPB.TabIndex = 818
		Me.UPB.Text = "[Formatted]"
		'KABAZ111
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.ClientSize = New System.Drawing.Size(1036, 552)
		Me.Controls.Add(Me.UPB)
		Me.Controls.Add(Me.B_Excel)
		Me.Controls.Add(Me.F12)
		Me.Controls.Add(Me.F6)
		Me.Controls.Add(Me.F5)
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
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MinimizeBox = False
		Me.Name = "KABAZ111"
		Me.ShowInTaskbar = True
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "KABAZ111 - Rechnungen"
		Me.Controls.SetChildIndex(Me.mnuPGM, 0)
		Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
		Me.Controls.SetChildIndex(Me.START_GE, 0)
		Me.Controls.SetChildIndex(Me.F7, 0)
		Me.Controls.SetChildIndex(Me.F8, 0)
		Me.Controls.SetChildIndex(Me.Panel1, 0)
		Me.Controls.SetChildIndex(Me.F5, 0)
		Me.Controls.SetChildIndex(Me.F6, 0)
		Me.Controls.SetChildIndex(Me.F12, 0)
		Me.Controls.SetChildIndex(Me.B_Excel, 0)
		Me.Controls.SetChildIndex(Me.UPB, 0)
		Me.toolstripPGM.ResumeLayout(False)
		Me.toolstripPGM.PerformLayout()
		Me.mnuPGM.ResumeLayout(False)
		Me.mnuPGM.PerformLayout()
		Me.cmnAnzeige.ResumeLayout(False)
		CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DD_KTR, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.KZ_STORNO, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ZSUM_E, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SSUM_E, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.RSUM_E, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.MWST, System.ComponentModel.ISupportInitialize).EndInit()
		Me.cnm218.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.SPLITTER_VER.Panel1.ResumeLayout(False)
		Me.SPLITTER_VER.Panel2.ResumeLayout(False)
		CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
		Me.SPLITTER_VER.ResumeLayout(False)
		CType(Me.UMANZ, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.OPANZ, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.AZANZ, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GB_ALG.ResumeLayout(False)
		Me.GB_ALG.PerformLayout()
		CType(Me.A_BENUTZER, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.LSTAND, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.BLVONBIS, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.H_TEXT, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.FBANZ, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SB_ARNR, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.AUSF, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DD_BKR, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ZVOM_5, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SSUM_5, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ZVOM_4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SSUM_4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ZVOM_3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SSUM_3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ZSUM_2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ZVOM_2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SSUM_2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ZVOM_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.SSUM_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ZSUM_5, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ZSUM_4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ZSUM_3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ZSUM_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.RVOM, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ZVOM, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.A_TOTAL, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.A_MKZ, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ART, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.BNR, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GB_KA_NR.ResumeLayout(False)
		Me.GB_KA_NR.PerformLayout()
		CType(Me.NUMMER, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

#End Region

End Class
