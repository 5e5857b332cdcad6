Partial Class KASSA012
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist NICHT möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KASSA012))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übergabe und Anzeige in Excel/PDF", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Suchen nach Stichwörtern", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Starten der Suche. Keine Eingabe: Es wird alles angezeigt.", Infragistics.Win.ToolTipImage.[Default], "Suchen", Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance156 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance157 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance158 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance159 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance160 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance161 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance162 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance163 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance164 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance165 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance166 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance167 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance168 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance169 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance170 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance171 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance172 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance173 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance174 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance175 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance176 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance177 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance178 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance179 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance180 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance181 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den nächsten Datensatz anzeigen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Den nächsten Datensatz anzeigen.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wechsel der Schriftgrösse", Infragistics.Win.ToolTipImage.[Default], "Font", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Neuer Datensatz", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Exportieren nach Excel oder PDF (--> Option: Exportart).", Infragistics.Win.ToolTipImage.Info, "Export", Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.tsb_380 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_LOESCHEN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_EXCEL = New CYLARIA.ENTW.iBS.iBSButton()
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
        Me.SUEIN = New CYLARIA.ENTW.iBS.iBSuComboEditor()
        Me.B_SUCH = New CYLARIA.ENTW.iBS.iBSButton()
        Me.SAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.GB_ALG = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.DD_KA_REIFEN = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel16 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_KA_REP = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_KA_VERSI = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_KA_STEUER = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_KA_ZINS = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_KA_AFA = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_KA_BST = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_KA_LOHN = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_RART = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_GER_BETR = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.DD_GER_LOHN = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_TAB = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_KA = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BEZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_KA_NR = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.H_NUMMER = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F6 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F12 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.B_FONT = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F1 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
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
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_ALG.SuspendLayout()
        CType(Me.DD_KA_REIFEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_REP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_VERSI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_STEUER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_ZINS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_AFA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_BST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA_LOHN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_RART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_GER_BETR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_GER_LOHN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_TAB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_KA_NR.SuspendLayout()
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_380, Me.ToolStripSeparator14, Me.tsb_CALC, Me.ToolStripSeparator15, Me.tsb_EDITOR, Me.ToolStripSeparator16, Me.tsbHardCopy, Me.ToolStripSeparator7, Me.tsb_QUICKY, Me.ToolStripSeparator21, Me.tsb_LOESCHEN, Me.ToolStripSeparator8, Me.ToolStripSeparator30, Me.tsb_NORM, Me.ToolStripSeparator31})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(992, 25)
        Me.toolstripPGM.TabIndex = 126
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
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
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
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = My.Resources.Resources.open_24
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(23, 22)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_LOESCHEN
        '
        Me.tsb_LOESCHEN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_LOESCHEN.Image = My.Resources.Resources.trash_16
        Me.tsb_LOESCHEN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_LOESCHEN.Name = "tsb_LOESCHEN"
        Me.tsb_LOESCHEN.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(6, 25)
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(992, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator13, Me.tsm_EXCEL, Me.ToolStripSeparator2, Me.tsm_QUICKY, Me.ToolStripSeparator17, Me.tsm_NORM, Me.ToolStripSeparator19, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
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
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(266, 6)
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
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator20, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator1, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator18, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator3, Me.tsm_QUER, Me.ToolStripSeparator12})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(204, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(220, 6)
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
        Me.tsm_GRAD.Size = New System.Drawing.Size(204, 24)
        Me.tsm_GRAD.Text = "Schriftgrad"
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
        Me.tsm_SW.Size = New System.Drawing.Size(204, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(204, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(204, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(201, 6)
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
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(623, 645)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(120, 25)
        Me.F8.TabIndex = 50
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo1.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo1)
        Me.F8.UseVisualStyleBackColor = False
        '
        'B_EXCEL
        '
        Me.B_EXCEL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_EXCEL.Image = CType(resources.GetObject("B_EXCEL.Image"), System.Drawing.Image)
        Me.B_EXCEL.Location = New System.Drawing.Point(367, 548)
        Me.B_EXCEL.Margin = New System.Windows.Forms.Padding(4)
        Me.B_EXCEL.Name = "B_EXCEL"
        Me.B_EXCEL.Size = New System.Drawing.Size(29, 25)
        Me.B_EXCEL.TabIndex = 58
        UltraToolTipInfo2.ToolTipText = "Übergabe und Anzeige in Excel/PDF"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EXCEL, UltraToolTipInfo2)
        Me.B_EXCEL.UseVisualStyleBackColor = True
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
        Me.START_GE.Location = New System.Drawing.Point(344, 945)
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
        Me.F7.Location = New System.Drawing.Point(503, 645)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(120, 25)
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
        Me.Panel1.Size = New System.Drawing.Size(992, 580)
        Me.Panel1.TabIndex = 295
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SPLITTER_VER.Location = New System.Drawing.Point(1, 1)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SUEIN)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.B_EXCEL)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.B_SUCH)
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SAANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_ALG)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_KA_NR)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(988, 578)
        Me.SPLITTER_VER.SplitterDistance = 399
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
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
        Me.SUEIN.Location = New System.Drawing.Point(0, 548)
        Me.SUEIN.Name = "SUEIN"
        Me.SUEIN.Size = New System.Drawing.Size(340, 25)
        Me.SUEIN.TabIndex = 816
        UltraToolTipInfo3.ToolTipText = "Suchen nach Stichwörtern"
        UltraToolTipInfo3.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.SUEIN, UltraToolTipInfo3)
        '
        'B_SUCH
        '
        Me.B_SUCH.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SUCH.Image = My.Resources.Resources.forwd_16
        Me.B_SUCH.Location = New System.Drawing.Point(340, 548)
        Me.B_SUCH.Name = "B_SUCH"
        Me.B_SUCH.Size = New System.Drawing.Size(27, 25)
        Me.B_SUCH.TabIndex = 817
        UltraToolTipInfo4.ToolTipText = "Starten der Suche. Keine Eingabe: Es wird alles angezeigt."
        UltraToolTipInfo4.ToolTipTitle = "Suchen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_SUCH, UltraToolTipInfo4)
        Me.B_SUCH.UseVisualStyleBackColor = True
        '
        'SAANZ
        '
        Me.SAANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.SAANZ.DisplayLayout.Appearance = Appearance1
        Me.SAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.SAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.SAANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.SAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.SAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.SAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.SAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.SAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.SAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.SAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.SAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.SAANZ.DisplayLayout.Override.CellAppearance = Appearance8
        Me.SAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.SAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.SAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.SAANZ.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.SAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.SAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.SAANZ.DisplayLayout.Override.RowAppearance = Appearance11
        Me.SAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.SAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.SAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.SAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.SAANZ.iBSHilfe_Einsprung = Nothing
        Me.SAANZ.iBSMerkmal01 = Nothing
        Me.SAANZ.iBSMerkmal02 = Nothing
        Me.SAANZ.Location = New System.Drawing.Point(0, 0)
        Me.SAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.SAANZ.Name = "SAANZ"
        Me.SAANZ.Size = New System.Drawing.Size(394, 548)
        Me.SAANZ.TabIndex = 60
        '
        'GB_ALG
        '
        Me.GB_ALG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_ALG.Controls.Add(Me.DD_KA_REIFEN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel16)
        Me.GB_ALG.Controls.Add(Me.DD_KA_REP)
        Me.GB_ALG.Controls.Add(Me.IBSLabel15)
        Me.GB_ALG.Controls.Add(Me.DD_KA_VERSI)
        Me.GB_ALG.Controls.Add(Me.IBSLabel14)
        Me.GB_ALG.Controls.Add(Me.DD_KA_STEUER)
        Me.GB_ALG.Controls.Add(Me.IBSLabel13)
        Me.GB_ALG.Controls.Add(Me.DD_KA_ZINS)
        Me.GB_ALG.Controls.Add(Me.IBSLabel12)
        Me.GB_ALG.Controls.Add(Me.DD_KA_AFA)
        Me.GB_ALG.Controls.Add(Me.IBSLabel11)
        Me.GB_ALG.Controls.Add(Me.DD_KA_BST)
        Me.GB_ALG.Controls.Add(Me.IBSLabel10)
        Me.GB_ALG.Controls.Add(Me.DD_KA_LOHN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel9)
        Me.GB_ALG.Controls.Add(Me.IBSLabel8)
        Me.GB_ALG.Controls.Add(Me.DD_RART)
        Me.GB_ALG.Controls.Add(Me.IBSLabel7)
        Me.GB_ALG.Controls.Add(Me.DD_GER_BETR)
        Me.GB_ALG.Controls.Add(Me.DD_GER_LOHN)
        Me.GB_ALG.Controls.Add(Me.IBSLabel6)
        Me.GB_ALG.Controls.Add(Me.IBSLabel5)
        Me.GB_ALG.Controls.Add(Me.DD_TAB)
        Me.GB_ALG.Controls.Add(Me.IBSLabel4)
        Me.GB_ALG.Controls.Add(Me.DD_KA)
        Me.GB_ALG.Controls.Add(Me.IBSLabel3)
        Me.GB_ALG.Controls.Add(Me.IBSLabel2)
        Me.GB_ALG.Controls.Add(Me.BEZ)
        Me.GB_ALG.iBSHilfe_Einsprung = Nothing
        Me.GB_ALG.iBSMerkmal01 = Nothing
        Me.GB_ALG.iBSMerkmal02 = Nothing
        Me.GB_ALG.Location = New System.Drawing.Point(4, 69)
        Me.GB_ALG.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_ALG.Name = "GB_ALG"
        Me.GB_ALG.Size = New System.Drawing.Size(561, 501)
        Me.GB_ALG.TabIndex = 291
        '
        'DD_KA_REIFEN
        '
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance13.FontData.BoldAsString = "True"
        Appearance13.ForeColor = System.Drawing.Color.Blue
        Me.DD_KA_REIFEN.Appearance = Appearance13
        Me.DD_KA_REIFEN.AutoSize = False
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA_REIFEN.DisplayLayout.Appearance = Appearance14
        Me.DD_KA_REIFEN.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA_REIFEN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_REIFEN.DisplayLayout.GroupByBox.Appearance = Appearance15
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_REIFEN.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance16
        Me.DD_KA_REIFEN.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance17.BackColor2 = System.Drawing.SystemColors.Control
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_REIFEN.DisplayLayout.GroupByBox.PromptAppearance = Appearance17
        Me.DD_KA_REIFEN.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA_REIFEN.DisplayLayout.MaxRowScrollRegions = 1
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA_REIFEN.DisplayLayout.Override.ActiveCellAppearance = Appearance18
        Appearance19.BackColor = System.Drawing.SystemColors.Highlight
        Appearance19.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA_REIFEN.DisplayLayout.Override.ActiveRowAppearance = Appearance19
        Me.DD_KA_REIFEN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA_REIFEN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA_REIFEN.DisplayLayout.Override.CardAreaAppearance = Appearance20
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA_REIFEN.DisplayLayout.Override.CellAppearance = Appearance21
        Me.DD_KA_REIFEN.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KA_REIFEN.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_REIFEN.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance23.TextHAlignAsString = "Left"
        Me.DD_KA_REIFEN.DisplayLayout.Override.HeaderAppearance = Appearance23
        Me.DD_KA_REIFEN.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA_REIFEN.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA_REIFEN.DisplayLayout.Override.RowAppearance = Appearance24
        Me.DD_KA_REIFEN.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA_REIFEN.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
        Me.DD_KA_REIFEN.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA_REIFEN.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA_REIFEN.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA_REIFEN.iBSMerkmal01 = Nothing
        Me.DD_KA_REIFEN.iBSMerkmal02 = Nothing
        Me.DD_KA_REIFEN.Location = New System.Drawing.Point(141, 463)
        Me.DD_KA_REIFEN.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KA_REIFEN.MaxLength = 1
        Me.DD_KA_REIFEN.Name = "DD_KA_REIFEN"
        Me.DD_KA_REIFEN.Size = New System.Drawing.Size(210, 25)
        Me.DD_KA_REIFEN.TabIndex = 317
        '
        'IBSLabel16
        '
        Me.IBSLabel16.iBSMerkmal01 = Nothing
        Me.IBSLabel16.iBSMerkmal02 = Nothing
        Me.IBSLabel16.Location = New System.Drawing.Point(19, 463)
        Me.IBSLabel16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel16.Name = "IBSLabel16"
        Me.IBSLabel16.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel16.TabIndex = 318
        Me.IBSLabel16.Text = "Reifen"
        Me.IBSLabel16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_KA_REP
        '
        Appearance26.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance26.FontData.BoldAsString = "True"
        Appearance26.ForeColor = System.Drawing.Color.Blue
        Me.DD_KA_REP.Appearance = Appearance26
        Me.DD_KA_REP.AutoSize = False
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA_REP.DisplayLayout.Appearance = Appearance27
        Me.DD_KA_REP.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA_REP.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance28.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance28.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance28.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_REP.DisplayLayout.GroupByBox.Appearance = Appearance28
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_REP.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance29
        Me.DD_KA_REP.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance30.BackColor2 = System.Drawing.SystemColors.Control
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_REP.DisplayLayout.GroupByBox.PromptAppearance = Appearance30
        Me.DD_KA_REP.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA_REP.DisplayLayout.MaxRowScrollRegions = 1
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA_REP.DisplayLayout.Override.ActiveCellAppearance = Appearance31
        Appearance32.BackColor = System.Drawing.SystemColors.Highlight
        Appearance32.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA_REP.DisplayLayout.Override.ActiveRowAppearance = Appearance32
        Me.DD_KA_REP.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA_REP.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA_REP.DisplayLayout.Override.CardAreaAppearance = Appearance33
        Appearance34.BorderColor = System.Drawing.Color.Silver
        Appearance34.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA_REP.DisplayLayout.Override.CellAppearance = Appearance34
        Me.DD_KA_REP.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KA_REP.DisplayLayout.Override.CellPadding = 0
        Appearance35.BackColor = System.Drawing.SystemColors.Control
        Appearance35.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance35.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance35.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_REP.DisplayLayout.Override.GroupByRowAppearance = Appearance35
        Appearance36.TextHAlignAsString = "Left"
        Me.DD_KA_REP.DisplayLayout.Override.HeaderAppearance = Appearance36
        Me.DD_KA_REP.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA_REP.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA_REP.DisplayLayout.Override.RowAppearance = Appearance37
        Me.DD_KA_REP.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA_REP.DisplayLayout.Override.TemplateAddRowAppearance = Appearance38
        Me.DD_KA_REP.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA_REP.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA_REP.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA_REP.iBSMerkmal01 = Nothing
        Me.DD_KA_REP.iBSMerkmal02 = Nothing
        Me.DD_KA_REP.Location = New System.Drawing.Point(141, 438)
        Me.DD_KA_REP.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KA_REP.MaxLength = 1
        Me.DD_KA_REP.Name = "DD_KA_REP"
        Me.DD_KA_REP.Size = New System.Drawing.Size(210, 25)
        Me.DD_KA_REP.TabIndex = 315
        '
        'IBSLabel15
        '
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(19, 438)
        Me.IBSLabel15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel15.TabIndex = 316
        Me.IBSLabel15.Text = "Reparatur"
        Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_KA_VERSI
        '
        Appearance39.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance39.FontData.BoldAsString = "True"
        Appearance39.ForeColor = System.Drawing.Color.Blue
        Me.DD_KA_VERSI.Appearance = Appearance39
        Me.DD_KA_VERSI.AutoSize = False
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA_VERSI.DisplayLayout.Appearance = Appearance40
        Me.DD_KA_VERSI.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA_VERSI.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance41.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance41.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance41.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_VERSI.DisplayLayout.GroupByBox.Appearance = Appearance41
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_VERSI.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance42
        Me.DD_KA_VERSI.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance43.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance43.BackColor2 = System.Drawing.SystemColors.Control
        Appearance43.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance43.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_VERSI.DisplayLayout.GroupByBox.PromptAppearance = Appearance43
        Me.DD_KA_VERSI.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA_VERSI.DisplayLayout.MaxRowScrollRegions = 1
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA_VERSI.DisplayLayout.Override.ActiveCellAppearance = Appearance44
        Appearance45.BackColor = System.Drawing.SystemColors.Highlight
        Appearance45.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA_VERSI.DisplayLayout.Override.ActiveRowAppearance = Appearance45
        Me.DD_KA_VERSI.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA_VERSI.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA_VERSI.DisplayLayout.Override.CardAreaAppearance = Appearance46
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Appearance47.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA_VERSI.DisplayLayout.Override.CellAppearance = Appearance47
        Me.DD_KA_VERSI.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KA_VERSI.DisplayLayout.Override.CellPadding = 0
        Appearance48.BackColor = System.Drawing.SystemColors.Control
        Appearance48.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance48.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance48.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_VERSI.DisplayLayout.Override.GroupByRowAppearance = Appearance48
        Appearance49.TextHAlignAsString = "Left"
        Me.DD_KA_VERSI.DisplayLayout.Override.HeaderAppearance = Appearance49
        Me.DD_KA_VERSI.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA_VERSI.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA_VERSI.DisplayLayout.Override.RowAppearance = Appearance50
        Me.DD_KA_VERSI.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance51.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA_VERSI.DisplayLayout.Override.TemplateAddRowAppearance = Appearance51
        Me.DD_KA_VERSI.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA_VERSI.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA_VERSI.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA_VERSI.iBSMerkmal01 = Nothing
        Me.DD_KA_VERSI.iBSMerkmal02 = Nothing
        Me.DD_KA_VERSI.Location = New System.Drawing.Point(141, 413)
        Me.DD_KA_VERSI.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KA_VERSI.MaxLength = 1
        Me.DD_KA_VERSI.Name = "DD_KA_VERSI"
        Me.DD_KA_VERSI.Size = New System.Drawing.Size(210, 25)
        Me.DD_KA_VERSI.TabIndex = 15
        '
        'IBSLabel14
        '
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(19, 413)
        Me.IBSLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel14.TabIndex = 314
        Me.IBSLabel14.Text = "Versicherung"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_KA_STEUER
        '
        Appearance52.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance52.FontData.BoldAsString = "True"
        Appearance52.ForeColor = System.Drawing.Color.Blue
        Me.DD_KA_STEUER.Appearance = Appearance52
        Me.DD_KA_STEUER.AutoSize = False
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA_STEUER.DisplayLayout.Appearance = Appearance53
        Me.DD_KA_STEUER.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA_STEUER.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance54.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance54.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance54.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance54.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_STEUER.DisplayLayout.GroupByBox.Appearance = Appearance54
        Appearance55.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_STEUER.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance55
        Me.DD_KA_STEUER.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance56.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance56.BackColor2 = System.Drawing.SystemColors.Control
        Appearance56.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance56.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_STEUER.DisplayLayout.GroupByBox.PromptAppearance = Appearance56
        Me.DD_KA_STEUER.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA_STEUER.DisplayLayout.MaxRowScrollRegions = 1
        Appearance57.BackColor = System.Drawing.SystemColors.Window
        Appearance57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA_STEUER.DisplayLayout.Override.ActiveCellAppearance = Appearance57
        Appearance58.BackColor = System.Drawing.SystemColors.Highlight
        Appearance58.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA_STEUER.DisplayLayout.Override.ActiveRowAppearance = Appearance58
        Me.DD_KA_STEUER.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA_STEUER.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA_STEUER.DisplayLayout.Override.CardAreaAppearance = Appearance59
        Appearance60.BorderColor = System.Drawing.Color.Silver
        Appearance60.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA_STEUER.DisplayLayout.Override.CellAppearance = Appearance60
        Me.DD_KA_STEUER.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KA_STEUER.DisplayLayout.Override.CellPadding = 0
        Appearance61.BackColor = System.Drawing.SystemColors.Control
        Appearance61.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance61.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance61.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance61.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_STEUER.DisplayLayout.Override.GroupByRowAppearance = Appearance61
        Appearance62.TextHAlignAsString = "Left"
        Me.DD_KA_STEUER.DisplayLayout.Override.HeaderAppearance = Appearance62
        Me.DD_KA_STEUER.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA_STEUER.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance63.BackColor = System.Drawing.SystemColors.Window
        Appearance63.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA_STEUER.DisplayLayout.Override.RowAppearance = Appearance63
        Me.DD_KA_STEUER.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance64.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA_STEUER.DisplayLayout.Override.TemplateAddRowAppearance = Appearance64
        Me.DD_KA_STEUER.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA_STEUER.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA_STEUER.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA_STEUER.iBSMerkmal01 = Nothing
        Me.DD_KA_STEUER.iBSMerkmal02 = Nothing
        Me.DD_KA_STEUER.Location = New System.Drawing.Point(141, 388)
        Me.DD_KA_STEUER.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KA_STEUER.MaxLength = 1
        Me.DD_KA_STEUER.Name = "DD_KA_STEUER"
        Me.DD_KA_STEUER.Size = New System.Drawing.Size(210, 25)
        Me.DD_KA_STEUER.TabIndex = 14
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(19, 388)
        Me.IBSLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel13.TabIndex = 312
        Me.IBSLabel13.Text = "Steuer"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_KA_ZINS
        '
        Appearance65.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance65.FontData.BoldAsString = "True"
        Appearance65.ForeColor = System.Drawing.Color.Blue
        Me.DD_KA_ZINS.Appearance = Appearance65
        Me.DD_KA_ZINS.AutoSize = False
        Appearance66.BackColor = System.Drawing.SystemColors.Window
        Appearance66.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA_ZINS.DisplayLayout.Appearance = Appearance66
        Me.DD_KA_ZINS.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA_ZINS.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance67.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance67.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance67.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance67.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_ZINS.DisplayLayout.GroupByBox.Appearance = Appearance67
        Appearance68.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_ZINS.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance68
        Me.DD_KA_ZINS.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance69.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance69.BackColor2 = System.Drawing.SystemColors.Control
        Appearance69.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance69.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_ZINS.DisplayLayout.GroupByBox.PromptAppearance = Appearance69
        Me.DD_KA_ZINS.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA_ZINS.DisplayLayout.MaxRowScrollRegions = 1
        Appearance70.BackColor = System.Drawing.SystemColors.Window
        Appearance70.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA_ZINS.DisplayLayout.Override.ActiveCellAppearance = Appearance70
        Appearance71.BackColor = System.Drawing.SystemColors.Highlight
        Appearance71.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA_ZINS.DisplayLayout.Override.ActiveRowAppearance = Appearance71
        Me.DD_KA_ZINS.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA_ZINS.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance72.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA_ZINS.DisplayLayout.Override.CardAreaAppearance = Appearance72
        Appearance73.BorderColor = System.Drawing.Color.Silver
        Appearance73.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA_ZINS.DisplayLayout.Override.CellAppearance = Appearance73
        Me.DD_KA_ZINS.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KA_ZINS.DisplayLayout.Override.CellPadding = 0
        Appearance74.BackColor = System.Drawing.SystemColors.Control
        Appearance74.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance74.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance74.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance74.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_ZINS.DisplayLayout.Override.GroupByRowAppearance = Appearance74
        Appearance75.TextHAlignAsString = "Left"
        Me.DD_KA_ZINS.DisplayLayout.Override.HeaderAppearance = Appearance75
        Me.DD_KA_ZINS.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA_ZINS.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance76.BackColor = System.Drawing.SystemColors.Window
        Appearance76.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA_ZINS.DisplayLayout.Override.RowAppearance = Appearance76
        Me.DD_KA_ZINS.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance77.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA_ZINS.DisplayLayout.Override.TemplateAddRowAppearance = Appearance77
        Me.DD_KA_ZINS.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA_ZINS.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA_ZINS.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA_ZINS.iBSMerkmal01 = Nothing
        Me.DD_KA_ZINS.iBSMerkmal02 = Nothing
        Me.DD_KA_ZINS.Location = New System.Drawing.Point(141, 363)
        Me.DD_KA_ZINS.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KA_ZINS.MaxLength = 1
        Me.DD_KA_ZINS.Name = "DD_KA_ZINS"
        Me.DD_KA_ZINS.Size = New System.Drawing.Size(210, 25)
        Me.DD_KA_ZINS.TabIndex = 13
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(19, 363)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel12.TabIndex = 310
        Me.IBSLabel12.Text = "Zins"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_KA_AFA
        '
        Appearance78.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance78.FontData.BoldAsString = "True"
        Appearance78.ForeColor = System.Drawing.Color.Blue
        Me.DD_KA_AFA.Appearance = Appearance78
        Me.DD_KA_AFA.AutoSize = False
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Appearance79.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA_AFA.DisplayLayout.Appearance = Appearance79
        Me.DD_KA_AFA.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA_AFA.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance80.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance80.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance80.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance80.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_AFA.DisplayLayout.GroupByBox.Appearance = Appearance80
        Appearance81.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_AFA.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance81
        Me.DD_KA_AFA.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance82.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance82.BackColor2 = System.Drawing.SystemColors.Control
        Appearance82.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance82.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_AFA.DisplayLayout.GroupByBox.PromptAppearance = Appearance82
        Me.DD_KA_AFA.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA_AFA.DisplayLayout.MaxRowScrollRegions = 1
        Appearance83.BackColor = System.Drawing.SystemColors.Window
        Appearance83.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA_AFA.DisplayLayout.Override.ActiveCellAppearance = Appearance83
        Appearance84.BackColor = System.Drawing.SystemColors.Highlight
        Appearance84.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA_AFA.DisplayLayout.Override.ActiveRowAppearance = Appearance84
        Me.DD_KA_AFA.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA_AFA.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance85.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA_AFA.DisplayLayout.Override.CardAreaAppearance = Appearance85
        Appearance86.BorderColor = System.Drawing.Color.Silver
        Appearance86.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA_AFA.DisplayLayout.Override.CellAppearance = Appearance86
        Me.DD_KA_AFA.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KA_AFA.DisplayLayout.Override.CellPadding = 0
        Appearance87.BackColor = System.Drawing.SystemColors.Control
        Appearance87.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance87.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance87.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance87.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_AFA.DisplayLayout.Override.GroupByRowAppearance = Appearance87
        Appearance88.TextHAlignAsString = "Left"
        Me.DD_KA_AFA.DisplayLayout.Override.HeaderAppearance = Appearance88
        Me.DD_KA_AFA.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA_AFA.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance89.BackColor = System.Drawing.SystemColors.Window
        Appearance89.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA_AFA.DisplayLayout.Override.RowAppearance = Appearance89
        Me.DD_KA_AFA.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance90.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA_AFA.DisplayLayout.Override.TemplateAddRowAppearance = Appearance90
        Me.DD_KA_AFA.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA_AFA.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA_AFA.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA_AFA.iBSMerkmal01 = Nothing
        Me.DD_KA_AFA.iBSMerkmal02 = Nothing
        Me.DD_KA_AFA.Location = New System.Drawing.Point(141, 338)
        Me.DD_KA_AFA.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KA_AFA.MaxLength = 1
        Me.DD_KA_AFA.Name = "DD_KA_AFA"
        Me.DD_KA_AFA.Size = New System.Drawing.Size(210, 25)
        Me.DD_KA_AFA.TabIndex = 12
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(19, 338)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel11.TabIndex = 308
        Me.IBSLabel11.Text = "Afa"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_KA_BST
        '
        Appearance91.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance91.FontData.BoldAsString = "True"
        Appearance91.ForeColor = System.Drawing.Color.Blue
        Me.DD_KA_BST.Appearance = Appearance91
        Me.DD_KA_BST.AutoSize = False
        Appearance92.BackColor = System.Drawing.SystemColors.Window
        Appearance92.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA_BST.DisplayLayout.Appearance = Appearance92
        Me.DD_KA_BST.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA_BST.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance93.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance93.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance93.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance93.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_BST.DisplayLayout.GroupByBox.Appearance = Appearance93
        Appearance94.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_BST.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance94
        Me.DD_KA_BST.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance95.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance95.BackColor2 = System.Drawing.SystemColors.Control
        Appearance95.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance95.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_BST.DisplayLayout.GroupByBox.PromptAppearance = Appearance95
        Me.DD_KA_BST.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA_BST.DisplayLayout.MaxRowScrollRegions = 1
        Appearance96.BackColor = System.Drawing.SystemColors.Window
        Appearance96.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA_BST.DisplayLayout.Override.ActiveCellAppearance = Appearance96
        Appearance97.BackColor = System.Drawing.SystemColors.Highlight
        Appearance97.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA_BST.DisplayLayout.Override.ActiveRowAppearance = Appearance97
        Me.DD_KA_BST.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA_BST.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance98.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA_BST.DisplayLayout.Override.CardAreaAppearance = Appearance98
        Appearance99.BorderColor = System.Drawing.Color.Silver
        Appearance99.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA_BST.DisplayLayout.Override.CellAppearance = Appearance99
        Me.DD_KA_BST.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KA_BST.DisplayLayout.Override.CellPadding = 0
        Appearance100.BackColor = System.Drawing.SystemColors.Control
        Appearance100.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance100.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance100.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance100.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_BST.DisplayLayout.Override.GroupByRowAppearance = Appearance100
        Appearance101.TextHAlignAsString = "Left"
        Me.DD_KA_BST.DisplayLayout.Override.HeaderAppearance = Appearance101
        Me.DD_KA_BST.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA_BST.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance102.BackColor = System.Drawing.SystemColors.Window
        Appearance102.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA_BST.DisplayLayout.Override.RowAppearance = Appearance102
        Me.DD_KA_BST.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance103.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA_BST.DisplayLayout.Override.TemplateAddRowAppearance = Appearance103
        Me.DD_KA_BST.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA_BST.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA_BST.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA_BST.iBSMerkmal01 = Nothing
        Me.DD_KA_BST.iBSMerkmal02 = Nothing
        Me.DD_KA_BST.Location = New System.Drawing.Point(141, 313)
        Me.DD_KA_BST.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KA_BST.MaxLength = 1
        Me.DD_KA_BST.Name = "DD_KA_BST"
        Me.DD_KA_BST.Size = New System.Drawing.Size(210, 25)
        Me.DD_KA_BST.TabIndex = 11
        '
        'IBSLabel10
        '
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(19, 313)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel10.TabIndex = 306
        Me.IBSLabel10.Text = "Betriebsstoff"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_KA_LOHN
        '
        Appearance104.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance104.FontData.BoldAsString = "True"
        Appearance104.ForeColor = System.Drawing.Color.Blue
        Me.DD_KA_LOHN.Appearance = Appearance104
        Me.DD_KA_LOHN.AutoSize = False
        Appearance105.BackColor = System.Drawing.SystemColors.Window
        Appearance105.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA_LOHN.DisplayLayout.Appearance = Appearance105
        Me.DD_KA_LOHN.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA_LOHN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance106.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance106.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance106.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance106.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_LOHN.DisplayLayout.GroupByBox.Appearance = Appearance106
        Appearance107.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_LOHN.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance107
        Me.DD_KA_LOHN.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance108.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance108.BackColor2 = System.Drawing.SystemColors.Control
        Appearance108.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance108.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA_LOHN.DisplayLayout.GroupByBox.PromptAppearance = Appearance108
        Me.DD_KA_LOHN.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA_LOHN.DisplayLayout.MaxRowScrollRegions = 1
        Appearance109.BackColor = System.Drawing.SystemColors.Window
        Appearance109.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA_LOHN.DisplayLayout.Override.ActiveCellAppearance = Appearance109
        Appearance110.BackColor = System.Drawing.SystemColors.Highlight
        Appearance110.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA_LOHN.DisplayLayout.Override.ActiveRowAppearance = Appearance110
        Me.DD_KA_LOHN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA_LOHN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance111.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA_LOHN.DisplayLayout.Override.CardAreaAppearance = Appearance111
        Appearance112.BorderColor = System.Drawing.Color.Silver
        Appearance112.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA_LOHN.DisplayLayout.Override.CellAppearance = Appearance112
        Me.DD_KA_LOHN.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KA_LOHN.DisplayLayout.Override.CellPadding = 0
        Appearance113.BackColor = System.Drawing.SystemColors.Control
        Appearance113.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance113.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance113.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance113.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA_LOHN.DisplayLayout.Override.GroupByRowAppearance = Appearance113
        Appearance114.TextHAlignAsString = "Left"
        Me.DD_KA_LOHN.DisplayLayout.Override.HeaderAppearance = Appearance114
        Me.DD_KA_LOHN.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA_LOHN.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance115.BackColor = System.Drawing.SystemColors.Window
        Appearance115.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA_LOHN.DisplayLayout.Override.RowAppearance = Appearance115
        Me.DD_KA_LOHN.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance116.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA_LOHN.DisplayLayout.Override.TemplateAddRowAppearance = Appearance116
        Me.DD_KA_LOHN.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA_LOHN.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA_LOHN.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA_LOHN.iBSMerkmal01 = Nothing
        Me.DD_KA_LOHN.iBSMerkmal02 = Nothing
        Me.DD_KA_LOHN.Location = New System.Drawing.Point(141, 288)
        Me.DD_KA_LOHN.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KA_LOHN.MaxLength = 1
        Me.DD_KA_LOHN.Name = "DD_KA_LOHN"
        Me.DD_KA_LOHN.Size = New System.Drawing.Size(210, 25)
        Me.DD_KA_LOHN.TabIndex = 10
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(19, 288)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(120, 25)
        Me.IBSLabel9.TabIndex = 304
        Me.IBSLabel9.Text = "Lohn"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel8
        '
        Me.IBSLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(9, 261)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(151, 25)
        Me.IBSLabel8.TabIndex = 302
        Me.IBSLabel8.Text = "Gerätekostenarten:"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_RART
        '
        Appearance117.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance117.FontData.BoldAsString = "True"
        Appearance117.ForeColor = System.Drawing.Color.Blue
        Me.DD_RART.Appearance = Appearance117
        Me.DD_RART.AutoSize = False
        Appearance118.BackColor = System.Drawing.SystemColors.Window
        Appearance118.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_RART.DisplayLayout.Appearance = Appearance118
        Me.DD_RART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_RART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance119.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance119.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance119.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance119.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_RART.DisplayLayout.GroupByBox.Appearance = Appearance119
        Appearance120.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_RART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance120
        Me.DD_RART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance121.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance121.BackColor2 = System.Drawing.SystemColors.Control
        Appearance121.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance121.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_RART.DisplayLayout.GroupByBox.PromptAppearance = Appearance121
        Me.DD_RART.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_RART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance122.BackColor = System.Drawing.SystemColors.Window
        Appearance122.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_RART.DisplayLayout.Override.ActiveCellAppearance = Appearance122
        Appearance123.BackColor = System.Drawing.SystemColors.Highlight
        Appearance123.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_RART.DisplayLayout.Override.ActiveRowAppearance = Appearance123
        Me.DD_RART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_RART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance124.BackColor = System.Drawing.SystemColors.Window
        Me.DD_RART.DisplayLayout.Override.CardAreaAppearance = Appearance124
        Appearance125.BorderColor = System.Drawing.Color.Silver
        Appearance125.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_RART.DisplayLayout.Override.CellAppearance = Appearance125
        Me.DD_RART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_RART.DisplayLayout.Override.CellPadding = 0
        Appearance126.BackColor = System.Drawing.SystemColors.Control
        Appearance126.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance126.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance126.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance126.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_RART.DisplayLayout.Override.GroupByRowAppearance = Appearance126
        Appearance127.TextHAlignAsString = "Left"
        Me.DD_RART.DisplayLayout.Override.HeaderAppearance = Appearance127
        Me.DD_RART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_RART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance128.BackColor = System.Drawing.SystemColors.Window
        Appearance128.BorderColor = System.Drawing.Color.Silver
        Me.DD_RART.DisplayLayout.Override.RowAppearance = Appearance128
        Me.DD_RART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance129.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_RART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance129
        Me.DD_RART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_RART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_RART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_RART.iBSMerkmal01 = Nothing
        Me.DD_RART.iBSMerkmal02 = Nothing
        Me.DD_RART.Location = New System.Drawing.Point(141, 136)
        Me.DD_RART.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_RART.MaxLength = 1
        Me.DD_RART.Name = "DD_RART"
        Me.DD_RART.Size = New System.Drawing.Size(210, 25)
        Me.DD_RART.TabIndex = 4
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(9, 136)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel7.TabIndex = 301
        Me.IBSLabel7.Text = "Rechenart"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_GER_BETR
        '
        Appearance130.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance130.FontData.BoldAsString = "True"
        Appearance130.ForeColor = System.Drawing.Color.Blue
        Me.DD_GER_BETR.Appearance = Appearance130
        Me.DD_GER_BETR.AutoSize = False
        Appearance131.BackColor = System.Drawing.SystemColors.Window
        Appearance131.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_GER_BETR.DisplayLayout.Appearance = Appearance131
        Me.DD_GER_BETR.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_GER_BETR.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance132.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance132.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance132.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance132.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GER_BETR.DisplayLayout.GroupByBox.Appearance = Appearance132
        Appearance133.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GER_BETR.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance133
        Me.DD_GER_BETR.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance134.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance134.BackColor2 = System.Drawing.SystemColors.Control
        Appearance134.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance134.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GER_BETR.DisplayLayout.GroupByBox.PromptAppearance = Appearance134
        Me.DD_GER_BETR.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_GER_BETR.DisplayLayout.MaxRowScrollRegions = 1
        Appearance135.BackColor = System.Drawing.SystemColors.Window
        Appearance135.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_GER_BETR.DisplayLayout.Override.ActiveCellAppearance = Appearance135
        Appearance136.BackColor = System.Drawing.SystemColors.Highlight
        Appearance136.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_GER_BETR.DisplayLayout.Override.ActiveRowAppearance = Appearance136
        Me.DD_GER_BETR.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_GER_BETR.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance137.BackColor = System.Drawing.SystemColors.Window
        Me.DD_GER_BETR.DisplayLayout.Override.CardAreaAppearance = Appearance137
        Appearance138.BorderColor = System.Drawing.Color.Silver
        Appearance138.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_GER_BETR.DisplayLayout.Override.CellAppearance = Appearance138
        Me.DD_GER_BETR.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_GER_BETR.DisplayLayout.Override.CellPadding = 0
        Appearance139.BackColor = System.Drawing.SystemColors.Control
        Appearance139.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance139.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance139.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance139.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GER_BETR.DisplayLayout.Override.GroupByRowAppearance = Appearance139
        Appearance140.TextHAlignAsString = "Left"
        Me.DD_GER_BETR.DisplayLayout.Override.HeaderAppearance = Appearance140
        Me.DD_GER_BETR.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_GER_BETR.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance141.BackColor = System.Drawing.SystemColors.Window
        Appearance141.BorderColor = System.Drawing.Color.Silver
        Me.DD_GER_BETR.DisplayLayout.Override.RowAppearance = Appearance141
        Me.DD_GER_BETR.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance142.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_GER_BETR.DisplayLayout.Override.TemplateAddRowAppearance = Appearance142
        Me.DD_GER_BETR.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_GER_BETR.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_GER_BETR.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_GER_BETR.iBSMerkmal01 = Nothing
        Me.DD_GER_BETR.iBSMerkmal02 = Nothing
        Me.DD_GER_BETR.Location = New System.Drawing.Point(141, 215)
        Me.DD_GER_BETR.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_GER_BETR.MaxLength = 1
        Me.DD_GER_BETR.Name = "DD_GER_BETR"
        Me.DD_GER_BETR.Size = New System.Drawing.Size(210, 25)
        Me.DD_GER_BETR.TabIndex = 6
        '
        'DD_GER_LOHN
        '
        Appearance143.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance143.FontData.BoldAsString = "True"
        Appearance143.ForeColor = System.Drawing.Color.Blue
        Me.DD_GER_LOHN.Appearance = Appearance143
        Me.DD_GER_LOHN.AutoSize = False
        Appearance144.BackColor = System.Drawing.SystemColors.Window
        Appearance144.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_GER_LOHN.DisplayLayout.Appearance = Appearance144
        Me.DD_GER_LOHN.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_GER_LOHN.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance145.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance145.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance145.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance145.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GER_LOHN.DisplayLayout.GroupByBox.Appearance = Appearance145
        Appearance146.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GER_LOHN.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance146
        Me.DD_GER_LOHN.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance147.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance147.BackColor2 = System.Drawing.SystemColors.Control
        Appearance147.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance147.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GER_LOHN.DisplayLayout.GroupByBox.PromptAppearance = Appearance147
        Me.DD_GER_LOHN.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_GER_LOHN.DisplayLayout.MaxRowScrollRegions = 1
        Appearance148.BackColor = System.Drawing.SystemColors.Window
        Appearance148.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_GER_LOHN.DisplayLayout.Override.ActiveCellAppearance = Appearance148
        Appearance149.BackColor = System.Drawing.SystemColors.Highlight
        Appearance149.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_GER_LOHN.DisplayLayout.Override.ActiveRowAppearance = Appearance149
        Me.DD_GER_LOHN.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_GER_LOHN.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance150.BackColor = System.Drawing.SystemColors.Window
        Me.DD_GER_LOHN.DisplayLayout.Override.CardAreaAppearance = Appearance150
        Appearance151.BorderColor = System.Drawing.Color.Silver
        Appearance151.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_GER_LOHN.DisplayLayout.Override.CellAppearance = Appearance151
        Me.DD_GER_LOHN.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_GER_LOHN.DisplayLayout.Override.CellPadding = 0
        Appearance152.BackColor = System.Drawing.SystemColors.Control
        Appearance152.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance152.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance152.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance152.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GER_LOHN.DisplayLayout.Override.GroupByRowAppearance = Appearance152
        Appearance153.TextHAlignAsString = "Left"
        Me.DD_GER_LOHN.DisplayLayout.Override.HeaderAppearance = Appearance153
        Me.DD_GER_LOHN.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_GER_LOHN.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance154.BackColor = System.Drawing.SystemColors.Window
        Appearance154.BorderColor = System.Drawing.Color.Silver
        Me.DD_GER_LOHN.DisplayLayout.Override.RowAppearance = Appearance154
        Me.DD_GER_LOHN.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance155.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_GER_LOHN.DisplayLayout.Override.TemplateAddRowAppearance = Appearance155
        Me.DD_GER_LOHN.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_GER_LOHN.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_GER_LOHN.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_GER_LOHN.iBSMerkmal01 = Nothing
        Me.DD_GER_LOHN.iBSMerkmal02 = Nothing
        Me.DD_GER_LOHN.Location = New System.Drawing.Point(141, 190)
        Me.DD_GER_LOHN.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_GER_LOHN.MaxLength = 1
        Me.DD_GER_LOHN.Name = "DD_GER_LOHN"
        Me.DD_GER_LOHN.Size = New System.Drawing.Size(210, 25)
        Me.DD_GER_LOHN.TabIndex = 5
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(9, 215)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel6.TabIndex = 299
        Me.IBSLabel6.Text = "Art Betriebsstoff"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(9, 190)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel5.TabIndex = 298
        Me.IBSLabel5.Text = "Art Lohn"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_TAB
        '
        Appearance156.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance156.FontData.BoldAsString = "True"
        Appearance156.ForeColor = System.Drawing.Color.Blue
        Me.DD_TAB.Appearance = Appearance156
        Me.DD_TAB.AutoSize = False
        Appearance157.BackColor = System.Drawing.SystemColors.Window
        Appearance157.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_TAB.DisplayLayout.Appearance = Appearance157
        Me.DD_TAB.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_TAB.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance158.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance158.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance158.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance158.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_TAB.DisplayLayout.GroupByBox.Appearance = Appearance158
        Appearance159.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_TAB.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance159
        Me.DD_TAB.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance160.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance160.BackColor2 = System.Drawing.SystemColors.Control
        Appearance160.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance160.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_TAB.DisplayLayout.GroupByBox.PromptAppearance = Appearance160
        Me.DD_TAB.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_TAB.DisplayLayout.MaxRowScrollRegions = 1
        Appearance161.BackColor = System.Drawing.SystemColors.Window
        Appearance161.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_TAB.DisplayLayout.Override.ActiveCellAppearance = Appearance161
        Appearance162.BackColor = System.Drawing.SystemColors.Highlight
        Appearance162.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_TAB.DisplayLayout.Override.ActiveRowAppearance = Appearance162
        Me.DD_TAB.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_TAB.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance163.BackColor = System.Drawing.SystemColors.Window
        Me.DD_TAB.DisplayLayout.Override.CardAreaAppearance = Appearance163
        Appearance164.BorderColor = System.Drawing.Color.Silver
        Appearance164.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_TAB.DisplayLayout.Override.CellAppearance = Appearance164
        Me.DD_TAB.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_TAB.DisplayLayout.Override.CellPadding = 0
        Appearance165.BackColor = System.Drawing.SystemColors.Control
        Appearance165.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance165.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance165.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance165.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_TAB.DisplayLayout.Override.GroupByRowAppearance = Appearance165
        Appearance166.TextHAlignAsString = "Left"
        Me.DD_TAB.DisplayLayout.Override.HeaderAppearance = Appearance166
        Me.DD_TAB.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_TAB.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance167.BackColor = System.Drawing.SystemColors.Window
        Appearance167.BorderColor = System.Drawing.Color.Silver
        Me.DD_TAB.DisplayLayout.Override.RowAppearance = Appearance167
        Me.DD_TAB.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance168.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_TAB.DisplayLayout.Override.TemplateAddRowAppearance = Appearance168
        Me.DD_TAB.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_TAB.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_TAB.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_TAB.iBSMerkmal01 = Nothing
        Me.DD_TAB.iBSMerkmal02 = Nothing
        Me.DD_TAB.Location = New System.Drawing.Point(141, 109)
        Me.DD_TAB.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_TAB.MaxLength = 1
        Me.DD_TAB.Name = "DD_TAB"
        Me.DD_TAB.Size = New System.Drawing.Size(210, 25)
        Me.DD_TAB.TabIndex = 3
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(9, 109)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel4.TabIndex = 297
        Me.IBSLabel4.Text = "Aus Tabelle"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DD_KA
        '
        Appearance169.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Appearance169.FontData.BoldAsString = "True"
        Appearance169.ForeColor = System.Drawing.Color.Blue
        Me.DD_KA.Appearance = Appearance169
        Me.DD_KA.AutoSize = False
        Appearance170.BackColor = System.Drawing.SystemColors.Window
        Appearance170.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_KA.DisplayLayout.Appearance = Appearance170
        Me.DD_KA.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_KA.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance171.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance171.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance171.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance171.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.GroupByBox.Appearance = Appearance171
        Appearance172.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance172
        Me.DD_KA.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance173.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance173.BackColor2 = System.Drawing.SystemColors.Control
        Appearance173.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance173.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_KA.DisplayLayout.GroupByBox.PromptAppearance = Appearance173
        Me.DD_KA.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_KA.DisplayLayout.MaxRowScrollRegions = 1
        Appearance174.BackColor = System.Drawing.SystemColors.Window
        Appearance174.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_KA.DisplayLayout.Override.ActiveCellAppearance = Appearance174
        Appearance175.BackColor = System.Drawing.SystemColors.Highlight
        Appearance175.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_KA.DisplayLayout.Override.ActiveRowAppearance = Appearance175
        Me.DD_KA.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_KA.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance176.BackColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.CardAreaAppearance = Appearance176
        Appearance177.BorderColor = System.Drawing.Color.Silver
        Appearance177.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_KA.DisplayLayout.Override.CellAppearance = Appearance177
        Me.DD_KA.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_KA.DisplayLayout.Override.CellPadding = 0
        Appearance178.BackColor = System.Drawing.SystemColors.Control
        Appearance178.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance178.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance178.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance178.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_KA.DisplayLayout.Override.GroupByRowAppearance = Appearance178
        Appearance179.TextHAlignAsString = "Left"
        Me.DD_KA.DisplayLayout.Override.HeaderAppearance = Appearance179
        Me.DD_KA.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_KA.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance180.BackColor = System.Drawing.SystemColors.Window
        Appearance180.BorderColor = System.Drawing.Color.Silver
        Me.DD_KA.DisplayLayout.Override.RowAppearance = Appearance180
        Me.DD_KA.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance181.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_KA.DisplayLayout.Override.TemplateAddRowAppearance = Appearance181
        Me.DD_KA.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_KA.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_KA.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_KA.iBSMerkmal01 = Nothing
        Me.DD_KA.iBSMerkmal02 = Nothing
        Me.DD_KA.Location = New System.Drawing.Point(141, 58)
        Me.DD_KA.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_KA.MaxLength = 10
        Me.DD_KA.Name = "DD_KA"
        Me.DD_KA.Size = New System.Drawing.Size(210, 25)
        Me.DD_KA.TabIndex = 2
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(9, 58)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(129, 25)
        Me.IBSLabel3.TabIndex = 295
        Me.IBSLabel3.Text = "Kostenart"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(9, 13)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(129, 25)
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
        Me.BEZ.Location = New System.Drawing.Point(141, 13)
        Me.BEZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BEZ.MaxLength = 80
        Me.BEZ.Name = "BEZ"
        Me.BEZ.Size = New System.Drawing.Size(420, 25)
        Me.BEZ.TabIndex = 1
        Me.BEZ.WordWrap = False
        '
        'GB_KA_NR
        '
        Me.GB_KA_NR.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_KA_NR.Controls.Add(Me.H_NUMMER)
        Me.GB_KA_NR.Controls.Add(Me.IBSLabel1)
        Me.GB_KA_NR.iBSHilfe_Einsprung = Nothing
        Me.GB_KA_NR.iBSMerkmal01 = Nothing
        Me.GB_KA_NR.iBSMerkmal02 = Nothing
        Me.GB_KA_NR.Location = New System.Drawing.Point(4, 4)
        Me.GB_KA_NR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_KA_NR.Name = "GB_KA_NR"
        Me.GB_KA_NR.Size = New System.Drawing.Size(561, 58)
        Me.GB_KA_NR.TabIndex = 290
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
        Me.H_NUMMER.Location = New System.Drawing.Point(141, 15)
        Me.H_NUMMER.Margin = New System.Windows.Forms.Padding(4)
        Me.H_NUMMER.MaxLength = 1
        Me.H_NUMMER.Name = "H_NUMMER"
        Me.H_NUMMER.Size = New System.Drawing.Size(30, 25)
        Me.H_NUMMER.TabIndex = 0
        UltraToolTipInfo5.ToolTipText = "Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_NUMMER, UltraToolTipInfo5)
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
        Me.IBSLabel1.Text = "Nummer"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.Location = New System.Drawing.Point(263, 645)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(120, 25)
        Me.F5.TabIndex = 53
        Me.F5.Text = "F5 (˄): -"
        UltraToolTipInfo6.ToolTipText = "Den nächsten Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo6)
        '
        'F6
        '
        Me.F6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F6.Location = New System.Drawing.Point(383, 645)
        Me.F6.Margin = New System.Windows.Forms.Padding(4)
        Me.F6.Name = "F6"
        Me.F6.Size = New System.Drawing.Size(120, 25)
        Me.F6.TabIndex = 52
        Me.F6.Text = "F6 (˅): +"
        UltraToolTipInfo7.ToolTipText = "Den nächsten Datensatz anzeigen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F6, UltraToolTipInfo7)
        '
        'F12
        '
        Me.F12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F12.BackColor = System.Drawing.SystemColors.Control
        Me.F12.Location = New System.Drawing.Point(863, 645)
        Me.F12.Margin = New System.Windows.Forms.Padding(4)
        Me.F12.Name = "F12"
        Me.F12.Size = New System.Drawing.Size(120, 25)
        Me.F12.TabIndex = 60
        Me.F12.Text = "F12:  Löschen"
        Me.F12.UseVisualStyleBackColor = False
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'B_FONT
        '
        Me.B_FONT.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.B_FONT.Location = New System.Drawing.Point(3, 645)
        Me.B_FONT.Name = "B_FONT"
        Me.B_FONT.Size = New System.Drawing.Size(50, 25)
        Me.B_FONT.TabIndex = 333
        Me.B_FONT.Text = "Font 10"
        UltraToolTipInfo8.ToolTipText = "Wechsel der Schriftgrösse"
        UltraToolTipInfo8.ToolTipTitle = "Font"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_FONT, UltraToolTipInfo8)
        '
        'F1
        '
        Me.F1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F1.Location = New System.Drawing.Point(143, 645)
        Me.F1.Margin = New System.Windows.Forms.Padding(4)
        Me.F1.Name = "F1"
        Me.F1.Size = New System.Drawing.Size(120, 25)
        Me.F1.TabIndex = 825
        Me.F1.Text = "F1: Neuer Satz"
        UltraToolTipInfo9.ToolTipText = "Neuer Datensatz"
        Me.UTOOLTIP.SetUltraToolTip(Me.F1, UltraToolTipInfo9)
        '
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(3, 643)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(50, 25)
        Me.UPB.TabIndex = 331
        Me.UPB.Text = "[Formatted]"
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(743, 645)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(120, 25)
        Me.F11.TabIndex = 332
        Me.F11.Text = "F11: Export"
        UltraToolTipInfo10.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo10.ToolTipText = "Exportieren nach Excel oder PDF (--> Option: Exportart)."
        UltraToolTipInfo10.ToolTipTitle = "Export"
        Me.UTOOLTIP.SetUltraToolTip(Me.F11, UltraToolTipInfo10)
        '
        'KASSA012
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(992, 710)
        Me.Controls.Add(Me.F1)
        Me.Controls.Add(Me.B_FONT)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.UPB)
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
        Me.Name = "KASSA012"
        Me.ShowInTaskbar = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KASSA012 - Stammdatenarten"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.F6, 0)
        Me.Controls.SetChildIndex(Me.F12, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.Controls.SetChildIndex(Me.B_FONT, 0)
        Me.Controls.SetChildIndex(Me.F1, 0)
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
        CType(Me.SUEIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_ALG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_ALG.ResumeLayout(False)
        CType(Me.DD_KA_REIFEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_REP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_VERSI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_STEUER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_ZINS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_AFA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_BST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA_LOHN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_RART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_GER_BETR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_GER_LOHN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_TAB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_KA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_KA_NR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_KA_NR.ResumeLayout(False)
        CType(Me.H_NUMMER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
