Partial Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABZG220))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Differenz der Kostenartensumme zur Angebotssumme Netto auf Grund der anderen Berechnun" &
        "gsweise.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Angebotssumme Netto [ohne USt]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzahl aller Positionen ohne EP's [weder Kalkuliert noch Ziel-EP] des Projektes", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzahl aller Positionen mit Festpreisen [=Ziel-EP's] des Projektes", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzahl aller kalkulierten Positionen des Projektes", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzahl aller Positionen des Projektes [Ohne Stufen]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktuelles Projekt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Summe aller Festpreise", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Summe aller kalkulierten Positionen die Festpreise haben", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die eingegebenen Zuschläge werden in das Projekt und die Positionen übernommen", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Berechnung des Zuschlagsfaktor's Lohn", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Prozentsatz Sozialkostenanteil", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Prozentsatz Lohnnebenkosten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der hier eingegebene Text kann in die Druckvorlage übernommen werden.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt werden." &
        "", Infragistics.Win.ToolTipImage.Default, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Angebotssumme Brutto [mit USt]", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Umsatzsteuer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anzahl der TL/EKT und  mathematischen Operationen während der Nachrechnung.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Differenz der BGK Summe aus BGK Ermittlung zur hier berechneten BGK Summe.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Differenz zwischen ermittelter BGK Summe aus der BGK Ermittlung und der hier berec" &
        "hneten BGK Summe.", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Differenz der aktuellen Angebotssumme zur momentanen Summe der Kostenarten, d.h. auch" &
        " ohne Zulagenpositionen!", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_DRUCK = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tssb_MH = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MH_LV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_MH_VA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MH_FA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.tsb_UKA = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABKA111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_BGK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_AGK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_WUG = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KFAK = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_ZFREI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_ZFREI_01 = New System.Windows.Forms.ToolStripTextBox()
        Me.tst_ZFREI_02 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KFAKTOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRID = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator153 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRID_VAR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_GRID_FIX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator154 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.GESAMT_H = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GESAMT_D_label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.EFB_LON_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.CB_HKA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_KA0 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GESAMT_N = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_PO = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_PZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_PM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ANZ_OZ = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GESAMT_F = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GESAMT_K = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_EFB = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.SK_PRO = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.LN_PRO = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.SPLITTER_HOR = New System.Windows.Forms.SplitContainer()
        Me.DRANZ_PANEL = New System.Windows.Forms.Panel()
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.ZFANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.PANEL_DRUCK = New System.Windows.Forms.Panel()
        Me.GB_DRUCK = New System.Windows.Forms.GroupBox()
        Me.CB_NS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_2S = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.DRUVOR_KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.UPB_DRUCK = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.CB_BA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Druckvorlagen = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DD_DRU = New System.Windows.Forms.ComboBox()
        Me.KAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.GESAMT_B = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel10 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GESAMT_M = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.AnzahlStat = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_3 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GESAMT_NEP = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GESAMT_FIK = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GESAMT_UML = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_SUM = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.BGK_DIF = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.LB_BGK_DIF = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ibs_label_wug = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KA_WUG = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KA_AGK = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KA_BGK = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA_GEM = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA_NET = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA_DIF = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA_GES = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.EFB_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.PART = New CYLARIA.ENTW.iBS.iBSuCombo()
        Me.EFB_SOZ_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GB_1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.GESAMT_K_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GESAMT_F_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.GESAMT_D = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.GB_PROJEKT = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.F11 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.F2 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_H, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_N, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_PO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_PZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_PM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_F, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_K, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SK_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LN_PRO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HOR.Panel1.SuspendLayout()
        Me.SPLITTER_HOR.Panel2.SuspendLayout()
        Me.SPLITTER_HOR.SuspendLayout()
        Me.DRANZ_PANEL.SuspendLayout()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZFANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PANEL_DRUCK.SuspendLayout()
        Me.GB_DRUCK.SuspendLayout()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox1.SuspendLayout()
        CType(Me.GESAMT_B, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_M, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AnzahlStat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_3.SuspendLayout()
        CType(Me.GESAMT_NEP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_FIK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GESAMT_UML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_SUM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_SUM.SuspendLayout()
        CType(Me.BGK_DIF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA_WUG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA_AGK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA_BGK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA_GEM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA_NET, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA_DIF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA_GES, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_2.SuspendLayout()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_1.SuspendLayout()
        CType(Me.GESAMT_D, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PROJEKT.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_DRUCK, Me.ToolStripSeparator14, Me.tsb_CALC, Me.ToolStripSeparator25, Me.tsb_EDITOR, Me.ToolStripSeparator2, Me.tsbHardCopy, Me.ToolStripSeparator13, Me.tssb_MH, Me.ToolStripSeparator16, Me.tsb_NORM, Me.tsb_UKA, Me.ToolStripSeparator26})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 27)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_DRUCK
        '
        Me.tsb_DRUCK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_DRUCK.Image = CType(resources.GetObject("tsb_DRUCK.Image"), System.Drawing.Image)
        Me.tsb_DRUCK.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_DRUCK.Name = "tsb_DRUCK"
        Me.tsb_DRUCK.Size = New System.Drawing.Size(23, 24)
        Me.tsb_DRUCK.Text = "Drucken"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = CType(resources.GetObject("tsb_CALC.Image"), System.Drawing.Image)
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 24)
        Me.tsb_CALC.Text = "Rechner"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = CType(resources.GetObject("tsb_EDITOR.Image"), System.Drawing.Image)
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 24)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 24)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 27)
        '
        'tssb_MH
        '
        Me.tssb_MH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssb_MH.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator19, Me.tsm_MH_LV, Me.tsm_MH_VA, Me.ToolStripSeparator17, Me.tsm_MH_FA, Me.ToolStripSeparator18})
        Me.tssb_MH.Image = CType(resources.GetObject("tssb_MH.Image"), System.Drawing.Image)
        Me.tssb_MH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_MH.Name = "tssb_MH"
        Me.tssb_MH.Size = New System.Drawing.Size(133, 24)
        Me.tssb_MH.Text = "Mengenherkunft"
        Me.tssb_MH.ToolTipText = "Mengenherkunft: LV-Mengen oder Geleistete Mengen!"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(168, 6)
        '
        'tsm_MH_LV
        '
        Me.tsm_MH_LV.CheckOnClick = True
        Me.tsm_MH_LV.Name = "tsm_MH_LV"
        Me.tsm_MH_LV.Size = New System.Drawing.Size(171, 24)
        Me.tsm_MH_LV.Text = "LV-Mengen"
        '
        'tsm_MH_VA
        '
        Me.tsm_MH_VA.CheckOnClick = True
        Me.tsm_MH_VA.Name = "tsm_MH_VA"
        Me.tsm_MH_VA.Size = New System.Drawing.Size(171, 24)
        Me.tsm_MH_VA.Text = "VA-Mengen"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(168, 6)
        '
        'tsm_MH_FA
        '
        Me.tsm_MH_FA.CheckOnClick = True
        Me.tsm_MH_FA.Name = "tsm_MH_FA"
        Me.tsm_MH_FA.Size = New System.Drawing.Size(171, 24)
        Me.tsm_MH_FA.Text = "Fakturmengen"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(168, 6)
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 24)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'tsb_UKA
        '
        Me.tsb_UKA.CheckOnClick = True
        Me.tsb_UKA.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_UKA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_UKA.Name = "tsb_UKA"
        Me.tsb_UKA.Size = New System.Drawing.Size(209, 24)
        Me.tsb_UKA.Text = "Verdichtung Unterkostenarten"
        Me.tsb_UKA.ToolTipText = "Aktiviert: Die Beträge (und Stunden) der Unterkostenarten werden zu den Hauptkos" &
    "tenarten verdichtet (addiert)."
        Me.tsb_UKA.Visible = False
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 27)
        Me.ToolStripSeparator26.Visible = False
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
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator28, Me.tsm_KABKA111, Me.ToolStripSeparator4, Me.tsm_EXCEL, Me.ToolStripSeparator5, Me.tsm_NORM, Me.ToolStripSeparator20, Me.tsm_ENDE, Me.ToolStripSeparator21})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        Me.tsm_FUNKTIONEN.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(350, 6)
        '
        'tsm_KABKA111
        '
        Me.tsm_KABKA111.Name = "tsm_KABKA111"
        Me.tsm_KABKA111.Size = New System.Drawing.Size(353, 24)
        Me.tsm_KABKA111.Text = "Projektkostenarten"
        Me.tsm_KABKA111.ToolTipText = "Verwaltung einzelner Projektkostenarten."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(350, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(353, 24)
        Me.tsm_EXCEL.Text = "Zuschläge+Summen-->Excel|PDF"
        Me.tsm_EXCEL.ToolTipText = "Die Zuschlagssätze und die Summen werden nach Excel und/oder in die Bauakte übern" &
    "ommen "
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(350, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(353, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grösse und Maskenteiler normieren"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(350, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(353, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(350, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator22, Me.tsm_BGK, Me.tsm_AGK, Me.tsm_WUG, Me.tsm_KFAK, Me.tsm_ZFREI, Me.ToolStripSeparator7, Me.tsm_KFAKTOR, Me.ToolStripSeparator23, Me.tsm_GRID, Me.ToolStripSeparator24, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_SW, Me.ToolStripSeparator8, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator3})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(364, 6)
        '
        'tsm_BGK
        '
        Me.tsm_BGK.CheckOnClick = True
        Me.tsm_BGK.Name = "tsm_BGK"
        Me.tsm_BGK.Size = New System.Drawing.Size(367, 24)
        Me.tsm_BGK.Text = "BGK in allen Kostenarten gleich"
        '
        'tsm_AGK
        '
        Me.tsm_AGK.CheckOnClick = True
        Me.tsm_AGK.Name = "tsm_AGK"
        Me.tsm_AGK.Size = New System.Drawing.Size(367, 24)
        Me.tsm_AGK.Text = "AGK in allen Kostenarten gleich"
        '
        'tsm_WUG
        '
        Me.tsm_WUG.CheckOnClick = True
        Me.tsm_WUG.Name = "tsm_WUG"
        Me.tsm_WUG.Size = New System.Drawing.Size(367, 24)
        Me.tsm_WUG.Text = "W+G in allen Kostenarten gleich"
        '
        'tsm_KFAK
        '
        Me.tsm_KFAK.CheckOnClick = True
        Me.tsm_KFAK.Name = "tsm_KFAK"
        Me.tsm_KFAK.Size = New System.Drawing.Size(367, 24)
        Me.tsm_KFAK.Text = "KoFAK in allen Kostenarten gleich"
        Me.tsm_KFAK.ToolTipText = "Aktiviert: Der KFAK [=Korrekturfaktor]  wird in allen Kostenarten gleichgesetzt!"
        '
        'tsm_ZFREI
        '
        Me.tsm_ZFREI.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator29, Me.tst_ZFREI_01, Me.tst_ZFREI_02, Me.ToolStripSeparator30})
        Me.tsm_ZFREI.Name = "tsm_ZFREI"
        Me.tsm_ZFREI.Size = New System.Drawing.Size(367, 24)
        Me.tsm_ZFREI.Text = "Zuschlagsfreie Kostenarten"
        Me.tsm_ZFREI.ToolTipText = "Hier werden zuschlagsfreie Kostenarten definiert."
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(157, 6)
        '
        'tst_ZFREI_01
        '
        Me.tst_ZFREI_01.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_ZFREI_01.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tst_ZFREI_01.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_ZFREI_01.MaxLength = 10
        Me.tst_ZFREI_01.Name = "tst_ZFREI_01"
        Me.tst_ZFREI_01.Size = New System.Drawing.Size(100, 27)
        Me.tst_ZFREI_01.ToolTipText = "Zuschlagsfreie Kostenart 1"
        '
        'tst_ZFREI_02
        '
        Me.tst_ZFREI_02.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_ZFREI_02.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tst_ZFREI_02.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_ZFREI_02.MaxLength = 10
        Me.tst_ZFREI_02.Name = "tst_ZFREI_02"
        Me.tst_ZFREI_02.Size = New System.Drawing.Size(100, 27)
        Me.tst_ZFREI_02.ToolTipText = "Zuschlagsfreie Kostenart 2"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(157, 6)
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(364, 6)
        '
        'tsm_KFAKTOR
        '
        Me.tsm_KFAKTOR.CheckOnClick = True
        Me.tsm_KFAKTOR.Name = "tsm_KFAKTOR"
        Me.tsm_KFAKTOR.Size = New System.Drawing.Size(367, 24)
        Me.tsm_KFAKTOR.Text = "Korrekturfaktor [K-Fakt] in Netto einrechnen"
        Me.tsm_KFAKTOR.ToolTipText = "Aktiviert: Der Korrekturfaktor der Projektzuschläge, z.B. 0,50 bei Geräten, wird" &
    " bei der Anzeige sofort in die Nettosumme eingerechnet."
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(364, 6)
        '
        'tsm_GRID
        '
        Me.tsm_GRID.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator153, Me.tsm_GRID_VAR, Me.tsm_GRID_FIX, Me.ToolStripSeparator154})
        Me.tsm_GRID.Name = "tsm_GRID"
        Me.tsm_GRID.Size = New System.Drawing.Size(367, 24)
        Me.tsm_GRID.Text = "Datenraster Projektsummen"
        '
        'ToolStripSeparator153
        '
        Me.ToolStripSeparator153.Name = "ToolStripSeparator153"
        Me.ToolStripSeparator153.Size = New System.Drawing.Size(129, 6)
        '
        'tsm_GRID_VAR
        '
        Me.tsm_GRID_VAR.CheckOnClick = True
        Me.tsm_GRID_VAR.Name = "tsm_GRID_VAR"
        Me.tsm_GRID_VAR.Size = New System.Drawing.Size(132, 24)
        Me.tsm_GRID_VAR.Text = "Variabel"
        Me.tsm_GRID_VAR.ToolTipText = "Aktiviert: Die Anzeige der 'Listen' wird beim Verschieben der vertikalen Splitte" &
    "r entsprechend verkleinert|vergrößert."
        '
        'tsm_GRID_FIX
        '
        Me.tsm_GRID_FIX.CheckOnClick = True
        Me.tsm_GRID_FIX.Name = "tsm_GRID_FIX"
        Me.tsm_GRID_FIX.Size = New System.Drawing.Size(132, 24)
        Me.tsm_GRID_FIX.Text = "Fixieren"
        Me.tsm_GRID_FIX.ToolTipText = "Aktiviert: Die Anzeige der 'Listen' wird beim Verschieben der vertikalen Splitte" &
    "r entsprechend verkleinert|vergrößert." & ChrW(13) & ChrW(10)
        '
        'ToolStripSeparator154
        '
        Me.ToolStripSeparator154.Name = "ToolStripSeparator154"
        Me.ToolStripSeparator154.Size = New System.Drawing.Size(129, 6)
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(364, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator15, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator10, Me.tsm_QUER, Me.ToolStripSeparator27})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(367, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(220, 6)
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
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(223, 24)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(367, 24)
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
        Me.tsm_SW.Size = New System.Drawing.Size(367, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(364, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(367, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_TT
        '
        Me.tsm_TT.Name = "tsm_TT"
        Me.tsm_TT.Size = New System.Drawing.Size(367, 24)
        Me.tsm_TT.Text = "Tooltips anzeigen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(364, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator11, Me.tsm_FAVI, Me.ToolStripSeparator12})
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
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(157, 6)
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
        'GESAMT_H
        '
        Me.GESAMT_H.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.BackColor = System.Drawing.Color.White
        Appearance3.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance3.TextHAlignAsString = "Right"
        Me.GESAMT_H.Appearance = Appearance3
        Me.GESAMT_H.AutoSize = False
        Me.GESAMT_H.BackColor = System.Drawing.Color.White
        Me.GESAMT_H.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GESAMT_H.iBSAutoSelect = False
        Me.GESAMT_H.iBSFNr = 0
        Me.GESAMT_H.iBSMerkmal01 = Nothing
        Me.GESAMT_H.iBSMerkmal02 = Nothing
        Me.GESAMT_H.iBSPruefStatus = Nothing
        Me.GESAMT_H.iBSSMOD_ok = False
        Me.GESAMT_H.Location = New System.Drawing.Point(230, 13)
        Me.GESAMT_H.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_H.Name = "GESAMT_H"
        Me.GESAMT_H.ReadOnly = True
        Me.GESAMT_H.Size = New System.Drawing.Size(73, 25)
        Me.GESAMT_H.TabIndex = 284
        Me.tipFTaste.SetToolTip(Me.GESAMT_H, "Gesamtstunden des Projektes")
        Me.GESAMT_H.Visible = False
        '
        'GESAMT_D_label
        '
        Me.GESAMT_D_label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GESAMT_D_label.iBSMerkmal01 = Nothing
        Me.GESAMT_D_label.iBSMerkmal02 = Nothing
        Me.GESAMT_D_label.Location = New System.Drawing.Point(5, 67)
        Me.GESAMT_D_label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GESAMT_D_label.Name = "GESAMT_D_label"
        Me.GESAMT_D_label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GESAMT_D_label.Size = New System.Drawing.Size(127, 25)
        Me.GESAMT_D_label.TabIndex = 289
        Me.GESAMT_D_label.Text = "Differenz"
        Me.GESAMT_D_label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.GESAMT_D_label, "Summe kalkulierter Positionen mit Festpreisen - Summe Festpreise")
        '
        'EFB_LON_Label
        '
        Me.EFB_LON_Label.iBSMerkmal01 = Nothing
        Me.EFB_LON_Label.iBSMerkmal02 = Nothing
        Me.EFB_LON_Label.Location = New System.Drawing.Point(5, 71)
        Me.EFB_LON_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EFB_LON_Label.Name = "EFB_LON_Label"
        Me.EFB_LON_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EFB_LON_Label.Size = New System.Drawing.Size(162, 25)
        Me.EFB_LON_Label.TabIndex = 289
        Me.EFB_LON_Label.Text = "Lohnnebenkosten in %"
        Me.EFB_LON_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.EFB_LON_Label, "Lohnnebenkosten in %")
        '
        'CB_HKA
        '
        Me.CB_HKA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CB_HKA.iBSMerkmal01 = Nothing
        Me.CB_HKA.iBSMerkmal02 = Nothing
        Me.CB_HKA.Location = New System.Drawing.Point(12, 890)
        Me.CB_HKA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_HKA.Name = "CB_HKA"
        Me.CB_HKA.Size = New System.Drawing.Size(180, 26)
        Me.CB_HKA.TabIndex = 296
        Me.CB_HKA.Text = "Nur Hauptkostenarten"
        Me.tipFTaste.SetToolTip(Me.CB_HKA, "Aktiviert: Es werden nur Hauptkostenarten angezeigt")
        Me.CB_HKA.UseVisualStyleBackColor = True
        '
        'CB_KA0
        '
        Me.CB_KA0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CB_KA0.iBSMerkmal01 = Nothing
        Me.CB_KA0.iBSMerkmal02 = Nothing
        Me.CB_KA0.Location = New System.Drawing.Point(203, 890)
        Me.CB_KA0.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_KA0.Name = "CB_KA0"
        Me.CB_KA0.Size = New System.Drawing.Size(150, 26)
        Me.CB_KA0.TabIndex = 298
        Me.CB_KA0.Text = "KA=0 überlesen"
        Me.tipFTaste.SetToolTip(Me.CB_KA0, "Aktiviert: Kostenarten mit dem Wert = 0 werden überlesen.")
        Me.CB_KA0.UseVisualStyleBackColor = True
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(5, 160)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IBSLabel1.Size = New System.Drawing.Size(140, 25)
        Me.IBSLabel1.TabIndex = 296
        Me.IBSLabel1.Text = "Gesamtsumme (KA)"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(5, 195)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IBSLabel2.Size = New System.Drawing.Size(145, 25)
        Me.IBSLabel2.TabIndex = 297
        Me.IBSLabel2.Text = "Δ zu Angebotssumme"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo21.ToolTipText = "Differenz der Kostenartensumme zur Angebotssumme Netto auf Grund der anderen Ber" &
    "echnungsweise."
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel2, UltraToolTipInfo21)
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(5, 22)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IBSLabel3.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel3.TabIndex = 300
        Me.IBSLabel3.Text = "Ohne. Zuschläge"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(5, 47)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IBSLabel4.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel4.TabIndex = 302
        Me.IBSLabel4.Text = "Zuschlagsfaktor"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GESAMT_N
        '
        Me.GESAMT_N.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.Color.White
        Appearance4.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance4.TextHAlignAsString = "Right"
        Me.GESAMT_N.Appearance = Appearance4
        Me.GESAMT_N.AutoSize = False
        Me.GESAMT_N.BackColor = System.Drawing.Color.White
        Me.GESAMT_N.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GESAMT_N.iBSAutoSelect = False
        Me.GESAMT_N.iBSFNr = 0
        Me.GESAMT_N.iBSMerkmal01 = Nothing
        Me.GESAMT_N.iBSMerkmal02 = Nothing
        Me.GESAMT_N.iBSPruefStatus = Nothing
        Me.GESAMT_N.iBSSMOD_ok = False
        Me.GESAMT_N.Location = New System.Drawing.Point(1064, 10)
        Me.GESAMT_N.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_N.Name = "GESAMT_N"
        Me.GESAMT_N.ReadOnly = True
        Me.GESAMT_N.Size = New System.Drawing.Size(150, 26)
        Me.GESAMT_N.TabIndex = 285
        Me.GESAMT_N.TabStop = False
        UltraToolTipInfo25.ToolTipText = "Angebotssumme Netto [ohne USt]"
        Me.UTOOLTIP.SetUltraToolTip(Me.GESAMT_N, UltraToolTipInfo25)
        '
        'ANZ_PO
        '
        Me.ANZ_PO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANZ_PO.AutoSize = False
        Me.ANZ_PO.iBSAutoSelect = False
        Me.ANZ_PO.iBSFNr = 0
        Me.ANZ_PO.iBSMerkmal01 = Nothing
        Me.ANZ_PO.iBSMerkmal02 = Nothing
        Me.ANZ_PO.iBSPruefStatus = Nothing
        Me.ANZ_PO.iBSSMOD_ok = False
        Me.ANZ_PO.Location = New System.Drawing.Point(1020, 10)
        Me.ANZ_PO.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_PO.Name = "ANZ_PO"
        Me.ANZ_PO.ReadOnly = True
        Me.ANZ_PO.Size = New System.Drawing.Size(44, 26)
        Me.ANZ_PO.TabIndex = 283
        UltraToolTipInfo26.ToolTipText = "Anzahl aller Positionen ohne EP's [weder Kalkuliert noch Ziel-EP] des Projektes"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_PO, UltraToolTipInfo26)
        '
        'ANZ_PZ
        '
        Me.ANZ_PZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANZ_PZ.AutoSize = False
        Me.ANZ_PZ.iBSAutoSelect = False
        Me.ANZ_PZ.iBSFNr = 0
        Me.ANZ_PZ.iBSMerkmal01 = Nothing
        Me.ANZ_PZ.iBSMerkmal02 = Nothing
        Me.ANZ_PZ.iBSPruefStatus = Nothing
        Me.ANZ_PZ.iBSSMOD_ok = False
        Me.ANZ_PZ.Location = New System.Drawing.Point(976, 10)
        Me.ANZ_PZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_PZ.Name = "ANZ_PZ"
        Me.ANZ_PZ.ReadOnly = True
        Me.ANZ_PZ.Size = New System.Drawing.Size(44, 26)
        Me.ANZ_PZ.TabIndex = 282
        UltraToolTipInfo1.ToolTipText = "Anzahl aller Positionen mit Festpreisen [=Ziel-EP's] des Projektes"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_PZ, UltraToolTipInfo1)
        '
        'ANZ_PM
        '
        Me.ANZ_PM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANZ_PM.AutoSize = False
        Me.ANZ_PM.iBSAutoSelect = False
        Me.ANZ_PM.iBSFNr = 0
        Me.ANZ_PM.iBSMerkmal01 = Nothing
        Me.ANZ_PM.iBSMerkmal02 = Nothing
        Me.ANZ_PM.iBSPruefStatus = Nothing
        Me.ANZ_PM.iBSSMOD_ok = False
        Me.ANZ_PM.Location = New System.Drawing.Point(932, 10)
        Me.ANZ_PM.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_PM.Name = "ANZ_PM"
        Me.ANZ_PM.ReadOnly = True
        Me.ANZ_PM.Size = New System.Drawing.Size(44, 26)
        Me.ANZ_PM.TabIndex = 281
        UltraToolTipInfo2.ToolTipText = "Anzahl aller kalkulierten Positionen des Projektes"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_PM, UltraToolTipInfo2)
        '
        'ANZ_OZ
        '
        Me.ANZ_OZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ANZ_OZ.AutoSize = False
        Me.ANZ_OZ.iBSAutoSelect = False
        Me.ANZ_OZ.iBSFNr = 0
        Me.ANZ_OZ.iBSMerkmal01 = Nothing
        Me.ANZ_OZ.iBSMerkmal02 = Nothing
        Me.ANZ_OZ.iBSPruefStatus = Nothing
        Me.ANZ_OZ.iBSSMOD_ok = False
        Me.ANZ_OZ.Location = New System.Drawing.Point(891, 10)
        Me.ANZ_OZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ANZ_OZ.Name = "ANZ_OZ"
        Me.ANZ_OZ.ReadOnly = True
        Me.ANZ_OZ.Size = New System.Drawing.Size(41, 26)
        Me.ANZ_OZ.TabIndex = 280
        UltraToolTipInfo3.ToolTipText = "Anzahl aller Positionen des Projektes [Ohne Stufen]"
        Me.UTOOLTIP.SetUltraToolTip(Me.ANZ_OZ, UltraToolTipInfo3)
        '
        'A_PROJEKT
        '
        Me.A_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance7.BackColor = System.Drawing.Color.White
        Appearance7.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.A_PROJEKT.Appearance = Appearance7
        Me.A_PROJEKT.AutoSize = False
        Me.A_PROJEKT.BackColor = System.Drawing.Color.White
        Me.A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.A_PROJEKT.iBSAutoSelect = False
        Me.A_PROJEKT.iBSFNr = 0
        Me.A_PROJEKT.iBSMerkmal01 = Nothing
        Me.A_PROJEKT.iBSMerkmal02 = Nothing
        Me.A_PROJEKT.iBSPruefStatus = Nothing
        Me.A_PROJEKT.iBSSMOD_ok = False
        Me.A_PROJEKT.Location = New System.Drawing.Point(3, 10)
        Me.A_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.A_PROJEKT.Name = "A_PROJEKT"
        Me.A_PROJEKT.ReadOnly = True
        Me.A_PROJEKT.Size = New System.Drawing.Size(888, 26)
        Me.A_PROJEKT.TabIndex = 274
        Me.A_PROJEKT.Text = " "
        UltraToolTipInfo4.ToolTipText = "Aktuelles Projekt"
        Me.UTOOLTIP.SetUltraToolTip(Me.A_PROJEKT, UltraToolTipInfo4)
        '
        'GESAMT_F
        '
        Me.GESAMT_F.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance11.BackColor = System.Drawing.Color.White
        Appearance11.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance11.TextHAlignAsString = "Right"
        Me.GESAMT_F.Appearance = Appearance11
        Me.GESAMT_F.AutoSize = False
        Me.GESAMT_F.BackColor = System.Drawing.Color.White
        Me.GESAMT_F.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GESAMT_F.iBSAutoSelect = False
        Me.GESAMT_F.iBSFNr = 0
        Me.GESAMT_F.iBSMerkmal01 = Nothing
        Me.GESAMT_F.iBSMerkmal02 = Nothing
        Me.GESAMT_F.iBSPruefStatus = Nothing
        Me.GESAMT_F.iBSSMOD_ok = False
        Me.GESAMT_F.Location = New System.Drawing.Point(137, 42)
        Me.GESAMT_F.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_F.Name = "GESAMT_F"
        Me.GESAMT_F.ReadOnly = True
        Me.GESAMT_F.Size = New System.Drawing.Size(164, 25)
        Me.GESAMT_F.TabIndex = 286
        UltraToolTipInfo6.ToolTipText = "Summe aller Festpreise"
        Me.UTOOLTIP.SetUltraToolTip(Me.GESAMT_F, UltraToolTipInfo6)
        '
        'GESAMT_K
        '
        Me.GESAMT_K.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance12.BackColor = System.Drawing.Color.White
        Appearance12.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance12.TextHAlignAsString = "Right"
        Me.GESAMT_K.Appearance = Appearance12
        Me.GESAMT_K.AutoSize = False
        Me.GESAMT_K.BackColor = System.Drawing.Color.White
        Me.GESAMT_K.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GESAMT_K.iBSAutoSelect = False
        Me.GESAMT_K.iBSFNr = 0
        Me.GESAMT_K.iBSMerkmal01 = Nothing
        Me.GESAMT_K.iBSMerkmal02 = Nothing
        Me.GESAMT_K.iBSPruefStatus = Nothing
        Me.GESAMT_K.iBSSMOD_ok = False
        Me.GESAMT_K.Location = New System.Drawing.Point(137, 17)
        Me.GESAMT_K.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_K.Name = "GESAMT_K"
        Me.GESAMT_K.ReadOnly = True
        Me.GESAMT_K.Size = New System.Drawing.Size(164, 25)
        Me.GESAMT_K.TabIndex = 288
        UltraToolTipInfo7.ToolTipText = "Summe aller kalkulierten Positionen die Festpreise haben"
        Me.UTOOLTIP.SetUltraToolTip(Me.GESAMT_K, UltraToolTipInfo7)
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(904, 888)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(240, 25)
        Me.F8.TabIndex = 289
        Me.F8.Text = "F8:  OK"
        UltraToolTipInfo5.ToolTipText = "Die eingegebenen Zuschläge werden in das Projekt und die Positionen übernommen"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo5)
        Me.F8.UseVisualStyleBackColor = False
        '
        'F5
        '
        Me.F5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.F5.Location = New System.Drawing.Point(614, 888)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(170, 25)
        Me.F5.TabIndex = 295
        Me.F5.Text = "F5: Originalzuschläge"
        UltraToolTipInfo13.ToolTipTextFormatted = "Die Originalzuschlagsfaktoren werden wieder hergestellt."
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo13)
        '
        'CB_EFB
        '
        Me.CB_EFB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EFB.AutoSize = True
        Me.CB_EFB.iBSMerkmal01 = Nothing
        Me.CB_EFB.iBSMerkmal02 = Nothing
        Me.CB_EFB.Location = New System.Drawing.Point(149, 30)
        Me.CB_EFB.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EFB.Name = "CB_EFB"
        Me.CB_EFB.Size = New System.Drawing.Size(18, 17)
        Me.CB_EFB.TabIndex = 292
        UltraToolTipInfo9.ToolTipText = "Aktiviert: Berechnung des Zuschlagsfaktor's Lohn"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EFB, UltraToolTipInfo9)
        Me.CB_EFB.UseVisualStyleBackColor = True
        '
        'SK_PRO
        '
        Me.SK_PRO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SK_PRO.AutoSize = False
        Me.SK_PRO.iBSAutoSelect = True
        Me.SK_PRO.iBSFNr = 0
        Me.SK_PRO.iBSMerkmal01 = Nothing
        Me.SK_PRO.iBSMerkmal02 = Nothing
        Me.SK_PRO.iBSPruefStatus = Nothing
        Me.SK_PRO.iBSSMOD_ok = False
        Me.SK_PRO.Location = New System.Drawing.Point(147, 46)
        Me.SK_PRO.Margin = New System.Windows.Forms.Padding(4)
        Me.SK_PRO.MaskInput = "nnn.nn"
        Me.SK_PRO.MaxValue = 999
        Me.SK_PRO.MinValue = 0
        Me.SK_PRO.Name = "SK_PRO"
        Me.SK_PRO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.SK_PRO.Size = New System.Drawing.Size(67, 25)
        Me.SK_PRO.TabIndex = 294
        Me.SK_PRO.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo10.ToolTipText = "Prozentsatz Sozialkostenanteil"
        Me.UTOOLTIP.SetUltraToolTip(Me.SK_PRO, UltraToolTipInfo10)
        '
        'LN_PRO
        '
        Me.LN_PRO.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LN_PRO.AutoSize = False
        Me.LN_PRO.iBSAutoSelect = True
        Me.LN_PRO.iBSFNr = 0
        Me.LN_PRO.iBSMerkmal01 = Nothing
        Me.LN_PRO.iBSMerkmal02 = Nothing
        Me.LN_PRO.iBSPruefStatus = Nothing
        Me.LN_PRO.iBSSMOD_ok = False
        Me.LN_PRO.Location = New System.Drawing.Point(147, 71)
        Me.LN_PRO.Margin = New System.Windows.Forms.Padding(4)
        Me.LN_PRO.MaskInput = "nnn.nn"
        Me.LN_PRO.MaxValue = 999
        Me.LN_PRO.MinValue = 0
        Me.LN_PRO.Name = "LN_PRO"
        Me.LN_PRO.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.LN_PRO.Size = New System.Drawing.Size(67, 25)
        Me.LN_PRO.TabIndex = 295
        Me.LN_PRO.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo11.ToolTipText = "Prozentsatz Lohnnebenkosten"
        Me.UTOOLTIP.SetUltraToolTip(Me.LN_PRO, UltraToolTipInfo11)
        '
        'cnm218
        '
        Me.cnm218.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cnm218_Rechner, Me.cnm218_Editor, Me.ToolStripSeparator6, Me.cnm_CUT, Me.cnm_COPY, Me.cnm_PASTE, Me.ToolStripSeparator9, Me.tsmFernwartung})
        Me.cnm218.Name = "cnm218"
        Me.cnm218.Size = New System.Drawing.Size(169, 160)
        '
        'cnm218_Rechner
        '
        Me.cnm218_Rechner.Image = CType(resources.GetObject("cnm218_Rechner.Image"), System.Drawing.Image)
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
        Me.cnm_CUT.Image = CType(resources.GetObject("cnm_CUT.Image"), System.Drawing.Image)
        Me.cnm_CUT.Name = "cnm_CUT"
        Me.cnm_CUT.Size = New System.Drawing.Size(168, 24)
        Me.cnm_CUT.Text = "Ausschneiden"
        '
        'cnm_COPY
        '
        Me.cnm_COPY.Image = CType(resources.GetObject("cnm_COPY.Image"), System.Drawing.Image)
        Me.cnm_COPY.Name = "cnm_COPY"
        Me.cnm_COPY.Size = New System.Drawing.Size(168, 24)
        Me.cnm_COPY.Text = "Kopieren"
        '
        'cnm_PASTE
        '
        Me.cnm_PASTE.Image = CType(resources.GetObject("cnm_PASTE.Image"), System.Drawing.Image)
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
        Me.START_GE.Location = New System.Drawing.Point(344, 1186)
        Me.START_GE.Margin = New System.Windows.Forms.Padding(4)
        Me.START_GE.Name = "START_GE"
        Me.START_GE.Size = New System.Drawing.Size(100, 28)
        Me.START_GE.TabIndex = 241
        Me.START_GE.Text = "Gesamt"
        Me.START_GE.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Controls.Add(Me.GB_PROJEKT)
        Me.Panel1.Location = New System.Drawing.Point(0, 52)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1272, 830)
        Me.Panel1.TabIndex = 263
        '
        'SPLITTER_VER
        '
        Me.SPLITTER_VER.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_VER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_VER.Location = New System.Drawing.Point(9, 60)
        Me.SPLITTER_VER.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_VER.Name = "SPLITTER_VER"
        '
        'SPLITTER_VER.Panel1
        '
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.SPLITTER_HOR)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSuGroupBox1)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.AnzahlStat)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_3)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_SUM)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_2)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.GB_1)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1258, 763)
        Me.SPLITTER_VER.SplitterDistance = 870
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 286
        '
        'SPLITTER_HOR
        '
        Me.SPLITTER_HOR.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SPLITTER_HOR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SPLITTER_HOR.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HOR.Margin = New System.Windows.Forms.Padding(4)
        Me.SPLITTER_HOR.Name = "SPLITTER_HOR"
        Me.SPLITTER_HOR.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SPLITTER_HOR.Panel1
        '
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.DRANZ_PANEL)
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.ZFANZ)
        '
        'SPLITTER_HOR.Panel2
        '
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.PANEL_DRUCK)
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.KAANZ)
        Me.SPLITTER_HOR.Size = New System.Drawing.Size(870, 759)
        Me.SPLITTER_HOR.SplitterDistance = 379
        Me.SPLITTER_HOR.SplitterWidth = 5
        Me.SPLITTER_HOR.TabIndex = 0
        '
        'DRANZ_PANEL
        '
        Me.DRANZ_PANEL.Controls.Add(Me.DRANZ)
        Me.DRANZ_PANEL.Location = New System.Drawing.Point(256, 121)
        Me.DRANZ_PANEL.Margin = New System.Windows.Forms.Padding(4)
        Me.DRANZ_PANEL.Name = "DRANZ_PANEL"
        Me.DRANZ_PANEL.Size = New System.Drawing.Size(141, 144)
        Me.DRANZ_PANEL.TabIndex = 283
        Me.DRANZ_PANEL.Visible = False
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance8
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance9
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance10
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance20.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance20.BackColor2 = System.Drawing.SystemColors.Control
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance20.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance20
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Appearance22.BackColor = System.Drawing.SystemColors.Highlight
        Appearance22.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance22
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance21
        Appearance14.BorderColor = System.Drawing.Color.Silver
        Appearance14.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance14
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance15.BackColor = System.Drawing.SystemColors.Control
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance15
        Appearance16.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance16
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance13
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance17
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(0, 0)
        Me.DRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(141, 140)
        Me.DRANZ.TabIndex = 308
        Me.DRANZ.Visible = False
        '
        'ZFANZ
        '
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ZFANZ.DisplayLayout.Appearance = Appearance38
        Me.ZFANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ZFANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance39.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance39.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance39.BorderColor = System.Drawing.SystemColors.Window
        Me.ZFANZ.DisplayLayout.GroupByBox.Appearance = Appearance39
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZFANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance40
        Me.ZFANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance41.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance41.BackColor2 = System.Drawing.SystemColors.Control
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZFANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance41
        Me.ZFANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.ZFANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Appearance42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZFANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance42
        Appearance43.BackColor = System.Drawing.SystemColors.Highlight
        Appearance43.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ZFANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance43
        Me.ZFANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ZFANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Me.ZFANZ.DisplayLayout.Override.CardAreaAppearance = Appearance44
        Appearance45.BorderColor = System.Drawing.Color.Silver
        Appearance45.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ZFANZ.DisplayLayout.Override.CellAppearance = Appearance45
        Me.ZFANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ZFANZ.DisplayLayout.Override.CellPadding = 0
        Appearance46.BackColor = System.Drawing.SystemColors.Control
        Appearance46.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance46.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance46.BorderColor = System.Drawing.SystemColors.Window
        Me.ZFANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance46
        Appearance47.TextHAlignAsString = "Left"
        Me.ZFANZ.DisplayLayout.Override.HeaderAppearance = Appearance47
        Me.ZFANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ZFANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance48.BackColor = System.Drawing.SystemColors.Window
        Appearance48.BorderColor = System.Drawing.Color.Silver
        Me.ZFANZ.DisplayLayout.Override.RowAppearance = Appearance48
        Me.ZFANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance49.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ZFANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance49
        Me.ZFANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ZFANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ZFANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ZFANZ.iBSHilfe_Einsprung = Nothing
        Me.ZFANZ.iBSMerkmal01 = Nothing
        Me.ZFANZ.iBSMerkmal02 = Nothing
        Me.ZFANZ.Location = New System.Drawing.Point(0, 0)
        Me.ZFANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ZFANZ.Name = "ZFANZ"
        Me.ZFANZ.Size = New System.Drawing.Size(272, 313)
        Me.ZFANZ.TabIndex = 282
        '
        'PANEL_DRUCK
        '
        Me.PANEL_DRUCK.Controls.Add(Me.GB_DRUCK)
        Me.PANEL_DRUCK.Location = New System.Drawing.Point(256, 23)
        Me.PANEL_DRUCK.Margin = New System.Windows.Forms.Padding(4)
        Me.PANEL_DRUCK.Name = "PANEL_DRUCK"
        Me.PANEL_DRUCK.Size = New System.Drawing.Size(600, 330)
        Me.PANEL_DRUCK.TabIndex = 284
        Me.PANEL_DRUCK.Visible = False
        '
        'GB_DRUCK
        '
        Me.GB_DRUCK.Controls.Add(Me.CB_NS)
        Me.GB_DRUCK.Controls.Add(Me.CB_2S)
        Me.GB_DRUCK.Controls.Add(Me.DD_DV)
        Me.GB_DRUCK.Controls.Add(Me.DRUVOR_KOM)
        Me.GB_DRUCK.Controls.Add(Me.UPB_DRUCK)
        Me.GB_DRUCK.Controls.Add(Me.CB_BA)
        Me.GB_DRUCK.Controls.Add(Me.CB_VOR)
        Me.GB_DRUCK.Controls.Add(Me.CB_DRD)
        Me.GB_DRUCK.Controls.Add(Me.CB_PDF)
        Me.GB_DRUCK.Controls.Add(Me.IBSLabel7)
        Me.GB_DRUCK.Controls.Add(Me.LB_Druckvorlagen)
        Me.GB_DRUCK.Controls.Add(Me.DD_DRU)
        Me.GB_DRUCK.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GB_DRUCK.Location = New System.Drawing.Point(0, 0)
        Me.GB_DRUCK.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_DRUCK.Name = "GB_DRUCK"
        Me.GB_DRUCK.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_DRUCK.Size = New System.Drawing.Size(600, 330)
        Me.GB_DRUCK.TabIndex = 0
        Me.GB_DRUCK.TabStop = False
        '
        'CB_NS
        '
        Me.CB_NS.iBSMerkmal01 = Nothing
        Me.CB_NS.iBSMerkmal02 = Nothing
        Me.CB_NS.Location = New System.Drawing.Point(23, 122)
        Me.CB_NS.Name = "CB_NS"
        Me.CB_NS.Size = New System.Drawing.Size(255, 25)
        Me.CB_NS.TabIndex = 486
        Me.CB_NS.Text = "Ausgabe nur Projektsummen"
        UltraToolTipInfo14.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo4.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NS, UltraToolTipInfo14)
        Me.CB_NS.UseVisualStyleBackColor = True
        '
        'CB_2S
        '
        Me.CB_2S.iBSMerkmal01 = Nothing
        Me.CB_2S.iBSMerkmal02 = Nothing
        Me.CB_2S.Location = New System.Drawing.Point(23, 97)
        Me.CB_2S.Name = "CB_2S"
        Me.CB_2S.Size = New System.Drawing.Size(194, 25)
        Me.CB_2S.TabIndex = 485
        Me.CB_2S.Text = "Ausgabe auf 2 Seiten"
        UltraToolTipInfo15.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:<br/> <span style=""text-decor" &
    "ation:none;"">Zuschläge und Summen werden auf 2 Seiten ausgegeben.</span></span>"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_2S, UltraToolTipInfo15)
        Me.CB_2S.UseVisualStyleBackColor = True
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance50
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance51.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance51
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance52
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance53.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance53.BackColor2 = System.Drawing.SystemColors.Control
        Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance53.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance53
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Appearance54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance54
        Appearance55.BackColor = System.Drawing.SystemColors.Highlight
        Appearance55.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance55
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance56
        Appearance57.BorderColor = System.Drawing.Color.Silver
        Appearance57.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance57
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance58.BackColor = System.Drawing.SystemColors.Control
        Appearance58.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance58.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance58.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance58
        Appearance59.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance59
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance18
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance23.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance23
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(23, 231)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(369, 25)
        Me.DD_DV.TabIndex = 484
        Me.DD_DV.TabStop = False
        '
        'DRUVOR_KOM
        '
        Me.DRUVOR_KOM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DRUVOR_KOM.AutoSize = False
        Me.DRUVOR_KOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DRUVOR_KOM.iBSAutoSelect = False
        Me.DRUVOR_KOM.iBSFNr = 0
        Me.DRUVOR_KOM.iBSMerkmal01 = Nothing
        Me.DRUVOR_KOM.iBSMerkmal02 = Nothing
        Me.DRUVOR_KOM.iBSPruefStatus = Nothing
        Me.DRUVOR_KOM.iBSSMOD_ok = False
        Me.DRUVOR_KOM.Location = New System.Drawing.Point(392, 231)
        Me.DRUVOR_KOM.MaxLength = 255
        Me.DRUVOR_KOM.Name = "DRUVOR_KOM"
        Me.DRUVOR_KOM.Size = New System.Drawing.Size(194, 25)
        Me.DRUVOR_KOM.TabIndex = 483
        Me.DRUVOR_KOM.TabStop = False
        UltraToolTipInfo16.ToolTipText = "Der hier eingegebene Text kann in die Druckvorlage übernommen werden."
        Me.UTOOLTIP.SetUltraToolTip(Me.DRUVOR_KOM, UltraToolTipInfo16)
        '
        'UPB_DRUCK
        '
        Me.UPB_DRUCK.Location = New System.Drawing.Point(290, 153)
        Me.UPB_DRUCK.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB_DRUCK.Name = "UPB_DRUCK"
        Me.UPB_DRUCK.Size = New System.Drawing.Size(20, 25)
        Me.UPB_DRUCK.TabIndex = 467
        Me.UPB_DRUCK.Text = "[Formatted]"
        '
        'CB_BA
        '
        Me.CB_BA.iBSMerkmal01 = Nothing
        Me.CB_BA.iBSMerkmal02 = Nothing
        Me.CB_BA.Location = New System.Drawing.Point(23, 172)
        Me.CB_BA.Name = "CB_BA"
        Me.CB_BA.Size = New System.Drawing.Size(96, 25)
        Me.CB_BA.TabIndex = 13
        Me.CB_BA.Text = "Bauakte"
        Me.CB_BA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo17.ToolTipText = "Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BA, UltraToolTipInfo17)
        Me.CB_BA.UseVisualStyleBackColor = True
        '
        'CB_VOR
        '
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(23, 72)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.Size = New System.Drawing.Size(100, 25)
        Me.CB_VOR.TabIndex = 12
        Me.CB_VOR.Text = "Vorschau"
        UltraToolTipInfo18.ToolTipText = "Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo18)
        Me.CB_VOR.UseVisualStyleBackColor = True
        '
        'CB_DRD
        '
        Me.CB_DRD.iBSMerkmal01 = Nothing
        Me.CB_DRD.iBSMerkmal02 = Nothing
        Me.CB_DRD.Location = New System.Drawing.Point(23, 47)
        Me.CB_DRD.Name = "CB_DRD"
        Me.CB_DRD.Size = New System.Drawing.Size(100, 25)
        Me.CB_DRD.TabIndex = 11
        Me.CB_DRD.Text = "Drucker"
        UltraToolTipInfo19.ToolTipText = "Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo19)
        Me.CB_DRD.UseVisualStyleBackColor = True
        '
        'CB_PDF
        '
        Me.CB_PDF.iBSMerkmal01 = Nothing
        Me.CB_PDF.iBSMerkmal02 = Nothing
        Me.CB_PDF.Location = New System.Drawing.Point(23, 22)
        Me.CB_PDF.Name = "CB_PDF"
        Me.CB_PDF.Size = New System.Drawing.Size(60, 25)
        Me.CB_PDF.TabIndex = 10
        Me.CB_PDF.Text = "PDF"
        UltraToolTipInfo20.ToolTipText = "Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. "
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo20)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(23, 272)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(96, 25)
        Me.IBSLabel7.TabIndex = 465
        Me.IBSLabel7.Text = "Drucker"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.iBSMerkmal01 = Nothing
        Me.LB_Druckvorlagen.iBSMerkmal02 = Nothing
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(23, 203)
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.LB_Druckvorlagen.Size = New System.Drawing.Size(559, 25)
        Me.LB_Druckvorlagen.TabIndex = 462
        Me.LB_Druckvorlagen.Text = "Druckvorlagen"
        Me.LB_Druckvorlagen.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DD_DRU
        '
        Me.DD_DRU.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(23, 297)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(563, 24)
        Me.DD_DRU.TabIndex = 464
        UltraToolTipInfo36.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt w" &
    "erden."
        UltraToolTipInfo36.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo36)
        '
        'KAANZ
        '
        Appearance81.BackColor = System.Drawing.SystemColors.Window
        Appearance81.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KAANZ.DisplayLayout.Appearance = Appearance81
        Me.KAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance82.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance82.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance82.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance82.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.GroupByBox.Appearance = Appearance82
        Appearance83.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance83
        Me.KAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance84.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance84.BackColor2 = System.Drawing.SystemColors.Control
        Appearance84.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance84.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance84
        Me.KAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.KAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance85.BackColor = System.Drawing.SystemColors.Window
        Appearance85.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance85
        Appearance86.BackColor = System.Drawing.SystemColors.Highlight
        Appearance86.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance86
        Me.KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance87.BackColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance87
        Appearance88.BorderColor = System.Drawing.Color.Silver
        Appearance88.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KAANZ.DisplayLayout.Override.CellAppearance = Appearance88
        Me.KAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance89.BackColor = System.Drawing.SystemColors.Control
        Appearance89.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance89.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance89.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance89.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance89
        Appearance90.TextHAlignAsString = "Left"
        Me.KAANZ.DisplayLayout.Override.HeaderAppearance = Appearance90
        Me.KAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance91.BackColor = System.Drawing.SystemColors.Window
        Appearance91.BorderColor = System.Drawing.Color.Silver
        Me.KAANZ.DisplayLayout.Override.RowAppearance = Appearance91
        Me.KAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance92.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance92
        Me.KAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KAANZ.iBSHilfe_Einsprung = Nothing
        Me.KAANZ.iBSMerkmal01 = Nothing
        Me.KAANZ.iBSMerkmal02 = Nothing
        Me.KAANZ.Location = New System.Drawing.Point(0, 4)
        Me.KAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KAANZ.Name = "KAANZ"
        Me.KAANZ.Size = New System.Drawing.Size(211, 280)
        Me.KAANZ.TabIndex = 283
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.Controls.Add(Me.GESAMT_B)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel10)
        Me.IBSuGroupBox1.Controls.Add(Me.GESAMT_M)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSLabel11)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(7, 501)
        Me.IBSuGroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(314, 83)
        Me.IBSuGroupBox1.TabIndex = 294
        '
        'GESAMT_B
        '
        Me.GESAMT_B.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance60.BackColor = System.Drawing.Color.White
        Appearance60.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance60.TextHAlignAsString = "Right"
        Me.GESAMT_B.Appearance = Appearance60
        Me.GESAMT_B.AutoSize = False
        Me.GESAMT_B.BackColor = System.Drawing.Color.White
        Me.GESAMT_B.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GESAMT_B.iBSAutoSelect = False
        Me.GESAMT_B.iBSFNr = 0
        Me.GESAMT_B.iBSMerkmal01 = Nothing
        Me.GESAMT_B.iBSMerkmal02 = Nothing
        Me.GESAMT_B.iBSPruefStatus = Nothing
        Me.GESAMT_B.iBSSMOD_ok = False
        Me.GESAMT_B.Location = New System.Drawing.Point(137, 41)
        Me.GESAMT_B.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_B.Name = "GESAMT_B"
        Me.GESAMT_B.ReadOnly = True
        Me.GESAMT_B.Size = New System.Drawing.Size(164, 26)
        Me.GESAMT_B.TabIndex = 287
        Me.GESAMT_B.TabStop = False
        UltraToolTipInfo8.ToolTipText = "Angebotssumme Brutto [mit USt]"
        Me.UTOOLTIP.SetUltraToolTip(Me.GESAMT_B, UltraToolTipInfo8)
        '
        'IBSLabel10
        '
        Me.IBSLabel10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel10.iBSMerkmal01 = Nothing
        Me.IBSLabel10.iBSMerkmal02 = Nothing
        Me.IBSLabel10.Location = New System.Drawing.Point(5, 17)
        Me.IBSLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel10.Name = "IBSLabel10"
        Me.IBSLabel10.Size = New System.Drawing.Size(127, 25)
        Me.IBSLabel10.TabIndex = 290
        Me.IBSLabel10.Text = "Umsatzsteuer"
        Me.IBSLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GESAMT_M
        '
        Me.GESAMT_M.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance61.BackColor = System.Drawing.Color.White
        Appearance61.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance61.TextHAlignAsString = "Right"
        Me.GESAMT_M.Appearance = Appearance61
        Me.GESAMT_M.AutoSize = False
        Me.GESAMT_M.BackColor = System.Drawing.Color.White
        Me.GESAMT_M.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GESAMT_M.iBSAutoSelect = False
        Me.GESAMT_M.iBSFNr = 0
        Me.GESAMT_M.iBSMerkmal01 = Nothing
        Me.GESAMT_M.iBSMerkmal02 = Nothing
        Me.GESAMT_M.iBSPruefStatus = Nothing
        Me.GESAMT_M.iBSSMOD_ok = False
        Me.GESAMT_M.Location = New System.Drawing.Point(137, 16)
        Me.GESAMT_M.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_M.Name = "GESAMT_M"
        Me.GESAMT_M.ReadOnly = True
        Me.GESAMT_M.Size = New System.Drawing.Size(164, 26)
        Me.GESAMT_M.TabIndex = 286
        Me.GESAMT_M.TabStop = False
        UltraToolTipInfo12.ToolTipText = "Umsatzsteuer"
        Me.UTOOLTIP.SetUltraToolTip(Me.GESAMT_M, UltraToolTipInfo12)
        '
        'IBSLabel11
        '
        Me.IBSLabel11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(5, 42)
        Me.IBSLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(127, 25)
        Me.IBSLabel11.TabIndex = 287
        Me.IBSLabel11.Text = "Bruttosumme "
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AnzahlStat
        '
        Me.AnzahlStat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance66.BackColor = System.Drawing.Color.LightGray
        Appearance66.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance66.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.AnzahlStat.Appearance = Appearance66
        Me.AnzahlStat.AutoSize = False
        Me.AnzahlStat.BackColor = System.Drawing.Color.LightGray
        Me.AnzahlStat.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AnzahlStat.iBSAutoSelect = False
        Me.AnzahlStat.iBSFNr = 0
        Me.AnzahlStat.iBSMerkmal01 = Nothing
        Me.AnzahlStat.iBSMerkmal02 = Nothing
        Me.AnzahlStat.iBSPruefStatus = Nothing
        Me.AnzahlStat.iBSSMOD_ok = False
        Me.AnzahlStat.Location = New System.Drawing.Point(13, 618)
        Me.AnzahlStat.Margin = New System.Windows.Forms.Padding(4)
        Me.AnzahlStat.Name = "AnzahlStat"
        Me.AnzahlStat.ReadOnly = True
        Me.AnzahlStat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AnzahlStat.Size = New System.Drawing.Size(307, 20)
        Me.AnzahlStat.TabIndex = 291
        Me.AnzahlStat.TabStop = False
        UltraToolTipInfo27.ToolTipText = "Anzahl der TL/EKT und  mathematischen Operationen während der Nachrechnung."
        Me.UTOOLTIP.SetUltraToolTip(Me.AnzahlStat, UltraToolTipInfo27)
        '
        'GB_3
        '
        Me.GB_3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_3.Controls.Add(Me.IBSLabel12)
        Me.GB_3.Controls.Add(Me.GESAMT_NEP)
        Me.GB_3.Controls.Add(Me.IBSLabel8)
        Me.GB_3.Controls.Add(Me.IBSLabel9)
        Me.GB_3.Controls.Add(Me.GESAMT_FIK)
        Me.GB_3.Controls.Add(Me.GESAMT_UML)
        Me.GB_3.iBSHilfe_Einsprung = Nothing
        Me.GB_3.iBSMerkmal01 = Nothing
        Me.GB_3.iBSMerkmal02 = Nothing
        Me.GB_3.Location = New System.Drawing.Point(7, 407)
        Me.GB_3.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_3.Name = "GB_3"
        Me.GB_3.Size = New System.Drawing.Size(314, 88)
        Me.GB_3.TabIndex = 293
        '
        'IBSLabel12
        '
        Me.IBSLabel12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(5, 57)
        Me.IBSLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(127, 25)
        Me.IBSLabel12.TabIndex = 292
        Me.IBSLabel12.Text = "Summe NEP"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GESAMT_NEP
        '
        Me.GESAMT_NEP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance62.BackColor = System.Drawing.Color.White
        Appearance62.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance62.TextHAlignAsString = "Right"
        Me.GESAMT_NEP.Appearance = Appearance62
        Me.GESAMT_NEP.AutoSize = False
        Me.GESAMT_NEP.BackColor = System.Drawing.Color.White
        Me.GESAMT_NEP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GESAMT_NEP.iBSAutoSelect = False
        Me.GESAMT_NEP.iBSFNr = 0
        Me.GESAMT_NEP.iBSMerkmal01 = Nothing
        Me.GESAMT_NEP.iBSMerkmal02 = Nothing
        Me.GESAMT_NEP.iBSPruefStatus = Nothing
        Me.GESAMT_NEP.iBSSMOD_ok = False
        Me.GESAMT_NEP.Location = New System.Drawing.Point(137, 57)
        Me.GESAMT_NEP.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_NEP.Name = "GESAMT_NEP"
        Me.GESAMT_NEP.ReadOnly = True
        Me.GESAMT_NEP.Size = New System.Drawing.Size(164, 25)
        Me.GESAMT_NEP.TabIndex = 291
        UltraToolTipInfo28.ToolTipTextFormatted = "Summe der <span style=""font-weight:bold; text-decoration:underline;"">NEP </span>" &
    "Positionen."
        Me.UTOOLTIP.SetUltraToolTip(Me.GESAMT_NEP, UltraToolTipInfo28)
        '
        'IBSLabel8
        '
        Me.IBSLabel8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(5, 7)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(127, 25)
        Me.IBSLabel8.TabIndex = 290
        Me.IBSLabel8.Text = "Summe Fiktiv-Pos."
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel9
        '
        Me.IBSLabel9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(5, 32)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(127, 25)
        Me.IBSLabel9.TabIndex = 287
        Me.IBSLabel9.Text = "Summe Umlagen"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GESAMT_FIK
        '
        Me.GESAMT_FIK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance63.BackColor = System.Drawing.Color.White
        Appearance63.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance63.TextHAlignAsString = "Right"
        Me.GESAMT_FIK.Appearance = Appearance63
        Me.GESAMT_FIK.AutoSize = False
        Me.GESAMT_FIK.BackColor = System.Drawing.Color.White
        Me.GESAMT_FIK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GESAMT_FIK.iBSAutoSelect = False
        Me.GESAMT_FIK.iBSFNr = 0
        Me.GESAMT_FIK.iBSMerkmal01 = Nothing
        Me.GESAMT_FIK.iBSMerkmal02 = Nothing
        Me.GESAMT_FIK.iBSPruefStatus = Nothing
        Me.GESAMT_FIK.iBSSMOD_ok = False
        Me.GESAMT_FIK.Location = New System.Drawing.Point(137, 7)
        Me.GESAMT_FIK.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_FIK.Name = "GESAMT_FIK"
        Me.GESAMT_FIK.ReadOnly = True
        Me.GESAMT_FIK.Size = New System.Drawing.Size(164, 25)
        Me.GESAMT_FIK.TabIndex = 288
        UltraToolTipInfo22.ToolTipTextFormatted = "Summe aller <span style=""font-weight:bold; text-decoration:underline;"">Fiktivpos" &
    "itionen </span>die Festpreise haben"
        Me.UTOOLTIP.SetUltraToolTip(Me.GESAMT_FIK, UltraToolTipInfo22)
        '
        'GESAMT_UML
        '
        Me.GESAMT_UML.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance64.BackColor = System.Drawing.Color.White
        Appearance64.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance64.TextHAlignAsString = "Right"
        Me.GESAMT_UML.Appearance = Appearance64
        Me.GESAMT_UML.AutoSize = False
        Me.GESAMT_UML.BackColor = System.Drawing.Color.White
        Me.GESAMT_UML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GESAMT_UML.iBSAutoSelect = False
        Me.GESAMT_UML.iBSFNr = 0
        Me.GESAMT_UML.iBSMerkmal01 = Nothing
        Me.GESAMT_UML.iBSMerkmal02 = Nothing
        Me.GESAMT_UML.iBSPruefStatus = Nothing
        Me.GESAMT_UML.iBSSMOD_ok = False
        Me.GESAMT_UML.Location = New System.Drawing.Point(137, 32)
        Me.GESAMT_UML.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_UML.Name = "GESAMT_UML"
        Me.GESAMT_UML.ReadOnly = True
        Me.GESAMT_UML.Size = New System.Drawing.Size(164, 25)
        Me.GESAMT_UML.TabIndex = 286
        UltraToolTipInfo23.ToolTipTextFormatted = "Summe der <span style=""font-weight:bold; text-decoration:underline;"">Umlagen </s" &
    "pan>[Teilleistung=268]."
        Me.UTOOLTIP.SetUltraToolTip(Me.GESAMT_UML, UltraToolTipInfo23)
        '
        'GB_SUM
        '
        Me.GB_SUM.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_SUM.Controls.Add(Me.BGK_DIF)
        Me.GB_SUM.Controls.Add(Me.LB_BGK_DIF)
        Me.GB_SUM.Controls.Add(Me.ibs_label_wug)
        Me.GB_SUM.Controls.Add(Me.KA_WUG)
        Me.GB_SUM.Controls.Add(Me.IBSLabel6)
        Me.GB_SUM.Controls.Add(Me.KA_AGK)
        Me.GB_SUM.Controls.Add(Me.IBSLabel5)
        Me.GB_SUM.Controls.Add(Me.KA_BGK)
        Me.GB_SUM.Controls.Add(Me.IBSLabel4)
        Me.GB_SUM.Controls.Add(Me.KA_GEM)
        Me.GB_SUM.Controls.Add(Me.IBSLabel3)
        Me.GB_SUM.Controls.Add(Me.KA_NET)
        Me.GB_SUM.Controls.Add(Me.KA_DIF)
        Me.GB_SUM.Controls.Add(Me.IBSLabel2)
        Me.GB_SUM.Controls.Add(Me.IBSLabel1)
        Me.GB_SUM.Controls.Add(Me.KA_GES)
        Me.GB_SUM.iBSHilfe_Einsprung = Nothing
        Me.GB_SUM.iBSMerkmal01 = Nothing
        Me.GB_SUM.iBSMerkmal02 = Nothing
        Me.GB_SUM.Location = New System.Drawing.Point(7, 11)
        Me.GB_SUM.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_SUM.Name = "GB_SUM"
        Me.GB_SUM.Size = New System.Drawing.Size(314, 262)
        Me.GB_SUM.TabIndex = 296
        Me.GB_SUM.Text = "Kostenartensummen"
        '
        'BGK_DIF
        '
        Me.BGK_DIF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance65.BackColor = System.Drawing.Color.White
        Appearance65.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance65.TextHAlignAsString = "Right"
        Me.BGK_DIF.Appearance = Appearance65
        Me.BGK_DIF.AutoSize = False
        Me.BGK_DIF.BackColor = System.Drawing.Color.White
        Me.BGK_DIF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BGK_DIF.iBSAutoSelect = False
        Me.BGK_DIF.iBSFNr = 0
        Me.BGK_DIF.iBSMerkmal01 = Nothing
        Me.BGK_DIF.iBSMerkmal02 = Nothing
        Me.BGK_DIF.iBSPruefStatus = Nothing
        Me.BGK_DIF.iBSSMOD_ok = False
        Me.BGK_DIF.Location = New System.Drawing.Point(137, 230)
        Me.BGK_DIF.Margin = New System.Windows.Forms.Padding(4)
        Me.BGK_DIF.Name = "BGK_DIF"
        Me.BGK_DIF.ReadOnly = True
        Me.BGK_DIF.Size = New System.Drawing.Size(164, 25)
        Me.BGK_DIF.TabIndex = 310
        UltraToolTipInfo24.ToolTipText = "Differenz der BGK Summe aus BGK Ermittlung zur hier berechneten BGK Summe."
        Me.UTOOLTIP.SetUltraToolTip(Me.BGK_DIF, UltraToolTipInfo24)
        Me.BGK_DIF.Visible = False
        '
        'LB_BGK_DIF
        '
        Me.LB_BGK_DIF.iBSMerkmal01 = Nothing
        Me.LB_BGK_DIF.iBSMerkmal02 = Nothing
        Me.LB_BGK_DIF.Location = New System.Drawing.Point(5, 230)
        Me.LB_BGK_DIF.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_BGK_DIF.Name = "LB_BGK_DIF"
        Me.LB_BGK_DIF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LB_BGK_DIF.Size = New System.Drawing.Size(125, 25)
        Me.LB_BGK_DIF.TabIndex = 309
        Me.LB_BGK_DIF.Text = "Δ BGK"
        Me.LB_BGK_DIF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo32.ToolTipText = "Differenz zwischen ermittelter BGK Summe aus der BGK Ermittlung und der hier ber" &
    "echneten BGK Summe."
        Me.UTOOLTIP.SetUltraToolTip(Me.LB_BGK_DIF, UltraToolTipInfo32)
        Me.LB_BGK_DIF.Visible = False
        '
        'ibs_label_wug
        '
        Me.ibs_label_wug.iBSMerkmal01 = Nothing
        Me.ibs_label_wug.iBSMerkmal02 = Nothing
        Me.ibs_label_wug.Location = New System.Drawing.Point(5, 122)
        Me.ibs_label_wug.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ibs_label_wug.Name = "ibs_label_wug"
        Me.ibs_label_wug.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ibs_label_wug.Size = New System.Drawing.Size(125, 25)
        Me.ibs_label_wug.TabIndex = 308
        Me.ibs_label_wug.Text = "W+G"
        Me.ibs_label_wug.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KA_WUG
        '
        Me.KA_WUG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance67.BackColor = System.Drawing.Color.White
        Appearance67.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance67.TextHAlignAsString = "Right"
        Me.KA_WUG.Appearance = Appearance67
        Me.KA_WUG.AutoSize = False
        Me.KA_WUG.BackColor = System.Drawing.Color.White
        Me.KA_WUG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA_WUG.iBSAutoSelect = False
        Me.KA_WUG.iBSFNr = 0
        Me.KA_WUG.iBSMerkmal01 = Nothing
        Me.KA_WUG.iBSMerkmal02 = Nothing
        Me.KA_WUG.iBSPruefStatus = Nothing
        Me.KA_WUG.iBSSMOD_ok = False
        Me.KA_WUG.Location = New System.Drawing.Point(137, 122)
        Me.KA_WUG.Margin = New System.Windows.Forms.Padding(4)
        Me.KA_WUG.Name = "KA_WUG"
        Me.KA_WUG.ReadOnly = True
        Me.KA_WUG.Size = New System.Drawing.Size(164, 25)
        Me.KA_WUG.TabIndex = 307
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(5, 97)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IBSLabel6.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel6.TabIndex = 306
        Me.IBSLabel6.Text = "AGK"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KA_AGK
        '
        Me.KA_AGK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance68.BackColor = System.Drawing.Color.White
        Appearance68.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance68.TextHAlignAsString = "Right"
        Me.KA_AGK.Appearance = Appearance68
        Me.KA_AGK.AutoSize = False
        Me.KA_AGK.BackColor = System.Drawing.Color.White
        Me.KA_AGK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA_AGK.iBSAutoSelect = False
        Me.KA_AGK.iBSFNr = 0
        Me.KA_AGK.iBSMerkmal01 = Nothing
        Me.KA_AGK.iBSMerkmal02 = Nothing
        Me.KA_AGK.iBSPruefStatus = Nothing
        Me.KA_AGK.iBSSMOD_ok = False
        Me.KA_AGK.Location = New System.Drawing.Point(137, 97)
        Me.KA_AGK.Margin = New System.Windows.Forms.Padding(4)
        Me.KA_AGK.Name = "KA_AGK"
        Me.KA_AGK.ReadOnly = True
        Me.KA_AGK.Size = New System.Drawing.Size(164, 25)
        Me.KA_AGK.TabIndex = 305
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(5, 72)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.IBSLabel5.Size = New System.Drawing.Size(125, 25)
        Me.IBSLabel5.TabIndex = 304
        Me.IBSLabel5.Text = "BGK"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KA_BGK
        '
        Me.KA_BGK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance69.BackColor = System.Drawing.Color.White
        Appearance69.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance69.TextHAlignAsString = "Right"
        Me.KA_BGK.Appearance = Appearance69
        Me.KA_BGK.AutoSize = False
        Me.KA_BGK.BackColor = System.Drawing.Color.White
        Me.KA_BGK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA_BGK.iBSAutoSelect = False
        Me.KA_BGK.iBSFNr = 0
        Me.KA_BGK.iBSMerkmal01 = Nothing
        Me.KA_BGK.iBSMerkmal02 = Nothing
        Me.KA_BGK.iBSPruefStatus = Nothing
        Me.KA_BGK.iBSSMOD_ok = False
        Me.KA_BGK.Location = New System.Drawing.Point(137, 72)
        Me.KA_BGK.Margin = New System.Windows.Forms.Padding(4)
        Me.KA_BGK.Name = "KA_BGK"
        Me.KA_BGK.ReadOnly = True
        Me.KA_BGK.Size = New System.Drawing.Size(164, 25)
        Me.KA_BGK.TabIndex = 303
        '
        'KA_GEM
        '
        Me.KA_GEM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance70.BackColor = System.Drawing.Color.White
        Appearance70.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance70.TextHAlignAsString = "Right"
        Me.KA_GEM.Appearance = Appearance70
        Me.KA_GEM.AutoSize = False
        Me.KA_GEM.BackColor = System.Drawing.Color.White
        Me.KA_GEM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA_GEM.iBSAutoSelect = False
        Me.KA_GEM.iBSFNr = 0
        Me.KA_GEM.iBSMerkmal01 = Nothing
        Me.KA_GEM.iBSMerkmal02 = Nothing
        Me.KA_GEM.iBSPruefStatus = Nothing
        Me.KA_GEM.iBSSMOD_ok = False
        Me.KA_GEM.Location = New System.Drawing.Point(137, 47)
        Me.KA_GEM.Margin = New System.Windows.Forms.Padding(4)
        Me.KA_GEM.Name = "KA_GEM"
        Me.KA_GEM.ReadOnly = True
        Me.KA_GEM.Size = New System.Drawing.Size(164, 25)
        Me.KA_GEM.TabIndex = 301
        '
        'KA_NET
        '
        Me.KA_NET.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance71.BackColor = System.Drawing.Color.White
        Appearance71.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance71.TextHAlignAsString = "Right"
        Me.KA_NET.Appearance = Appearance71
        Me.KA_NET.AutoSize = False
        Me.KA_NET.BackColor = System.Drawing.Color.White
        Me.KA_NET.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA_NET.iBSAutoSelect = False
        Me.KA_NET.iBSFNr = 0
        Me.KA_NET.iBSMerkmal01 = Nothing
        Me.KA_NET.iBSMerkmal02 = Nothing
        Me.KA_NET.iBSPruefStatus = Nothing
        Me.KA_NET.iBSSMOD_ok = False
        Me.KA_NET.Location = New System.Drawing.Point(137, 22)
        Me.KA_NET.Margin = New System.Windows.Forms.Padding(4)
        Me.KA_NET.Name = "KA_NET"
        Me.KA_NET.ReadOnly = True
        Me.KA_NET.Size = New System.Drawing.Size(164, 25)
        Me.KA_NET.TabIndex = 299
        '
        'KA_DIF
        '
        Me.KA_DIF.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance72.BackColor = System.Drawing.Color.White
        Appearance72.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance72.TextHAlignAsString = "Right"
        Me.KA_DIF.Appearance = Appearance72
        Me.KA_DIF.AutoSize = False
        Me.KA_DIF.BackColor = System.Drawing.Color.White
        Me.KA_DIF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA_DIF.iBSAutoSelect = False
        Me.KA_DIF.iBSFNr = 0
        Me.KA_DIF.iBSMerkmal01 = Nothing
        Me.KA_DIF.iBSMerkmal02 = Nothing
        Me.KA_DIF.iBSPruefStatus = Nothing
        Me.KA_DIF.iBSSMOD_ok = False
        Me.KA_DIF.Location = New System.Drawing.Point(137, 195)
        Me.KA_DIF.Margin = New System.Windows.Forms.Padding(4)
        Me.KA_DIF.Name = "KA_DIF"
        Me.KA_DIF.ReadOnly = True
        Me.KA_DIF.Size = New System.Drawing.Size(164, 25)
        Me.KA_DIF.TabIndex = 298
        UltraToolTipInfo29.ToolTipText = "Differenz der aktuellen Angebotssumme zur momentanen Summe der Kostenarten, d.h." &
    " auch ohne Zulagenpositionen!"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA_DIF, UltraToolTipInfo29)
        '
        'KA_GES
        '
        Me.KA_GES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance73.BackColor = System.Drawing.Color.White
        Appearance73.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance73.TextHAlignAsString = "Right"
        Me.KA_GES.Appearance = Appearance73
        Me.KA_GES.AutoSize = False
        Me.KA_GES.BackColor = System.Drawing.Color.White
        Me.KA_GES.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA_GES.iBSAutoSelect = False
        Me.KA_GES.iBSFNr = 0
        Me.KA_GES.iBSMerkmal01 = Nothing
        Me.KA_GES.iBSMerkmal02 = Nothing
        Me.KA_GES.iBSPruefStatus = Nothing
        Me.KA_GES.iBSSMOD_ok = False
        Me.KA_GES.Location = New System.Drawing.Point(137, 160)
        Me.KA_GES.Margin = New System.Windows.Forms.Padding(4)
        Me.KA_GES.Name = "KA_GES"
        Me.KA_GES.ReadOnly = True
        Me.KA_GES.Size = New System.Drawing.Size(164, 25)
        Me.KA_GES.TabIndex = 295
        '
        'GB_2
        '
        Me.GB_2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_2.Controls.Add(Me.LN_PRO)
        Me.GB_2.Controls.Add(Me.SK_PRO)
        Me.GB_2.Controls.Add(Me.EFB_Label)
        Me.GB_2.Controls.Add(Me.CB_EFB)
        Me.GB_2.Controls.Add(Me.PART)
        Me.GB_2.Controls.Add(Me.EFB_SOZ_Label)
        Me.GB_2.Controls.Add(Me.EFB_LON_Label)
        Me.GB_2.Controls.Add(Me.GESAMT_H)
        Me.GB_2.iBSHilfe_Einsprung = Nothing
        Me.GB_2.iBSMerkmal01 = Nothing
        Me.GB_2.iBSMerkmal02 = Nothing
        Me.GB_2.Location = New System.Drawing.Point(5, 642)
        Me.GB_2.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_2.Name = "GB_2"
        Me.GB_2.Size = New System.Drawing.Size(324, 110)
        Me.GB_2.TabIndex = 293
        Me.GB_2.Visible = False
        '
        'EFB_Label
        '
        Me.EFB_Label.iBSMerkmal01 = Nothing
        Me.EFB_Label.iBSMerkmal02 = Nothing
        Me.EFB_Label.Location = New System.Drawing.Point(5, 14)
        Me.EFB_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EFB_Label.Name = "EFB_Label"
        Me.EFB_Label.Size = New System.Drawing.Size(114, 25)
        Me.EFB_Label.TabIndex = 293
        Me.EFB_Label.Text = "EFB Bindung"
        Me.EFB_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PART
        '
        Me.PART.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PART.DisplayLayout.Appearance = Appearance24
        Me.PART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance74.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance74.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance74.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance74.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.GroupByBox.Appearance = Appearance74
        Appearance75.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance75
        Me.PART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance76.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance76.BackColor2 = System.Drawing.SystemColors.Control
        Appearance76.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance76.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.PromptAppearance = Appearance76
        Me.PART.DisplayLayout.MaxColScrollRegions = 1
        Me.PART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Appearance77.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PART.DisplayLayout.Override.ActiveCellAppearance = Appearance77
        Appearance78.BackColor = System.Drawing.SystemColors.Highlight
        Appearance78.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PART.DisplayLayout.Override.ActiveRowAppearance = Appearance78
        Me.PART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.CardAreaAppearance = Appearance79
        Appearance25.BorderColor = System.Drawing.Color.Silver
        Appearance25.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PART.DisplayLayout.Override.CellAppearance = Appearance25
        Me.PART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PART.DisplayLayout.Override.CellPadding = 0
        Appearance26.BackColor = System.Drawing.SystemColors.Control
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Elliptical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.GroupByRowAppearance = Appearance26
        Appearance27.TextHAlignAsString = "Left"
        Me.PART.DisplayLayout.Override.HeaderAppearance = Appearance27
        Me.PART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BorderColor = System.Drawing.Color.Silver
        Me.PART.DisplayLayout.Override.RowAppearance = Appearance28
        Me.PART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance29
        Me.PART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PART.iBSMerkmal01 = Nothing
        Me.PART.iBSMerkmal02 = Nothing
        Me.PART.Location = New System.Drawing.Point(232, 38)
        Me.PART.Margin = New System.Windows.Forms.Padding(4)
        Me.PART.Name = "PART"
        Me.PART.ReadOnly = True
        Me.PART.Size = New System.Drawing.Size(67, 25)
        Me.PART.TabIndex = 294
        Me.PART.Visible = False
        '
        'EFB_SOZ_Label
        '
        Me.EFB_SOZ_Label.iBSMerkmal01 = Nothing
        Me.EFB_SOZ_Label.iBSMerkmal02 = Nothing
        Me.EFB_SOZ_Label.Location = New System.Drawing.Point(5, 46)
        Me.EFB_SOZ_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EFB_SOZ_Label.Name = "EFB_SOZ_Label"
        Me.EFB_SOZ_Label.Size = New System.Drawing.Size(138, 25)
        Me.EFB_SOZ_Label.TabIndex = 287
        Me.EFB_SOZ_Label.Text = "Soziallasten in %"
        Me.EFB_SOZ_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GB_1
        '
        Me.GB_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_1.Controls.Add(Me.GESAMT_K_Label)
        Me.GB_1.Controls.Add(Me.GESAMT_F_Label)
        Me.GB_1.Controls.Add(Me.GESAMT_K)
        Me.GB_1.Controls.Add(Me.GESAMT_D)
        Me.GB_1.Controls.Add(Me.GESAMT_D_label)
        Me.GB_1.Controls.Add(Me.GESAMT_F)
        Me.GB_1.iBSHilfe_Einsprung = Nothing
        Me.GB_1.iBSMerkmal01 = Nothing
        Me.GB_1.iBSMerkmal02 = Nothing
        Me.GB_1.Location = New System.Drawing.Point(7, 284)
        Me.GB_1.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_1.Name = "GB_1"
        Me.GB_1.Size = New System.Drawing.Size(314, 112)
        Me.GB_1.TabIndex = 292
        '
        'GESAMT_K_Label
        '
        Me.GESAMT_K_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GESAMT_K_Label.iBSMerkmal01 = Nothing
        Me.GESAMT_K_Label.iBSMerkmal02 = Nothing
        Me.GESAMT_K_Label.Location = New System.Drawing.Point(5, 17)
        Me.GESAMT_K_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GESAMT_K_Label.Name = "GESAMT_K_Label"
        Me.GESAMT_K_Label.Size = New System.Drawing.Size(127, 25)
        Me.GESAMT_K_Label.TabIndex = 290
        Me.GESAMT_K_Label.Text = "Summe Kalk.mit FP"
        Me.GESAMT_K_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GESAMT_F_Label
        '
        Me.GESAMT_F_Label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GESAMT_F_Label.iBSMerkmal01 = Nothing
        Me.GESAMT_F_Label.iBSMerkmal02 = Nothing
        Me.GESAMT_F_Label.Location = New System.Drawing.Point(5, 42)
        Me.GESAMT_F_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.GESAMT_F_Label.Name = "GESAMT_F_Label"
        Me.GESAMT_F_Label.Size = New System.Drawing.Size(127, 25)
        Me.GESAMT_F_Label.TabIndex = 287
        Me.GESAMT_F_Label.Text = "Summe Festpreise"
        Me.GESAMT_F_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GESAMT_D
        '
        Me.GESAMT_D.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance80.BackColor = System.Drawing.Color.White
        Appearance80.Cursor = System.Windows.Forms.Cursors.Arrow
        Appearance80.TextHAlignAsString = "Right"
        Me.GESAMT_D.Appearance = Appearance80
        Me.GESAMT_D.AutoSize = False
        Me.GESAMT_D.BackColor = System.Drawing.Color.White
        Me.GESAMT_D.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GESAMT_D.iBSAutoSelect = False
        Me.GESAMT_D.iBSFNr = 0
        Me.GESAMT_D.iBSMerkmal01 = Nothing
        Me.GESAMT_D.iBSMerkmal02 = Nothing
        Me.GESAMT_D.iBSPruefStatus = Nothing
        Me.GESAMT_D.iBSSMOD_ok = False
        Me.GESAMT_D.Location = New System.Drawing.Point(137, 67)
        Me.GESAMT_D.Margin = New System.Windows.Forms.Padding(4)
        Me.GESAMT_D.Name = "GESAMT_D"
        Me.GESAMT_D.ReadOnly = True
        Me.GESAMT_D.Size = New System.Drawing.Size(164, 25)
        Me.GESAMT_D.TabIndex = 291
        '
        'GB_PROJEKT
        '
        Me.GB_PROJEKT.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_PROJEKT.Controls.Add(Me.GESAMT_N)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_PO)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_PZ)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_PM)
        Me.GB_PROJEKT.Controls.Add(Me.ANZ_OZ)
        Me.GB_PROJEKT.Controls.Add(Me.A_PROJEKT)
        Me.GB_PROJEKT.iBSHilfe_Einsprung = Nothing
        Me.GB_PROJEKT.iBSMerkmal01 = Nothing
        Me.GB_PROJEKT.iBSMerkmal02 = Nothing
        Me.GB_PROJEKT.Location = New System.Drawing.Point(5, 4)
        Me.GB_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_PROJEKT.Name = "GB_PROJEKT"
        Me.GB_PROJEKT.Size = New System.Drawing.Size(1261, 49)
        Me.GB_PROJEKT.TabIndex = 285
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(1144, 888)
        Me.F11.Margin = New System.Windows.Forms.Padding(4)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(120, 25)
        Me.F11.TabIndex = 299
        Me.F11.Text = "F11: Drucken"
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(784, 888)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(120, 25)
        Me.F7.TabIndex = 290
        Me.F7.Text = "F7: Ende"
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'F2
        '
        Me.F2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.F2.Location = New System.Drawing.Point(414, 888)
        Me.F2.Margin = New System.Windows.Forms.Padding(4)
        Me.F2.Name = "F2"
        Me.F2.Size = New System.Drawing.Size(200, 25)
        Me.F2.TabIndex = 300
        Me.F2.Text = "F2: Zuschläge aus Projekt x"
        UltraToolTipInfo30.ToolTipTextFormatted = "Die Zuschläge aus einem zu <span style=""text-decoration:underline;"">wählenden</sp" &
    "an> Projekt&edsp; übernehmen."
        Me.UTOOLTIP.SetUltraToolTip(Me.F2, UltraToolTipInfo30)
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(11, 888)
        Me.UPB.Margin = New System.Windows.Forms.Padding(4)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(20, 25)
        Me.UPB.TabIndex = 297
        Me.UPB.Text = "[Formatted]"
        '
        'KABZG220
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 951)
        Me.Controls.Add(Me.F2)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.CB_KA0)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.CB_HKA)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuPGM
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MinimizeBox = False
        Me.Name = "KABZG220"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABZG220 - Projektzuschlagsfaktoren/Summen"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        Me.Controls.SetChildIndex(Me.CB_HKA, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.CB_KA0, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.Controls.SetChildIndex(Me.F2, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_H, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_N, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_PO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_PZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_PM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANZ_OZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_F, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_K, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SK_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LN_PRO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.ResumeLayout(False)
        Me.DRANZ_PANEL.ResumeLayout(False)
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZFANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_DRUCK.ResumeLayout(False)
        Me.GB_DRUCK.ResumeLayout(False)
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox1.ResumeLayout(False)
        CType(Me.GESAMT_B, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_M, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AnzahlStat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_3.ResumeLayout(False)
        CType(Me.GESAMT_NEP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_FIK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GESAMT_UML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_SUM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_SUM.ResumeLayout(False)
        CType(Me.BGK_DIF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA_WUG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA_AGK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA_BGK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA_GEM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA_NET, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA_DIF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA_GES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_2.ResumeLayout(False)
        Me.GB_2.PerformLayout()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_1.ResumeLayout(False)
        CType(Me.GESAMT_D, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PROJEKT.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
