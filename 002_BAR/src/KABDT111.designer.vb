Partial Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABDT111))
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Positionen werden eingelesen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Langtexte werden mit 9 cpi in RTF Textverarbeitung eingelesen.", Infragistics.Win.ToolTipImage.Default, "RTF", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Beim Einlesen von GAEB RTF Langtexten wird 'Arial' auf 'Courier New' umgesetzt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Langtexte werden mit 12 cpi in RTF Textverarbeitung eingelesen.", Infragistics.Win.ToolTipImage.Default, "RTF", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Langtexte werden mit 11 cpi in RTF Textverarbeitung  eingelesen.", Infragistics.Win.ToolTipImage.Default, "RTF", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Langtexte werden mit 10 cpi in RTF Textverarbeitung eingelesen.", Infragistics.Win.ToolTipImage.Default, "RTF", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Stammdaten", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bieter hinzufügen", Infragistics.Win.ToolTipImage.Default, "Adressverwaltung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übergabetext bei Teilleistungen z.B. Name des Bieters", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Stammdaten", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die RTF Langtexte werden deformatiert.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("In diese Kostenart wird der eingelesene EP übernommen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die eingegebene Metastufe wird an Stufe 5 gesetzt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die eingegebene Metastufe wird an Stufe 4 gesetzt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die eingegebene Metastufe wird an Stufe 3 gesetzt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die eingegebene Metastufe wird an Stufe 1 gesetzt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die eingegebene Metastufe wird in die markierten Positionen übernommen!", Infragistics.Win.ToolTipImage.Default, "Metastufe", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die eingegebene Metastufe wird an Stufe 2 gesetzt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Diese Stufennummer wird 'vor' die eigentlichen Ordnungszahl gesetzt.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Langtexte werden nicht 1:1, sondern als Block eingelesen [durch ein Leerzeichen getrennt]. Nicht aktiviert: Jede Zeile wird einzeln eingelesen.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Duplizieren des aktuellen Wertes der Stufe in die nächste Zeile.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_21 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_32 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_43 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_54 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_1P = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_12 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.tsb_23 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_TEST = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstb_Q = New System.Windows.Forms.ToolStripTextBox()
        Me.tstb_Z = New System.Windows.Forms.ToolStripTextBox()
        Me.tsb_QZ = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FEHL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_STUFRE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstb_STUFE = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_PAEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiMaskeBeenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GAEB90 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_CP437 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_CP858 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_CP1252 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_UTF7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_UTF8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_UTF32 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HT90 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HT90_01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HT90_02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HT90_03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_XML_NEU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_XML_NEU_oSTLBNR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_XML_ALT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_XML = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_XML_LT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator77 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator78 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Valnolio = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator79 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Miberen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_I_Fenrivia = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator80 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Galdavel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator81 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_VB = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_LT = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EPZ = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EPF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_GAEB = New CYLARIA.ENTW.iBS.iBSButton()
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
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.PB_OZ = New System.Windows.Forms.ProgressBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.RTF_TEXTE = New combit.Reporting.ListLabelRTFControl(Me.components)
        Me.LL_RTFTexte = New combit.Reporting.ListLabel(Me.components)
        Me.PB = New System.Windows.Forms.PictureBox()
        Me.TV_XML = New System.Windows.Forms.TreeView()
        Me.RTB_VB = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox = New System.Windows.Forms.RichTextBox()
        Me.DTANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.TextEditor1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_RTF = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_RTF_09 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_RTF_COURIER = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_RTF_12 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_RTF_11 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_RTF_10 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GB_84 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_KA = New CYLARIA.ENTW.iBS.iBSButton()
        Me.H_BIETER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_BIETER = New CYLARIA.ENTW.iBS.iBSButton()
        Me.DD_GEW = New System.Windows.Forms.ComboBox()
        Me.CB_84_GOZ = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UE_TEXT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.DD_KA = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.CB_84_TL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CB_84_EPF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_84_EPZ = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.GB_83 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.CB_GR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.B_KN = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_RTF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DD_KN = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.CB_META_5 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_TL = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_META_4 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.RTF_BOX = New System.Windows.Forms.RichTextBox()
        Me.CB_META_3 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.PART = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.CB_META_1 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.B_META = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_META_2 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.META_KT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.META_ST = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.META_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_LT_FO = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.H_LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F3 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_MARK = New CYLARIA.ENTW.iBS.iBSButton()
        Me.DataSet1 = New System.Data.DataSet()
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.PB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_RTF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_RTF.SuspendLayout()
        CType(Me.GB_84, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_84.SuspendLayout()
        CType(Me.H_BIETER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UE_TEXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_83, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_83.SuspendLayout()
        CType(Me.DD_KN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.META_KT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.META_ST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.ToolStripSeparator3, Me.tsb_QUICKY, Me.ToolStripSeparator18, Me.tsb_21, Me.ToolStripSeparator19, Me.tsb_32, Me.ToolStripSeparator20, Me.tsb_43, Me.ToolStripSeparator21, Me.tsb_54, Me.ToolStripSeparator22, Me.tsb_1P, Me.ToolStripSeparator37, Me.ToolStripSeparator36, Me.tsb_12, Me.ToolStripSeparator23, Me.tsb_NORM, Me.tsb_23, Me.ToolStripSeparator35, Me.tsb_TEST, Me.ToolStripSeparator34, Me.tstb_Q, Me.tstb_Z, Me.tsb_QZ, Me.ToolStripSeparator38})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 24)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1192, 27)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(24, 24)
        Me.tsb_CALC.Text = "Rechner"
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = My.Resources.Resources.edit_16
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(24, 24)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(24, 24)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = My.Resources.Resources.open_24
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(24, 24)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_21
        '
        Me.tsb_21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_21.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_21.Name = "tsb_21"
        Me.tsb_21.Size = New System.Drawing.Size(71, 24)
        Me.tsb_21.Text = "Stufe 2-->1"
        Me.tsb_21.ToolTipText = "In allen markierten Zeilen werden die Werte der Stufe 2 in die Stufe 1 verschobe" &
    "n."
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_32
        '
        Me.tsb_32.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_32.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_32.Name = "tsb_32"
        Me.tsb_32.Size = New System.Drawing.Size(71, 24)
        Me.tsb_32.Text = "Stufe 3-->2"
        Me.tsb_32.ToolTipText = "In allen markierten Zeilen werden die Werte der Stufe 3 in die Stufe 2 verschobe" &
    "n."
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_43
        '
        Me.tsb_43.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_43.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_43.Name = "tsb_43"
        Me.tsb_43.Size = New System.Drawing.Size(71, 24)
        Me.tsb_43.Text = "Stufe 4-->3"
        Me.tsb_43.ToolTipText = "In allen markierten Zeilen werden die Werte der Stufe 4 in die Stufe 3 verschobe" &
    "n."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_54
        '
        Me.tsb_54.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_54.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_54.Name = "tsb_54"
        Me.tsb_54.Size = New System.Drawing.Size(71, 24)
        Me.tsb_54.Text = "Stufe 5-->4"
        Me.tsb_54.ToolTipText = "In allen markierten Zeilen werden die Werte der Stufe 5 in die Stufe 4 verschobe" &
    "n."
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_1P
        '
        Me.tsb_1P.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_1P.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_1P.Name = "tsb_1P"
        Me.tsb_1P.Size = New System.Drawing.Size(72, 24)
        Me.tsb_1P.Text = "Stufe 1-->P"
        Me.tsb_1P.ToolTipText = "In allen markierten Zeilen werden die Werte der Stufe 1 in die Position verschobe" &
    "n."
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(6, 27)
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_12
        '
        Me.tsb_12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_12.Name = "tsb_12"
        Me.tsb_12.Size = New System.Drawing.Size(71, 24)
        Me.tsb_12.Text = "Stufe 1-->2"
        Me.tsb_12.ToolTipText = "In allen markierten Zeilen werden die Werte der Stufe 1 in die Stufe 2 verschobe" &
    "n."
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(24, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'tsb_23
        '
        Me.tsb_23.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_23.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_23.Name = "tsb_23"
        Me.tsb_23.Size = New System.Drawing.Size(71, 24)
        Me.tsb_23.Text = "Stufe 2-->3"
        Me.tsb_23.ToolTipText = "In allen markierten Zeilen werden die Werte der Stufe 2 in die Stufe 3 verschobe" &
    "n."
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_TEST
        '
        Me.tsb_TEST.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_TEST.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_TEST.Name = "tsb_TEST"
        Me.tsb_TEST.Size = New System.Drawing.Size(58, 24)
        Me.tsb_TEST.Text = "Test XML"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(6, 27)
        Me.ToolStripSeparator34.Visible = False
        '
        'tstb_Q
        '
        Me.tstb_Q.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tstb_Q.MaxLength = 10
        Me.tstb_Q.Name = "tstb_Q"
        Me.tstb_Q.Size = New System.Drawing.Size(50, 27)
        Me.tstb_Q.ToolTipText = "Zeichenkonvertierung (Quelle)"
        '
        'tstb_Z
        '
        Me.tstb_Z.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tstb_Z.MaxLength = 10
        Me.tstb_Z.Name = "tstb_Z"
        Me.tstb_Z.Size = New System.Drawing.Size(50, 27)
        Me.tstb_Z.ToolTipText = "Zeichenkonvertierung (Ziel)"
        '
        'tsb_QZ
        '
        Me.tsb_QZ.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QZ.Image = My.Resources.Resources.forwd_16
        Me.tsb_QZ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QZ.Name = "tsb_QZ"
        Me.tsb_QZ.Size = New System.Drawing.Size(24, 24)
        Me.tsb_QZ.ToolTipText = "Start der Zeichenkonvertierung." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(6, 27)
        '
        'mnuPGM
        '
        Me.mnuPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.ToolStripMenuItem2})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(1192, 24)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator15, Me.tsm_FEHL, Me.tsm_STUFRE, Me.ToolStripSeparator11, Me.tsm_PAEL, Me.ToolStripSeparator8, Me.tsm_QUICKY, Me.tsm_NORM, Me.ToolStripSeparator4, Me.tsmiMaskeBeenden, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 20)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(235, 6)
        '
        'tsm_FEHL
        '
        Me.tsm_FEHL.Name = "tsm_FEHL"
        Me.tsm_FEHL.Size = New System.Drawing.Size(238, 22)
        Me.tsm_FEHL.Text = "Fehlstufenprüfung"
        Me.tsm_FEHL.ToolTipText = "Fehlende Stufe 1 wird durch das Zeichen '-' gekennzeichnet."
        Me.tsm_FEHL.Visible = False
        '
        'tsm_STUFRE
        '
        Me.tsm_STUFRE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator16, Me.tstb_STUFE, Me.ToolStripSeparator17})
        Me.tsm_STUFRE.Image = My.Resources.Resources.forwd_16
        Me.tsm_STUFRE.Name = "tsm_STUFRE"
        Me.tsm_STUFRE.Size = New System.Drawing.Size(238, 22)
        Me.tsm_STUFRE.Text = "Stufen nach rechts verschieben"
        Me.tsm_STUFRE.ToolTipText = "Bei allen markierten Zeilen werden alle Stufen nach rechts verschoben und die hö" &
    "chste Stufe durch die eingegebene Stufe ersetzt."
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(157, 6)
        '
        'tstb_STUFE
        '
        Me.tstb_STUFE.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstb_STUFE.MaxLength = 3
        Me.tstb_STUFE.Name = "tstb_STUFE"
        Me.tstb_STUFE.Size = New System.Drawing.Size(100, 23)
        Me.tstb_STUFE.ToolTipText = "Nummer der Stufe"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(157, 6)
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(235, 6)
        '
        'tsm_PAEL
        '
        Me.tsm_PAEL.Name = "tsm_PAEL"
        Me.tsm_PAEL.Size = New System.Drawing.Size(238, 22)
        Me.tsm_PAEL.Text = "Positionsartenersetzungsliste"
        Me.tsm_PAEL.ToolTipText = "GAEB2000 und XML Dateien"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(235, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(238, 22)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(238, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(235, 6)
        '
        'tsmiMaskeBeenden
        '
        Me.tsmiMaskeBeenden.Image = CType(resources.GetObject("tsmiMaskeBeenden.Image"), System.Drawing.Image)
        Me.tsmiMaskeBeenden.Name = "tsmiMaskeBeenden"
        Me.tsmiMaskeBeenden.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsmiMaskeBeenden.Size = New System.Drawing.Size(238, 22)
        Me.tsmiMaskeBeenden.Text = "&Beenden (ESC)"
        Me.tsmiMaskeBeenden.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(235, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_GAEB90, Me.ToolStripSeparator14, Me.tsm_HT, Me.ToolStripSeparator1, Me.tsm_SCHRIST, Me.tsm_SA, Me.tsm_TT, Me.ToolStripSeparator2, Me.tsm_XML_NEU, Me.tsm_XML_ALT, Me.tsm_XML, Me.ToolStripSeparator12})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 20)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(247, 6)
        '
        'tsm_GAEB90
        '
        Me.tsm_GAEB90.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator24, Me.tsm_CP437, Me.tsm_CP858, Me.tsm_CP1252, Me.ToolStripSeparator26, Me.tsm_UTF7, Me.tsm_UTF8, Me.tsm_UTF32, Me.ToolStripSeparator25, Me.tsm_HT90, Me.ToolStripSeparator5})
        Me.tsm_GAEB90.Name = "tsm_GAEB90"
        Me.tsm_GAEB90.Size = New System.Drawing.Size(250, 22)
        Me.tsm_GAEB90.Text = "GAEB90"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(260, 6)
        '
        'tsm_CP437
        '
        Me.tsm_CP437.CheckOnClick = True
        Me.tsm_CP437.Name = "tsm_CP437"
        Me.tsm_CP437.Size = New System.Drawing.Size(263, 22)
        Me.tsm_CP437.Text = "CodePage=437 [ASCII=Standard]"
        '
        'tsm_CP858
        '
        Me.tsm_CP858.CheckOnClick = True
        Me.tsm_CP858.Name = "tsm_CP858"
        Me.tsm_CP858.Size = New System.Drawing.Size(263, 22)
        Me.tsm_CP858.Text = "CodePage=858 [WestEuropa mit €]"
        '
        'tsm_CP1252
        '
        Me.tsm_CP1252.CheckOnClick = True
        Me.tsm_CP1252.Name = "tsm_CP1252"
        Me.tsm_CP1252.Size = New System.Drawing.Size(263, 22)
        Me.tsm_CP1252.Text = "CodePage=1252 [ANSI WestEuropa]"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(260, 6)
        '
        'tsm_UTF7
        '
        Me.tsm_UTF7.CheckOnClick = True
        Me.tsm_UTF7.Name = "tsm_UTF7"
        Me.tsm_UTF7.Size = New System.Drawing.Size(263, 22)
        Me.tsm_UTF7.Text = "CodePage=UTF-7"
        '
        'tsm_UTF8
        '
        Me.tsm_UTF8.CheckOnClick = True
        Me.tsm_UTF8.Name = "tsm_UTF8"
        Me.tsm_UTF8.Size = New System.Drawing.Size(263, 22)
        Me.tsm_UTF8.Text = "CodePage=UTF-8"
        '
        'tsm_UTF32
        '
        Me.tsm_UTF32.CheckOnClick = True
        Me.tsm_UTF32.Name = "tsm_UTF32"
        Me.tsm_UTF32.Size = New System.Drawing.Size(263, 22)
        Me.tsm_UTF32.Text = "CodePage=UTF-32"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(260, 6)
        '
        'tsm_HT90
        '
        Me.tsm_HT90.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator28, Me.tsm_HT90_01, Me.tsm_HT90_02, Me.tsm_HT90_03, Me.ToolStripSeparator30})
        Me.tsm_HT90.Name = "tsm_HT90"
        Me.tsm_HT90.Size = New System.Drawing.Size(263, 22)
        Me.tsm_HT90.Text = "Hinweistextschlüsselsätze"
        Me.tsm_HT90.ToolTipText = "Schlüsselsätze zur Aktivierung der Hinweistextsteuerung."
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(267, 6)
        '
        'tsm_HT90_01
        '
        Me.tsm_HT90_01.CheckOnClick = True
        Me.tsm_HT90_01.Name = "tsm_HT90_01"
        Me.tsm_HT90_01.Size = New System.Drawing.Size(270, 22)
        Me.tsm_HT90_01.Text = "'Hinweis zur nachfolgenden Position'"
        Me.tsm_HT90_01.ToolTipText = "Aktiviert: Die Texte nach diesem Schlüsselsatz werden am Anfang der nächsten Pos" &
    "ition im Langtext gespeichert."
        '
        'tsm_HT90_02
        '
        Me.tsm_HT90_02.CheckOnClick = True
        Me.tsm_HT90_02.Name = "tsm_HT90_02"
        Me.tsm_HT90_02.Size = New System.Drawing.Size(270, 22)
        Me.tsm_HT90_02.Text = "'Hinweis zu Position'"
        Me.tsm_HT90_02.ToolTipText = "Aktiviert: Die Texte nach diesem Schlüsselsatz werden am Anfang der nächsten Pos" &
    "ition im Langtext gespeichert."
        '
        'tsm_HT90_03
        '
        Me.tsm_HT90_03.CheckOnClick = True
        Me.tsm_HT90_03.Name = "tsm_HT90_03"
        Me.tsm_HT90_03.Size = New System.Drawing.Size(270, 22)
        Me.tsm_HT90_03.Text = "'Hinweis zur OZ'"
        Me.tsm_HT90_03.ToolTipText = "Aktiviert: Die Texte nach diesem Schlüsselsatz werden am Anfang der nächsten Pos" &
    "ition im Langtext gespeichert."
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(267, 6)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(260, 6)
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(247, 6)
        '
        'tsm_HT
        '
        Me.tsm_HT.CheckOnClick = True
        Me.tsm_HT.Name = "tsm_HT"
        Me.tsm_HT.Size = New System.Drawing.Size(250, 22)
        Me.tsm_HT.Text = "Hinweistexte-->Eigene Langtexte"
        Me.tsm_HT.ToolTipText = "Aktiviert: Die Hinweistexte [Satzart '20'] werden auch in den eigenen Langtext ü" &
    "bernommen."
        Me.tsm_HT.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(247, 6)
        Me.ToolStripSeparator1.Visible = False
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(250, 22)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_SA
        '
        Me.tsm_SA.CheckOnClick = True
        Me.tsm_SA.Name = "tsm_SA"
        Me.tsm_SA.Size = New System.Drawing.Size(250, 22)
        Me.tsm_SA.Text = "Speicheranimation anzeigen"
        Me.tsm_SA.ToolTipText = "Der Speichervorgang wird grafisch dargestellt"
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(250, 22)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(247, 6)
        '
        'tsm_XML_NEU
        '
        Me.tsm_XML_NEU.CheckOnClick = True
        Me.tsm_XML_NEU.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator39, Me.tsm_XML_NEU_oSTLBNR, Me.ToolStripSeparator40})
        Me.tsm_XML_NEU.Name = "tsm_XML_NEU"
        Me.tsm_XML_NEU.Size = New System.Drawing.Size(250, 22)
        Me.tsm_XML_NEU.Text = "XML Neue Version"
        Me.tsm_XML_NEU.Visible = False
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(263, 6)
        '
        'tsm_XML_NEU_oSTLBNR
        '
        Me.tsm_XML_NEU_oSTLBNR.CheckOnClick = True
        Me.tsm_XML_NEU_oSTLBNR.Name = "tsm_XML_NEU_oSTLBNR"
        Me.tsm_XML_NEU_oSTLBNR.Size = New System.Drawing.Size(266, 22)
        Me.tsm_XML_NEU_oSTLBNR.Text = "Ohne 'STLB' oder 'Katalognummern'"
        Me.tsm_XML_NEU_oSTLBNR.ToolTipText = "Aktiviert: Die in der X83 gespeicherten 'STLB-' oder 'Katalog-' Nummern werden n" &
    "icht in die Positionen übernommen."
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(263, 6)
        '
        'tsm_XML_ALT
        '
        Me.tsm_XML_ALT.CheckOnClick = True
        Me.tsm_XML_ALT.Name = "tsm_XML_ALT"
        Me.tsm_XML_ALT.Size = New System.Drawing.Size(250, 22)
        Me.tsm_XML_ALT.Text = "XML Alte Version"
        Me.tsm_XML_ALT.Visible = False
        '
        'tsm_XML
        '
        Me.tsm_XML.CheckOnClick = True
        Me.tsm_XML.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator32, Me.tsm_XML_LT, Me.ToolStripSeparator33})
        Me.tsm_XML.Name = "tsm_XML"
        Me.tsm_XML.Size = New System.Drawing.Size(250, 22)
        Me.tsm_XML.Text = "XML Neue Version (entfällt)"
        Me.tsm_XML.Visible = False
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(242, 6)
        '
        'tsm_XML_LT
        '
        Me.tsm_XML_LT.CheckOnClick = True
        Me.tsm_XML_LT.Name = "tsm_XML_LT"
        Me.tsm_XML_LT.Size = New System.Drawing.Size(245, 22)
        Me.tsm_XML_LT.Text = "Langtexttrennung = Leerzeichen"
        Me.tsm_XML_LT.ToolTipText = "Aktiviert: Die Langtexte werden statt mit 'Neuer Zeile' mit einem 'Leerzeichen' " &
    "getrennt."
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(242, 6)
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(247, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator27, Me.tsm_INFO, Me.ToolStripSeparator31, Me.tsm_FAVI, Me.ToolStripSeparator29})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem2.Text = "?"
        Me.ToolStripMenuItem2.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(138, 6)
        '
        'tsm_INFO
        '
        Me.tsm_INFO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator77, Me.tsm_INFO_I, Me.ToolStripSeparator78, Me.tsm_I_Valnolio, Me.ToolStripSeparator79, Me.tsm_I_Miberen, Me.tsm_I_Fenrivia, Me.ToolStripSeparator80, Me.tsm_I_Galdavel, Me.ToolStripSeparator81})
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(141, 22)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator77
        '
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.ToolStripSeparator77.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_INFO_I
        '
        Me.tsm_INFO_I.Image = My.Resources.Resources.about_16
        Me.tsm_INFO_I.Name = "tsm_INFO_I"
        Me.tsm_INFO_I.Size = New System.Drawing.Size(377, 22)
        Me.tsm_INFO_I.Text = "Programminformation"
        '
        'ToolStripSeparator78
        '
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_I_Valnolio
        '
        Me.tsm_I_Valnolio.Image = CType(resources.GetObject("tsm_I_Valnolio.Image"), System.Drawing.Image)
        Me.tsm_I_Valnolio.Name = "tsm_I_Valnolio"
        Me.tsm_I_Valnolio.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Valnolio.Text = "Systemhaus Beispiel · 01234 56 789 · www.systemhaus.example/"
        Me.tsm_I_Valnolio.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator79
        '
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_I_Miberen
        '
        Me.tsm_I_Miberen.Image = CType(resources.GetObject("tsm_I_Miberen.Image"), System.Drawing.Image)
        Me.tsm_I_Miberen.Name = "tsm_I_Miberen"
        Me.tsm_I_Miberen.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Miberen.Text = "M. Muster · 01234 567890 · BAR@entwicklung.example"
        Me.tsm_I_Miberen.ToolTipText = "Bauauftragsrechnung"
        '
        'tsm_I_Fenrivia
        '
        Me.tsm_I_Fenrivia.Image = CType(resources.GetObject("tsm_I_Fenrivia.Image"), System.Drawing.Image)
        Me.tsm_I_Fenrivia.Name = "tsm_I_Fenrivia"
        Me.tsm_I_Fenrivia.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Fenrivia.Text = "M. Beispiel · 01234 56789 · m_beispiel@systemhaus.example"
        Me.tsm_I_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        '
        'ToolStripSeparator80
        '
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.ToolStripSeparator80.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_I_Galdavel
        '
        Me.tsm_I_Galdavel.Image = CType(resources.GetObject("tsm_I_Galdavel.Image"), System.Drawing.Image)
        Me.tsm_I_Galdavel.Name = "tsm_I_Galdavel"
        Me.tsm_I_Galdavel.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Galdavel.Text = "U. Mustermann · 01234 5678901 · u_mustermann@systemhaus.example"
        Me.tsm_I_Galdavel.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator81
        '
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(374, 6)
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(138, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(141, 22)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(138, 6)
        '
        'cmnAnzeige
        '
        Me.cmnAnzeige.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLoeschen})
        Me.cmnAnzeige.Name = "cmnAnzeige"
        Me.cmnAnzeige.Size = New System.Drawing.Size(140, 26)
        '
        'tsmiLoeschen
        '
        Me.tsmiLoeschen.Name = "tsmiLoeschen"
        Me.tsmiLoeschen.Size = New System.Drawing.Size(139, 22)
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
        Me.F8.Location = New System.Drawing.Point(985, 762)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(200, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8:  Import"
        UltraToolTipInfo4.ToolTipText = "Die Positionen werden eingelesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo4)
        Me.F8.UseVisualStyleBackColor = False
        '
        'CB_VB
        '
        Me.CB_VB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_VB.iBSMerkmal01 = Nothing
        Me.CB_VB.iBSMerkmal02 = Nothing
        Me.CB_VB.Location = New System.Drawing.Point(5, 22)
        Me.CB_VB.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_VB.Name = "CB_VB"
        Me.CB_VB.Size = New System.Drawing.Size(200, 25)
        Me.CB_VB.TabIndex = 1
        Me.CB_VB.Text = "Mit Vorbemerkungen"
        UltraToolTipInfo5.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Vorbemerkungen we" &
    "rden eingelesen [Positionsverwaltung Index 0,1,...,9]"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VB, UltraToolTipInfo5)
        Me.CB_VB.UseVisualStyleBackColor = True
        '
        'CB_LT
        '
        Me.CB_LT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_LT.iBSMerkmal01 = Nothing
        Me.CB_LT.iBSMerkmal02 = Nothing
        Me.CB_LT.Location = New System.Drawing.Point(5, 50)
        Me.CB_LT.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_LT.Name = "CB_LT"
        Me.CB_LT.Size = New System.Drawing.Size(210, 25)
        Me.CB_LT.TabIndex = 2
        Me.CB_LT.Text = "Mit Langtexten -->"
        UltraToolTipInfo7.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Die Langtexte der" &
    " Stufen und Positionen werden eingelesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_LT, UltraToolTipInfo7)
        Me.CB_LT.UseVisualStyleBackColor = True
        '
        'CB_EPZ
        '
        Me.CB_EPZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EPZ.iBSMerkmal01 = Nothing
        Me.CB_EPZ.iBSMerkmal02 = Nothing
        Me.CB_EPZ.Location = New System.Drawing.Point(5, 81)
        Me.CB_EPZ.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EPZ.Name = "CB_EPZ"
        Me.CB_EPZ.Size = New System.Drawing.Size(362, 25)
        Me.CB_EPZ.TabIndex = 5
        Me.CB_EPZ.Text = "EP-->EP Ziel [Nur bei vorhandenen EP's]"
        UltraToolTipInfo8.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Vorhandene EP's w" &
    "erden in den <span style=""text-decoration:underline;"">Ziel-EP</span> [=Festpreis] e" &
    "ingelesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EPZ, UltraToolTipInfo8)
        Me.CB_EPZ.UseVisualStyleBackColor = True
        '
        'CB_EPF
        '
        Me.CB_EPF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EPF.iBSMerkmal01 = Nothing
        Me.CB_EPF.iBSMerkmal02 = Nothing
        Me.CB_EPF.Location = New System.Drawing.Point(5, 106)
        Me.CB_EPF.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EPF.Name = "CB_EPF"
        Me.CB_EPF.Size = New System.Drawing.Size(366, 25)
        Me.CB_EPF.TabIndex = 6
        Me.CB_EPF.Text = "EP-->EP Faktura [Nur bei vorhandenen EP's]"
        UltraToolTipInfo11.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> Vorhandene EP's werde" &
    "n in den <span style=""text-decoration:underline;"">EP Faktura</span> [für die Rechn" &
    "ungsschreibung] eingelesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EPF, UltraToolTipInfo11)
        Me.CB_EPF.UseVisualStyleBackColor = True
        '
        'B_GAEB
        '
        Me.B_GAEB.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_GAEB.Location = New System.Drawing.Point(0, 640)
        Me.B_GAEB.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GAEB.Name = "B_GAEB"
        Me.B_GAEB.Size = New System.Drawing.Size(173, 59)
        Me.B_GAEB.TabIndex = 300
        Me.B_GAEB.Text = "GAEB Datei aufrufen"
        Me.B_GAEB.Visible = False
        '
        'cnm218
        '
        Me.cnm218.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(153, 172)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = My.Resources.Resources.calc_32
        Me.cnm218_Rechner.Name = "cnm218_Rechner"
        Me.cnm218_Rechner.Size = New System.Drawing.Size(152, 26)
        Me.cnm218_Rechner.Text = "Rechner"
        '
        'cnm218_Editor
        '
        Me.cnm218_Editor.Name = "cnm218_Editor"
        Me.cnm218_Editor.Size = New System.Drawing.Size(152, 26)
        Me.cnm218_Editor.Text = "Editor"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(149, 6)
        '
        'cnm_CUT
        '
        Me.cnm_CUT.Image = My.Resources.Resources.cut_32
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(152, 26)
        Me.cnm_CUT.Text = "Ausschneiden"
        '
        'cnm_COPY
        '
        Me.cnm_COPY.Image = My.Resources.Resources.copy_32
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(152, 26)
        Me.cnm_COPY.Text = "Kopieren"
        '
        'cnm_PASTE
        '
        Me.cnm_PASTE.Image = My.Resources.Resources.docs_32
        Me.cnm_PASTE.Name = "cnm_PASTE"
        Me.cnm_PASTE.Size = New System.Drawing.Size(152, 26)
        Me.cnm_PASTE.Text = "Einfügen"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(149, 6)
        '
        'tsmFernwartung
        '
        Me.tsmFernwartung.Name = "tsmFernwartung"
        Me.tsmFernwartung.Size = New System.Drawing.Size(152, 26)
        Me.tsmFernwartung.Text = "Fernwartung"
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 1061)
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
        Me.F7.Location = New System.Drawing.Point(785, 762)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(200, 25)
        Me.F7.TabIndex = 101
        Me.F7.Text = "F7: Ende"
        '
        'PB_OZ
        '
        Me.PB_OZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PB_OZ.BackColor = System.Drawing.Color.Silver
        Me.PB_OZ.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PB_OZ.Location = New System.Drawing.Point(7, 762)
        Me.PB_OZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PB_OZ.Name = "PB_OZ"
        Me.PB_OZ.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PB_OZ.Size = New System.Drawing.Size(250, 25)
        Me.PB_OZ.Step = 1
        Me.PB_OZ.TabIndex = 294
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(0, 52)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1195, 703)
        Me.Panel1.TabIndex = 295
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Location = New System.Drawing.Point(3, 0)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.RTF_TEXTE)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.PB)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.TV_XML)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.RTB_VB)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.RichTextBox)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.DTANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.TextEditor1)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_RTF)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_84)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_83)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.B_GAEB)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1188, 703)
        Me.SPLITTER_VER.SplitterDistance = 790
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 284
        '
        'RTF_TEXTE
        '
        Me.RTF_TEXTE.Location = New System.Drawing.Point(130, 71)
        Me.RTF_TEXTE.Name = "RTF_TEXTE"
        Me.RTF_TEXTE.ParentComponent = Me.LL_RTFTexte
        Me.RTF_TEXTE.Size = New System.Drawing.Size(201, 235)
        Me.RTF_TEXTE.TabIndex = 303
        Me.RTF_TEXTE.Text = "RTF_TEXTE"
        Me.RTF_TEXTE.Visible = False
        '
        'LL_RTFTexte
        '
        Me.LL_RTFTexte.AutoPrinterSettingsStream = Nothing
        Me.LL_RTFTexte.AutoProjectStream = Nothing
        Me.LL_RTFTexte.DataBindingMode = CType(3, combit.Reporting.DataBindingMode)
        Me.LL_RTFTexte.DrilldownAvailable = True
        Me.LL_RTFTexte.EMFResolution = 100
        Me.LL_RTFTexte.FileRepository = Nothing
        Me.LL_RTFTexte.GenericMaximumRecordCount = -1
        Me.LL_RTFTexte.LockNextChar = 8288
        Me.LL_RTFTexte.MaxRTFVersion = 65280
        Me.LL_RTFTexte.PhantomSpace = 8203
        Me.LL_RTFTexte.PreviewControl = Nothing
        Me.LL_RTFTexte.Printerless = False
        Me.LL_RTFTexte.Unit = CType(5, combit.Reporting.LlUnits)
        Me.LL_RTFTexte.UseHardwareCopiesForLabels = False
        Me.LL_RTFTexte.UseTableSchemaForDesignMode = False
        '
        'PB
        '
        Me.PB.Location = New System.Drawing.Point(396, 123)
        Me.PB.Name = "PB"
        Me.PB.Size = New System.Drawing.Size(242, 129)
        Me.PB.TabIndex = 301
        Me.PB.TabStop = False
        Me.PB.Visible = False
        '
        'TV_XML
        '
        Me.TV_XML.Location = New System.Drawing.Point(607, 292)
        Me.TV_XML.Name = "TV_XML"
        Me.TV_XML.Size = New System.Drawing.Size(133, 109)
        Me.TV_XML.TabIndex = 300
        Me.TV_XML.Visible = False
        '
        'RTB_VB
        '
        Me.RTB_VB.Location = New System.Drawing.Point(607, 541)
        Me.RTB_VB.Name = "RTB_VB"
        Me.RTB_VB.Size = New System.Drawing.Size(100, 96)
        Me.RTB_VB.TabIndex = 298
        Me.RTB_VB.Text = ""
        Me.RTB_VB.Visible = False
        '
        'RichTextBox
        '
        Me.RichTextBox.Location = New System.Drawing.Point(607, 418)
        Me.RichTextBox.Name = "RichTextBox"
        Me.RichTextBox.Size = New System.Drawing.Size(100, 96)
        Me.RichTextBox.TabIndex = 297
        Me.RichTextBox.Text = ""
        Me.RichTextBox.Visible = False
        '
        'DTANZ
        '
        Me.DTANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DTANZ.DisplayLayout.Appearance = Appearance15
        Me.DTANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DTANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.DTANZ.DisplayLayout.GroupByBox.Appearance = Appearance16
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DTANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance17
        Me.DTANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DTANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.DTANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DTANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DTANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Appearance29.BackColor = System.Drawing.SystemColors.Highlight
        Appearance29.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DTANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance29
        Me.DTANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DTANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Me.DTANZ.DisplayLayout.Override.CardAreaAppearance = Appearance20
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DTANZ.DisplayLayout.Override.CellAppearance = Appearance21
        Me.DTANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DTANZ.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.DTANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance23.TextHAlignAsString = "Left"
        Me.DTANZ.DisplayLayout.Override.HeaderAppearance = Appearance23
        Me.DTANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DTANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Me.DTANZ.DisplayLayout.Override.RowAppearance = Appearance24
        Me.DTANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DTANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.DTANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DTANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DTANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DTANZ.iBSHilfe_Einsprung = Nothing
        Me.DTANZ.iBSMerkmal01 = Nothing
        Me.DTANZ.iBSMerkmal02 = Nothing
        Me.DTANZ.Location = New System.Drawing.Point(0, 0)
        Me.DTANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.DTANZ.Name = "DTANZ"
        Me.DTANZ.Size = New System.Drawing.Size(788, 699)
        Me.DTANZ.TabIndex = 284
        '
        'TextEditor1
        '
        Me.TextEditor1.AcceptsReturn = True
        Me.TextEditor1.AutoSize = False
        Me.TextEditor1.iBSAutoSelect = True
        Me.TextEditor1.iBSFNr = CType(0, Short)
        Me.TextEditor1.iBSMerkmal01 = Nothing
        Me.TextEditor1.iBSMerkmal02 = Nothing
        Me.TextEditor1.iBSPruefStatus = Nothing
        Me.TextEditor1.iBSSMOD_ok = False
        Me.TextEditor1.Location = New System.Drawing.Point(226, 276)
        Me.TextEditor1.Margin = New System.Windows.Forms.Padding(4)
        Me.TextEditor1.MaxLength = 1000000
        Me.TextEditor1.Multiline = True
        Me.TextEditor1.Name = "TextEditor1"
        Me.TextEditor1.ReadOnly = True
        Me.TextEditor1.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextEditor1.ShowInkButton = Infragistics.Win.ShowInkButton.Never
        Me.TextEditor1.Size = New System.Drawing.Size(100, 21)
        Me.TextEditor1.TabIndex = 875
        UltraToolTipInfo21.ToolTipTextFormatted = "Klicken Sie auf den Kurz- oder Langtext um den Text anzuzeigen.<br/>Klicken Sie auf" &
    " z.B. die Menge um die Textanzeige wieder zu entfernen.<br/>" &
    ""
        Me.UTOOLTIP.SetUltraToolTip(Me.TextEditor1, UltraToolTipInfo21)
        Me.TextEditor1.Visible = False
        '
        'GB_RTF
        '
        Me.GB_RTF.Controls.Add(Me.CB_RTF_09)
        Me.GB_RTF.Controls.Add(Me.CB_RTF_COURIER)
        Me.GB_RTF.Controls.Add(Me.CB_RTF_12)
        Me.GB_RTF.Controls.Add(Me.CB_RTF_11)
        Me.GB_RTF.Controls.Add(Me.CB_RTF_10)
        Me.GB_RTF.Controls.Add(Me.GroupBox1)
        Me.GB_RTF.iBSHilfe_Einsprung = Nothing
        Me.GB_RTF.iBSMerkmal01 = Nothing
        Me.GB_RTF.iBSMerkmal02 = Nothing
        Me.GB_RTF.Location = New System.Drawing.Point(6, 531)
        Me.GB_RTF.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_RTF.Name = "GB_RTF"
        Me.GB_RTF.Size = New System.Drawing.Size(379, 106)
        Me.GB_RTF.TabIndex = 374
        Me.GB_RTF.Text = "Standardlangtext-->RTF"
        '
        'CB_RTF_09
        '
        Me.CB_RTF_09.iBSMerkmal01 = Nothing
        Me.CB_RTF_09.iBSMerkmal02 = Nothing
        Me.CB_RTF_09.Location = New System.Drawing.Point(25, 17)
        Me.CB_RTF_09.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_RTF_09.Name = "CB_RTF_09"
        Me.CB_RTF_09.Size = New System.Drawing.Size(100, 25)
        Me.CB_RTF_09.TabIndex = 824
        Me.CB_RTF_09.Text = "9 cpi"
        UltraToolTipInfo19.ToolTipText = "Aktiviert: Langtexte werden mit 9 cpi in RTF Textverarbeitung eingelesen."
        UltraToolTipInfo19.ToolTipTitle = "RTF"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_RTF_09, UltraToolTipInfo19)
        Me.CB_RTF_09.UseVisualStyleBackColor = True
        '
        'CB_RTF_COURIER
        '
        Me.CB_RTF_COURIER.iBSMerkmal01 = Nothing
        Me.CB_RTF_COURIER.iBSMerkmal02 = Nothing
        Me.CB_RTF_COURIER.Location = New System.Drawing.Point(25, 74)
        Me.CB_RTF_COURIER.Name = "CB_RTF_COURIER"
        Me.CB_RTF_COURIER.Size = New System.Drawing.Size(110, 30)
        Me.CB_RTF_COURIER.TabIndex = 823
        Me.CB_RTF_COURIER.Text = "Courier New"
        UltraToolTipInfo20.ToolTipText = "Aktiviert: Beim Einlesen von GAEB RTF Langtexten wird 'Arial' auf 'Courier New' " &
    "umgesetzt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_RTF_COURIER, UltraToolTipInfo20)
        Me.CB_RTF_COURIER.UseVisualStyleBackColor = True
        '
        'CB_RTF_12
        '
        Me.CB_RTF_12.iBSMerkmal01 = Nothing
        Me.CB_RTF_12.iBSMerkmal02 = Nothing
        Me.CB_RTF_12.Location = New System.Drawing.Point(214, 42)
        Me.CB_RTF_12.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_RTF_12.Name = "CB_RTF_12"
        Me.CB_RTF_12.Size = New System.Drawing.Size(82, 25)
        Me.CB_RTF_12.TabIndex = 304
        Me.CB_RTF_12.Text = "12 cpi"
        UltraToolTipInfo17.ToolTipText = "Aktiviert: Langtexte werden mit 12 cpi in RTF Textverarbeitung eingelesen."
        UltraToolTipInfo17.ToolTipTitle = "RTF"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_RTF_12, UltraToolTipInfo17)
        Me.CB_RTF_12.UseVisualStyleBackColor = True
        '
        'CB_RTF_11
        '
        Me.CB_RTF_11.iBSMerkmal01 = Nothing
        Me.CB_RTF_11.iBSMerkmal02 = Nothing
        Me.CB_RTF_11.Location = New System.Drawing.Point(214, 17)
        Me.CB_RTF_11.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_RTF_11.Name = "CB_RTF_11"
        Me.CB_RTF_11.Size = New System.Drawing.Size(100, 25)
        Me.CB_RTF_11.TabIndex = 303
        Me.CB_RTF_11.Text = "11 cpi"
        UltraToolTipInfo18.ToolTipText = "Aktiviert: Langtexte werden mit 11 cpi in RTF Textverarbeitung  eingelesen."
        UltraToolTipInfo18.ToolTipTitle = "RTF"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_RTF_11, UltraToolTipInfo18)
        Me.CB_RTF_11.UseVisualStyleBackColor = True
        '
        'CB_RTF_10
        '
        Me.CB_RTF_10.iBSMerkmal01 = Nothing
        Me.CB_RTF_10.iBSMerkmal02 = Nothing
        Me.CB_RTF_10.Location = New System.Drawing.Point(25, 42)
        Me.CB_RTF_10.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_RTF_10.Name = "CB_RTF_10"
        Me.CB_RTF_10.Size = New System.Drawing.Size(100, 25)
        Me.CB_RTF_10.TabIndex = 302
        Me.CB_RTF_10.Text = "10 cpi"
        UltraToolTipInfo16.ToolTipText = "Aktiviert: Langtexte werden mit 10 cpi in RTF Textverarbeitung eingelesen."
        UltraToolTipInfo16.ToolTipTitle = "RTF"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_RTF_10, UltraToolTipInfo16)
        Me.CB_RTF_10.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(5, 549)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(366, 2)
        Me.GroupBox1.TabIndex = 301
        Me.GroupBox1.TabStop = False
        '
        'GB_84
        '
        Me.GB_84.Controls.Add(Me.B_KA)
        Me.GB_84.Controls.Add(Me.H_BIETER)
        Me.GB_84.Controls.Add(Me.B_BIETER)
        Me.GB_84.Controls.Add(Me.DD_GEW)
        Me.GB_84.Controls.Add(Me.CB_84_GOZ)
        Me.GB_84.Controls.Add(Me.GroupBox5)
        Me.GB_84.Controls.Add(Me.IBSLabel1)
        Me.GB_84.Controls.Add(Me.UE_TEXT)
        Me.GB_84.Controls.Add(Me.DD_KA)
        Me.GB_84.Controls.Add(Me.CB_84_TL)
        Me.GB_84.Controls.Add(Me.GroupBox4)
        Me.GB_84.Controls.Add(Me.CB_84_EPF)
        Me.GB_84.Controls.Add(Me.CB_84_EPZ)
        Me.GB_84.iBSHilfe_Einsprung = Nothing
        Me.GB_84.iBSMerkmal01 = Nothing
        Me.GB_84.iBSMerkmal02 = Nothing
        Me.GB_84.Location = New System.Drawing.Point(6, 292)
        Me.GB_84.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_84.Name = "GB_84"
        Me.GB_84.Size = New System.Drawing.Size(379, 236)
        Me.GB_84.TabIndex = 373
        Me.GB_84.Text = "DA84 [Preise einlesen]"
        '
        'B_KA
        '
        Me.B_KA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_KA.Image = My.Resources.Resources.foldr_16
        Me.B_KA.Location = New System.Drawing.Point(340, 50)
        Me.B_KA.Name = "B_KA"
        Me.B_KA.Size = New System.Drawing.Size(27, 25)
        Me.B_KA.TabIndex = 874
        Me.B_KA.TabStop = False
        UltraToolTipInfo15.ToolTipTextFormatted = "Aufrufen der Projektkostenartenverwaltung."
        UltraToolTipInfo15.ToolTipTitle = "Stammdaten"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_KA, UltraToolTipInfo15)
        Me.B_KA.UseVisualStyleBackColor = True
        '
        'H_BIETER
        '
        Me.H_BIETER.AutoSize = False
        Me.H_BIETER.iBSAutoSelect = True
        Me.H_BIETER.iBSFNr = CType(0, Short)
        Me.H_BIETER.iBSMerkmal01 = Nothing
        Me.H_BIETER.iBSMerkmal02 = Nothing
        Me.H_BIETER.iBSPruefStatus = Nothing
        Me.H_BIETER.iBSSMOD_ok = False
        Me.H_BIETER.Location = New System.Drawing.Point(5, 197)
        Me.H_BIETER.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BIETER.MaxLength = 50
        Me.H_BIETER.Name = "H_BIETER"
        Me.H_BIETER.ReadOnly = True
        Me.H_BIETER.Size = New System.Drawing.Size(360, 25)
        Me.H_BIETER.TabIndex = 873
        Me.H_BIETER.WordWrap = False
        '
        'B_BIETER
        '
        Me.B_BIETER.Image = CType(resources.GetObject("B_BIETER.Image"), System.Drawing.Image)
        Me.B_BIETER.Location = New System.Drawing.Point(330, 172)
        Me.B_BIETER.Margin = New System.Windows.Forms.Padding(4)
        Me.B_BIETER.Name = "B_BIETER"
        Me.B_BIETER.Size = New System.Drawing.Size(36, 25)
        Me.B_BIETER.TabIndex = 872
        UltraToolTipInfo14.ToolTipText = "Bieter hinzufügen"
        UltraToolTipInfo14.ToolTipTitle = "Adressverwaltung"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BIETER, UltraToolTipInfo14)
        Me.B_BIETER.UseVisualStyleBackColor = True
        '
        'DD_GEW
        '
        Me.DD_GEW.FormattingEnabled = True
        Me.DD_GEW.Location = New System.Drawing.Point(5, 173)
        Me.DD_GEW.MaxLength = 255
        Me.DD_GEW.Name = "DD_GEW"
        Me.DD_GEW.Size = New System.Drawing.Size(316, 21)
        Me.DD_GEW.TabIndex = 871
        '
        'CB_84_GOZ
        '
        Me.CB_84_GOZ.iBSMerkmal01 = Nothing
        Me.CB_84_GOZ.iBSMerkmal02 = Nothing
        Me.CB_84_GOZ.Location = New System.Drawing.Point(5, 148)
        Me.CB_84_GOZ.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_84_GOZ.Name = "CB_84_GOZ"
        Me.CB_84_GOZ.Size = New System.Drawing.Size(208, 25)
        Me.CB_84_GOZ.TabIndex = 307
        Me.CB_84_GOZ.Text = "EP-->Gewerk und Bieter"
        Me.CB_84_GOZ.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(6, 142)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(366, 2)
        Me.GroupBox5.TabIndex = 306
        Me.GroupBox5.TabStop = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(9, 78)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(360, 25)
        Me.IBSLabel1.TabIndex = 305
        Me.IBSLabel1.Text = "Übergabetext der TL"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'UE_TEXT
        '
        Me.UE_TEXT.AutoSize = False
        Me.UE_TEXT.iBSAutoSelect = True
        Me.UE_TEXT.iBSFNr = CType(0, Short)
        Me.UE_TEXT.iBSMerkmal01 = Nothing
        Me.UE_TEXT.iBSMerkmal02 = Nothing
        Me.UE_TEXT.iBSPruefStatus = Nothing
        Me.UE_TEXT.iBSSMOD_ok = False
        Me.UE_TEXT.Location = New System.Drawing.Point(9, 108)
        Me.UE_TEXT.Margin = New System.Windows.Forms.Padding(4)
        Me.UE_TEXT.MaxLength = 80
        Me.UE_TEXT.Name = "UE_TEXT"
        Me.UE_TEXT.Size = New System.Drawing.Size(357, 25)
        Me.UE_TEXT.TabIndex = 64
        UltraToolTipInfo13.ToolTipText = "Übergabetext bei Teilleistungen z.B. Name des Bieters"
        Me.UTOOLTIP.SetUltraToolTip(Me.UE_TEXT, UltraToolTipInfo13)
        Me.UE_TEXT.WordWrap = False
        '
        'DD_KA
        '
        Me.DD_KA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance13.FontData.BoldAsString = "True"
        Appearance13.ForeColor = System.Drawing.Color.Blue
        Me.DD_KA.Appearance = Appearance13
        Me.DD_KA.AutoSize = False
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA.DisplayLayout.Appearance = Appearance12
        Me.DD_KA.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance11.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.GroupByBox.Appearance = Appearance11
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance10
        Me.DD_KA.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance9.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance9.BackColor2 = System.Drawing.SystemColors.Control
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.PromptAppearance = Appearance9
        Me.DD_KA.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA.DisplayLayout.MaxRowScrollRegions = 1
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA.DisplayLayout.Override.ActiveCellAppearance = Appearance8
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.DD_KA.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.CardAreaAppearance = Appearance6
        Appearance5.BorderColor = System.Drawing.Color.Silver
        Appearance5.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA.DisplayLayout.Override.CellAppearance = Appearance5
        Me.DD_KA.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KA.DisplayLayout.Override.CellPadding = 0
        Appearance4.BackColor = System.Drawing.SystemColors.Control
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.GroupByRowAppearance = Appearance4
        Appearance3.TextHAlignAsString = "Left"
        Me.DD_KA.DisplayLayout.Override.HeaderAppearance = Appearance3
        Me.DD_KA.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA.DisplayLayout.Override.RowAppearance = Appearance2
        Me.DD_KA.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA.DisplayLayout.Override.TemplateAddRowAppearance = Appearance1
        Me.DD_KA.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA.iBSMerkmal01 = Nothing
        Me.DD_KA.iBSMerkmal02 = Nothing
        Me.DD_KA.Location = New System.Drawing.Point(190, 50)
        Me.DD_KA.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KA.Name = "DD_KA"
        Me.DD_KA.Size = New System.Drawing.Size(150, 25)
        Me.DD_KA.TabIndex = 63
        UltraToolTipInfo22.ToolTipTextFormatted = "Aktiviert: Die EP's werden in die Teilleistung '99' der gewählten Kostenart einge" &
    "lesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_KA, UltraToolTipInfo22)
        '
        'CB_84_TL
        '
        Me.CB_84_TL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_84_TL.iBSMerkmal01 = Nothing
        Me.CB_84_TL.iBSMerkmal02 = Nothing
        Me.CB_84_TL.Location = New System.Drawing.Point(6, 50)
        Me.CB_84_TL.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_84_TL.Name = "CB_84_TL"
        Me.CB_84_TL.Size = New System.Drawing.Size(184, 25)
        Me.CB_84_TL.TabIndex = 62
        Me.CB_84_TL.Text = "EP-->Teilleistung [99]"
        UltraToolTipInfo6.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> Die EP's werden in die" &
    " Teilleistung <span style=""text-decoration:underline;"">99</span> der ausgewählten K" &
    "ostenart eingelesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_84_TL, UltraToolTipInfo6)
        Me.CB_84_TL.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Location = New System.Drawing.Point(5, 549)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(366, 2)
        Me.GroupBox4.TabIndex = 301
        Me.GroupBox4.TabStop = False
        '
        'CB_84_EPF
        '
        Me.CB_84_EPF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_84_EPF.iBSMerkmal01 = Nothing
        Me.CB_84_EPF.iBSMerkmal02 = Nothing
        Me.CB_84_EPF.Location = New System.Drawing.Point(189, 25)
        Me.CB_84_EPF.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_84_EPF.Name = "CB_84_EPF"
        Me.CB_84_EPF.Size = New System.Drawing.Size(180, 25)
        Me.CB_84_EPF.TabIndex = 61
        Me.CB_84_EPF.Text = "EP-->EP Faktura"
        UltraToolTipInfo9.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> Der EP wird in den <sp" &
    "an style=""text-decoration:underline;"">EP Faktura</span> [für die Rechnungsschreib" &
    "ung] eingelesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_84_EPF, UltraToolTipInfo9)
        Me.CB_84_EPF.UseVisualStyleBackColor = True
        '
        'CB_84_EPZ
        '
        Me.CB_84_EPZ.iBSMerkmal01 = Nothing
        Me.CB_84_EPZ.iBSMerkmal02 = Nothing
        Me.CB_84_EPZ.Location = New System.Drawing.Point(5, 25)
        Me.CB_84_EPZ.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_84_EPZ.Name = "CB_84_EPZ"
        Me.CB_84_EPZ.Size = New System.Drawing.Size(180, 25)
        Me.CB_84_EPZ.TabIndex = 60
        Me.CB_84_EPZ.Text = "EP-->EP Ziel"
        UltraToolTipInfo10.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> Der EP wird in den <sp" &
    "an style=""text-decoration:underline;"">Ziel-EP</span> [=Festpreis] eingelesen"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_84_EPZ, UltraToolTipInfo10)
        Me.CB_84_EPZ.UseVisualStyleBackColor = True
        '
        'GB_83
        '
        Me.GB_83.Controls.Add(Me.CB_GR)
        Me.GB_83.Controls.Add(Me.B_KN)
        Me.GB_83.Controls.Add(Me.CB_RTF)
        Me.GB_83.Controls.Add(Me.DD_KN)
        Me.GB_83.Controls.Add(Me.CB_META_5)
        Me.GB_83.Controls.Add(Me.CB_TL)
        Me.GB_83.Controls.Add(Me.CB_META_4)
        Me.GB_83.Controls.Add(Me.RTF_BOX)
        Me.GB_83.Controls.Add(Me.CB_META_3)
        Me.GB_83.Controls.Add(Me.PART)
        Me.GB_83.Controls.Add(Me.CB_META_1)
        Me.GB_83.Controls.Add(Me.GroupBox3)
        Me.GB_83.Controls.Add(Me.GroupBox2)
        Me.GB_83.Controls.Add(Me.B_META)
        Me.GB_83.Controls.Add(Me.CB_META_2)
        Me.GB_83.Controls.Add(Me.META_KT)
        Me.GB_83.Controls.Add(Me.META_ST)
        Me.GB_83.Controls.Add(Me.META_Label)
        Me.GB_83.Controls.Add(Me.CB_LT_FO)
        Me.GB_83.Controls.Add(Me.CB_EPF)
        Me.GB_83.Controls.Add(Me.CB_EPZ)
        Me.GB_83.Controls.Add(Me.CB_LT)
        Me.GB_83.Controls.Add(Me.CB_VB)
        Me.GB_83.iBSHilfe_Einsprung = Nothing
        Me.GB_83.iBSMerkmal01 = Nothing
        Me.GB_83.iBSMerkmal02 = Nothing
        Me.GB_83.Location = New System.Drawing.Point(5, 4)
        Me.GB_83.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_83.Name = "GB_83"
        Me.GB_83.Size = New System.Drawing.Size(379, 273)
        Me.GB_83.TabIndex = 372
        Me.GB_83.Text = "GAEB 81,83,85,86 [LV einlesen]"
        '
        'CB_GR
        '
        Me.CB_GR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_GR.iBSMerkmal01 = Nothing
        Me.CB_GR.iBSMerkmal02 = Nothing
        Me.CB_GR.Location = New System.Drawing.Point(215, 22)
        Me.CB_GR.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_GR.Name = "CB_GR"
        Me.CB_GR.Size = New System.Drawing.Size(150, 25)
        Me.CB_GR.TabIndex = 878
        Me.CB_GR.Text = "Mit Grafiken"
        UltraToolTipInfo12.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Grafiken werden ei" &
    "ngelesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_GR, UltraToolTipInfo12)
        Me.CB_GR.UseVisualStyleBackColor = True
        '
        'B_KN
        '
        Me.B_KN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_KN.Image = My.Resources.Resources.foldr_16
        Me.B_KN.Location = New System.Drawing.Point(340, 131)
        Me.B_KN.Name = "B_KN"
        Me.B_KN.Size = New System.Drawing.Size(27, 25)
        Me.B_KN.TabIndex = 877
        Me.B_KN.TabStop = False
        UltraToolTipInfo1.ToolTipTextFormatted = "Aufrufen der Projektkostenartenverwaltung."
        UltraToolTipInfo1.ToolTipTitle = "Stammdaten"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_KN, UltraToolTipInfo1)
        Me.B_KN.UseVisualStyleBackColor = True
        '
        'CB_RTF
        '
        Me.CB_RTF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_RTF.iBSMerkmal01 = Nothing
        Me.CB_RTF.iBSMerkmal02 = Nothing
        Me.CB_RTF.Location = New System.Drawing.Point(321, 50)
        Me.CB_RTF.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_RTF.Name = "CB_RTF"
        Me.CB_RTF.Size = New System.Drawing.Size(57, 25)
        Me.CB_RTF.TabIndex = 823
        Me.CB_RTF.Text = "RTF"
        UltraToolTipInfo23.ToolTipText = "Aktiviert: Die RTF Langtexte werden deformatiert."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_RTF, UltraToolTipInfo23)
        Me.CB_RTF.UseVisualStyleBackColor = True
        '
        'DD_KN
        '
        Me.DD_KN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance27.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance27.FontData.BoldAsString = "True"
        Appearance27.ForeColor = System.Drawing.Color.Blue
        Me.DD_KN.Appearance = Appearance27
        Me.DD_KN.AutoSize = False
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KN.DisplayLayout.Appearance = Appearance26
        Me.DD_KN.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance25.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance25.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KN.DisplayLayout.GroupByBox.Appearance = Appearance25
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KN.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance28
        Me.DD_KN.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance30.BackColor2 = System.Drawing.SystemColors.Control
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KN.DisplayLayout.GroupByBox.PromptAppearance = Appearance30
        Me.DD_KN.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KN.DisplayLayout.MaxRowScrollRegions = 1
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KN.DisplayLayout.Override.ActiveCellAppearance = Appearance31
        Appearance32.BackColor = System.Drawing.SystemColors.Highlight
        Appearance32.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KN.DisplayLayout.Override.ActiveRowAppearance = Appearance32
        Me.DD_KN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KN.DisplayLayout.Override.CardAreaAppearance = Appearance33
        Appearance34.BorderColor = System.Drawing.Color.Silver
        Appearance34.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KN.DisplayLayout.Override.CellAppearance = Appearance34
        Me.DD_KN.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KN.DisplayLayout.Override.CellPadding = 0
        Appearance35.BackColor = System.Drawing.SystemColors.Control
        Appearance35.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance35.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance35.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KN.DisplayLayout.Override.GroupByRowAppearance = Appearance35
        Appearance37.TextHAlignAsString = "Left"
        Me.DD_KN.DisplayLayout.Override.HeaderAppearance = Appearance37
        Me.DD_KN.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KN.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.Color.Silver
        Me.DD_KN.DisplayLayout.Override.RowAppearance = Appearance38
        Me.DD_KN.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KN.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.DD_KN.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KN.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KN.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KN.iBSMerkmal01 = Nothing
        Me.DD_KN.iBSMerkmal02 = Nothing
        Me.DD_KN.Location = New System.Drawing.Point(190, 131)
        Me.DD_KN.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KN.Name = "DD_KN"
        Me.DD_KN.Size = New System.Drawing.Size(150, 25)
        Me.DD_KN.TabIndex = 876
        UltraToolTipInfo29.ToolTipText = "In diese Kostenart wird der eingelesene EP übernommen"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_KN, UltraToolTipInfo29)
        '
        'CB_META_5
        '
        Me.CB_META_5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_META_5.iBSMerkmal01 = Nothing
        Me.CB_META_5.iBSMerkmal02 = Nothing
        Me.CB_META_5.Location = New System.Drawing.Point(178, 226)
        Me.CB_META_5.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_META_5.Name = "CB_META_5"
        Me.CB_META_5.Size = New System.Drawing.Size(43, 25)
        Me.CB_META_5.TabIndex = 306
        Me.CB_META_5.Text = "5"
        UltraToolTipInfo25.ToolTipText = "Aktiviert: Die eingegebene Metastufe wird an Stufe 5 gesetzt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_META_5, UltraToolTipInfo25)
        Me.CB_META_5.UseVisualStyleBackColor = True
        '
        'CB_TL
        '
        Me.CB_TL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_TL.iBSMerkmal01 = Nothing
        Me.CB_TL.iBSMerkmal02 = Nothing
        Me.CB_TL.Location = New System.Drawing.Point(6, 131)
        Me.CB_TL.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_TL.Name = "CB_TL"
        Me.CB_TL.Size = New System.Drawing.Size(184, 25)
        Me.CB_TL.TabIndex = 875
        Me.CB_TL.Text = "EP-->Teilleistung [99]"
        UltraToolTipInfo2.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> Die EP's werden in die" &
    " Teilleistung <span style=""text-decoration:underline;"">99</span> der ausgewählten K" &
    "ostenart eingelesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_TL, UltraToolTipInfo2)
        Me.CB_TL.UseVisualStyleBackColor = True
        '
        'CB_META_4
        '
        Me.CB_META_4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_META_4.iBSMerkmal01 = Nothing
        Me.CB_META_4.iBSMerkmal02 = Nothing
        Me.CB_META_4.Location = New System.Drawing.Point(135, 226)
        Me.CB_META_4.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_META_4.Name = "CB_META_4"
        Me.CB_META_4.Size = New System.Drawing.Size(43, 25)
        Me.CB_META_4.TabIndex = 305
        Me.CB_META_4.Text = "4"
        UltraToolTipInfo24.ToolTipText = "Aktiviert: Die eingegebene Metastufe wird an Stufe 4 gesetzt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_META_4, UltraToolTipInfo24)
        Me.CB_META_4.UseVisualStyleBackColor = True
        '
        'RTF_BOX
        '
        Me.RTF_BOX.Location = New System.Drawing.Point(215, 172)
        Me.RTF_BOX.Name = "RTF_BOX"
        Me.RTF_BOX.Size = New System.Drawing.Size(100, 25)
        Me.RTF_BOX.TabIndex = 822
        Me.RTF_BOX.Text = ""
        Me.RTF_BOX.Visible = False
        '
        'CB_META_3
        '
        Me.CB_META_3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_META_3.iBSMerkmal01 = Nothing
        Me.CB_META_3.iBSMerkmal02 = Nothing
        Me.CB_META_3.Location = New System.Drawing.Point(92, 226)
        Me.CB_META_3.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_META_3.Name = "CB_META_3"
        Me.CB_META_3.Size = New System.Drawing.Size(43, 25)
        Me.CB_META_3.TabIndex = 304
        Me.CB_META_3.Text = "3"
        UltraToolTipInfo3.ToolTipText = "Aktiviert: Die eingegebene Metastufe wird an Stufe 3 gesetzt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_META_3, UltraToolTipInfo3)
        Me.CB_META_3.UseVisualStyleBackColor = True
        '
        'PART
        '
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PART.DisplayLayout.Appearance = Appearance39
        Me.PART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance40.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance40.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance40.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.GroupByBox.Appearance = Appearance40
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance41
        Me.PART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance42.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance42.BackColor2 = System.Drawing.SystemColors.Control
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.PromptAppearance = Appearance42
        Me.PART.DisplayLayout.MaxColScrollRegions = 1
        Me.PART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PART.DisplayLayout.Override.ActiveCellAppearance = Appearance43
        Appearance44.BackColor = System.Drawing.SystemColors.Highlight
        Appearance44.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PART.DisplayLayout.Override.ActiveRowAppearance = Appearance44
        Me.PART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.CardAreaAppearance = Appearance45
        Appearance46.BorderColor = System.Drawing.Color.Silver
        Appearance46.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PART.DisplayLayout.Override.CellAppearance = Appearance46
        Me.PART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PART.DisplayLayout.Override.CellPadding = 0
        Appearance47.BackColor = System.Drawing.SystemColors.Control
        Appearance47.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance47.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance47.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.GroupByRowAppearance = Appearance47
        Appearance49.TextHAlignAsString = "Left"
        Me.PART.DisplayLayout.Override.HeaderAppearance = Appearance49
        Me.PART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Me.PART.DisplayLayout.Override.RowAppearance = Appearance50
        Me.PART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance48
        Me.PART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PART.iBSMerkmal01 = Nothing
        Me.PART.iBSMerkmal02 = Nothing
        Me.PART.Location = New System.Drawing.Point(50, 248)
        Me.PART.Margin = New System.Windows.Forms.Padding(4)
        Me.PART.Name = "PART"
        Me.PART.Size = New System.Drawing.Size(85, 22)
        Me.PART.TabIndex = 821
        Me.PART.Visible = False
        '
        'CB_META_1
        '
        Me.CB_META_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_META_1.iBSMerkmal01 = Nothing
        Me.CB_META_1.iBSMerkmal02 = Nothing
        Me.CB_META_1.Location = New System.Drawing.Point(6, 226)
        Me.CB_META_1.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_META_1.Name = "CB_META_1"
        Me.CB_META_1.Size = New System.Drawing.Size(43, 25)
        Me.CB_META_1.TabIndex = 303
        Me.CB_META_1.Text = "1"
        UltraToolTipInfo44.ToolTipText = "Aktiviert: Die eingegebene Metastufe wird an Stufe 1 gesetzt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_META_1, UltraToolTipInfo44)
        Me.CB_META_1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(6, 165)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(366, 2)
        Me.GroupBox3.TabIndex = 302
        Me.GroupBox3.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(5, 549)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(366, 2)
        Me.GroupBox2.TabIndex = 301
        Me.GroupBox2.TabStop = False
        '
        'B_META
        '
        Me.B_META.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_META.Image = My.Resources.Resources.forwd_24
        Me.B_META.Location = New System.Drawing.Point(267, 226)
        Me.B_META.Name = "B_META"
        Me.B_META.Size = New System.Drawing.Size(100, 25)
        Me.B_META.TabIndex = 50
        UltraToolTipInfo40.ToolTipText = "Die eingegebene Metastufe wird in die markierten Positionen übernommen!"
        UltraToolTipInfo40.ToolTipTitle = "Metastufe"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_META, UltraToolTipInfo40)
        Me.B_META.UseVisualStyleBackColor = True
        '
        'CB_META_2
        '
        Me.CB_META_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_META_2.iBSMerkmal01 = Nothing
        Me.CB_META_2.iBSMerkmal02 = Nothing
        Me.CB_META_2.Location = New System.Drawing.Point(49, 226)
        Me.CB_META_2.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_META_2.Name = "CB_META_2"
        Me.CB_META_2.Size = New System.Drawing.Size(43, 25)
        Me.CB_META_2.TabIndex = 26
        Me.CB_META_2.Text = "2"
        UltraToolTipInfo41.ToolTipText = "Aktiviert: Die eingegebene Metastufe wird an Stufe 2 gesetzt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_META_2, UltraToolTipInfo41)
        Me.CB_META_2.UseVisualStyleBackColor = True
        '
        'META_KT
        '
        Me.META_KT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.META_KT.AutoSize = False
        Me.META_KT.iBSAutoSelect = True
        Me.META_KT.iBSFNr = CType(0, Short)
        Me.META_KT.iBSMerkmal01 = Nothing
        Me.META_KT.iBSMerkmal02 = Nothing
        Me.META_KT.iBSPruefStatus = Nothing
        Me.META_KT.iBSSMOD_ok = False
        Me.META_KT.Location = New System.Drawing.Point(63, 201)
        Me.META_KT.Margin = New System.Windows.Forms.Padding(4)
        Me.META_KT.MaxLength = 255
        Me.META_KT.Name = "META_KT"
        Me.META_KT.Size = New System.Drawing.Size(304, 25)
        Me.META_KT.TabIndex = 21
        Me.META_KT.WordWrap = False
        '
        'META_ST
        '
        Me.META_ST.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.META_ST.AutoSize = False
        Me.META_ST.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.META_ST.iBSAutoSelect = True
        Me.META_ST.iBSFNr = CType(0, Short)
        Me.META_ST.iBSMerkmal01 = Nothing
        Me.META_ST.iBSMerkmal02 = Nothing
        Me.META_ST.iBSPruefStatus = Nothing
        Me.META_ST.iBSSMOD_ok = False
        Me.META_ST.Location = New System.Drawing.Point(7, 201)
        Me.META_ST.Margin = New System.Windows.Forms.Padding(4)
        Me.META_ST.MaxLength = 3
        Me.META_ST.Name = "META_ST"
        Me.META_ST.Size = New System.Drawing.Size(56, 25)
        Me.META_ST.TabIndex = 20
        UltraToolTipInfo42.ToolTipText = "Diese Stufennummer wird 'vor' die eigentlichen Ordnungszahl gesetzt."
        Me.UTOOLTIP.SetUltraToolTip(Me.META_ST, UltraToolTipInfo42)
        Me.META_ST.WordWrap = False
        '
        'META_Label
        '
        Me.META_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.META_Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.META_Label.iBSMerkmal01 = Nothing
        Me.META_Label.iBSMerkmal02 = Nothing
        Me.META_Label.Location = New System.Drawing.Point(7, 172)
        Me.META_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.META_Label.Name = "META_Label"
        Me.META_Label.Size = New System.Drawing.Size(360, 25)
        Me.META_Label.TabIndex = 295
        Me.META_Label.Text = "Metastufensteuerung"
        Me.META_Label.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'CB_LT_FO
        '
        Me.CB_LT_FO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_LT_FO.iBSMerkmal01 = Nothing
        Me.CB_LT_FO.iBSMerkmal02 = Nothing
        Me.CB_LT_FO.Location = New System.Drawing.Point(215, 50)
        Me.CB_LT_FO.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_LT_FO.Name = "CB_LT_FO"
        Me.CB_LT_FO.Size = New System.Drawing.Size(106, 25)
        Me.CB_LT_FO.TabIndex = 3
        Me.CB_LT_FO.Text = "Formatieren"
        UltraToolTipInfo43.ToolTipText = "Aktiviert: Die Langtexte werden nicht 1:1, sondern als Block eingelesen [durch ei" &
    "n Leerzeichen getrennt]. Nicht aktiviert: Jede Zeile wird einzeln eingelesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_LT_FO, UltraToolTipInfo43)
        Me.CB_LT_FO.UseVisualStyleBackColor = True
        '
        'H_LANG
        '
        Me.H_LANG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.H_LANG.AutoSize = False
        Me.H_LANG.iBSAutoSelect = True
        Me.H_LANG.iBSFNr = CType(0, Short)
        Me.H_LANG.iBSMerkmal01 = Nothing
        Me.H_LANG.iBSMerkmal02 = Nothing
        Me.H_LANG.iBSPruefStatus = Nothing
        Me.H_LANG.iBSSMOD_ok = False
        Me.H_LANG.Location = New System.Drawing.Point(787, 761)
        Me.H_LANG.Margin = New System.Windows.Forms.Padding(4)
        Me.H_LANG.Multiline = True
        Me.H_LANG.Name = "H_LANG"
        Me.H_LANG.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.H_LANG.Size = New System.Drawing.Size(0, 27)
        Me.H_LANG.TabIndex = 35
        Me.H_LANG.Visible = False
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F3
        '
        Me.F3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F3.Location = New System.Drawing.Point(205, 762)
        Me.F3.Margin = New System.Windows.Forms.Padding(4)
        Me.F3.Name = "F3"
        Me.F3.Size = New System.Drawing.Size(200, 25)
        Me.F3.TabIndex = 301
        Me.F3.Text = "F3: Duplizieren"
        UltraToolTipInfo56.ToolTipText = "Duplizieren des aktuellen Wertes der Stufe in die nächste Zeile."
        Me.UTOOLTIP.SetUltraToolTip(Me.F3, UltraToolTipInfo56)
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.F5.Location = New System.Drawing.Point(405, 762)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(380, 25)
        Me.F5.TabIndex = 296
        Me.F5.Text = "F5: GAEB Datei aufrufen"
        '
        'B_MARK
        '
        Me.B_MARK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_MARK.Location = New System.Drawing.Point(5, 762)
        Me.B_MARK.Margin = New System.Windows.Forms.Padding(4)
        Me.B_MARK.Name = "B_MARK"
        Me.B_MARK.Size = New System.Drawing.Size(200, 25)
        Me.B_MARK.TabIndex = 299
        Me.B_MARK.Text = "Alle Demarkieren"
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "AuthorsDataSet"
        '
        'KABDT111
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1192, 826)
        Me.Controls.Add(Me.F3)
        Me.Controls.Add(Me.B_MARK)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.H_LANG)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PB_OZ)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KABDT111"
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABDT111 - Import GAEB"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.PB_OZ, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.H_LANG, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.B_MARK, 0)
        Me.Controls.SetChildIndex(Me.F3, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.PB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_RTF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_RTF.ResumeLayout(False)
        CType(Me.GB_84, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_84.ResumeLayout(False)
        CType(Me.H_BIETER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UE_TEXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_83, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_83.ResumeLayout(False)
        Me.GB_83.PerformLayout()
        CType(Me.DD_KN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.META_KT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.META_ST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_LANG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
