Partial Class KASKA010
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KASKA010))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo68 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo74 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Korrekturfaktor [-->Nettowerte]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo75 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zuschlagsfaktor", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo76 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Faktor für AGK", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo77 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Faktor für W+G", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo78 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Mittellohn Netto", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo79 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("=Mittellohn [ML] netto x Bruttofaktor", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo80 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("=Korrekturfaktor x Zuschlagsfaktor x BGK x AGK x W+G", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1961 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1962 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1963 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1964 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1965 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1966 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1967 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1968 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1969 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1970 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1971 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1972 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo126 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart gehört zur Hauptkostenart...", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1973 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1974 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1975 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1976 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1977 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1978 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1979 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1980 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1981 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1982 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1983 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1984 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo91 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zuordnung dieser Kostenart zu einer Gruppe", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo92 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Spaltennummer für tabellarische Kostenermittlung", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo93 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Spaltentext für tabellarische Kostenermittlung", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo94 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Max.15-stellige Bezeichnung für Anzeige bzw. Ausdruck", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo95 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sachkonto für Programmmodul: Controlling", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo96 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sachkonto für Programmmodul: Controlling", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo97 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sachkonto für Programmmodul: Controlling", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo98 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sachkonto für Programmmodul: Controlling", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo99 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sachkonto für Programmmodul: Controlling", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo100 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Faktor für BGK", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo101 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übergabe und Anzeige in Excel oder PDF", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1985 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1986 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1987 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1988 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1989 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1990 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1991 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1992 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1993 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1994 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1995 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1996 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo102 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchbegriff", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1997 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1998 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1999 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2000 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2001 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2002 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2003 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2004 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2005 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2006 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2007 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2008 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo103 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Starten der Suche. Keine Eingabe: Es wird alles angezeigt.", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo104 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenartennummer: Neue Kostenart anlegen: Nummer eingeben, dann mit 'Enter' auslösen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo105 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Lohnnebenkostenanteil in %", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo106 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Sozialanteil (Lohn) in %", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo107 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Bei aktivierter Option 'W+G in allen Kostenarten gleich' wird diese Kostenart nicht gleichgesetzt.", Infragistics.Win.ToolTipImage.[Default], "siehe Projektzuschläge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo108 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Bei aktivierter Option 'AGK in allen Kostenarten gleich' wird diese Kostenart nicht gleichgesetzt.", Infragistics.Win.ToolTipImage.[Default], "siehe Projektzuschläge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2009 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2010 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2011 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2012 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2013 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2014 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2015 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2016 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2017 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2018 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2019 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2020 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo109 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den vorigen Datensatz anzeigen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo110 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den nächsten Datensatz anzeigen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo111 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuer Datensatz", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo112 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Exportieren nach Excel oder PDF (--> Option: Exportart).", CType(3, Infragistics.Win.ToolTipImage), "Export", Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_380 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LOESCHEN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_PANRELI = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.tsm_TON = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.CB_MIT_LEI = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_MIT_FAK = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel20 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel21 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_WUG_PRO = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_AGK_PRO = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_BGK_PRO = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_BGK = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_P03 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.KFAK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ZFAK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.AGK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.WUG = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.ML = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.MLB = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BFAK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.KA_SUM = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.KAART = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.FELD = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.FELD_BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KBEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BEBU_SACH = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BEBU_ZUF = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BEBU_BGK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BEBU_AGK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BEBU_WUG = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.BGK = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.B_Excel = New CYLARIA.ENTW.iBS.iBSButton()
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
        Me.Panel_LI = New System.Windows.Forms.Panel()
        Me.KAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel_RE = New System.Windows.Forms.Panel()
        Me.GB_KEY = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.H_NUMMER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_AL2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.LN_PRO = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.SK_PRO = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.LB_PRO = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_WUG = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_AGK = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel24 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel23 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel22 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel19 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.MLB_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel17 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_MLN = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_AL1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_STD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_EUR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.H_ME = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KFAK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZFAK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AGK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WUG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BFAK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KAART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FELD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FELD_BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KBEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEBU_SACH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEBU_ZUF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEBU_BGK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEBU_AGK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEBU_WUG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BGK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        Me.Panel_LI.SuspendLayout()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_RE.SuspendLayout()
        CType(Me.GB_KEY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_KEY.SuspendLayout()
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_AL2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_AL2.SuspendLayout()
        CType(Me.LN_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SK_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_AL1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_AL1.SuspendLayout()
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsb_380, Me.ToolStripSeparator15, Me.tsb_CALC, Me.ToolStripSeparator16, Me.tsb_EDITOR, Me.ToolStripSeparator18, Me.tsbHardCopy, Me.ToolStripSeparator7, Me.tsb_LOESCHEN, Me.ToolStripSeparator19, Me.tsb_QUICKY, Me.ToolStripSeparator8, Me.ToolStripSeparator26, Me.tsb_PANRELI, Me.ToolStripSeparator24, Me.tsb_NORM, Me.ToolStripSeparator21})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_380
        '
        Me.tsb_380.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_380.Image = CType(resources.GetObject("tsb_380.Image"), System.Drawing.Image)
        Me.tsb_380.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_380.Name = "tsb_380"
        Me.tsb_380.Size = New System.Drawing.Size(23, 22)
        Me.tsb_380.Text = "Drucken"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = CType(resources.GetObject("tsb_EDITOR.Image"), System.Drawing.Image)
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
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
        'tsb_LOESCHEN
        '
        Me.tsb_LOESCHEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOESCHEN.Image = My.Resources.Resources.trash_16
        Me.tsb_LOESCHEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOESCHEN.Name = "tsb_LOESCHEN"
        Me.tsb_LOESCHEN.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = My.Resources.Resources.open_24
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(23, 22)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_PANRELI
        '
        Me.tsb_PANRELI.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_PANRELI.CheckOnClick = True
        Me.tsb_PANRELI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_PANRELI.Image = My.Resources.Resources.redo_16
        Me.tsb_PANRELI.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_PANRELI.Name = "tsb_PANRELI"
        Me.tsb_PANRELI.Size = New System.Drawing.Size(23, 22)
        Me.tsb_PANRELI.ToolTipText = "Vertauschen: Liste <> Anzeige"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 22)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 25)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1272, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_QUICKY, Me.ToolStripSeparator17, Me.tsm_NORM, Me.ToolStripSeparator22, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(269, 24)
        Me.tsm_EXCEL.Text = "Export --> Excel|PDF"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(269, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(269, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(269, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator23, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_SCHRIST, Me.tsm_TT, Me.tsm_TON, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(225, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator20, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator12})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(228, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(220, 6)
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
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(220, 6)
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
        'tsm_TON
        '
        Me.tsm_TON.CheckOnClick = True
        Me.tsm_TON.Name = "tsm_TON"
        Me.tsm_TON.Size = New System.Drawing.Size(228, 24)
        Me.tsm_TON.Text = "Programmendeton"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(225, 6)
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
        'CB_MIT_LEI
        '
        Me.CB_MIT_LEI.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_MIT_LEI.iBSMerkmal01 = Nothing
        Me.CB_MIT_LEI.iBSMerkmal02 = Nothing
        Me.CB_MIT_LEI.Location = New System.Drawing.Point(681, 108)
        Me.CB_MIT_LEI.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_MIT_LEI.Name = "CB_MIT_LEI"
        Me.CB_MIT_LEI.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_MIT_LEI.Size = New System.Drawing.Size(221, 24)
        Me.CB_MIT_LEI.TabIndex = 13
        Me.CB_MIT_LEI.Text = "Berücksichtigung der Leistung"
        Me.CB_MIT_LEI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tipFTaste.SetToolTip(Me.CB_MIT_LEI, "Der Leistungsansatz wird in dieser Kostenart berücksichtigt")
        Me.CB_MIT_LEI.UseVisualStyleBackColor = True
        '
        'CB_MIT_FAK
        '
        Me.CB_MIT_FAK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_MIT_FAK.iBSMerkmal01 = Nothing
        Me.CB_MIT_FAK.iBSMerkmal02 = Nothing
        Me.CB_MIT_FAK.Location = New System.Drawing.Point(681, 80)
        Me.CB_MIT_FAK.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_MIT_FAK.Name = "CB_MIT_FAK"
        Me.CB_MIT_FAK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_MIT_FAK.Size = New System.Drawing.Size(221, 24)
        Me.CB_MIT_FAK.TabIndex = 12
        Me.CB_MIT_FAK.Text = "Berücksichtigung des Faktors"
        Me.CB_MIT_FAK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tipFTaste.SetToolTip(Me.CB_MIT_FAK, "Der Rechenansatz des Faktors wird in dieser Kostenart berücksichtigt")
        Me.CB_MIT_FAK.UseVisualStyleBackColor = True
        '
        'IBSLabel20
        '
        Me.IBSLabel20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel20.iBSMerkmal01 = Nothing
        Me.IBSLabel20.iBSMerkmal02 = Nothing
        Me.IBSLabel20.Location = New System.Drawing.Point(640, 41)
        Me.IBSLabel20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel20.Name = "IBSLabel20"
        Me.IBSLabel20.Size = New System.Drawing.Size(138, 24)
        Me.IBSLabel20.TabIndex = 303
        Me.IBSLabel20.Text = "Sachkonto Kosten"
        Me.IBSLabel20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel20, "Sachkonto")
        '
        'IBSLabel21
        '
        Me.IBSLabel21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel21.iBSMerkmal01 = Nothing
        Me.IBSLabel21.iBSMerkmal02 = Nothing
        Me.IBSLabel21.Location = New System.Drawing.Point(640, 65)
        Me.IBSLabel21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel21.Name = "IBSLabel21"
        Me.IBSLabel21.Size = New System.Drawing.Size(143, 24)
        Me.IBSLabel21.TabIndex = 304
        Me.IBSLabel21.Text = "Sachkonto Zuschlag"
        Me.IBSLabel21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel21, "Zuschlagsgruppen A,B,...,Z für dieses Projekt")
        '
        'IBSLabel10
        '
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(9, 144)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(129, 24)
        Me.IBSLabel10.TabIndex = 316
        Me.IBSLabel10.Text = "Spaltentext/Nr."
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel10, "Bezeichnung für die Spalte der Tabellarischen Kalkulation")
        '
        'LB_WUG_PRO
        '
        Me.LB_WUG_PRO.iBSMerkmal01 = Nothing
        Me.LB_WUG_PRO.iBSMerkmal02 = Nothing
        Me.LB_WUG_PRO.Location = New System.Drawing.Point(250, 118)
        Me.LB_WUG_PRO.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_WUG_PRO.Name = "LB_WUG_PRO"
        Me.LB_WUG_PRO.Size = New System.Drawing.Size(109, 24)
        Me.LB_WUG_PRO.TabIndex = 322
        Me.LB_WUG_PRO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tipFTaste.SetToolTip(Me.LB_WUG_PRO, "Sachkonto")
        '
        'LB_AGK_PRO
        '
        Me.LB_AGK_PRO.iBSMerkmal01 = Nothing
        Me.LB_AGK_PRO.iBSMerkmal02 = Nothing
        Me.LB_AGK_PRO.Location = New System.Drawing.Point(250, 94)
        Me.LB_AGK_PRO.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_AGK_PRO.Name = "LB_AGK_PRO"
        Me.LB_AGK_PRO.Size = New System.Drawing.Size(109, 24)
        Me.LB_AGK_PRO.TabIndex = 321
        Me.LB_AGK_PRO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tipFTaste.SetToolTip(Me.LB_AGK_PRO, "Sachkonto")
        '
        'LB_BGK_PRO
        '
        Me.LB_BGK_PRO.iBSMerkmal01 = Nothing
        Me.LB_BGK_PRO.iBSMerkmal02 = Nothing
        Me.LB_BGK_PRO.Location = New System.Drawing.Point(250, 70)
        Me.LB_BGK_PRO.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_BGK_PRO.Name = "LB_BGK_PRO"
        Me.LB_BGK_PRO.Size = New System.Drawing.Size(109, 24)
        Me.LB_BGK_PRO.TabIndex = 320
        Me.LB_BGK_PRO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tipFTaste.SetToolTip(Me.LB_BGK_PRO, "Sachkonto")
        '
        'CB_BGK
        '
        Me.CB_BGK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_BGK.iBSMerkmal01 = Nothing
        Me.CB_BGK.iBSMerkmal02 = Nothing
        Me.CB_BGK.Location = New System.Drawing.Point(771, 164)
        Me.CB_BGK.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_BGK.Name = "CB_BGK"
        Me.CB_BGK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BGK.Size = New System.Drawing.Size(131, 24)
        Me.CB_BGK.TabIndex = 15
        Me.CB_BGK.Text = "BGK Ausschluß"
        Me.CB_BGK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tipFTaste.SetToolTip(Me.CB_BGK, "Bei der BGK Umlage wird diese Kostenart ausgeschlossen.")
        Me.CB_BGK.UseVisualStyleBackColor = True
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(864, 597)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 25)
        Me.F8.TabIndex = 50
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo1.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F8.UseVisualStyleBackColor = False
        '
        'CB_P03
        '
        Me.CB_P03.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_P03.iBSMerkmal01 = Nothing
        Me.CB_P03.iBSMerkmal02 = Nothing
        Me.CB_P03.Location = New System.Drawing.Point(790, 136)
        Me.CB_P03.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_P03.Name = "CB_P03"
        Me.CB_P03.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_P03.Size = New System.Drawing.Size(112, 24)
        Me.CB_P03.TabIndex = 14
        Me.CB_P03.Text = "EFB 1a Blatt"
        Me.CB_P03.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo68.ToolTipTextFormatted = "Der Zuschlag für diese Kostenart wird im <span style=""text-decoration:underline;"">" & _
    "EFB 1a </span>Blatt ausgegeben"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_P03, UltraToolTipInfo68)
        Me.CB_P03.UseVisualStyleBackColor = True
        '
        'KFAK
        '
        Me.KFAK.iBSAutoSelect = True
        Me.KFAK.iBSFNr = 0
        Me.KFAK.iBSMerkmal01 = Nothing
        Me.KFAK.iBSMerkmal02 = Nothing
        Me.KFAK.iBSPruefStatus = Nothing
        Me.KFAK.iBSSMOD_ok = False
        Me.KFAK.Location = New System.Drawing.Point(143, 22)
        Me.KFAK.Margin = New System.Windows.Forms.Padding(4)
        Me.KFAK.MaskInput = "nnn.nnnnnn"
        Me.KFAK.MaxValue = 999
        Me.KFAK.MinValue = 0
        Me.KFAK.Name = "KFAK"
        Me.KFAK.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.KFAK.Size = New System.Drawing.Size(107, 24)
        Me.KFAK.TabIndex = 20
        Me.KFAK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo74.ToolTipText = "Korrekturfaktor [-->Nettowerte]"
        Me.UTOOLTIP.SetUltraToolTip(Me.KFAK, UltraToolTipInfo74)
        '
        'ZFAK
        '
        Me.ZFAK.iBSAutoSelect = True
        Me.ZFAK.iBSFNr = 0
        Me.ZFAK.iBSMerkmal01 = Nothing
        Me.ZFAK.iBSMerkmal02 = Nothing
        Me.ZFAK.iBSPruefStatus = Nothing
        Me.ZFAK.iBSSMOD_ok = False
        Me.ZFAK.Location = New System.Drawing.Point(143, 46)
        Me.ZFAK.Margin = New System.Windows.Forms.Padding(4)
        Me.ZFAK.MaskInput = "nnn.nnnnnn"
        Me.ZFAK.MaxValue = 999
        Me.ZFAK.MinValue = 0
        Me.ZFAK.Name = "ZFAK"
        Me.ZFAK.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ZFAK.Size = New System.Drawing.Size(107, 24)
        Me.ZFAK.TabIndex = 22
        Me.ZFAK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo75.ToolTipText = "Zuschlagsfaktor"
        Me.UTOOLTIP.SetUltraToolTip(Me.ZFAK, UltraToolTipInfo75)
        '
        'AGK
        '
        Me.AGK.iBSAutoSelect = True
        Me.AGK.iBSFNr = 0
        Me.AGK.iBSMerkmal01 = Nothing
        Me.AGK.iBSMerkmal02 = Nothing
        Me.AGK.iBSPruefStatus = Nothing
        Me.AGK.iBSSMOD_ok = False
        Me.AGK.Location = New System.Drawing.Point(143, 94)
        Me.AGK.Margin = New System.Windows.Forms.Padding(4)
        Me.AGK.MaskInput = "nnn.nnnnnn"
        Me.AGK.MaxValue = 999
        Me.AGK.MinValue = 0
        Me.AGK.Name = "AGK"
        Me.AGK.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.AGK.Size = New System.Drawing.Size(107, 24)
        Me.AGK.TabIndex = 26
        Me.AGK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo76.ToolTipText = "Faktor für AGK"
        Me.UTOOLTIP.SetUltraToolTip(Me.AGK, UltraToolTipInfo76)
        '
        'WUG
        '
        Me.WUG.iBSAutoSelect = True
        Me.WUG.iBSFNr = 0
        Me.WUG.iBSMerkmal01 = Nothing
        Me.WUG.iBSMerkmal02 = Nothing
        Me.WUG.iBSPruefStatus = Nothing
        Me.WUG.iBSSMOD_ok = False
        Me.WUG.Location = New System.Drawing.Point(143, 118)
        Me.WUG.Margin = New System.Windows.Forms.Padding(4)
        Me.WUG.MaskInput = "nnn.nnnnnn"
        Me.WUG.MaxValue = 999
        Me.WUG.MinValue = 0
        Me.WUG.Name = "WUG"
        Me.WUG.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.WUG.Size = New System.Drawing.Size(107, 24)
        Me.WUG.TabIndex = 27
        Me.WUG.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo77.ToolTipText = "Faktor für W+G"
        Me.UTOOLTIP.SetUltraToolTip(Me.WUG, UltraToolTipInfo77)
        '
        'ML
        '
        Me.ML.iBSAutoSelect = True
        Me.ML.iBSFNr = 0
        Me.ML.iBSMerkmal01 = Nothing
        Me.ML.iBSMerkmal02 = Nothing
        Me.ML.iBSPruefStatus = Nothing
        Me.ML.iBSSMOD_ok = False
        Me.ML.Location = New System.Drawing.Point(359, 22)
        Me.ML.Margin = New System.Windows.Forms.Padding(4)
        Me.ML.MaskInput = "nnn.nn"
        Me.ML.MaxValue = 999
        Me.ML.MinValue = 0
        Me.ML.Name = "ML"
        Me.ML.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.ML.Size = New System.Drawing.Size(80, 24)
        Me.ML.TabIndex = 21
        Me.ML.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo78.ToolTipText = "Mittellohn Netto"
        Me.UTOOLTIP.SetUltraToolTip(Me.ML, UltraToolTipInfo78)
        '
        'MLB
        '
        Me.MLB.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MLB.iBSAutoSelect = True
        Me.MLB.iBSFNr = 0
        Me.MLB.iBSMerkmal01 = Nothing
        Me.MLB.iBSMerkmal02 = Nothing
        Me.MLB.iBSPruefStatus = Nothing
        Me.MLB.iBSSMOD_ok = False
        Me.MLB.Location = New System.Drawing.Point(359, 152)
        Me.MLB.Margin = New System.Windows.Forms.Padding(4)
        Me.MLB.MaskInput = "nnn.nn"
        Me.MLB.MaxValue = 999
        Me.MLB.MinValue = 0
        Me.MLB.Name = "MLB"
        Me.MLB.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.MLB.ReadOnly = True
        Me.MLB.Size = New System.Drawing.Size(80, 24)
        Me.MLB.TabIndex = 314
        Me.MLB.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.MLB.TabStop = False
        UltraToolTipInfo79.ToolTipText = "=Mittellohn [ML] netto x Bruttofaktor"
        Me.UTOOLTIP.SetUltraToolTip(Me.MLB, UltraToolTipInfo79)
        '
        'BFAK
        '
        Me.BFAK.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BFAK.iBSAutoSelect = True
        Me.BFAK.iBSFNr = 0
        Me.BFAK.iBSMerkmal01 = Nothing
        Me.BFAK.iBSMerkmal02 = Nothing
        Me.BFAK.iBSPruefStatus = Nothing
        Me.BFAK.iBSSMOD_ok = False
        Me.BFAK.Location = New System.Drawing.Point(143, 152)
        Me.BFAK.Margin = New System.Windows.Forms.Padding(4)
        Me.BFAK.MaskInput = "nnn.nnnnnn"
        Me.BFAK.MaxValue = 999
        Me.BFAK.MinValue = 0
        Me.BFAK.Name = "BFAK"
        Me.BFAK.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.BFAK.ReadOnly = True
        Me.BFAK.Size = New System.Drawing.Size(107, 24)
        Me.BFAK.TabIndex = 315
        Me.BFAK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.BFAK.TabStop = False
        UltraToolTipInfo80.ToolTipText = "=Korrekturfaktor x Zuschlagsfaktor x BGK x AGK x W+G"
        Me.UTOOLTIP.SetUltraToolTip(Me.BFAK, UltraToolTipInfo80)
        '
        'KA_SUM
        '
        Me.KA_SUM.AutoSize = False
        Me.KA_SUM.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Appearance1961.BackColor = System.Drawing.SystemColors.Window
        Appearance1961.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KA_SUM.DisplayLayout.Appearance = Appearance1961
        Me.KA_SUM.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KA_SUM.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1962.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1962.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1962.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1962.BorderColor = System.Drawing.SystemColors.Window
        Me.KA_SUM.DisplayLayout.GroupByBox.Appearance = Appearance1962
        Appearance1963.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KA_SUM.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance1963
        Me.KA_SUM.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance1964.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance1964.BackColor2 = System.Drawing.SystemColors.Control
        Appearance1964.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1964.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KA_SUM.DisplayLayout.GroupByBox.PromptAppearance = Appearance1964
        Me.KA_SUM.DisplayLayout.MaxColScrollRegions = 1
        Me.KA_SUM.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1965.BackColor = System.Drawing.SystemColors.Window
        Appearance1965.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KA_SUM.DisplayLayout.Override.ActiveCellAppearance = Appearance1965
        Appearance1966.BackColor = System.Drawing.SystemColors.Highlight
        Appearance1966.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KA_SUM.DisplayLayout.Override.ActiveRowAppearance = Appearance1966
        Me.KA_SUM.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KA_SUM.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance1967.BackColor = System.Drawing.SystemColors.Window
        Me.KA_SUM.DisplayLayout.Override.CardAreaAppearance = Appearance1967
        Appearance1968.BorderColor = System.Drawing.Color.Silver
        Appearance1968.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KA_SUM.DisplayLayout.Override.CellAppearance = Appearance1968
        Me.KA_SUM.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KA_SUM.DisplayLayout.Override.CellPadding = 0
        Appearance1969.BackColor = System.Drawing.SystemColors.Control
        Appearance1969.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1969.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance1969.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1969.BorderColor = System.Drawing.SystemColors.Window
        Me.KA_SUM.DisplayLayout.Override.GroupByRowAppearance = Appearance1969
        Appearance1970.TextHAlignAsString = "Left"
        Me.KA_SUM.DisplayLayout.Override.HeaderAppearance = Appearance1970
        Me.KA_SUM.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KA_SUM.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance1971.BackColor = System.Drawing.SystemColors.Window
        Appearance1971.BorderColor = System.Drawing.Color.Silver
        Me.KA_SUM.DisplayLayout.Override.RowAppearance = Appearance1971
        Me.KA_SUM.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1972.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KA_SUM.DisplayLayout.Override.TemplateAddRowAppearance = Appearance1972
        Me.KA_SUM.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KA_SUM.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KA_SUM.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KA_SUM.iBSMerkmal01 = Nothing
        Me.KA_SUM.iBSMerkmal02 = Nothing
        Me.KA_SUM.Location = New System.Drawing.Point(143, 120)
        Me.KA_SUM.Margin = New System.Windows.Forms.Padding(4)
        Me.KA_SUM.MaxLength = 4
        Me.KA_SUM.Name = "KA_SUM"
        Me.KA_SUM.Size = New System.Drawing.Size(183, 24)
        Me.KA_SUM.TabIndex = 5
        UltraToolTipInfo126.ToolTipText = "Kostenart gehört zur Hauptkostenart..."
        Me.UTOOLTIP.SetUltraToolTip(Me.KA_SUM, UltraToolTipInfo126)
        '
        'KAART
        '
        Me.KAART.AutoSize = False
        Appearance1973.BackColor = System.Drawing.SystemColors.Window
        Appearance1973.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KAART.DisplayLayout.Appearance = Appearance1973
        Me.KAART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KAART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1974.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1974.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1974.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1974.BorderColor = System.Drawing.SystemColors.Window
        Me.KAART.DisplayLayout.GroupByBox.Appearance = Appearance1974
        Appearance1975.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance1975
        Me.KAART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance1976.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance1976.BackColor2 = System.Drawing.SystemColors.Control
        Appearance1976.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1976.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAART.DisplayLayout.GroupByBox.PromptAppearance = Appearance1976
        Me.KAART.DisplayLayout.MaxColScrollRegions = 1
        Me.KAART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1977.BackColor = System.Drawing.SystemColors.Window
        Appearance1977.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KAART.DisplayLayout.Override.ActiveCellAppearance = Appearance1977
        Appearance1978.BackColor = System.Drawing.SystemColors.Highlight
        Appearance1978.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KAART.DisplayLayout.Override.ActiveRowAppearance = Appearance1978
        Me.KAART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KAART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance1979.BackColor = System.Drawing.SystemColors.Window
        Me.KAART.DisplayLayout.Override.CardAreaAppearance = Appearance1979
        Appearance1980.BorderColor = System.Drawing.Color.Silver
        Appearance1980.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KAART.DisplayLayout.Override.CellAppearance = Appearance1980
        Me.KAART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KAART.DisplayLayout.Override.CellPadding = 0
        Appearance1981.BackColor = System.Drawing.SystemColors.Control
        Appearance1981.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1981.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance1981.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1981.BorderColor = System.Drawing.SystemColors.Window
        Me.KAART.DisplayLayout.Override.GroupByRowAppearance = Appearance1981
        Appearance1982.TextHAlignAsString = "Left"
        Me.KAART.DisplayLayout.Override.HeaderAppearance = Appearance1982
        Me.KAART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KAART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance1983.BackColor = System.Drawing.SystemColors.Window
        Appearance1983.BorderColor = System.Drawing.Color.Silver
        Me.KAART.DisplayLayout.Override.RowAppearance = Appearance1983
        Me.KAART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1984.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KAART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance1984
        Me.KAART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KAART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KAART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KAART.iBSMerkmal01 = Nothing
        Me.KAART.iBSMerkmal02 = Nothing
        Me.KAART.Location = New System.Drawing.Point(143, 96)
        Me.KAART.Margin = New System.Windows.Forms.Padding(4)
        Me.KAART.MaxLength = 4
        Me.KAART.Name = "KAART"
        Me.KAART.Size = New System.Drawing.Size(183, 24)
        Me.KAART.TabIndex = 4
        UltraToolTipInfo91.ToolTipText = "Zuordnung dieser Kostenart zu einer Gruppe"
        Me.UTOOLTIP.SetUltraToolTip(Me.KAART, UltraToolTipInfo91)
        '
        'FELD
        '
        Me.FELD.AutoSize = False
        Me.FELD.iBSAutoSelect = True
        Me.FELD.iBSFNr = 0
        Me.FELD.iBSMerkmal01 = Nothing
        Me.FELD.iBSMerkmal02 = Nothing
        Me.FELD.iBSPruefStatus = Nothing
        Me.FELD.iBSSMOD_ok = False
        Me.FELD.Location = New System.Drawing.Point(286, 144)
        Me.FELD.Margin = New System.Windows.Forms.Padding(4)
        Me.FELD.MaxLength = 1
        Me.FELD.Name = "FELD"
        Me.FELD.Size = New System.Drawing.Size(40, 24)
        Me.FELD.TabIndex = 7
        UltraToolTipInfo92.ToolTipText = "Spaltennummer für tabellarische Kostenermittlung"
        Me.UTOOLTIP.SetUltraToolTip(Me.FELD, UltraToolTipInfo92)
        Me.FELD.WordWrap = False
        '
        'FELD_BEZ
        '
        Me.FELD_BEZ.AutoSize = False
        Me.FELD_BEZ.iBSAutoSelect = True
        Me.FELD_BEZ.iBSFNr = 0
        Me.FELD_BEZ.iBSMerkmal01 = Nothing
        Me.FELD_BEZ.iBSMerkmal02 = Nothing
        Me.FELD_BEZ.iBSPruefStatus = Nothing
        Me.FELD_BEZ.iBSSMOD_ok = False
        Me.FELD_BEZ.Location = New System.Drawing.Point(143, 144)
        Me.FELD_BEZ.Margin = New System.Windows.Forms.Padding(4)
        Me.FELD_BEZ.MaxLength = 5
        Me.FELD_BEZ.Name = "FELD_BEZ"
        Me.FELD_BEZ.Size = New System.Drawing.Size(68, 24)
        Me.FELD_BEZ.TabIndex = 6
        UltraToolTipInfo93.ToolTipText = "Spaltentext für tabellarische Kostenermittlung"
        Me.UTOOLTIP.SetUltraToolTip(Me.FELD_BEZ, UltraToolTipInfo93)
        Me.FELD_BEZ.WordWrap = False
        '
        'KBEZ
        '
        Me.KBEZ.AutoSize = False
        Me.KBEZ.iBSAutoSelect = True
        Me.KBEZ.iBSFNr = 0
        Me.KBEZ.iBSMerkmal01 = Nothing
        Me.KBEZ.iBSMerkmal02 = Nothing
        Me.KBEZ.iBSPruefStatus = Nothing
        Me.KBEZ.iBSSMOD_ok = False
        Me.KBEZ.Location = New System.Drawing.Point(143, 48)
        Me.KBEZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KBEZ.MaxLength = 15
        Me.KBEZ.Name = "KBEZ"
        Me.KBEZ.Size = New System.Drawing.Size(108, 24)
        Me.KBEZ.TabIndex = 2
        UltraToolTipInfo94.ToolTipText = "Max.15-stellige Bezeichnung für Anzeige bzw. Ausdruck"
        Me.UTOOLTIP.SetUltraToolTip(Me.KBEZ, UltraToolTipInfo94)
        Me.KBEZ.WordWrap = False
        '
        'BEBU_SACH
        '
        Me.BEBU_SACH.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BEBU_SACH.iBSAutoSelect = True
        Me.BEBU_SACH.iBSFNr = 0
        Me.BEBU_SACH.iBSMerkmal01 = Nothing
        Me.BEBU_SACH.iBSMerkmal02 = Nothing
        Me.BEBU_SACH.iBSPruefStatus = Nothing
        Me.BEBU_SACH.iBSSMOD_ok = False
        Me.BEBU_SACH.Location = New System.Drawing.Point(785, 41)
        Me.BEBU_SACH.Margin = New System.Windows.Forms.Padding(4)
        Me.BEBU_SACH.MaskInput = "nnnnnnnnnn"
        Me.BEBU_SACH.MaxValue = CType(9999999999, Long)
        Me.BEBU_SACH.MinValue = 0
        Me.BEBU_SACH.Name = "BEBU_SACH"
        Me.BEBU_SACH.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.BEBU_SACH.Size = New System.Drawing.Size(120, 24)
        Me.BEBU_SACH.TabIndex = 30
        Me.BEBU_SACH.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo95.ToolTipText = "Sachkonto für Programmmodul: Controlling"
        Me.UTOOLTIP.SetUltraToolTip(Me.BEBU_SACH, UltraToolTipInfo95)
        '
        'BEBU_ZUF
        '
        Me.BEBU_ZUF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BEBU_ZUF.iBSAutoSelect = True
        Me.BEBU_ZUF.iBSFNr = 0
        Me.BEBU_ZUF.iBSMerkmal01 = Nothing
        Me.BEBU_ZUF.iBSMerkmal02 = Nothing
        Me.BEBU_ZUF.iBSPruefStatus = Nothing
        Me.BEBU_ZUF.iBSSMOD_ok = False
        Me.BEBU_ZUF.Location = New System.Drawing.Point(785, 65)
        Me.BEBU_ZUF.Margin = New System.Windows.Forms.Padding(4)
        Me.BEBU_ZUF.MaskInput = "nnnnnnnnnn"
        Me.BEBU_ZUF.MaxValue = CType(9999999999, Long)
        Me.BEBU_ZUF.MinValue = 0
        Me.BEBU_ZUF.Name = "BEBU_ZUF"
        Me.BEBU_ZUF.Size = New System.Drawing.Size(120, 24)
        Me.BEBU_ZUF.TabIndex = 31
        Me.BEBU_ZUF.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo96.ToolTipText = "Sachkonto für Programmmodul: Controlling"
        Me.UTOOLTIP.SetUltraToolTip(Me.BEBU_ZUF, UltraToolTipInfo96)
        '
        'BEBU_BGK
        '
        Me.BEBU_BGK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BEBU_BGK.iBSAutoSelect = True
        Me.BEBU_BGK.iBSFNr = 0
        Me.BEBU_BGK.iBSMerkmal01 = Nothing
        Me.BEBU_BGK.iBSMerkmal02 = Nothing
        Me.BEBU_BGK.iBSPruefStatus = Nothing
        Me.BEBU_BGK.iBSSMOD_ok = False
        Me.BEBU_BGK.Location = New System.Drawing.Point(785, 89)
        Me.BEBU_BGK.Margin = New System.Windows.Forms.Padding(4)
        Me.BEBU_BGK.MaskInput = "nnnnnnnnnn"
        Me.BEBU_BGK.MaxValue = CType(9999999999, Long)
        Me.BEBU_BGK.MinValue = 0
        Me.BEBU_BGK.Name = "BEBU_BGK"
        Me.BEBU_BGK.Size = New System.Drawing.Size(120, 24)
        Me.BEBU_BGK.TabIndex = 32
        Me.BEBU_BGK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo97.ToolTipText = "Sachkonto für Programmmodul: Controlling"
        Me.UTOOLTIP.SetUltraToolTip(Me.BEBU_BGK, UltraToolTipInfo97)
        '
        'BEBU_AGK
        '
        Me.BEBU_AGK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BEBU_AGK.iBSAutoSelect = True
        Me.BEBU_AGK.iBSFNr = 0
        Me.BEBU_AGK.iBSMerkmal01 = Nothing
        Me.BEBU_AGK.iBSMerkmal02 = Nothing
        Me.BEBU_AGK.iBSPruefStatus = Nothing
        Me.BEBU_AGK.iBSSMOD_ok = False
        Me.BEBU_AGK.Location = New System.Drawing.Point(785, 113)
        Me.BEBU_AGK.Margin = New System.Windows.Forms.Padding(4)
        Me.BEBU_AGK.MaskInput = "nnnnnnnnnn"
        Me.BEBU_AGK.MaxValue = CType(9999999999, Long)
        Me.BEBU_AGK.MinValue = 0
        Me.BEBU_AGK.Name = "BEBU_AGK"
        Me.BEBU_AGK.Size = New System.Drawing.Size(120, 24)
        Me.BEBU_AGK.TabIndex = 33
        Me.BEBU_AGK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo98.ToolTipText = "Sachkonto für Programmmodul: Controlling"
        Me.UTOOLTIP.SetUltraToolTip(Me.BEBU_AGK, UltraToolTipInfo98)
        '
        'BEBU_WUG
        '
        Me.BEBU_WUG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BEBU_WUG.iBSAutoSelect = True
        Me.BEBU_WUG.iBSFNr = 0
        Me.BEBU_WUG.iBSMerkmal01 = Nothing
        Me.BEBU_WUG.iBSMerkmal02 = Nothing
        Me.BEBU_WUG.iBSPruefStatus = Nothing
        Me.BEBU_WUG.iBSSMOD_ok = False
        Me.BEBU_WUG.Location = New System.Drawing.Point(785, 137)
        Me.BEBU_WUG.Margin = New System.Windows.Forms.Padding(4)
        Me.BEBU_WUG.MaskInput = "nnnnnnnnnn"
        Me.BEBU_WUG.MaxValue = CType(9999999999, Long)
        Me.BEBU_WUG.MinValue = 0
        Me.BEBU_WUG.Name = "BEBU_WUG"
        Me.BEBU_WUG.Size = New System.Drawing.Size(120, 24)
        Me.BEBU_WUG.TabIndex = 35
        Me.BEBU_WUG.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo99.ToolTipText = "Sachkonto für Programmmodul: Controlling"
        Me.UTOOLTIP.SetUltraToolTip(Me.BEBU_WUG, UltraToolTipInfo99)
        '
        'BGK
        '
        Me.BGK.iBSAutoSelect = True
        Me.BGK.iBSFNr = 0
        Me.BGK.iBSMerkmal01 = Nothing
        Me.BGK.iBSMerkmal02 = Nothing
        Me.BGK.iBSPruefStatus = Nothing
        Me.BGK.iBSSMOD_ok = False
        Me.BGK.Location = New System.Drawing.Point(143, 70)
        Me.BGK.Margin = New System.Windows.Forms.Padding(4)
        Me.BGK.MaskInput = "nnn.nnnnnn"
        Me.BGK.MaxValue = 999
        Me.BGK.MinValue = 0
        Me.BGK.Name = "BGK"
        Me.BGK.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.BGK.Size = New System.Drawing.Size(107, 24)
        Me.BGK.TabIndex = 25
        Me.BGK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo100.ToolTipText = "Faktor für BGK"
        Me.UTOOLTIP.SetUltraToolTip(Me.BGK, UltraToolTipInfo100)
        '
        'B_Excel
        '
        Me.B_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Excel.Image = CType(resources.GetObject("B_Excel.Image"), System.Drawing.Image)
        Me.B_Excel.Location = New System.Drawing.Point(296, 499)
        Me.B_Excel.Margin = New System.Windows.Forms.Padding(4)
        Me.B_Excel.Name = "B_Excel"
        Me.B_Excel.Size = New System.Drawing.Size(29, 25)
        Me.B_Excel.TabIndex = 817
        UltraToolTipInfo101.ToolTipText = "Übergabe und Anzeige in Excel oder PDF"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_Excel, UltraToolTipInfo101)
        Me.B_Excel.UseVisualStyleBackColor = True
        '
        'cnm218
        '
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(169, 160)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = My.Resources.Resources.calc_32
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
        Me.cnm_CUT.Image = My.Resources.Resources.cut_32
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(168, 24)
        Me.cnm_CUT.Text = "Ausschneiden"
        '
        'cnm_COPY
        '
        Me.cnm_COPY.Image = My.Resources.Resources.copy_32
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(168, 24)
        Me.cnm_COPY.Text = "Kopieren"
        '
        'cnm_PASTE
        '
        Me.cnm_PASTE.Image = My.Resources.Resources.docs_32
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
        Me.START_GE.Location = New System.Drawing.Point(344, 895)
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
        Me.F7.Location = New System.Drawing.Point(731, 597)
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
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(0, 57)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1268, 533)
        Me.Panel1.TabIndex = 295
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Location = New System.Drawing.Point(1, 1)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.Panel_LI)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.Panel_RE)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1266, 530)
        Me.SPLITTER_VER.SplitterDistance = 330
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'Panel_LI
        '
        Me.Panel_LI.Controls.Add(Me.KAANZ)
        Me.Panel_LI.Controls.Add(Me.SUEIN)
        Me.Panel_LI.Controls.Add(Me.B_Excel)
        Me.Panel_LI.Controls.Add(Me.DRANZ)
        Me.Panel_LI.Controls.Add(Me.B_SUCH)
        Me.Panel_LI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_LI.Location = New System.Drawing.Point(0, 0)
        Me.Panel_LI.Name = "Panel_LI"
        Me.Panel_LI.Size = New System.Drawing.Size(328, 528)
        Me.Panel_LI.TabIndex = 318
        '
        'KAANZ
        '
        Me.KAANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1985.BackColor = System.Drawing.SystemColors.Window
        Appearance1985.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KAANZ.DisplayLayout.Appearance = Appearance1985
        Me.KAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1986.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1986.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1986.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1986.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.GroupByBox.Appearance = Appearance1986
        Appearance1987.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance1987
        Me.KAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance1988.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance1988.BackColor2 = System.Drawing.SystemColors.Control
        Appearance1988.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1988.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance1988
        Me.KAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.KAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1989.BackColor = System.Drawing.SystemColors.Window
        Appearance1989.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance1989
        Appearance1990.BackColor = System.Drawing.SystemColors.Highlight
        Appearance1990.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance1990
        Me.KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance1991.BackColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance1991
        Appearance1992.BorderColor = System.Drawing.Color.Silver
        Appearance1992.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KAANZ.DisplayLayout.Override.CellAppearance = Appearance1992
        Me.KAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance1993.BackColor = System.Drawing.SystemColors.Control
        Appearance1993.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1993.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance1993.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance1993.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance1993
        Appearance1994.TextHAlignAsString = "Left"
        Me.KAANZ.DisplayLayout.Override.HeaderAppearance = Appearance1994
        Me.KAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance1995.BackColor = System.Drawing.SystemColors.Window
        Appearance1995.BorderColor = System.Drawing.Color.Silver
        Me.KAANZ.DisplayLayout.Override.RowAppearance = Appearance1995
        Me.KAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1996.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance1996
        Me.KAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KAANZ.iBSHilfe_Einsprung = Nothing
        Me.KAANZ.iBSMerkmal01 = Nothing
        Me.KAANZ.iBSMerkmal02 = Nothing
        Me.KAANZ.Location = New System.Drawing.Point(0, 0)
        Me.KAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KAANZ.Name = "KAANZ"
        Me.KAANZ.Size = New System.Drawing.Size(328, 495)
        Me.KAANZ.TabIndex = 600
        Me.KAANZ.TabStop = False
        '
        'SUEIN
        '
        Me.SUEIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SUEIN.AutoSize = False
        Me.SUEIN.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SUEIN.iBSMerkmal01 = Nothing
        Me.SUEIN.iBSMerkmal02 = Nothing
        Me.SUEIN.Location = New System.Drawing.Point(0, 499)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(269, 25)
        Me.SUEIN.TabIndex = 818
        UltraToolTipInfo102.ToolTipText = "Suchbegriff"
        UltraToolTipInfo102.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo102)
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1997.BackColor = System.Drawing.SystemColors.Window
        Appearance1997.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance1997
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1998.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1998.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1998.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1998.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance1998
        Appearance1999.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance1999
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance2000.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance2000.BackColor2 = System.Drawing.SystemColors.Control
        Appearance2000.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2000.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance2000
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance2001.BackColor = System.Drawing.SystemColors.Window
        Appearance2001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance2001
        Appearance2002.BackColor = System.Drawing.SystemColors.Highlight
        Appearance2002.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance2002
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance2003.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance2003
        Appearance2004.BorderColor = System.Drawing.Color.Silver
        Appearance2004.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance2004
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance2005.BackColor = System.Drawing.SystemColors.Control
        Appearance2005.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2005.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance2005.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2005.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance2005
        Appearance2006.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance2006
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance2007.BackColor = System.Drawing.SystemColors.Window
        Appearance2007.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance2007
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2008.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance2008
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(55, 205)
        Me.DRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(154, 126)
        Me.DRANZ.TabIndex = 820
        Me.DRANZ.Visible = False
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = My.Resources.Resources.forwd_16
        Me.B_SUCH.Location = New System.Drawing.Point(269, 499)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(27, 25)
        Me.B_SUCH.TabIndex = 819
        UltraToolTipInfo103.ToolTipText = "Starten der Suche. Keine Eingabe: Es wird alles angezeigt."
        UltraToolTipInfo103.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo103)
        Me.B_SUCH.UseVisualStyleBackColor = True
        '
        'Panel_RE
        '
        Me.Panel_RE.Controls.Add(Me.GB_KEY)
        Me.Panel_RE.Controls.Add(Me.GB_AL2)
        Me.Panel_RE.Controls.Add(Me.GB_AL1)
        Me.Panel_RE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_RE.Location = New System.Drawing.Point(0, 0)
        Me.Panel_RE.Name = "Panel_RE"
        Me.Panel_RE.Size = New System.Drawing.Size(929, 528)
        Me.Panel_RE.TabIndex = 293
        '
        'GB_KEY
        '
        Me.GB_KEY.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_KEY.Controls.Add(Me.H_NUMMER)
        Me.GB_KEY.Controls.Add(Me.IBSLabel1)
        Me.GB_KEY.iBSHilfe_Einsprung = Nothing
        Me.GB_KEY.iBSMerkmal01 = Nothing
        Me.GB_KEY.iBSMerkmal02 = Nothing
        Me.GB_KEY.Location = New System.Drawing.Point(4, 4)
        Me.GB_KEY.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_KEY.Name = "GB_KEY"
        Me.GB_KEY.Size = New System.Drawing.Size(918, 58)
        Me.GB_KEY.TabIndex = 290
        '
        'H_NUMMER
        '
        Me.H_NUMMER.AutoSize = False
        Me.H_NUMMER.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_NUMMER.iBSAutoSelect = True
        Me.H_NUMMER.iBSFNr = 0
        Me.H_NUMMER.iBSMerkmal01 = Nothing
        Me.H_NUMMER.iBSMerkmal02 = Nothing
        Me.H_NUMMER.iBSPruefStatus = Nothing
        Me.H_NUMMER.iBSSMOD_ok = False
        Me.H_NUMMER.Location = New System.Drawing.Point(143, 15)
        Me.H_NUMMER.Margin = New System.Windows.Forms.Padding(4)
        Me.H_NUMMER.MaxLength = 10
        Me.H_NUMMER.Name = "H_NUMMER"
        Me.H_NUMMER.Size = New System.Drawing.Size(108, 25)
        Me.H_NUMMER.TabIndex = 0
        UltraToolTipInfo104.ToolTipText = "Kostenartennummer: Neue Kostenart anlegen: Nummer eingeben, dann mit 'Enter' auslö" & _
    "sen."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_NUMMER, UltraToolTipInfo104)
        Me.H_NUMMER.WordWrap = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(9, 15)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel1.TabIndex = 293
        Me.IBSLabel1.Text = "Kostenartnummer"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_AL2
        '
        Me.GB_AL2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_AL2.Controls.Add(Me.LN_PRO)
        Me.GB_AL2.Controls.Add(Me.SK_PRO)
        Me.GB_AL2.Controls.Add(Me.LB_PRO)
        Me.GB_AL2.Controls.Add(Me.CB_WUG)
        Me.GB_AL2.Controls.Add(Me.CB_AGK)
        Me.GB_AL2.Controls.Add(Me.LB_WUG_PRO)
        Me.GB_AL2.Controls.Add(Me.LB_AGK_PRO)
        Me.GB_AL2.Controls.Add(Me.LB_BGK_PRO)
        Me.GB_AL2.Controls.Add(Me.BGK)
        Me.GB_AL2.Controls.Add(Me.KOM)
        Me.GB_AL2.Controls.Add(Me.BEBU_WUG)
        Me.GB_AL2.Controls.Add(Me.BEBU_AGK)
        Me.GB_AL2.Controls.Add(Me.BEBU_BGK)
        Me.GB_AL2.Controls.Add(Me.BEBU_ZUF)
        Me.GB_AL2.Controls.Add(Me.BEBU_SACH)
        Me.GB_AL2.Controls.Add(Me.BFAK)
        Me.GB_AL2.Controls.Add(Me.MLB)
        Me.GB_AL2.Controls.Add(Me.ML)
        Me.GB_AL2.Controls.Add(Me.WUG)
        Me.GB_AL2.Controls.Add(Me.AGK)
        Me.GB_AL2.Controls.Add(Me.ZFAK)
        Me.GB_AL2.Controls.Add(Me.KFAK)
        Me.GB_AL2.Controls.Add(Me.IBSLabel24)
        Me.GB_AL2.Controls.Add(Me.IBSLabel23)
        Me.GB_AL2.Controls.Add(Me.IBSLabel22)
        Me.GB_AL2.Controls.Add(Me.IBSLabel21)
        Me.GB_AL2.Controls.Add(Me.IBSLabel20)
        Me.GB_AL2.Controls.Add(Me.IBSLabel19)
        Me.GB_AL2.Controls.Add(Me.MLB_Label)
        Me.GB_AL2.Controls.Add(Me.IBSLabel17)
        Me.GB_AL2.Controls.Add(Me.IBSLabel16)
        Me.GB_AL2.Controls.Add(Me.IBSLabel15)
        Me.GB_AL2.Controls.Add(Me.IBSLabel14)
        Me.GB_AL2.Controls.Add(Me.IBSLabel13)
        Me.GB_AL2.Controls.Add(Me.LB_MLN)
        Me.GB_AL2.Controls.Add(Me.IBSLabel11)
        Me.GB_AL2.iBSHilfe_Einsprung = Nothing
        Me.GB_AL2.iBSMerkmal01 = Nothing
        Me.GB_AL2.iBSMerkmal02 = Nothing
        Me.GB_AL2.Location = New System.Drawing.Point(4, 265)
        Me.GB_AL2.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_AL2.Name = "GB_AL2"
        Me.GB_AL2.Size = New System.Drawing.Size(918, 245)
        Me.GB_AL2.TabIndex = 292
        Me.GB_AL2.Text = "Zuschläge"
        '
        'LN_PRO
        '
        Me.LN_PRO.iBSAutoSelect = True
        Me.LN_PRO.iBSFNr = 0
        Me.LN_PRO.iBSMerkmal01 = Nothing
        Me.LN_PRO.iBSMerkmal02 = Nothing
        Me.LN_PRO.iBSPruefStatus = Nothing
        Me.LN_PRO.iBSSMOD_ok = False
        Me.LN_PRO.Location = New System.Drawing.Point(439, 46)
        Me.LN_PRO.Margin = New System.Windows.Forms.Padding(4)
        Me.LN_PRO.MaskInput = "nnn.nn"
        Me.LN_PRO.MaxValue = 999
        Me.LN_PRO.MinValue = 0
        Me.LN_PRO.Name = "LN_PRO"
        Me.LN_PRO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.LN_PRO.Size = New System.Drawing.Size(80, 24)
        Me.LN_PRO.TabIndex = 24
        Me.LN_PRO.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo105.ToolTipText = "Lohnnebenkostenanteil in %"
        Me.UTOOLTIP.SetUltraToolTip(Me.LN_PRO, UltraToolTipInfo105)
        '
        'SK_PRO
        '
        Me.SK_PRO.iBSAutoSelect = True
        Me.SK_PRO.iBSFNr = 0
        Me.SK_PRO.iBSMerkmal01 = Nothing
        Me.SK_PRO.iBSMerkmal02 = Nothing
        Me.SK_PRO.iBSPruefStatus = Nothing
        Me.SK_PRO.iBSSMOD_ok = False
        Me.SK_PRO.Location = New System.Drawing.Point(359, 46)
        Me.SK_PRO.Margin = New System.Windows.Forms.Padding(4)
        Me.SK_PRO.MaskInput = "nnn.nn"
        Me.SK_PRO.MaxValue = 999
        Me.SK_PRO.MinValue = 0
        Me.SK_PRO.Name = "SK_PRO"
        Me.SK_PRO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.SK_PRO.Size = New System.Drawing.Size(80, 24)
        Me.SK_PRO.TabIndex = 23
        Me.SK_PRO.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo106.ToolTipText = "Sozialanteil (Lohn) in %"
        Me.UTOOLTIP.SetUltraToolTip(Me.SK_PRO, UltraToolTipInfo106)
        '
        'LB_PRO
        '
        Me.LB_PRO.iBSMerkmal01 = Nothing
        Me.LB_PRO.iBSMerkmal02 = Nothing
        Me.LB_PRO.Location = New System.Drawing.Point(269, 42)
        Me.LB_PRO.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_PRO.Name = "LB_PRO"
        Me.LB_PRO.Size = New System.Drawing.Size(83, 28)
        Me.LB_PRO.TabIndex = 825
        Me.LB_PRO.Text = "oder %"
        Me.LB_PRO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_WUG
        '
        Me.CB_WUG.iBSMerkmal01 = Nothing
        Me.CB_WUG.iBSMerkmal02 = Nothing
        Me.CB_WUG.Location = New System.Drawing.Point(359, 118)
        Me.CB_WUG.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_WUG.Name = "CB_WUG"
        Me.CB_WUG.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_WUG.Size = New System.Drawing.Size(150, 24)
        Me.CB_WUG.TabIndex = 29
        Me.CB_WUG.TabStop = False
        Me.CB_WUG.Text = "Nicht gleichsetzen"
        UltraToolTipInfo107.ToolTipText = "Aktiviert: Bei aktivierter Option 'W+G in allen Kostenarten gleich' wird diese Ko" & _
    "stenart nicht gleichgesetzt."
        UltraToolTipInfo107.ToolTipTitle = "siehe Projektzuschläge"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_WUG, UltraToolTipInfo107)
        Me.CB_WUG.UseVisualStyleBackColor = True
        Me.CB_WUG.Visible = False
        '
        'CB_AGK
        '
        Me.CB_AGK.iBSMerkmal01 = Nothing
        Me.CB_AGK.iBSMerkmal02 = Nothing
        Me.CB_AGK.Location = New System.Drawing.Point(359, 94)
        Me.CB_AGK.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_AGK.Name = "CB_AGK"
        Me.CB_AGK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_AGK.Size = New System.Drawing.Size(150, 24)
        Me.CB_AGK.TabIndex = 28
        Me.CB_AGK.TabStop = False
        Me.CB_AGK.Text = "Nicht gleichsetzen"
        UltraToolTipInfo108.ToolTipText = "Aktiviert: Bei aktivierter Option 'AGK in allen Kostenarten gleich' wird diese Ko" & _
    "stenart nicht gleichgesetzt."
        UltraToolTipInfo108.ToolTipTitle = "siehe Projektzuschläge"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_AGK, UltraToolTipInfo108)
        Me.CB_AGK.UseVisualStyleBackColor = True
        Me.CB_AGK.Visible = False
        '
        'KOM
        '
        Me.KOM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KOM.AutoSize = False
        Me.KOM.iBSAutoSelect = True
        Me.KOM.iBSFNr = 0
        Me.KOM.iBSMerkmal01 = Nothing
        Me.KOM.iBSMerkmal02 = Nothing
        Me.KOM.iBSPruefStatus = Nothing
        Me.KOM.iBSSMOD_ok = False
        Me.KOM.Location = New System.Drawing.Point(143, 205)
        Me.KOM.Margin = New System.Windows.Forms.Padding(4)
        Me.KOM.MaxLength = 100
        Me.KOM.Name = "KOM"
        Me.KOM.Size = New System.Drawing.Size(760, 25)
        Me.KOM.TabIndex = 40
        '
        'IBSLabel24
        '
        Me.IBSLabel24.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel24.iBSMerkmal01 = Nothing
        Me.IBSLabel24.iBSMerkmal02 = Nothing
        Me.IBSLabel24.Location = New System.Drawing.Point(640, 137)
        Me.IBSLabel24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel24.Name = "IBSLabel24"
        Me.IBSLabel24.Size = New System.Drawing.Size(129, 24)
        Me.IBSLabel24.TabIndex = 307
        Me.IBSLabel24.Text = "Sachkonto W+G"
        Me.IBSLabel24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel23
        '
        Me.IBSLabel23.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel23.iBSMerkmal01 = Nothing
        Me.IBSLabel23.iBSMerkmal02 = Nothing
        Me.IBSLabel23.Location = New System.Drawing.Point(640, 113)
        Me.IBSLabel23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel23.Name = "IBSLabel23"
        Me.IBSLabel23.Size = New System.Drawing.Size(129, 24)
        Me.IBSLabel23.TabIndex = 306
        Me.IBSLabel23.Text = "Sachkonto AGK"
        Me.IBSLabel23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel22
        '
        Me.IBSLabel22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel22.iBSMerkmal01 = Nothing
        Me.IBSLabel22.iBSMerkmal02 = Nothing
        Me.IBSLabel22.Location = New System.Drawing.Point(640, 89)
        Me.IBSLabel22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel22.Name = "IBSLabel22"
        Me.IBSLabel22.Size = New System.Drawing.Size(129, 24)
        Me.IBSLabel22.TabIndex = 305
        Me.IBSLabel22.Text = "Sachkonto BGK"
        Me.IBSLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel19
        '
        Me.IBSLabel19.iBSMerkmal01 = Nothing
        Me.IBSLabel19.iBSMerkmal02 = Nothing
        Me.IBSLabel19.Location = New System.Drawing.Point(9, 205)
        Me.IBSLabel19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel19.Name = "IBSLabel19"
        Me.IBSLabel19.Size = New System.Drawing.Size(112, 28)
        Me.IBSLabel19.TabIndex = 302
        Me.IBSLabel19.Text = "Kommentar"
        Me.IBSLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MLB_Label
        '
        Me.MLB_Label.iBSMerkmal01 = Nothing
        Me.MLB_Label.iBSMerkmal02 = Nothing
        Me.MLB_Label.Location = New System.Drawing.Point(269, 152)
        Me.MLB_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.MLB_Label.Name = "MLB_Label"
        Me.MLB_Label.Size = New System.Drawing.Size(84, 24)
        Me.MLB_Label.TabIndex = 301
        Me.MLB_Label.Text = "ML Brutto"
        Me.MLB_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel17
        '
        Me.IBSLabel17.iBSMerkmal01 = Nothing
        Me.IBSLabel17.iBSMerkmal02 = Nothing
        Me.IBSLabel17.Location = New System.Drawing.Point(9, 152)
        Me.IBSLabel17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel17.Name = "IBSLabel17"
        Me.IBSLabel17.Size = New System.Drawing.Size(110, 24)
        Me.IBSLabel17.TabIndex = 300
        Me.IBSLabel17.Text = "Bruttofaktor"
        Me.IBSLabel17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel16
        '
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(9, 118)
        Me.IBSLabel16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(112, 24)
        Me.IBSLabel16.TabIndex = 299
        Me.IBSLabel16.Text = "Faktor W+G"
        Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel15
        '
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(9, 94)
        Me.IBSLabel15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(111, 24)
        Me.IBSLabel15.TabIndex = 298
        Me.IBSLabel15.Text = "Faktor AGK"
        Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel14
        '
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(9, 70)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(111, 24)
        Me.IBSLabel14.TabIndex = 297
        Me.IBSLabel14.Text = "Faktor BGK"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(9, 46)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(113, 24)
        Me.IBSLabel13.TabIndex = 296
        Me.IBSLabel13.Text = "Zuschlagsfaktor"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_MLN
        '
        Me.LB_MLN.iBSMerkmal01 = Nothing
        Me.LB_MLN.iBSMerkmal02 = Nothing
        Me.LB_MLN.Location = New System.Drawing.Point(269, 18)
        Me.LB_MLN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_MLN.Name = "LB_MLN"
        Me.LB_MLN.Size = New System.Drawing.Size(83, 28)
        Me.LB_MLN.TabIndex = 295
        Me.LB_MLN.Text = "ML Netto"
        Me.LB_MLN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(9, 22)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(113, 24)
        Me.IBSLabel11.TabIndex = 293
        Me.IBSLabel11.Text = "Korrekturfaktor"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_AL1
        '
        Me.GB_AL1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_AL1.Controls.Add(Me.CB_BGK)
        Me.GB_AL1.Controls.Add(Me.IBSLabel4)
        Me.GB_AL1.Controls.Add(Me.IBSLabel10)
        Me.GB_AL1.Controls.Add(Me.KA_SUM)
        Me.GB_AL1.Controls.Add(Me.CB_P03)
        Me.GB_AL1.Controls.Add(Me.KAART)
        Me.GB_AL1.Controls.Add(Me.IBSLabel9)
        Me.GB_AL1.Controls.Add(Me.CB_STD)
        Me.GB_AL1.Controls.Add(Me.CB_EUR)
        Me.GB_AL1.Controls.Add(Me.CB_MIT_FAK)
        Me.GB_AL1.Controls.Add(Me.CB_MIT_LEI)
        Me.GB_AL1.Controls.Add(Me.H_ME)
        Me.GB_AL1.Controls.Add(Me.IBSLabel6)
        Me.GB_AL1.Controls.Add(Me.FELD)
        Me.GB_AL1.Controls.Add(Me.FELD_BEZ)
        Me.GB_AL1.Controls.Add(Me.IBSLabel3)
        Me.GB_AL1.Controls.Add(Me.IBSLabel2)
        Me.GB_AL1.Controls.Add(Me.KBEZ)
        Me.GB_AL1.Controls.Add(Me.BEZ)
        Me.GB_AL1.iBSHilfe_Einsprung = Nothing
        Me.GB_AL1.iBSMerkmal01 = Nothing
        Me.GB_AL1.iBSMerkmal02 = Nothing
        Me.GB_AL1.Location = New System.Drawing.Point(4, 65)
        Me.GB_AL1.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_AL1.Name = "GB_AL1"
        Me.GB_AL1.Size = New System.Drawing.Size(918, 200)
        Me.GB_AL1.TabIndex = 291
        Me.GB_AL1.Text = "Allgemein"
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(9, 118)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(128, 24)
        Me.IBSLabel4.TabIndex = 317
        Me.IBSLabel4.Text = "Hauptkostenart"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(9, 94)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(128, 24)
        Me.IBSLabel9.TabIndex = 311
        Me.IBSLabel9.Text = "Zuordnung"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_STD
        '
        Me.CB_STD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_STD.iBSMerkmal01 = Nothing
        Me.CB_STD.iBSMerkmal02 = Nothing
        Me.CB_STD.Location = New System.Drawing.Point(764, 52)
        Me.CB_STD.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_STD.Name = "CB_STD"
        Me.CB_STD.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_STD.Size = New System.Drawing.Size(138, 24)
        Me.CB_STD.TabIndex = 11
        Me.CB_STD.Text = "Stundeneingabe"
        Me.CB_STD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_STD.UseVisualStyleBackColor = True
        '
        'CB_EUR
        '
        Me.CB_EUR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EUR.iBSMerkmal01 = Nothing
        Me.CB_EUR.iBSMerkmal02 = Nothing
        Me.CB_EUR.Location = New System.Drawing.Point(768, 24)
        Me.CB_EUR.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EUR.Name = "CB_EUR"
        Me.CB_EUR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EUR.Size = New System.Drawing.Size(134, 24)
        Me.CB_EUR.TabIndex = 10
        Me.CB_EUR.Text = "Betragseingabe"
        Me.CB_EUR.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_EUR.UseVisualStyleBackColor = True
        '
        'H_ME
        '
        Me.H_ME.AutoSize = False
        Me.H_ME.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Appearance2009.BackColor = System.Drawing.SystemColors.Window
        Appearance2009.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.H_ME.DisplayLayout.Appearance = Appearance2009
        Me.H_ME.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.H_ME.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2010.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2010.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2010.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2010.BorderColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.GroupByBox.Appearance = Appearance2010
        Appearance2011.ForeColor = System.Drawing.SystemColors.GrayText
        Me.H_ME.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2011
        Me.H_ME.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance2012.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance2012.BackColor2 = System.Drawing.SystemColors.Control
        Appearance2012.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2012.ForeColor = System.Drawing.SystemColors.GrayText
        Me.H_ME.DisplayLayout.GroupByBox.PromptAppearance = Appearance2012
        Me.H_ME.DisplayLayout.MaxColScrollRegions = 1
        Me.H_ME.DisplayLayout.MaxRowScrollRegions = 1
        Appearance2013.BackColor = System.Drawing.SystemColors.Window
        Appearance2013.ForeColor = System.Drawing.SystemColors.ControlText
        Me.H_ME.DisplayLayout.Override.ActiveCellAppearance = Appearance2013
        Appearance2014.BackColor = System.Drawing.SystemColors.Highlight
        Appearance2014.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.H_ME.DisplayLayout.Override.ActiveRowAppearance = Appearance2014
        Me.H_ME.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.H_ME.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance2015.BackColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.Override.CardAreaAppearance = Appearance2015
        Appearance2016.BorderColor = System.Drawing.Color.Silver
        Appearance2016.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.H_ME.DisplayLayout.Override.CellAppearance = Appearance2016
        Me.H_ME.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.H_ME.DisplayLayout.Override.CellPadding = 0
        Appearance2017.BackColor = System.Drawing.SystemColors.Control
        Appearance2017.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2017.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance2017.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2017.BorderColor = System.Drawing.SystemColors.Window
        Me.H_ME.DisplayLayout.Override.GroupByRowAppearance = Appearance2017
        Appearance2018.TextHAlignAsString = "Left"
        Me.H_ME.DisplayLayout.Override.HeaderAppearance = Appearance2018
        Me.H_ME.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.H_ME.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance2019.BackColor = System.Drawing.SystemColors.Window
        Appearance2019.BorderColor = System.Drawing.Color.Silver
        Me.H_ME.DisplayLayout.Override.RowAppearance = Appearance2019
        Me.H_ME.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2020.BackColor = System.Drawing.SystemColors.ControlLight
        Me.H_ME.DisplayLayout.Override.TemplateAddRowAppearance = Appearance2020
        Me.H_ME.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.H_ME.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.H_ME.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.H_ME.iBSMerkmal01 = Nothing
        Me.H_ME.iBSMerkmal02 = Nothing
        Me.H_ME.Location = New System.Drawing.Point(143, 72)
        Me.H_ME.Margin = New System.Windows.Forms.Padding(4)
        Me.H_ME.MaxLength = 4
        Me.H_ME.Name = "H_ME"
        Me.H_ME.Size = New System.Drawing.Size(93, 24)
        Me.H_ME.TabIndex = 3
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(9, 70)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(128, 24)
        Me.IBSLabel6.TabIndex = 300
        Me.IBSLabel6.Text = "Mengeneinheit"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(9, 46)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(128, 24)
        Me.IBSLabel3.TabIndex = 295
        Me.IBSLabel3.Text = "Kurzbez."
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 22)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(129, 24)
        Me.IBSLabel2.TabIndex = 294
        Me.IBSLabel2.Text = "Bezeichnung"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BEZ
        '
        Me.BEZ.AutoSize = False
        Me.BEZ.iBSAutoSelect = True
        Me.BEZ.iBSFNr = 0
        Me.BEZ.iBSMerkmal01 = Nothing
        Me.BEZ.iBSMerkmal02 = Nothing
        Me.BEZ.iBSPruefStatus = Nothing
        Me.BEZ.iBSSMOD_ok = False
        Me.BEZ.Location = New System.Drawing.Point(143, 24)
        Me.BEZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BEZ.MaxLength = 100
        Me.BEZ.Name = "BEZ"
        Me.BEZ.Size = New System.Drawing.Size(350, 24)
        Me.BEZ.TabIndex = 1
        Me.BEZ.WordWrap = False
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(465, 597)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(133, 25)
        Me.F5.TabIndex = 53
        Me.F5.Text = "F5 (˄): KA -"
        UltraToolTipInfo109.ToolTipText = "Den vorigen Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo109)
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(598, 597)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(133, 25)
        Me.F6.TabIndex = 52
        Me.F6.Text = "F6 (˅): KA +"
        UltraToolTipInfo110.ToolTipText = "Den nächsten Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F6, UltraToolTipInfo110)
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(1130, 597)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(133, 25)
        Me.F12.TabIndex = 60
        Me.F12.Text = "F12:  Löschen"
        Me.F12.UseVisualStyleBackColor = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F1
        '
        Me.F1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F1.Location = New System.Drawing.Point(332, 597)
        Me.F1.Margin = New System.Windows.Forms.Padding(4)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(133, 25)
        Me.F1.TabIndex = 54
        Me.F1.Text = "F1: Neuer Satz"
        UltraToolTipInfo111.ToolTipText = "Neuer Datensatz"
        Me.UTOOLTIP.SetUltraToolTip(Me.F1, UltraToolTipInfo111)
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(997, 597)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(133, 25)
        Me.F11.TabIndex = 56
        Me.F11.Text = "F11: Export"
        UltraToolTipInfo112.ToolTipImage = CType(3, Infragistics.Win.ToolTipImage)
        UltraToolTipInfo112.ToolTipText = "Exportieren nach Excel oder PDF (--> Option: Exportart)."
        UltraToolTipInfo112.ToolTipTitle = "Export"
        Me.UTOOLTIP.SetUltraToolTip(Me.F11, UltraToolTipInfo112)
        '
        'KASKA010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 660)
        Me.Controls.Add(Me.F1)
        Me.Controls.Add(Me.F11)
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
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KASKA010"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KASKA010 - Kostenarten"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.F6, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.Controls.SetChildIndex(Me.F1, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KFAK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZFAK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AGK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WUG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BFAK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KAART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FELD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FELD_BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KBEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEBU_SACH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEBU_ZUF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEBU_BGK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEBU_AGK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEBU_WUG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BGK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        Me.Panel_LI.ResumeLayout(False)
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_RE.ResumeLayout(False)
        CType(Me.GB_KEY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_KEY.ResumeLayout(False)
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_AL2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_AL2.ResumeLayout(False)
        Me.GB_AL2.PerformLayout()
        CType(Me.LN_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SK_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_AL1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_AL1.ResumeLayout(False)
        CType(Me.H_ME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
