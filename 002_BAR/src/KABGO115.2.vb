Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zuordnung der markierten Positionen zu dem gewählten Gewerk", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABGO115))
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanzeige aller Projektdaten", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Reihenfolge der Bieter wird neu ermittelt [Nach der Preiserfassung]", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuen Bieter für das aktuelle Gewerk anlegen oder fehlende Positionen des auszuwä" & _
                "hlenden Bieters ergänzen.", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Löschen der markierten Gewerkepositionen inkl. evtl. vorhandener Bieter", Infragistics.Win.ToolTipImage.Warning, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Markierte Positionen zum angezeigten Bieter hinzufügen oder löschen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die eingegebenen Bieterpreise werden gespeichert.", Infragistics.Win.ToolTipImage.[Default], "Speichern", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance108 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance109 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance110 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance111 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance112 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance113 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance114 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance115 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance116 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance117 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance118 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance119 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance120 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance121 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance122 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance123 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance124 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance125 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance126 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance127 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance129 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance130 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance131 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance132 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance133 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance134 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance135 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance137 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance138 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance139 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance140 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance141 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance142 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance143 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance144 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance145 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance146 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance147 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance148 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance149 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance150 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance151 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance152 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance153 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance154 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance155 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Markieren: Mausklick und Shift: Markieren eines Blockes. Mausklick und Strg: Markieren einzelner Zeilen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("In diese Kostenart werden die Bieterpreise übernommen", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bieterliste [Alle angeschriebenen Bieter]", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzahl aller Positionen des Projektes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktuelles Projekt", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KASGW006 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KABPO113 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KABDT111 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KABA8730 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KAL280 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KAL285 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KABPS115 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_BILI = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KABUR255 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_LOE_GW = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_LOE_BI = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_PRO = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_BI_MAX = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_OZ_MAX = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_GEWERK = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator
        Me.tst_GEWERK_ALT = New System.Windows.Forms.ToolStripTextBox
        Me.tst_GEWERK_NEU = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_SUB = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator
        Me.tst_SUB_ALT = New System.Windows.Forms.ToolStripTextBox
        Me.tst_SUB_NEU = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EIZ = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_PREIN = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_STUFEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_BIEUEB = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_BIEUEB_KOMPLETT = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_FAUTO = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TON = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator77 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_INFO_I = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator78 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_I_Valnolio = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator79 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_I_Miberen = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_I_Fenrivia = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator80 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_I_Galdavel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator81 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_KAL280 = New System.Windows.Forms.ToolStripButton
        Me.tsb_KAL285 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_Neu = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_EXPAND = New System.Windows.Forms.ToolStripButton
        Me.tsb_MIMA = New System.Windows.Forms.ToolStripButton
        Me.tsb_HOTI = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_POSUCH = New System.Windows.Forms.ToolStripButton
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_LOE_GEW = New System.Windows.Forms.ToolStripButton
        Me.tsb_LOE_BIE = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_OZ = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.F1 = New CYLARIA.ENTW.iBS.iBSuButton
        Me.F4 = New CYLARIA.ENTW.iBS.iBSuButton
        Me.F2 = New CYLARIA.ENTW.iBS.iBSuButton
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton
        Me.F7 = New CYLARIA.ENTW.iBS.iBSuButton
        Me.SPLITTER_GES = New System.Windows.Forms.SplitContainer
        Me.SPLITTER_OLI = New System.Windows.Forms.SplitContainer
        Me.PGANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.SPLITTER_ORE = New System.Windows.Forms.SplitContainer
        Me.NOTIZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.GOANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.PREIN_Panel = New System.Windows.Forms.Panel
        Me.PREIN_EF = New CYLARIA.ENTW.iBS.iBSuButton
        Me.PREIN_GB = New CYLARIA.ENTW.iBS.iBSuGroupBox
        Me.PREIN = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.PREIN_OK = New CYLARIA.ENTW.iBS.iBSuButton
        Me.PREIN_AB = New CYLARIA.ENTW.iBS.iBSuButton
        Me.BIANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.SPLITTER_ULI = New System.Windows.Forms.SplitContainer
        Me.SGANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.SPLITTER_URE = New System.Windows.Forms.SplitContainer
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.cms_M = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cms_MARK = New System.Windows.Forms.ToolStripMenuItem
        Me.SPLITTER_TEX = New System.Windows.Forms.SplitContainer
        Me.KURZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.LANG = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.GB_EIN = New CYLARIA.ENTW.iBS.iBSuGroupBox
        Me.B_BILI = New CYLARIA.ENTW.iBS.iBSuButton
        Me.KA_UEB = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.CB_HKA = New CYLARIA.ENTW.iBS.iBSLabel
        Me.CO_BILI = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.ANZ_OZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.PART = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip2.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_GES, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_GES.Panel1.SuspendLayout()
        Me.SPLITTER_GES.Panel2.SuspendLayout()
        Me.SPLITTER_GES.SuspendLayout()
        CType(Me.SPLITTER_OLI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_OLI.Panel1.SuspendLayout()
        Me.SPLITTER_OLI.Panel2.SuspendLayout()
        Me.SPLITTER_OLI.SuspendLayout()
        CType(Me.PGANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_ORE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_ORE.Panel1.SuspendLayout()
        Me.SPLITTER_ORE.Panel2.SuspendLayout()
        Me.SPLITTER_ORE.SuspendLayout()
        CType(Me.NOTIZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GOANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PREIN_Panel.SuspendLayout()
        CType(Me.PREIN_GB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PREIN_GB.SuspendLayout()
        CType(Me.PREIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BIANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_ULI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_ULI.Panel1.SuspendLayout()
        Me.SPLITTER_ULI.Panel2.SuspendLayout()
        Me.SPLITTER_ULI.SuspendLayout()
        CType(Me.SGANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SPLITTER_URE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_URE.Panel1.SuspendLayout()
        Me.SPLITTER_URE.Panel2.SuspendLayout()
        Me.SPLITTER_URE.SuspendLayout()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cms_M.SuspendLayout()
        CType(Me.SPLITTER_TEX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_TEX.Panel1.SuspendLayout()
        Me.SPLITTER_TEX.Panel2.SuspendLayout()
        Me.SPLITTER_TEX.SuspendLayout()
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_EIN.SuspendLayout()
        CType(Me.KA_UEB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CO_BILI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.F8.Location = New System.Drawing.Point(944, 865)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(160, 25)
        Me.F8.TabIndex = 323
        Me.F8.Text = "F8: Zuordnen"
        UltraToolTipInfo1.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo1.ToolTipText = "Zuordnung der markierten Positionen zu dem gewählten Gewerk"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F8.UseVisualStyleBackColor = False
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 1392)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'MenuStrip2
        '
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.ToolStripMenuItem1})
        Me.MenuStrip2.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip2.Size = New System.Drawing.Size(1272, 28)
        Me.MenuStrip2.TabIndex = 289
        Me.MenuStrip2.Text = "MenuStrip2"
        '
        'tsm_PROGRAMME
        '
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator27, Me.tsm_KASGW006, Me.ToolStripSeparator37, Me.tsm_KABPO113, Me.tsm_KABDT111, Me.tsm_KABA8730, Me.ToolStripSeparator18, Me.tsm_KAL280, Me.tsm_KAL285, Me.ToolStripSeparator10, Me.tsm_KABPS115, Me.tsm_BILI, Me.ToolStripSeparator11, Me.tsm_KABUR255, Me.ToolStripSeparator12, Me.tsm_ENDE, Me.ToolStripSeparator35})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(99, 24)
        Me.tsm_PROGRAMME.Text = "&Programme"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(297, 6)
        '
        'tsm_KASGW006
        '
        Me.tsm_KASGW006.Name = "tsm_KASGW006"
        Me.tsm_KASGW006.Size = New System.Drawing.Size(300, 24)
        Me.tsm_KASGW006.Text = "006 Stamm&gewerke"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(297, 6)
        '
        'tsm_KABPO113
        '
        Me.tsm_KABPO113.Name = "tsm_KABPO113"
        Me.tsm_KABPO113.Size = New System.Drawing.Size(300, 24)
        Me.tsm_KABPO113.Text = "113 &Positionsverwaltung"
        '
        'tsm_KABDT111
        '
        Me.tsm_KABDT111.Name = "tsm_KABDT111"
        Me.tsm_KABDT111.Size = New System.Drawing.Size(300, 24)
        Me.tsm_KABDT111.Text = "720 &Import DA84"
        '
        'tsm_KABA8730
        '
        Me.tsm_KABA8730.Name = "tsm_KABA8730"
        Me.tsm_KABA8730.Size = New System.Drawing.Size(300, 24)
        Me.tsm_KABA8730.Text = "730 E&xport GAEB"
        Me.tsm_KABA8730.ToolTipText = "Auslesen von LV's [Datenarten: 81, 83, 84,86 und DA11 - Mengenermittlung]."
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(297, 6)
        '
        'tsm_KAL280
        '
        Me.tsm_KAL280.Name = "tsm_KAL280"
        Me.tsm_KAL280.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsm_KAL280.Size = New System.Drawing.Size(300, 24)
        Me.tsm_KAL280.Text = "280 Druck &Ausschreibung"
        '
        'tsm_KAL285
        '
        Me.tsm_KAL285.Name = "tsm_KAL285"
        Me.tsm_KAL285.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_KAL285.Size = New System.Drawing.Size(300, 24)
        Me.tsm_KAL285.Text = "285 Druck Preis&spiegel"
        Me.tsm_KAL285.ToolTipText = "Drucken des Preisspiegels [DIN A4 Hoch]"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(297, 6)
        '
        'tsm_KABPS115
        '
        Me.tsm_KABPS115.Name = "tsm_KABPS115"
        Me.tsm_KABPS115.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsm_KABPS115.Size = New System.Drawing.Size(300, 24)
        Me.tsm_KABPS115.Text = "Preisspiegel [E&xcel/PDF]"
        Me.tsm_KABPS115.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tsm_BILI
        '
        Me.tsm_BILI.Name = "tsm_BILI"
        Me.tsm_BILI.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.tsm_BILI.Size = New System.Drawing.Size(300, 24)
        Me.tsm_BILI.Text = "Bieterliste"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(297, 6)
        '
        'tsm_KABUR255
        '
        Me.tsm_KABUR255.Name = "tsm_KABUR255"
        Me.tsm_KABUR255.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.tsm_KABUR255.Size = New System.Drawing.Size(300, 24)
        Me.tsm_KABUR255.Text = "Urkalkulation"
        Me.tsm_KABUR255.ToolTipText = "Anzeigen und/oder Export der Kalkulation nach Excel oder PDF, Vergabe LV" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(297, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(300, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(297, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.tsm_LOE_GW, Me.tsm_LOE_BI, Me.tsm_EXCEL, Me.ToolStripSeparator19, Me.tsm_PRO, Me.ToolStripSeparator14, Me.tsm_BI_MAX, Me.tsm_OZ_MAX, Me.ToolStripSeparator7, Me.tsm_QUICKY, Me.ToolStripSeparator13, Me.tsm_NORM, Me.ToolStripSeparator32, Me.tsm_GEWERK, Me.tsm_SUB, Me.ToolStripSeparator1})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(435, 6)
        '
        'tsm_LOE_GW
        '
        Me.tsm_LOE_GW.Name = "tsm_LOE_GW"
        Me.tsm_LOE_GW.Size = New System.Drawing.Size(438, 24)
        Me.tsm_LOE_GW.Text = "Gewerk löschen"
        '
        'tsm_LOE_BI
        '
        Me.tsm_LOE_BI.Name = "tsm_LOE_BI"
        Me.tsm_LOE_BI.Size = New System.Drawing.Size(438, 24)
        Me.tsm_LOE_BI.Text = "Bieter löschen"
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Image = CType(resources.GetObject("tsm_EXCEL.Image"), System.Drawing.Image)
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(438, 24)
        Me.tsm_EXCEL.Text = "Gewerkeexport --> Excel"
        Me.tsm_EXCEL.ToolTipText = "Exportieren des aktuellen Gewerkes nach Excel."
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(435, 6)
        '
        'tsm_PRO
        '
        Me.tsm_PRO.Name = "tsm_PRO"
        Me.tsm_PRO.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsm_PRO.Size = New System.Drawing.Size(438, 24)
        Me.tsm_PRO.Text = "Projektwechsel"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(435, 6)
        '
        'tsm_BI_MAX
        '
        Me.tsm_BI_MAX.Name = "tsm_BI_MAX"
        Me.tsm_BI_MAX.Size = New System.Drawing.Size(438, 24)
        Me.tsm_BI_MAX.Text = "&Bieterbereich maximieren/normalisieren"
        '
        'tsm_OZ_MAX
        '
        Me.tsm_OZ_MAX.Name = "tsm_OZ_MAX"
        Me.tsm_OZ_MAX.Size = New System.Drawing.Size(438, 24)
        Me.tsm_OZ_MAX.Text = "&Leistungsverzeichnisbereich maximieren/normalisieren"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(435, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(438, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(435, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Image = CType(resources.GetObject("tsm_NORM.Image"), System.Drawing.Image)
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(438, 24)
        Me.tsm_NORM.Text = "Maske  normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(435, 6)
        '
        'tsm_GEWERK
        '
        Me.tsm_GEWERK.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator31, Me.tst_GEWERK_ALT, Me.tst_GEWERK_NEU, Me.ToolStripSeparator30})
        Me.tsm_GEWERK.Name = "tsm_GEWERK"
        Me.tsm_GEWERK.Size = New System.Drawing.Size(438, 24)
        Me.tsm_GEWERK.Text = "Gewerk Alt-->Neu"
        Me.tsm_GEWERK.ToolTipText = "Gewerk x in Gewerk y ändern."
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(157, 6)
        '
        'tst_GEWERK_ALT
        '
        Me.tst_GEWERK_ALT.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tst_GEWERK_ALT.MaxLength = 10
        Me.tst_GEWERK_ALT.Name = "tst_GEWERK_ALT"
        Me.tst_GEWERK_ALT.Size = New System.Drawing.Size(100, 27)
        Me.tst_GEWERK_ALT.ToolTipText = "Alte Gewerkenummer."
        '
        'tst_GEWERK_NEU
        '
        Me.tst_GEWERK_NEU.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tst_GEWERK_NEU.MaxLength = 10
        Me.tst_GEWERK_NEU.Name = "tst_GEWERK_NEU"
        Me.tst_GEWERK_NEU.Size = New System.Drawing.Size(100, 27)
        Me.tst_GEWERK_NEU.ToolTipText = "Neue Gewerkenummer."
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_SUB
        '
        Me.tsm_SUB.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator33, Me.tst_SUB_ALT, Me.tst_SUB_NEU, Me.ToolStripSeparator34})
        Me.tsm_SUB.Name = "tsm_SUB"
        Me.tsm_SUB.Size = New System.Drawing.Size(438, 24)
        Me.tsm_SUB.Text = "Sub Alt-->Neu"
        Me.tsm_SUB.ToolTipText = "Sub x in Sub y ändern."
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(157, 6)
        '
        'tst_SUB_ALT
        '
        Me.tst_SUB_ALT.MaxLength = 10
        Me.tst_SUB_ALT.Name = "tst_SUB_ALT"
        Me.tst_SUB_ALT.Size = New System.Drawing.Size(100, 27)
        Me.tst_SUB_ALT.ToolTipText = "Alte Sub Nummer."
        '
        'tst_SUB_NEU
        '
        Me.tst_SUB_NEU.MaxLength = 10
        Me.tst_SUB_NEU.Name = "tst_SUB_NEU"
        Me.tst_SUB_NEU.Size = New System.Drawing.Size(100, 27)
        Me.tst_SUB_NEU.ToolTipText = "Neue Sub Nummer."
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(157, 6)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(435, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator22, Me.tsm_EIZ, Me.ToolStripSeparator24, Me.tsm_PREIN, Me.tsm_STUFEN, Me.ToolStripSeparator21, Me.tsm_BIEUEB, Me.ToolStripSeparator23, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SCHRIST, Me.ToolStripSeparator2, Me.tsm_SW, Me.tsm_FAUTO, Me.tsm_TT, Me.tsm_TON, Me.ToolStripSeparator4})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(312, 6)
        '
        'tsm_EIZ
        '
        Me.tsm_EIZ.CheckOnClick = True
        Me.tsm_EIZ.Name = "tsm_EIZ"
        Me.tsm_EIZ.Size = New System.Drawing.Size(315, 24)
        Me.tsm_EIZ.Text = "Ein&zelzuordnung Position-->Gewerk"
        Me.tsm_EIZ.ToolTipText = "Aktiviert: Markieren Sie genau eine Position, dann das dazu passende Gewerk, dan" & _
            "n die nächste Position usw. [Ist die Zuordnung schon vorhanden, so wird die Zuo" & _
            "rdnung gelöscht!]"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(312, 6)
        '
        'tsm_PREIN
        '
        Me.tsm_PREIN.CheckOnClick = True
        Me.tsm_PREIN.Name = "tsm_PREIN"
        Me.tsm_PREIN.Size = New System.Drawing.Size(315, 24)
        Me.tsm_PREIN.Text = "Preis&erfassung erweitert"
        Me.tsm_PREIN.ToolTipText = "Aktiviert: Erweiterte Bieterpreiserfassung mit % Eingabe und Kommentaren."
        '
        'tsm_STUFEN
        '
        Me.tsm_STUFEN.CheckOnClick = True
        Me.tsm_STUFEN.Name = "tsm_STUFEN"
        Me.tsm_STUFEN.Size = New System.Drawing.Size(315, 24)
        Me.tsm_STUFEN.Text = "Anzeige der LV Stufen"
        Me.tsm_STUFEN.ToolTipText = "Aktiviert: Die Stufen des LV werden angezeigt."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(312, 6)
        '
        'tsm_BIEUEB
        '
        Me.tsm_BIEUEB.CheckOnClick = True
        Me.tsm_BIEUEB.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator25, Me.tsm_BIEUEB_KOMPLETT, Me.ToolStripSeparator26})
        Me.tsm_BIEUEB.Name = "tsm_BIEUEB"
        Me.tsm_BIEUEB.Size = New System.Drawing.Size(315, 24)
        Me.tsm_BIEUEB.Text = "Bieternamen übergeben"
        Me.tsm_BIEUEB.ToolTipText = "Aktiviert: Bei der Übergabe der Preise wird der Bietername übergeben. Deaktivier" & _
            "t: Der Gewerkename wird übergeben." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(234, 6)
        '
        'tsm_BIEUEB_KOMPLETT
        '
        Me.tsm_BIEUEB_KOMPLETT.CheckOnClick = True
        Me.tsm_BIEUEB_KOMPLETT.Name = "tsm_BIEUEB_KOMPLETT"
        Me.tsm_BIEUEB_KOMPLETT.Size = New System.Drawing.Size(237, 24)
        Me.tsm_BIEUEB_KOMPLETT.Text = "Bieteranschrift komplett"
        Me.tsm_BIEUEB_KOMPLETT.ToolTipText = "Aktiviert: Es wird die komplette Bieteranschrift übergeben."
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(234, 6)
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(312, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator28, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator5, Me.tsm_QUER, Me.ToolStripSeparator36})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(315, 24)
        Me.tsm_EXART.Text = "Exportart [Excel|PDF]"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(220, 6)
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(223, 24)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(315, 24)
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
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(315, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(312, 6)
        '
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(315, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß"
        Me.tsm_SW.ToolTipText = "Umwandlung in Schwarz/Weiß für Druckausgabe"
        '
        'tsm_FAUTO
        '
        Me.tsm_FAUTO.CheckOnClick = True
        Me.tsm_FAUTO.Name = "tsm_FAUTO"
        Me.tsm_FAUTO.Size = New System.Drawing.Size(315, 24)
        Me.tsm_FAUTO.Text = "Automatische Fontanpassung"
        Me.tsm_FAUTO.ToolTipText = "Aktiviert: Bei Zeilenhöhenänderung wird der Font automatisch angepasst."
        '
        'tsm_TT
        '
        Me.tsm_TT.CheckOnClick = True
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(315, 24)
        Me.tsm_TT.Text = "Quicktipps anzeigen"
        '
        'tsm_TON
        '
        Me.tsm_TON.CheckOnClick = True
        Me.tsm_TON.Name = "tsm_TON"
        Me.tsm_TON.Size = New System.Drawing.Size(315, 24)
        Me.tsm_TON.Text = "Programmendeton"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(312, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator9, Me.tsm_FAVI})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(28, 24)
        Me.ToolStripMenuItem1.Text = "?"
        Me.ToolStripMenuItem1.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator77, Me.tsm_INFO_I, Me.ToolStripSeparator78, Me.tsm_I_Valnolio, Me.ToolStripSeparator79, Me.tsm_I_Miberen, Me.tsm_I_Fenrivia, Me.ToolStripSeparator80, Me.tsm_I_Galdavel, Me.ToolStripSeparator81})
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator77
        '
        Me.ToolStripSeparator77.Name = "ToolStripSeparator77"
        Me.ToolStripSeparator77.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_INFO_I
        '
        Me.tsm_INFO_I.Image = Global.BAR.My.Resources.Resources.about_16
        Me.tsm_INFO_I.Name = "tsm_INFO_I"
        Me.tsm_INFO_I.Size = New System.Drawing.Size(459, 24)
        Me.tsm_INFO_I.Text = "Programminformation"
        '
        'ToolStripSeparator78
        '
        Me.ToolStripSeparator78.Name = "ToolStripSeparator78"
        Me.ToolStripSeparator78.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Valnolio
        '
        Me.tsm_I_Valnolio.Image = CType(resources.GetObject("tsm_I_Valnolio.Image"), System.Drawing.Image)
        Me.tsm_I_Valnolio.Name = "tsm_I_Valnolio"
        Me.tsm_I_Valnolio.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Valnolio.Text = "EDV-Systemhaus Musterstadt · 01234 56 789 · www.systemhaus.example/"
        Me.tsm_I_Valnolio.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator79
        '
        Me.ToolStripSeparator79.Name = "ToolStripSeparator79"
        Me.ToolStripSeparator79.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Miberen
        '
        Me.tsm_I_Miberen.Image = CType(resources.GetObject("tsm_I_Miberen.Image"), System.Drawing.Image)
        Me.tsm_I_Miberen.Name = "tsm_I_Miberen"
        Me.tsm_I_Miberen.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Miberen.Text = "M. Entwickler · 01234 567890 · BAR@entwickler.example"
        Me.tsm_I_Miberen.ToolTipText = "Bauauftragsrechnung"
        '
        'tsm_I_Fenrivia
        '
        Me.tsm_I_Fenrivia.Image = CType(resources.GetObject("tsm_I_Fenrivia.Image"), System.Drawing.Image)
        Me.tsm_I_Fenrivia.Name = "tsm_I_Fenrivia"
        Me.tsm_I_Fenrivia.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Fenrivia.Text = "M. Berater · 01234 56789 · m_berater@systemhaus.example"
        Me.tsm_I_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        '
        'ToolStripSeparator80
        '
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.ToolStripSeparator80.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Galdavel
        '
        Me.tsm_I_Galdavel.Image = CType(resources.GetObject("tsm_I_Galdavel.Image"), System.Drawing.Image)
        Me.tsm_I_Galdavel.Name = "tsm_I_Galdavel"
        Me.tsm_I_Galdavel.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Galdavel.Text = "U. Techniker · 01234 5678901 · u_techniker@systemhaus.example"
        Me.tsm_I_Galdavel.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator81
        '
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(456, 6)
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator20, Me.tsb_KAL280, Me.tsb_KAL285, Me.ToolStripSeparator17, Me.tsb_Neu, Me.ToolStripSeparator6, Me.tsb_EXPAND, Me.tsb_MIMA, Me.tsb_HOTI, Me.ToolStripSeparator8, Me.tsb_POSUCH, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.tsb_QUICKY, Me.ToolStripSeparator16, Me.tsb_LOE_GEW, Me.tsb_LOE_BIE, Me.ToolStripSeparator15, Me.tsb_OZ, Me.ToolStripSeparator29, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 25)
        Me.toolstripPGM.TabIndex = 290
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_KAL280
        '
        Me.tsb_KAL280.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL280.Image = CType(resources.GetObject("tsb_KAL280.Image"), System.Drawing.Image)
        Me.tsb_KAL280.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL280.Name = "tsb_KAL280"
        Me.tsb_KAL280.Size = New System.Drawing.Size(23, 22)
        Me.tsb_KAL280.Text = "Druck der Ausschreibung"
        '
        'tsb_KAL285
        '
        Me.tsb_KAL285.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL285.Image = CType(resources.GetObject("tsb_KAL285.Image"), System.Drawing.Image)
        Me.tsb_KAL285.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL285.Name = "tsb_KAL285"
        Me.tsb_KAL285.Size = New System.Drawing.Size(23, 22)
        Me.tsb_KAL285.Text = "Druck Preisspiegel"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_Neu
        '
        Me.tsb_Neu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tsb_Neu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_Neu.Image = CType(resources.GetObject("tsb_Neu.Image"), System.Drawing.Image)
        Me.tsb_Neu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Neu.Name = "tsb_Neu"
        Me.tsb_Neu.Size = New System.Drawing.Size(23, 22)
        Me.tsb_Neu.ToolTipText = "Neuen Bieter hinzufügen"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_EXPAND
        '
        Me.tsb_EXPAND.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EXPAND.Image = Global.BAR.My.Resources.Resources.open_24
        Me.tsb_EXPAND.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EXPAND.Name = "tsb_EXPAND"
        Me.tsb_EXPAND.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EXPAND.ToolTipText = "Anzeige/Nichtanzeige der Bieterpositionen"
        '
        'tsb_MIMA
        '
        Me.tsb_MIMA.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_MIMA.Image = Global.BAR.My.Resources.Resources.back_16
        Me.tsb_MIMA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_MIMA.Name = "tsb_MIMA"
        Me.tsb_MIMA.Size = New System.Drawing.Size(23, 22)
        Me.tsb_MIMA.ToolTipText = "Maximieren/Normalisieren Bieterpositionsanzeige"
        '
        'tsb_HOTI
        '
        Me.tsb_HOTI.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_HOTI.Image = Global.BAR.My.Resources.Resources.up_32
        Me.tsb_HOTI.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_HOTI.Name = "tsb_HOTI"
        Me.tsb_HOTI.Size = New System.Drawing.Size(23, 22)
        Me.tsb_HOTI.ToolTipText = "Maximieren/Normalisieren LV Bereich"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_POSUCH
        '
        Me.tsb_POSUCH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_POSUCH.Image = CType(resources.GetObject("tsb_POSUCH.Image"), System.Drawing.Image)
        Me.tsb_POSUCH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_POSUCH.Name = "tsb_POSUCH"
        Me.tsb_POSUCH.Size = New System.Drawing.Size(23, 22)
        Me.tsb_POSUCH.Text = "Suchen"
        Me.tsb_POSUCH.ToolTipText = "Suchen innerhalb des LV's nach verschiedenen Suchkriterien"
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = Global.BAR.My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 22)
        Me.tsb_CALC.Text = "Rechner"
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = Global.BAR.My.Resources.Resources.edit_16
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 22)
        Me.tsb_EDITOR.Text = "Editor"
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
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = Global.BAR.My.Resources.Resources.open_24
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(23, 22)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LOE_GEW
        '
        Me.tsb_LOE_GEW.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOE_GEW.Image = Global.BAR.My.Resources.Resources.trash_32
        Me.tsb_LOE_GEW.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOE_GEW.Name = "tsb_LOE_GEW"
        Me.tsb_LOE_GEW.Size = New System.Drawing.Size(23, 22)
        Me.tsb_LOE_GEW.Text = "Löschen komplettes Gewerk"
        '
        'tsb_LOE_BIE
        '
        Me.tsb_LOE_BIE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOE_BIE.Image = Global.BAR.My.Resources.Resources.trash_32
        Me.tsb_LOE_BIE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOE_BIE.Name = "tsb_LOE_BIE"
        Me.tsb_LOE_BIE.Size = New System.Drawing.Size(23, 22)
        Me.tsb_LOE_BIE.Text = "Löschen kompletten Bieter"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_OZ
        '
        Me.tsb_OZ.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_OZ.Image = Global.BAR.My.Resources.Resources.about_16
        Me.tsb_OZ.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_OZ.Name = "tsb_OZ"
        Me.tsb_OZ.Size = New System.Drawing.Size(23, 22)
        Me.tsb_OZ.ToolTipText = "Datenbank OZ anzeigen"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = Global.BAR.My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 22)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.F1)
        Me.Panel1.Controls.Add(Me.F4)
        Me.Panel1.Controls.Add(Me.F2)
        Me.Panel1.Controls.Add(Me.F8)
        Me.Panel1.Controls.Add(Me.F12)
        Me.Panel1.Controls.Add(Me.F7)
        Me.Panel1.Controls.Add(Me.SPLITTER_GES)
        Me.Panel1.Controls.Add(Me.GB_EIN)
        Me.Panel1.Controls.Add(Me.UPB)
        Me.Panel1.Controls.Add(Me.PART)
        Me.Panel1.Location = New System.Drawing.Point(0, 52)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1269, 898)
        Me.Panel1.TabIndex = 292
        '
        'F1
        '
        Me.F1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F1.iBSHilfe_Einsprung = Nothing
        Me.F1.iBSMerkmal01 = Nothing
        Me.F1.iBSMerkmal02 = Nothing
        Me.F1.Location = New System.Drawing.Point(144, 865)
        Me.F1.Margin = New System.Windows.Forms.Padding(4)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(160, 25)
        Me.F1.TabIndex = 325
        Me.F1.Text = "F1: Aktualisieren"
        UltraToolTipInfo8.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo8.ToolTipText = "Neuanzeige aller Projektdaten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F1, UltraToolTipInfo8)
        '
        'F4
        '
        Me.F4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F4.iBSHilfe_Einsprung = Nothing
        Me.F4.iBSMerkmal01 = Nothing
        Me.F4.iBSMerkmal02 = Nothing
        Me.F4.Location = New System.Drawing.Point(464, 865)
        Me.F4.Margin = New System.Windows.Forms.Padding(4)
        Me.F4.Name = "F4"
        Me.F4.Size = New System.Drawing.Size(320, 25)
        Me.F4.TabIndex = 324
        Me.F4.Text = "F4: Rang ermitteln"
        UltraToolTipInfo9.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo9.ToolTipText = "Die Reihenfolge der Bieter wird neu ermittelt [Nach der Preiserfassung]"
        Me.UTOOLTIP.SetUltraToolTip(Me.F4, UltraToolTipInfo9)
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.iBSHilfe_Einsprung = Nothing
        Me.F2.iBSMerkmal01 = Nothing
        Me.F2.iBSMerkmal02 = Nothing
        Me.F2.Location = New System.Drawing.Point(304, 865)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(160, 25)
        Me.F2.TabIndex = 318
        Me.F2.Text = "F2: Neuer Bieter"
        UltraToolTipInfo10.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo10.ToolTipText = "Neuen Bieter für das aktuelle Gewerk anlegen oder fehlende Positionen des auszuwä" & _
            "hlenden Bieters ergänzen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo10)
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(1104, 865)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(160, 25)
        Me.F12.TabIndex = 322
        Me.F12.Text = "F12: Löschen"
        UltraToolTipInfo11.ToolTipImage = Infragistics.Win.ToolTipImage.Warning
        UltraToolTipInfo11.ToolTipText = "Löschen der markierten Gewerkepositionen inkl. evtl. vorhandener Bieter"
        Me.UTOOLTIP.SetUltraToolTip(Me.F12, UltraToolTipInfo11)
        Me.F12.UseVisualStyleBackColor = False
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.iBSHilfe_Einsprung = Nothing
        Me.F7.iBSMerkmal01 = Nothing
        Me.F7.iBSMerkmal02 = Nothing
        Me.F7.Location = New System.Drawing.Point(784, 865)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(160, 25)
        Me.F7.TabIndex = 296
        Me.F7.Text = "F7: Ende"
        '
        'SPLITTER_GES
        '
        Me.SPLITTER_GES.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_GES.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_GES.Location = New System.Drawing.Point(0, 60)
        Me.SPLITTER_GES.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_GES.Name = "SPLITTER_GES"
        Me.SPLITTER_GES.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_GES.Panel1
        '
        Me.SPLITTER_GES.Panel1.Controls.Add(Me.SPLITTER_OLI)
        '
        'SPLITTER_GES.Panel2
        '
        Me.SPLITTER_GES.Panel2.Controls.Add(Me.SPLITTER_ULI)
        Me.SPLITTER_GES.Size = New System.Drawing.Size(1270, 794)
        Me.SPLITTER_GES.SplitterDistance = 391
        Me.SPLITTER_GES.SplitterWidth = 5
        Me.SPLITTER_GES.TabIndex = 312
        '
        'SPLITTER_OLI
        '
        Me.SPLITTER_OLI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_OLI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_OLI.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_OLI.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_OLI.Name = "SPLITTER_OLI"
        '
        'SPLITTER_OLI.Panel1
        '
        Me.SPLITTER_OLI.Panel1.Controls.Add(Me.PGANZ)
        '
        'SPLITTER_OLI.Panel2
        '
        Me.SPLITTER_OLI.Panel2.Controls.Add(Me.SPLITTER_ORE)
        Me.SPLITTER_OLI.Size = New System.Drawing.Size(1270, 392)
        Me.SPLITTER_OLI.SplitterDistance = 299
        Me.SPLITTER_OLI.SplitterWidth = 5
        Me.SPLITTER_OLI.TabIndex = 314
        '
        'PGANZ
        '
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PGANZ.DisplayLayout.Appearance = Appearance71
        Me.PGANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PGANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance72.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance72.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance72.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance72.BorderColor = System.Drawing.SystemColors.Window
        Me.PGANZ.DisplayLayout.GroupByBox.Appearance = Appearance72
        Appearance73.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PGANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance73
        Me.PGANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance74.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance74.BackColor2 = System.Drawing.SystemColors.Control
        Appearance74.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance74.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PGANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance74
        Me.PGANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PGANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance75.BackColor = System.Drawing.SystemColors.Window
        Appearance75.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PGANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance75
        Appearance76.BackColor = System.Drawing.SystemColors.Highlight
        Appearance76.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PGANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance76
        Me.PGANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PGANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Me.PGANZ.DisplayLayout.Override.CardAreaAppearance = Appearance77
        Appearance78.BorderColor = System.Drawing.Color.Silver
        Appearance78.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PGANZ.DisplayLayout.Override.CellAppearance = Appearance78
        Me.PGANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PGANZ.DisplayLayout.Override.CellPadding = 0
        Appearance79.BackColor = System.Drawing.SystemColors.Control
        Appearance79.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance79.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance79.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance79.BorderColor = System.Drawing.SystemColors.Window
        Me.PGANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance79
        Appearance80.TextHAlignAsString = "Left"
        Me.PGANZ.DisplayLayout.Override.HeaderAppearance = Appearance80
        Me.PGANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PGANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance81.BackColor = System.Drawing.SystemColors.Window
        Appearance81.BorderColor = System.Drawing.Color.Silver
        Me.PGANZ.DisplayLayout.Override.RowAppearance = Appearance81
        Me.PGANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance82.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PGANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance82
        Me.PGANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PGANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PGANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PGANZ.iBSHilfe_Einsprung = Nothing
        Me.PGANZ.iBSMerkmal01 = Nothing
        Me.PGANZ.iBSMerkmal02 = Nothing
        Me.PGANZ.Location = New System.Drawing.Point(0, 0)
        Me.PGANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PGANZ.Name = "PGANZ"
        Me.PGANZ.Size = New System.Drawing.Size(196, 250)
        Me.PGANZ.TabIndex = 313
        '
        'SPLITTER_ORE
        '
        Me.SPLITTER_ORE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_ORE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_ORE.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_ORE.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_ORE.Name = "SPLITTER_ORE"
        '
        'SPLITTER_ORE.Panel1
        '
        Me.SPLITTER_ORE.Panel1.Controls.Add(Me.NOTIZ)
        Me.SPLITTER_ORE.Panel1.Controls.Add(Me.GOANZ)
        '
        'SPLITTER_ORE.Panel2
        '
        Me.SPLITTER_ORE.Panel2.Controls.Add(Me.PREIN_Panel)
        Me.SPLITTER_ORE.Panel2.Controls.Add(Me.BIANZ)
        Me.SPLITTER_ORE.Size = New System.Drawing.Size(944, 390)
        Me.SPLITTER_ORE.SplitterDistance = 429
        Me.SPLITTER_ORE.SplitterWidth = 5
        Me.SPLITTER_ORE.TabIndex = 313
        '
        'NOTIZ
        '
        Appearance83.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NOTIZ.Appearance = Appearance83
        Me.NOTIZ.AutoSize = False
        Me.NOTIZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NOTIZ.iBSAutoSelect = True
        Me.NOTIZ.iBSFNr = CType(0, Short)
        Me.NOTIZ.iBSMerkmal01 = Nothing
        Me.NOTIZ.iBSMerkmal02 = Nothing
        Me.NOTIZ.iBSPruefStatus = Nothing
        Me.NOTIZ.iBSSMOD_ok = False
        Me.NOTIZ.Location = New System.Drawing.Point(274, 164)
        Me.NOTIZ.MaxLength = 7096
        Me.NOTIZ.Multiline = True
        Me.NOTIZ.Name = "NOTIZ"
        Me.NOTIZ.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.NOTIZ.Size = New System.Drawing.Size(114, 132)
        Me.NOTIZ.TabIndex = 313
        Me.NOTIZ.TabStop = False
        Me.NOTIZ.Visible = False
        '
        'GOANZ
        '
        Appearance84.BackColor = System.Drawing.SystemColors.Window
        Appearance84.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.GOANZ.DisplayLayout.Appearance = Appearance84
        Me.GOANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.GOANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance85.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance85.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance85.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance85.BorderColor = System.Drawing.SystemColors.Window
        Me.GOANZ.DisplayLayout.GroupByBox.Appearance = Appearance85
        Appearance86.ForeColor = System.Drawing.SystemColors.GrayText
        Me.GOANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance86
        Me.GOANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance87.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance87.BackColor2 = System.Drawing.SystemColors.Control
        Appearance87.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance87.ForeColor = System.Drawing.SystemColors.GrayText
        Me.GOANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance87
        Me.GOANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.GOANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance88.BackColor = System.Drawing.SystemColors.Window
        Appearance88.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GOANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance88
        Appearance89.BackColor = System.Drawing.SystemColors.Highlight
        Appearance89.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GOANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance89
        Me.GOANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.GOANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance90.BackColor = System.Drawing.SystemColors.Window
        Me.GOANZ.DisplayLayout.Override.CardAreaAppearance = Appearance90
        Appearance91.BorderColor = System.Drawing.Color.Silver
        Appearance91.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.GOANZ.DisplayLayout.Override.CellAppearance = Appearance91
        Me.GOANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.GOANZ.DisplayLayout.Override.CellPadding = 0
        Appearance92.BackColor = System.Drawing.SystemColors.Control
        Appearance92.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance92.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance92.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance92.BorderColor = System.Drawing.SystemColors.Window
        Me.GOANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance92
        Appearance93.TextHAlignAsString = "Left"
        Me.GOANZ.DisplayLayout.Override.HeaderAppearance = Appearance93
        Me.GOANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.GOANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance94.BackColor = System.Drawing.SystemColors.Window
        Appearance94.BorderColor = System.Drawing.Color.Silver
        Me.GOANZ.DisplayLayout.Override.RowAppearance = Appearance94
        Me.GOANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance95.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GOANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance95
        Me.GOANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.GOANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.GOANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.GOANZ.iBSHilfe_Einsprung = Nothing
        Me.GOANZ.iBSMerkmal01 = Nothing
        Me.GOANZ.iBSMerkmal02 = Nothing
        Me.GOANZ.Location = New System.Drawing.Point(0, 0)
        Me.GOANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.GOANZ.Name = "GOANZ"
        Me.GOANZ.Size = New System.Drawing.Size(217, 237)
        Me.GOANZ.TabIndex = 312
        '
        'PREIN_Panel
        '
        Me.PREIN_Panel.Controls.Add(Me.PREIN_EF)
        Me.PREIN_Panel.Controls.Add(Me.PREIN_GB)
        Me.PREIN_Panel.Controls.Add(Me.PREIN_OK)
        Me.PREIN_Panel.Controls.Add(Me.PREIN_AB)
        Me.PREIN_Panel.Location = New System.Drawing.Point(26, 86)
        Me.PREIN_Panel.Name = "PREIN_Panel"
        Me.PREIN_Panel.Size = New System.Drawing.Size(435, 244)
        Me.PREIN_Panel.TabIndex = 311
        '
        'PREIN_EF
        '
        Me.PREIN_EF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PREIN_EF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PREIN_EF.iBSHilfe_Einsprung = Nothing
        Me.PREIN_EF.iBSMerkmal01 = Nothing
        Me.PREIN_EF.iBSMerkmal02 = Nothing
        Me.PREIN_EF.Location = New System.Drawing.Point(309, 214)
        Me.PREIN_EF.Margin = New System.Windows.Forms.Padding(4)
        Me.PREIN_EF.Name = "PREIN_EF"
        Me.PREIN_EF.Size = New System.Drawing.Size(100, 25)
        Me.PREIN_EF.TabIndex = 845
        Me.PREIN_EF.Text = "+ / -"
        UltraToolTipInfo12.ToolTipText = "Markierte Positionen zum angezeigten Bieter hinzufügen oder löschen."
        Me.UTOOLTIP.SetUltraToolTip(Me.PREIN_EF, UltraToolTipInfo12)
        '
        'PREIN_GB
        '
        Me.PREIN_GB.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.RectangularDoubleInset
        Me.PREIN_GB.Controls.Add(Me.PREIN)
        Me.PREIN_GB.iBSHilfe_Einsprung = Nothing
        Me.PREIN_GB.iBSMerkmal01 = Nothing
        Me.PREIN_GB.iBSMerkmal02 = Nothing
        Me.PREIN_GB.Location = New System.Drawing.Point(0, 0)
        Me.PREIN_GB.Margin = New System.Windows.Forms.Padding(4)
        Me.PREIN_GB.Name = "PREIN_GB"
        Me.PREIN_GB.Size = New System.Drawing.Size(417, 210)
        Me.PREIN_GB.TabIndex = 844
        Me.PREIN_GB.Text = "Preiserfassung:"
        '
        'PREIN
        '
        Appearance96.BackColor = System.Drawing.SystemColors.Window
        Appearance96.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PREIN.DisplayLayout.Appearance = Appearance96
        Me.PREIN.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PREIN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance97.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance97.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance97.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance97.BorderColor = System.Drawing.SystemColors.Window
        Me.PREIN.DisplayLayout.GroupByBox.Appearance = Appearance97
        Appearance98.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PREIN.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance98
        Me.PREIN.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance99.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance99.BackColor2 = System.Drawing.SystemColors.Control
        Appearance99.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance99.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PREIN.DisplayLayout.GroupByBox.PromptAppearance = Appearance99
        Me.PREIN.DisplayLayout.MaxColScrollRegions = 1
        Me.PREIN.DisplayLayout.MaxRowScrollRegions = 1
        Appearance100.BackColor = System.Drawing.SystemColors.Window
        Appearance100.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PREIN.DisplayLayout.Override.ActiveCellAppearance = Appearance100
        Appearance101.BackColor = System.Drawing.SystemColors.Highlight
        Appearance101.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PREIN.DisplayLayout.Override.ActiveRowAppearance = Appearance101
        Me.PREIN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PREIN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance102.BackColor = System.Drawing.SystemColors.Window
        Me.PREIN.DisplayLayout.Override.CardAreaAppearance = Appearance102
        Appearance103.BorderColor = System.Drawing.Color.Silver
        Appearance103.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PREIN.DisplayLayout.Override.CellAppearance = Appearance103
        Me.PREIN.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PREIN.DisplayLayout.Override.CellPadding = 0
        Appearance104.BackColor = System.Drawing.SystemColors.Control
        Appearance104.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance104.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance104.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance104.BorderColor = System.Drawing.SystemColors.Window
        Me.PREIN.DisplayLayout.Override.GroupByRowAppearance = Appearance104
        Appearance105.TextHAlignAsString = "Left"
        Me.PREIN.DisplayLayout.Override.HeaderAppearance = Appearance105
        Me.PREIN.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PREIN.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance106.BackColor = System.Drawing.SystemColors.Window
        Appearance106.BorderColor = System.Drawing.Color.Silver
        Me.PREIN.DisplayLayout.Override.RowAppearance = Appearance106
        Me.PREIN.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance107.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PREIN.DisplayLayout.Override.TemplateAddRowAppearance = Appearance107
        Me.PREIN.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PREIN.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PREIN.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PREIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PREIN.iBSHilfe_Einsprung = Nothing
        Me.PREIN.iBSMerkmal01 = Nothing
        Me.PREIN.iBSMerkmal02 = Nothing
        Me.PREIN.Location = New System.Drawing.Point(1, 19)
        Me.PREIN.Margin = New System.Windows.Forms.Padding(4)
        Me.PREIN.Name = "PREIN"
        Me.PREIN.Size = New System.Drawing.Size(415, 187)
        Me.PREIN.TabIndex = 828
        '
        'PREIN_OK
        '
        Me.PREIN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PREIN_OK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PREIN_OK.iBSHilfe_Einsprung = Nothing
        Me.PREIN_OK.iBSMerkmal01 = Nothing
        Me.PREIN_OK.iBSMerkmal02 = Nothing
        Me.PREIN_OK.Location = New System.Drawing.Point(109, 214)
        Me.PREIN_OK.Margin = New System.Windows.Forms.Padding(4)
        Me.PREIN_OK.Name = "PREIN_OK"
        Me.PREIN_OK.Size = New System.Drawing.Size(200, 25)
        Me.PREIN_OK.TabIndex = 120
        Me.PREIN_OK.Text = "F8: OK"
        UltraToolTipInfo2.ToolTipText = "Die eingegebenen Bieterpreise werden gespeichert."
        UltraToolTipInfo2.ToolTipTitle = "Speichern"
        Me.UTOOLTIP.SetUltraToolTip(Me.PREIN_OK, UltraToolTipInfo2)
        '
        'PREIN_AB
        '
        Me.PREIN_AB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PREIN_AB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PREIN_AB.iBSHilfe_Einsprung = Nothing
        Me.PREIN_AB.iBSMerkmal01 = Nothing
        Me.PREIN_AB.iBSMerkmal02 = Nothing
        Me.PREIN_AB.Location = New System.Drawing.Point(9, 214)
        Me.PREIN_AB.Margin = New System.Windows.Forms.Padding(4)
        Me.PREIN_AB.Name = "PREIN_AB"
        Me.PREIN_AB.Size = New System.Drawing.Size(100, 25)
        Me.PREIN_AB.TabIndex = 121
        Me.PREIN_AB.Text = "F7: Abbruch"
        '
        'BIANZ
        '
        Appearance108.BackColor = System.Drawing.SystemColors.Window
        Appearance108.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BIANZ.DisplayLayout.Appearance = Appearance108
        Me.BIANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BIANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance109.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance109.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance109.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance109.BorderColor = System.Drawing.SystemColors.Window
        Me.BIANZ.DisplayLayout.GroupByBox.Appearance = Appearance109
        Appearance110.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BIANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance110
        Me.BIANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance111.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance111.BackColor2 = System.Drawing.SystemColors.Control
        Appearance111.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance111.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BIANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance111
        Me.BIANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.BIANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance112.BackColor = System.Drawing.SystemColors.Window
        Appearance112.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BIANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance112
        Appearance113.BackColor = System.Drawing.SystemColors.Highlight
        Appearance113.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BIANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance113
        Me.BIANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BIANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance114.BackColor = System.Drawing.SystemColors.Window
        Me.BIANZ.DisplayLayout.Override.CardAreaAppearance = Appearance114
        Appearance115.BorderColor = System.Drawing.Color.Silver
        Appearance115.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BIANZ.DisplayLayout.Override.CellAppearance = Appearance115
        Me.BIANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.BIANZ.DisplayLayout.Override.CellPadding = 0
        Appearance116.BackColor = System.Drawing.SystemColors.Control
        Appearance116.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance116.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance116.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance116.BorderColor = System.Drawing.SystemColors.Window
        Me.BIANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance116
        Appearance117.TextHAlignAsString = "Left"
        Me.BIANZ.DisplayLayout.Override.HeaderAppearance = Appearance117
        Me.BIANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BIANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance118.BackColor = System.Drawing.SystemColors.Window
        Appearance118.BorderColor = System.Drawing.Color.Silver
        Me.BIANZ.DisplayLayout.Override.RowAppearance = Appearance118
        Me.BIANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance119.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BIANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance119
        Me.BIANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BIANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BIANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BIANZ.iBSHilfe_Einsprung = Nothing
        Me.BIANZ.iBSMerkmal01 = Nothing
        Me.BIANZ.iBSMerkmal02 = Nothing
        Me.BIANZ.Location = New System.Drawing.Point(0, 0)
        Me.BIANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BIANZ.Name = "BIANZ"
        Me.BIANZ.Size = New System.Drawing.Size(304, 249)
        Me.BIANZ.TabIndex = 310
        '
        'SPLITTER_ULI
        '
        Me.SPLITTER_ULI.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_ULI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_ULI.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_ULI.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_ULI.Name = "SPLITTER_ULI"
        '
        'SPLITTER_ULI.Panel1
        '
        Me.SPLITTER_ULI.Panel1.Controls.Add(Me.SGANZ)
        '
        'SPLITTER_ULI.Panel2
        '
        Me.SPLITTER_ULI.Panel2.Controls.Add(Me.SPLITTER_URE)
        Me.SPLITTER_ULI.Size = New System.Drawing.Size(1269, 380)
        Me.SPLITTER_ULI.SplitterDistance = 298
        Me.SPLITTER_ULI.SplitterWidth = 5
        Me.SPLITTER_ULI.TabIndex = 315
        '
        'SGANZ
        '
        Appearance120.BackColor = System.Drawing.SystemColors.Window
        Appearance120.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.SGANZ.DisplayLayout.Appearance = Appearance120
        Me.SGANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.SGANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance121.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance121.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance121.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance121.BorderColor = System.Drawing.SystemColors.Window
        Me.SGANZ.DisplayLayout.GroupByBox.Appearance = Appearance121
        Appearance122.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SGANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance122
        Me.SGANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance123.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance123.BackColor2 = System.Drawing.SystemColors.Control
        Appearance123.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance123.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SGANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance123
        Me.SGANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.SGANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance124.BackColor = System.Drawing.SystemColors.Window
        Appearance124.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SGANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance124
        Appearance125.BackColor = System.Drawing.SystemColors.Highlight
        Appearance125.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.SGANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance125
        Me.SGANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.SGANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance126.BackColor = System.Drawing.SystemColors.Window
        Me.SGANZ.DisplayLayout.Override.CardAreaAppearance = Appearance126
        Appearance127.BorderColor = System.Drawing.Color.Silver
        Appearance127.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.SGANZ.DisplayLayout.Override.CellAppearance = Appearance127
        Me.SGANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.SGANZ.DisplayLayout.Override.CellPadding = 0
        Appearance128.BackColor = System.Drawing.SystemColors.Control
        Appearance128.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance128.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance128.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance128.BorderColor = System.Drawing.SystemColors.Window
        Me.SGANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance128
        Appearance129.TextHAlignAsString = "Left"
        Me.SGANZ.DisplayLayout.Override.HeaderAppearance = Appearance129
        Me.SGANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.SGANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance130.BackColor = System.Drawing.SystemColors.Window
        Appearance130.BorderColor = System.Drawing.Color.Silver
        Me.SGANZ.DisplayLayout.Override.RowAppearance = Appearance130
        Me.SGANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance131.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SGANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance131
        Me.SGANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.SGANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.SGANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.SGANZ.iBSHilfe_Einsprung = Nothing
        Me.SGANZ.iBSMerkmal01 = Nothing
        Me.SGANZ.iBSMerkmal02 = Nothing
        Me.SGANZ.Location = New System.Drawing.Point(0, 0)
        Me.SGANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.SGANZ.Name = "SGANZ"
        Me.SGANZ.Size = New System.Drawing.Size(204, 215)
        Me.SGANZ.TabIndex = 314
        '
        'SPLITTER_URE
        '
        Me.SPLITTER_URE.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_URE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_URE.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_URE.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_URE.Name = "SPLITTER_URE"
        '
        'SPLITTER_URE.Panel1
        '
        Me.SPLITTER_URE.Panel1.Controls.Add(Me.DRANZ)
        Me.SPLITTER_URE.Panel1.Controls.Add(Me.OZANZ)
        '
        'SPLITTER_URE.Panel2
        '
        Me.SPLITTER_URE.Panel2.Controls.Add(Me.SPLITTER_TEX)
        Me.SPLITTER_URE.Size = New System.Drawing.Size(944, 378)
        Me.SPLITTER_URE.SplitterDistance = 581
        Me.SPLITTER_URE.SplitterWidth = 5
        Me.SPLITTER_URE.TabIndex = 313
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance132.BackColor = System.Drawing.SystemColors.Window
        Appearance132.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance132
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance133.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance133.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance133.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance133.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance133
        Appearance134.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance134
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance135.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance135.BackColor2 = System.Drawing.SystemColors.Control
        Appearance135.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance135.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance135
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance136.BackColor = System.Drawing.SystemColors.Window
        Appearance136.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance136
        Appearance137.BackColor = System.Drawing.SystemColors.Highlight
        Appearance137.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance137
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance138.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance138
        Appearance139.BorderColor = System.Drawing.Color.Silver
        Appearance139.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance139
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance140.BackColor = System.Drawing.SystemColors.Control
        Appearance140.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance140.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance140.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance140.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance140
        Appearance141.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance141
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance142.BackColor = System.Drawing.SystemColors.Window
        Appearance142.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance142
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance143.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance143
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(143, 70)
        Me.DRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(0, 173)
        Me.DRANZ.TabIndex = 310
        Me.DRANZ.Visible = False
        '
        'OZANZ
        '
        Me.OZANZ.ContextMenuStrip = Me.cms_M
        Appearance144.BackColor = System.Drawing.SystemColors.Window
        Appearance144.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance144
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance145.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance145.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance145.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance145.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance145
        Appearance146.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance146
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance147.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance147.BackColor2 = System.Drawing.SystemColors.Control
        Appearance147.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance147.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance147
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance148.BackColor = System.Drawing.SystemColors.Window
        Appearance148.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance148
        Appearance149.BackColor = System.Drawing.SystemColors.Highlight
        Appearance149.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance149
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance150.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance150
        Appearance151.BorderColor = System.Drawing.Color.Silver
        Appearance151.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance151
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance152.BackColor = System.Drawing.SystemColors.Control
        Appearance152.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance152.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance152.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance152.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance152
        Appearance153.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance153
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance154.BackColor = System.Drawing.SystemColors.Window
        Appearance154.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance154
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance155.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance155
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.Location = New System.Drawing.Point(0, 0)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(306, 270)
        Me.OZANZ.TabIndex = 263
        UltraToolTipInfo3.ToolTipText = "Markieren: Mausklick und Shift: Markieren eines Blockes. Mausklick und Strg: Markieren einzelner Zeilen."
        Me.UTOOLTIP.SetUltraToolTip(Me.OZANZ, UltraToolTipInfo3)
        '
        'cms_M
        '
        Me.cms_M.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cms_MARK})
        Me.cms_M.Name = "cms"
        Me.cms_M.Size = New System.Drawing.Size(323, 28)
        '
        'cms_MARK
        '
        Me.cms_MARK.Image = Global.BAR.My.Resources.Resources.opts_16
        Me.cms_MARK.Name = "cms_MARK"
        Me.cms_MARK.Size = New System.Drawing.Size(322, 24)
        Me.cms_MARK.Text = "Markieren der selektierten Positionen"
        '
        'SPLITTER_TEX
        '
        Me.SPLITTER_TEX.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_TEX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_TEX.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_TEX.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_TEX.Name = "SPLITTER_TEX"
        Me.SPLITTER_TEX.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_TEX.Panel1
        '
        Me.SPLITTER_TEX.Panel1.Controls.Add(Me.KURZ)
        '
        'SPLITTER_TEX.Panel2
        '
        Me.SPLITTER_TEX.Panel2.Controls.Add(Me.LANG)
        Me.SPLITTER_TEX.Size = New System.Drawing.Size(339, 377)
        Me.SPLITTER_TEX.SplitterDistance = 102
        Me.SPLITTER_TEX.SplitterWidth = 5
        Me.SPLITTER_TEX.TabIndex = 0
        '
        'KURZ
        '
        Me.KURZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance156.BackColor = System.Drawing.Color.White
        Appearance156.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.KURZ.Appearance = Appearance156
        Me.KURZ.AutoSize = False
        Me.KURZ.BackColor = System.Drawing.Color.White
        Me.KURZ.iBSAutoSelect = False
        Me.KURZ.iBSFNr = CType(0, Short)
        Me.KURZ.iBSMerkmal01 = Nothing
        Me.KURZ.iBSMerkmal02 = Nothing
        Me.KURZ.iBSPruefStatus = Nothing
        Me.KURZ.iBSSMOD_ok = False
        Me.KURZ.Location = New System.Drawing.Point(0, 0)
        Me.KURZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KURZ.Multiline = True
        Me.KURZ.Name = "KURZ"
        Me.KURZ.ReadOnly = True
        Me.KURZ.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.KURZ.Size = New System.Drawing.Size(336, 100)
        Me.KURZ.TabIndex = 256
        '
        'LANG
        '
        Me.LANG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance157.BackColor = System.Drawing.Color.White
        Appearance157.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LANG.Appearance = Appearance157
        Me.LANG.AutoSize = False
        Me.LANG.BackColor = System.Drawing.Color.White
        Me.LANG.iBSAutoSelect = False
        Me.LANG.iBSFNr = CType(0, Short)
        Me.LANG.iBSMerkmal01 = Nothing
        Me.LANG.iBSMerkmal02 = Nothing
        Me.LANG.iBSPruefStatus = Nothing
        Me.LANG.iBSSMOD_ok = False
        Me.LANG.Location = New System.Drawing.Point(0, 0)
        Me.LANG.Margin = New System.Windows.Forms.Padding(4)
        Me.LANG.Multiline = True
        Me.LANG.Name = "LANG"
        Me.LANG.ReadOnly = True
        Me.LANG.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        Me.LANG.Size = New System.Drawing.Size(336, 251)
        Me.LANG.TabIndex = 255
        '
        'GB_EIN
        '
        Me.GB_EIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_EIN.Controls.Add(Me.B_BILI)
        Me.GB_EIN.Controls.Add(Me.KA_UEB)
        Me.GB_EIN.Controls.Add(Me.CB_HKA)
        Me.GB_EIN.Controls.Add(Me.CO_BILI)
        Me.GB_EIN.Controls.Add(Me.ANZ_OZ)
        Me.GB_EIN.Controls.Add(Me.A_PROJEKT)
        Me.GB_EIN.iBSHilfe_Einsprung = Nothing
        Me.GB_EIN.iBSMerkmal01 = Nothing
        Me.GB_EIN.iBSMerkmal02 = Nothing
        Me.GB_EIN.Location = New System.Drawing.Point(0, 0)
        Me.GB_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_EIN.Name = "GB_EIN"
        Me.GB_EIN.Size = New System.Drawing.Size(1265, 55)
        Me.GB_EIN.TabIndex = 262
        '
        'B_BILI
        '
        Me.B_BILI.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_BILI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_BILI.iBSHilfe_Einsprung = Nothing
        Me.B_BILI.iBSMerkmal01 = Nothing
        Me.B_BILI.iBSMerkmal02 = Nothing
        Me.B_BILI.Location = New System.Drawing.Point(952, 15)
        Me.B_BILI.Margin = New System.Windows.Forms.Padding(4)
        Me.B_BILI.Name = "B_BILI"
        Me.B_BILI.Size = New System.Drawing.Size(300, 25)
        Me.B_BILI.TabIndex = 319
        Me.B_BILI.Text = "B i e t e r l i s t e"
        '
        'KA_UEB
        '
        Me.KA_UEB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KA_UEB.AutoSize = False
        Me.KA_UEB.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KA_UEB.DisplayLayout.Appearance = Appearance1
        Me.KA_UEB.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KA_UEB.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.KA_UEB.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KA_UEB.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.KA_UEB.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KA_UEB.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.KA_UEB.DisplayLayout.MaxColScrollRegions = 1
        Me.KA_UEB.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KA_UEB.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KA_UEB.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.KA_UEB.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KA_UEB.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.KA_UEB.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KA_UEB.DisplayLayout.Override.CellAppearance = Appearance8
        Me.KA_UEB.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KA_UEB.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.KA_UEB.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.KA_UEB.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.KA_UEB.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KA_UEB.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.KA_UEB.DisplayLayout.Override.RowAppearance = Appearance11
        Me.KA_UEB.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KA_UEB.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.KA_UEB.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KA_UEB.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KA_UEB.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KA_UEB.iBSMerkmal01 = Nothing
        Me.KA_UEB.iBSMerkmal02 = Nothing
        Me.KA_UEB.Location = New System.Drawing.Point(686, 15)
        Me.KA_UEB.MaxLength = 4
        Me.KA_UEB.Name = "KA_UEB"
        Me.KA_UEB.Size = New System.Drawing.Size(137, 25)
        Me.KA_UEB.TabIndex = 317
        UltraToolTipInfo4.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo4.ToolTipText = "In diese Kostenart werden die Bieterpreise übernommen"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA_UEB, UltraToolTipInfo4)
        '
        'CB_HKA
        '
        Me.CB_HKA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_HKA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_HKA.iBSMerkmal01 = Nothing
        Me.CB_HKA.iBSMerkmal02 = Nothing
        Me.CB_HKA.Location = New System.Drawing.Point(578, 15)
        Me.CB_HKA.Name = "CB_HKA"
        Me.CB_HKA.Size = New System.Drawing.Size(108, 25)
        Me.CB_HKA.TabIndex = 318
        Me.CB_HKA.Text = "Übernahme in "
        Me.CB_HKA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CO_BILI
        '
        Me.CO_BILI.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CO_BILI.AutoSize = False
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.CO_BILI.DisplayLayout.Appearance = Appearance13
        Me.CO_BILI.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.CO_BILI.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.CO_BILI.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CO_BILI.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.CO_BILI.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.CO_BILI.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.CO_BILI.DisplayLayout.MaxColScrollRegions = 1
        Me.CO_BILI.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CO_BILI.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.CO_BILI.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.CO_BILI.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.CO_BILI.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.CO_BILI.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.CO_BILI.DisplayLayout.Override.CellAppearance = Appearance20
        Me.CO_BILI.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.CO_BILI.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.CO_BILI.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.CO_BILI.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.CO_BILI.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.CO_BILI.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.CO_BILI.DisplayLayout.Override.RowAppearance = Appearance23
        Me.CO_BILI.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CO_BILI.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.CO_BILI.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.CO_BILI.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.CO_BILI.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.CO_BILI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CO_BILI.iBSMerkmal01 = Nothing
        Me.CO_BILI.iBSMerkmal02 = Nothing
        Me.CO_BILI.Location = New System.Drawing.Point(858, 15)
        Me.CO_BILI.Margin = New System.Windows.Forms.Padding(4)
        Me.CO_BILI.Name = "CO_BILI"
        Me.CO_BILI.Size = New System.Drawing.Size(86, 25)
        Me.CO_BILI.TabIndex = 286
        UltraToolTipInfo5.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo5.ToolTipText = "Bieterliste [Alle angeschriebenen Bieter]"
        Me.UTOOLTIP.SetUltraToolTip(Me.CO_BILI, UltraToolTipInfo5)
        Me.CO_BILI.Visible = False
        '
        'ANZ_OZ
        '
        Me.ANZ_OZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANZ_OZ.AutoSize = False
        Me.ANZ_OZ.iBSAutoSelect = False
        Me.ANZ_OZ.iBSFNr = CType(0, Short)
        Me.ANZ_OZ.iBSMerkmal01 = Nothing
        Me.ANZ_OZ.iBSMerkmal02 = Nothing
        Me.ANZ_OZ.iBSPruefStatus = Nothing
        Me.ANZ_OZ.iBSSMOD_ok = False
        Me.ANZ_OZ.Location = New System.Drawing.Point(524, 15)
        Me.ANZ_OZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_OZ.Name = "ANZ_OZ"
        Me.ANZ_OZ.ReadOnly = True
        Me.ANZ_OZ.Size = New System.Drawing.Size(47, 25)
        Me.ANZ_OZ.TabIndex = 284
        UltraToolTipInfo6.ToolTipText = "Anzahl aller Positionen des Projektes"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_OZ, UltraToolTipInfo6)
        '
        'A_PROJEKT
        '
        Me.A_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance25.BackColor = System.Drawing.Color.White
        Appearance25.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.A_PROJEKT.Appearance = Appearance25
        Me.A_PROJEKT.AutoSize = False
        Me.A_PROJEKT.BackColor = System.Drawing.Color.White
        Me.A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.A_PROJEKT.iBSAutoSelect = False
        Me.A_PROJEKT.iBSFNr = CType(0, Short)
        Me.A_PROJEKT.iBSMerkmal01 = Nothing
        Me.A_PROJEKT.iBSMerkmal02 = Nothing
        Me.A_PROJEKT.iBSPruefStatus = Nothing
        Me.A_PROJEKT.iBSSMOD_ok = False
        Me.A_PROJEKT.Location = New System.Drawing.Point(7, 15)
        Me.A_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.A_PROJEKT.Name = "A_PROJEKT"
        Me.A_PROJEKT.ReadOnly = True
        Me.A_PROJEKT.Size = New System.Drawing.Size(517, 25)
        Me.A_PROJEKT.TabIndex = 275
        Me.A_PROJEKT.Text = " "
        UltraToolTipInfo7.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo7.ToolTipText = "Aktuelles Projekt"
        Me.UTOOLTIP.SetUltraToolTip(Me.A_PROJEKT, UltraToolTipInfo7)
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(7, 865)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(100, 25)
        Me.UPB.TabIndex = 304
        Me.UPB.Text = "[Formatted]"
        '
        'PART
        '
        Me.PART.AutoSize = False
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PART.DisplayLayout.Appearance = Appearance28
        Me.PART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.GroupByBox.Appearance = Appearance29
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance30
        Me.PART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance31.BackColor2 = System.Drawing.SystemColors.Control
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.PromptAppearance = Appearance31
        Me.PART.DisplayLayout.MaxColScrollRegions = 1
        Me.PART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PART.DisplayLayout.Override.ActiveCellAppearance = Appearance32
        Appearance33.BackColor = System.Drawing.SystemColors.Highlight
        Appearance33.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PART.DisplayLayout.Override.ActiveRowAppearance = Appearance33
        Me.PART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.CardAreaAppearance = Appearance34
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Appearance35.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PART.DisplayLayout.Override.CellAppearance = Appearance35
        Me.PART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PART.DisplayLayout.Override.CellPadding = 0
        Appearance36.BackColor = System.Drawing.SystemColors.Control
        Appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance36.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance36.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.GroupByRowAppearance = Appearance36
        Appearance37.TextHAlignAsString = "Left"
        Me.PART.DisplayLayout.Override.HeaderAppearance = Appearance37
        Me.PART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.Color.Silver
        Me.PART.DisplayLayout.Override.RowAppearance = Appearance38
        Me.PART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance39
        Me.PART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PART.iBSMerkmal01 = Nothing
        Me.PART.iBSMerkmal02 = Nothing
        Me.PART.Location = New System.Drawing.Point(359, 1088)
        Me.PART.Margin = New System.Windows.Forms.Padding(4)
        Me.PART.Name = "PART"
        Me.PART.Size = New System.Drawing.Size(35, 27)
        Me.PART.TabIndex = 321
        Me.PART.Visible = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(32, 19)
        '
        'KABGO115
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 984)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.MenuStrip2)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "KABGO115"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABGO115 - Ausschreibung"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip2, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_GES.Panel1.ResumeLayout(False)
        Me.SPLITTER_GES.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_GES, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_GES.ResumeLayout(False)
        Me.SPLITTER_OLI.Panel1.ResumeLayout(False)
        Me.SPLITTER_OLI.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_OLI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_OLI.ResumeLayout(False)
        CType(Me.PGANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_ORE.Panel1.ResumeLayout(False)
        Me.SPLITTER_ORE.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_ORE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_ORE.ResumeLayout(False)
        CType(Me.NOTIZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GOANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PREIN_Panel.ResumeLayout(False)
        CType(Me.PREIN_GB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PREIN_GB.ResumeLayout(False)
        CType(Me.PREIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BIANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_ULI.Panel1.ResumeLayout(False)
        Me.SPLITTER_ULI.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_ULI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_ULI.ResumeLayout(False)
        CType(Me.SGANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_URE.Panel1.ResumeLayout(False)
        Me.SPLITTER_URE.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_URE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_URE.ResumeLayout(False)
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cms_M.ResumeLayout(False)
        Me.SPLITTER_TEX.Panel1.ResumeLayout(False)
        Me.SPLITTER_TEX.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_TEX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_TEX.ResumeLayout(False)
        CType(Me.KURZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LANG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_EIN.ResumeLayout(False)
        CType(Me.KA_UEB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CO_BILI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
