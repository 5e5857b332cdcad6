Partial Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist NICHT möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Die Anzeige der EKT's wird ausgeblendet oder eingeblendet.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABUR255))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Wählen Sie einen Bieter, für den Preise erfasst werden sollen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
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
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Umschalten der Anzeige der Positionen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der hier eingegebene Text kann in die Druckvorlage übernommen werden.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. ", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt w" & _
                "erden.", Infragistics.Win.ToolTipImage.[Default], "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bis zu dieser Nachtragsnummer werden die Positionen gedruckt", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ab dieser Nachtragsnummer werden die Positionen gedruckt", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme der aktuellen Positionsnummer", Infragistics.Win.ToolTipImage.[Default], "Anschrift", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme der aktuellen Positionsnummer", Infragistics.Win.ToolTipImage.[Default], "Anschrift", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Projektsummen werden mit dem EFB 1a Endsummenblatt abgeglichen!", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktuelles Projekt", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EXCEL = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_DRUCKEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_MTEXTE = New System.Windows.Forms.ToolStripMenuItem
        Me.tst_Variable = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator56 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_UKA = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KFAKTOR = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_ZFAKTOR = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EP_NULL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_EKT_NULL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_FIKTIV = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EKTBEZ = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_FORMEL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KOF = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_ZEP = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_VAWE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_ANZART = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TLANZ = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TLANZ_OSNR = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_EKTANZ = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_EKTANZ_OTLNR = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_EKTANZ_OEKNR = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_ZUFAK = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_ZG_O = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_ZG_A = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_ZG_S = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_ZG_P = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_DRUAUS = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_DAT = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KOM = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KA0 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KECK = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EKT_ML = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_EKT_ZFA = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_ZG_ENDE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EXART = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EXART_EXCEL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_EXART_PDF = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_QUER = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_GRAD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_08 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_09 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_10 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_11 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_12 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TLB = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TLB_U = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_TLB_40 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TLB_30 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TLB_20 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TLB_10 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_TLB_0 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_SW = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_I = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_INFO_I = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator44 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_I_Valnolio = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator40 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_I_Miberen = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_I_Fenrivia = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator41 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_I_Galdavel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip
        Me.tsb_DRUCK = New System.Windows.Forms.ToolStripButton
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_EKT = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_KA = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_KAL = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_ZUF = New System.Windows.Forms.ToolStripButton
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator
        Me.tssb_MH = New System.Windows.Forms.ToolStripSplitButton
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_MH_LV = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_MH_VA = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_MH_FA = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator
        Me.DRANZ_PANEL = New System.Windows.Forms.Panel
        Me.SPLITTER_HOR = New System.Windows.Forms.SplitContainer
        Me.ZFANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.KAANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.H_BIE = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.PART = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.PANEL_VOR = New System.Windows.Forms.Panel
        Me.GB_VOR = New System.Windows.Forms.GroupBox
        Me.CB_PZ0 = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_1OZ = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_PROSUM_NS = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.NACHLASS = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.B_AB = New System.Windows.Forms.Button
        Me.B_OK = New System.Windows.Forms.Button
        Me.IND_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IND_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.F5 = New System.Windows.Forms.Button
        Me.CB_NOTIZ = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.H_DATUM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.CB_PROZUS = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CB_PROSUM = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.DRUVOR_KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.CB_BA = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.DD_DRU = New System.Windows.Forms.ComboBox
        Me.LB_Druckvorlagen = New CYLARIA.ENTW.iBS.iBSLabel
        Me.SB_NRBIS = New System.Windows.Forms.NumericUpDown
        Me.SB_NRVON = New System.Windows.Forms.NumericUpDown
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.B_BIS = New CYLARIA.ENTW.iBS.iBSButton
        Me.B_VON = New CYLARIA.ENTW.iBS.iBSButton
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.POS_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ST1_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ST2_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ST3_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ST4_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ST5_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.POS_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ST1_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ST2_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ST3_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ST4_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.ST5_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.OZ_Label = New CYLARIA.ENTW.iBS.iBSLabel
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.GB_EIN = New CYLARIA.ENTW.iBS.iBSuGroupBox
        Me.CB_EFB1A = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.A_PROJEKT = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.UltraGridDocumentExporter = New Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter(Me.components)
        Me.UltraPrintDocument = New Infragistics.Win.Printing.UltraPrintDocument(Me.components)
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.F7 = New System.Windows.Forms.Button
        Me.F11 = New System.Windows.Forms.Button
        Me.F8 = New System.Windows.Forms.Button
        Me.CB_EKT = New CYLARIA.ENTW.iBS.iBSCheckBox
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip2.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.DRANZ_PANEL.SuspendLayout()
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_HOR.Panel1.SuspendLayout()
        Me.SPLITTER_HOR.Panel2.SuspendLayout()
        Me.SPLITTER_HOR.SuspendLayout()
        CType(Me.ZFANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_BIE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PANEL_VOR.SuspendLayout()
        Me.GB_VOR.SuspendLayout()
        CType(Me.NACHLASS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IND_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IND_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SB_NRBIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SB_NRVON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.POS_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST1_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST2_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST3_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST4_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST5_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.POS_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST1_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST2_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST3_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST4_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ST5_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GB_EIN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_EIN.SuspendLayout()
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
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
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_MTEXTE, Me.tsm_OPTIONEN, Me.tsm_I})
        Me.MenuStrip2.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip2.Size = New System.Drawing.Size(1272, 28)
        Me.MenuStrip2.TabIndex = 289
        Me.MenuStrip2.Text = "MenuStrip2"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.tsm_EXCEL, Me.ToolStripSeparator4, Me.tsm_DRUCKEN, Me.ToolStripSeparator7, Me.tsm_QUICKY, Me.ToolStripSeparator13, Me.tsm_NORM, Me.ToolStripSeparator29, Me.tsm_ENDE, Me.ToolStripSeparator34})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_EXCEL
        '
        Me.tsm_EXCEL.Name = "tsm_EXCEL"
        Me.tsm_EXCEL.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsm_EXCEL.Size = New System.Drawing.Size(269, 24)
        Me.tsm_EXCEL.Text = "E&xport --> Excel|PDF"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_DRUCKEN
        '
        Me.tsm_DRUCKEN.Name = "tsm_DRUCKEN"
        Me.tsm_DRUCKEN.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.tsm_DRUCKEN.Size = New System.Drawing.Size(269, 24)
        Me.tsm_DRUCKEN.Text = "Drucken"
        Me.tsm_DRUCKEN.ToolTipText = "Druckausgabe"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(269, 24)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Image = CType(resources.GetObject("tsm_NORM.Image"), System.Drawing.Image)
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(269, 24)
        Me.tsm_NORM.Text = "Maske  normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(266, 6)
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
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(266, 6)
        '
        'tsm_MTEXTE
        '
        Me.tsm_MTEXTE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tst_Variable, Me.ToolStripSeparator56})
        Me.tsm_MTEXTE.Name = "tsm_MTEXTE"
        Me.tsm_MTEXTE.Size = New System.Drawing.Size(104, 24)
        Me.tsm_MTEXTE.Text = "&Maskentexte"
        Me.tsm_MTEXTE.ToolTipText = "Änderung von Maskentexten"
        '
        'tst_Variable
        '
        Me.tst_Variable.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Variable.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Variable.ForeColor = System.Drawing.Color.Blue
        Me.tst_Variable.MaxLength = 50
        Me.tst_Variable.Name = "tst_Variable"
        Me.tst_Variable.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator56
        '
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator22, Me.tsm_UKA, Me.ToolStripSeparator38, Me.tsm_KFAKTOR, Me.tsm_ZFAKTOR, Me.ToolStripSeparator20, Me.tsm_EP_NULL, Me.tsm_EKT_NULL, Me.tsm_FIKTIV, Me.ToolStripSeparator30, Me.tsm_EKTBEZ, Me.tsm_FORMEL, Me.tsm_KOF, Me.tsm_ZEP, Me.ToolStripSeparator8, Me.tsm_VAWE, Me.ToolStripSeparator2, Me.tsm_ANZART, Me.ToolStripSeparator23, Me.tsm_ZUFAK, Me.tsm_DRUAUS, Me.ToolStripSeparator1, Me.tsm_EXART, Me.tsm_GRAD, Me.tsm_TLB, Me.tsm_SW, Me.ToolStripSeparator10, Me.tsm_SCHRIST, Me.ToolStripSeparator17})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(428, 6)
        '
        'tsm_UKA
        '
        Me.tsm_UKA.CheckOnClick = True
        Me.tsm_UKA.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_UKA.Name = "tsm_UKA"
        Me.tsm_UKA.Size = New System.Drawing.Size(431, 24)
        Me.tsm_UKA.Text = "&Verdichtung Geräte"
        Me.tsm_UKA.ToolTipText = "Aktiviert: Bei Geräten werden die vorhandenen Unterkostenarten zur Hauptkostenart" & _
            " verdichtet [Voraussetzung: Sie stehen in einem Block, also hintereinander!]"
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(428, 6)
        '
        'tsm_KFAKTOR
        '
        Me.tsm_KFAKTOR.CheckOnClick = True
        Me.tsm_KFAKTOR.Name = "tsm_KFAKTOR"
        Me.tsm_KFAKTOR.Size = New System.Drawing.Size(431, 24)
        Me.tsm_KFAKTOR.Text = "&Korrekturfaktor in Netto einrechnen"
        Me.tsm_KFAKTOR.ToolTipText = "Aktiviert: Der Korrekturfaktor der Projektzuschläge, z.B. 0,50 bei Geräten, wird " & _
            "bei der Anzeige im Kostenansatz verrechnet."
        '
        'tsm_ZFAKTOR
        '
        Me.tsm_ZFAKTOR.CheckOnClick = True
        Me.tsm_ZFAKTOR.Name = "tsm_ZFAKTOR"
        Me.tsm_ZFAKTOR.Size = New System.Drawing.Size(431, 24)
        Me.tsm_ZFAKTOR.Text = "&Zuschlagsfaktor (Lohn) in Gesamtzuschlag einrechnen"
        Me.tsm_ZFAKTOR.ToolTipText = "Aktiviert: Der Zuschlagsfaktor der Kostenart 'Lohn' der Projektzuschläge wird mit" & _
            " BGK... in den Gesamtzuschlagsfaktor eingerechnet."
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(428, 6)
        '
        'tsm_EP_NULL
        '
        Me.tsm_EP_NULL.CheckOnClick = True
        Me.tsm_EP_NULL.Name = "tsm_EP_NULL"
        Me.tsm_EP_NULL.Size = New System.Drawing.Size(431, 24)
        Me.tsm_EP_NULL.Text = "EP=0 überlesen"
        Me.tsm_EP_NULL.ToolTipText = "Aktiviert: Positionen, deren kalkulierter EP=0 ist, werden überlesen."
        '
        'tsm_EKT_NULL
        '
        Me.tsm_EKT_NULL.CheckOnClick = True
        Me.tsm_EKT_NULL.Name = "tsm_EKT_NULL"
        Me.tsm_EKT_NULL.Size = New System.Drawing.Size(431, 24)
        Me.tsm_EKT_NULL.Text = "EKT=0 überlesen"
        Me.tsm_EKT_NULL.ToolTipText = "Aktiviert: EKT's, deren ERgebnis=0 ist, werden überlesen."
        '
        'tsm_FIKTIV
        '
        Me.tsm_FIKTIV.CheckOnClick = True
        Me.tsm_FIKTIV.Name = "tsm_FIKTIV"
        Me.tsm_FIKTIV.Size = New System.Drawing.Size(431, 24)
        Me.tsm_FIKTIV.Text = "Fiktivpositionen überlesen"
        Me.tsm_FIKTIV.ToolTipText = "Aktiviert: Fiktivpositionen werden überlesen."
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(428, 6)
        '
        'tsm_EKTBEZ
        '
        Me.tsm_EKTBEZ.CheckOnClick = True
        Me.tsm_EKTBEZ.Name = "tsm_EKTBEZ"
        Me.tsm_EKTBEZ.Size = New System.Drawing.Size(431, 24)
        Me.tsm_EKTBEZ.Text = "EKT Bezeichnung nicht drucken"
        Me.tsm_EKTBEZ.ToolTipText = "Aktiviert: Die EKT Bezeichnung wird nicht gedruckt (Grund: Tabellarische Erfassun" & _
            "g)."
        '
        'tsm_FORMEL
        '
        Me.tsm_FORMEL.CheckOnClick = True
        Me.tsm_FORMEL.Name = "tsm_FORMEL"
        Me.tsm_FORMEL.Size = New System.Drawing.Size(431, 24)
        Me.tsm_FORMEL.Text = "Formeln TL/EKT nicht drucken"
        Me.tsm_FORMEL.ToolTipText = "Aktiviert: Die Formeln der TL und EKT's werden nicht ausgewiesen [Nur die Ergebni" & _
            "sse]."
        '
        'tsm_KOF
        '
        Me.tsm_KOF.CheckOnClick = True
        Me.tsm_KOF.Name = "tsm_KOF"
        Me.tsm_KOF.Size = New System.Drawing.Size(431, 24)
        Me.tsm_KOF.Text = "Korrekturfaktor nicht anzeigen|drucken"
        Me.tsm_KOF.ToolTipText = "Aktiviert: Der Korrekturfaktor wird nicht angezeigt und gedruckt, sondern direkt " & _
            "in den EKT eingerechnet."
        '
        'tsm_ZEP
        '
        Me.tsm_ZEP.CheckOnClick = True
        Me.tsm_ZEP.Name = "tsm_ZEP"
        Me.tsm_ZEP.Size = New System.Drawing.Size(431, 24)
        Me.tsm_ZEP.Text = "Ziel-EP statt kalk.EP ausgeben"
        Me.tsm_ZEP.ToolTipText = "Aktiviert: Es wird generell der Ziel-EP ausgegeben, wenn er '0' ist wird der kalk" & _
            ".EP ausgegeben."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(428, 6)
        '
        'tsm_VAWE
        '
        Me.tsm_VAWE.CheckOnClick = True
        Me.tsm_VAWE.Name = "tsm_VAWE"
        Me.tsm_VAWE.Size = New System.Drawing.Size(431, 24)
        Me.tsm_VAWE.Text = "Positionsvariablen in Werte umwandeln"
        Me.tsm_VAWE.ToolTipText = "Bei vorhandenen Positionsvariablen wird statt der Variablen der Wert angedruckt."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(428, 6)
        '
        'tsm_ANZART
        '
        Me.tsm_ANZART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_TLANZ, Me.tsm_EKTANZ, Me.ToolStripSeparator14})
        Me.tsm_ANZART.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_ANZART.Name = "tsm_ANZART"
        Me.tsm_ANZART.Size = New System.Drawing.Size(431, 24)
        Me.tsm_ANZART.Text = "Anzeigeart"
        Me.tsm_ANZART.ToolTipText = "Wählen Sie die Anzeigevariante: Kurz+TL-Kalkulation oder EKT"
        '
        'tsm_TLANZ
        '
        Me.tsm_TLANZ.CheckOnClick = True
        Me.tsm_TLANZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_TLANZ_OSNR})
        Me.tsm_TLANZ.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_TLANZ.Name = "tsm_TLANZ"
        Me.tsm_TLANZ.Size = New System.Drawing.Size(161, 24)
        Me.tsm_TLANZ.Text = "TL Anzeige"
        Me.tsm_TLANZ.ToolTipText = "Aktiviert: Anzeige für Kurz- und TL-kalkulation"
        '
        'tsm_TLANZ_OSNR
        '
        Me.tsm_TLANZ_OSNR.CheckOnClick = True
        Me.tsm_TLANZ_OSNR.Name = "tsm_TLANZ_OSNR"
        Me.tsm_TLANZ_OSNR.Size = New System.Drawing.Size(313, 24)
        Me.tsm_TLANZ_OSNR.Text = "Keine Stamm-TL Nummer anzeigen"
        Me.tsm_TLANZ_OSNR.ToolTipText = "Aktiviert: Die TL Bezeichung wird ohne führende Stammdatennummer angezeigt."
        '
        'tsm_EKTANZ
        '
        Me.tsm_EKTANZ.CheckOnClick = True
        Me.tsm_EKTANZ.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_EKTANZ_OTLNR, Me.tsm_EKTANZ_OEKNR})
        Me.tsm_EKTANZ.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_EKTANZ.Name = "tsm_EKTANZ"
        Me.tsm_EKTANZ.Size = New System.Drawing.Size(161, 24)
        Me.tsm_EKTANZ.Text = "EKT Anzeige"
        Me.tsm_EKTANZ.ToolTipText = "Aktiviert: Anzeige für EKT-kalkulation"
        '
        'tsm_EKTANZ_OTLNR
        '
        Me.tsm_EKTANZ_OTLNR.CheckOnClick = True
        Me.tsm_EKTANZ_OTLNR.Name = "tsm_EKTANZ_OTLNR"
        Me.tsm_EKTANZ_OTLNR.Size = New System.Drawing.Size(323, 24)
        Me.tsm_EKTANZ_OTLNR.Text = "Keine Stamm-TL Nummer anzeigen"
        Me.tsm_EKTANZ_OTLNR.ToolTipText = "Aktiviert: Die TL Bezeichung wird ohne führende Stammdatennummer angezeigt."
        '
        'tsm_EKTANZ_OEKNR
        '
        Me.tsm_EKTANZ_OEKNR.CheckOnClick = True
        Me.tsm_EKTANZ_OEKNR.Name = "tsm_EKTANZ_OEKNR"
        Me.tsm_EKTANZ_OEKNR.Size = New System.Drawing.Size(323, 24)
        Me.tsm_EKTANZ_OEKNR.Text = "Keine Stamm-EKT Nummer anzeigen"
        Me.tsm_EKTANZ_OEKNR.ToolTipText = "Aktiviert: Die EKT Bezeichung wird ohne führende Stammdatennummer angezeigt."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(158, 6)
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(428, 6)
        '
        'tsm_ZUFAK
        '
        Me.tsm_ZUFAK.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_ZG_O, Me.ToolStripSeparator15, Me.tsm_ZG_A, Me.tsm_ZG_S, Me.tsm_ZG_P, Me.ToolStripSeparator16})
        Me.tsm_ZUFAK.Name = "tsm_ZUFAK"
        Me.tsm_ZUFAK.Size = New System.Drawing.Size(431, 24)
        Me.tsm_ZUFAK.Text = "Zuschlagsfaktoren"
        Me.tsm_ZUFAK.ToolTipText = "Wählen Sie die Ausgabe der Zuschlagsfaktoren"
        '
        'tsm_ZG_O
        '
        Me.tsm_ZG_O.CheckOnClick = True
        Me.tsm_ZG_O.Name = "tsm_ZG_O"
        Me.tsm_ZG_O.Size = New System.Drawing.Size(197, 24)
        Me.tsm_ZG_O.Text = "Keine Ausgabe"
        Me.tsm_ZG_O.ToolTipText = "Keine Ausgabe der Zuschlagsfaktoren"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(194, 6)
        '
        'tsm_ZG_A
        '
        Me.tsm_ZG_A.CheckOnClick = True
        Me.tsm_ZG_A.Name = "tsm_ZG_A"
        Me.tsm_ZG_A.Size = New System.Drawing.Size(197, 24)
        Me.tsm_ZG_A.Text = "Am Anfang"
        Me.tsm_ZG_A.ToolTipText = "Die Zuschlagsfaktoren werden einmalig am Anfang ausgegeben"
        '
        'tsm_ZG_S
        '
        Me.tsm_ZG_S.CheckOnClick = True
        Me.tsm_ZG_S.Name = "tsm_ZG_S"
        Me.tsm_ZG_S.Size = New System.Drawing.Size(197, 24)
        Me.tsm_ZG_S.Text = "Bei Stufenwechsel"
        Me.tsm_ZG_S.ToolTipText = "Die Zuschlagsfaktoren werden nach jedem Stufenwechsel ausgegeben"
        '
        'tsm_ZG_P
        '
        Me.tsm_ZG_P.CheckOnClick = True
        Me.tsm_ZG_P.Name = "tsm_ZG_P"
        Me.tsm_ZG_P.Size = New System.Drawing.Size(197, 24)
        Me.tsm_ZG_P.Text = "Bei jeder Position"
        Me.tsm_ZG_P.ToolTipText = "Die Zuschlagsfaktoren werden vor jeder Position ausgegeben"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(194, 6)
        '
        'tsm_DRUAUS
        '
        Me.tsm_DRUAUS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator27, Me.tsm_DAT, Me.tsm_KOM, Me.tsm_KA0, Me.tsm_KECK, Me.ToolStripSeparator24, Me.tsm_EKT_ML, Me.tsm_EKT_ZFA, Me.ToolStripSeparator18, Me.tsm_ZG_ENDE, Me.ToolStripSeparator28})
        Me.tsm_DRUAUS.Name = "tsm_DRUAUS"
        Me.tsm_DRUAUS.Size = New System.Drawing.Size(431, 24)
        Me.tsm_DRUAUS.Text = "Druckausgabeoptionen"
        Me.tsm_DRUAUS.ToolTipText = "Wählen Sie die Ausgabe der Zuschlagsfaktoren"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(316, 6)
        '
        'tsm_DAT
        '
        Me.tsm_DAT.CheckOnClick = True
        Me.tsm_DAT.Name = "tsm_DAT"
        Me.tsm_DAT.Size = New System.Drawing.Size(319, 24)
        Me.tsm_DAT.Text = "Submissionsdatum statt Tagesdatum"
        Me.tsm_DAT.ToolTipText = "Aktiviert: Statt des Tagesdatums wird das Submissionsdatum ausgegeben."
        '
        'tsm_KOM
        '
        Me.tsm_KOM.CheckOnClick = True
        Me.tsm_KOM.Name = "tsm_KOM"
        Me.tsm_KOM.Size = New System.Drawing.Size(319, 24)
        Me.tsm_KOM.Text = "Keine Kommentare drucken"
        Me.tsm_KOM.ToolTipText = "Aktiviert: Vorhandene Kommentare werden nicht ausgegeben."
        '
        'tsm_KA0
        '
        Me.tsm_KA0.CheckOnClick = True
        Me.tsm_KA0.Name = "tsm_KA0"
        Me.tsm_KA0.Size = New System.Drawing.Size(319, 24)
        Me.tsm_KA0.Text = "Keine Nullkostenarten drucken"
        Me.tsm_KA0.ToolTipText = "Aktiviert: Kostenarten mit Summe= 0 € werden nicht gedruckt."
        '
        'tsm_KECK
        '
        Me.tsm_KECK.CheckOnClick = True
        Me.tsm_KECK.Name = "tsm_KECK"
        Me.tsm_KECK.Size = New System.Drawing.Size(319, 24)
        Me.tsm_KECK.Text = "Keine [] drucken"
        Me.tsm_KECK.ToolTipText = "Aktiviert: Eckige Klammern [bei den EKT Kosten] werden nicht ausgegeben."
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(316, 6)
        '
        'tsm_EKT_ML
        '
        Me.tsm_EKT_ML.CheckOnClick = True
        Me.tsm_EKT_ML.Name = "tsm_EKT_ML"
        Me.tsm_EKT_ML.Size = New System.Drawing.Size(319, 24)
        Me.tsm_EKT_ML.Text = "EKT Bezeichnung ohne ML"
        Me.tsm_EKT_ML.ToolTipText = "Aktiviert: Die EKT Bezeichnung wird ohne ML angezeigt."
        '
        'tsm_EKT_ZFA
        '
        Me.tsm_EKT_ZFA.CheckOnClick = True
        Me.tsm_EKT_ZFA.Name = "tsm_EKT_ZFA"
        Me.tsm_EKT_ZFA.Size = New System.Drawing.Size(319, 24)
        Me.tsm_EKT_ZFA.Text = "EKT Zuschlag = Betrag"
        Me.tsm_EKT_ZFA.ToolTipText = "Aktiviert: Statt des Zuschlagsfaktors bei den EKT's wird der Betrag [=EP-Kosten] " & _
            "angezeigt."
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(316, 6)
        '
        'tsm_ZG_ENDE
        '
        Me.tsm_ZG_ENDE.CheckOnClick = True
        Me.tsm_ZG_ENDE.Name = "tsm_ZG_ENDE"
        Me.tsm_ZG_ENDE.Size = New System.Drawing.Size(319, 24)
        Me.tsm_ZG_ENDE.Text = "Zuschläge am Ende drucken"
        Me.tsm_ZG_ENDE.ToolTipText = "Aktiviert: Die Zuschläge werden auf die letzte Seite gedruckt."
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(316, 6)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(428, 6)
        '
        'tsm_EXART
        '
        Me.tsm_EXART.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator25, Me.tsm_EXART_EXCEL, Me.tsm_EXART_PDF, Me.ToolStripSeparator9, Me.tsm_QUER, Me.ToolStripSeparator37})
        Me.tsm_EXART.Name = "tsm_EXART"
        Me.tsm_EXART.Size = New System.Drawing.Size(431, 24)
        Me.tsm_EXART.Text = "Exportart"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(220, 6)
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
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_QUER
        '
        Me.tsm_QUER.CheckOnClick = True
        Me.tsm_QUER.Name = "tsm_QUER"
        Me.tsm_QUER.Size = New System.Drawing.Size(223, 24)
        Me.tsm_QUER.Text = "Querformat [Nur PDF]"
        Me.tsm_QUER.ToolTipText = "Die Ausgabe erfolgt in DIN A4 Querformat [Achtung: Gilt nur bei PDF!]"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(220, 6)
        '
        'tsm_GRAD
        '
        Me.tsm_GRAD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_08, Me.tsm_09, Me.tsm_10, Me.tsm_11, Me.tsm_12})
        Me.tsm_GRAD.Name = "tsm_GRAD"
        Me.tsm_GRAD.Size = New System.Drawing.Size(431, 24)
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
        'tsm_TLB
        '
        Me.tsm_TLB.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_TLB_U, Me.ToolStripSeparator5, Me.tsm_TLB_40, Me.tsm_TLB_30, Me.tsm_TLB_20, Me.tsm_TLB_10, Me.tsm_TLB_0})
        Me.tsm_TLB.Name = "tsm_TLB"
        Me.tsm_TLB.Size = New System.Drawing.Size(431, 24)
        Me.tsm_TLB.Text = "Textlängenbegrenzung [PDF] [Export]"
        Me.tsm_TLB.ToolTipText = "Verkürzung von Text- und Rechenzeilen bei der PDF Ausgabe"
        '
        'tsm_TLB_U
        '
        Me.tsm_TLB_U.CheckOnClick = True
        Me.tsm_TLB_U.Name = "tsm_TLB_U"
        Me.tsm_TLB_U.Size = New System.Drawing.Size(198, 24)
        Me.tsm_TLB_U.Text = "Keine Begrenzung"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(195, 6)
        '
        'tsm_TLB_40
        '
        Me.tsm_TLB_40.CheckOnClick = True
        Me.tsm_TLB_40.Name = "tsm_TLB_40"
        Me.tsm_TLB_40.Size = New System.Drawing.Size(198, 24)
        Me.tsm_TLB_40.Text = "Auf 40 Stellen"
        '
        'tsm_TLB_30
        '
        Me.tsm_TLB_30.CheckOnClick = True
        Me.tsm_TLB_30.Name = "tsm_TLB_30"
        Me.tsm_TLB_30.Size = New System.Drawing.Size(198, 24)
        Me.tsm_TLB_30.Text = "Auf 30 Stellen"
        '
        'tsm_TLB_20
        '
        Me.tsm_TLB_20.CheckOnClick = True
        Me.tsm_TLB_20.Name = "tsm_TLB_20"
        Me.tsm_TLB_20.Size = New System.Drawing.Size(198, 24)
        Me.tsm_TLB_20.Text = "Auf 20 Stellen"
        '
        'tsm_TLB_10
        '
        Me.tsm_TLB_10.CheckOnClick = True
        Me.tsm_TLB_10.Name = "tsm_TLB_10"
        Me.tsm_TLB_10.Size = New System.Drawing.Size(198, 24)
        Me.tsm_TLB_10.Text = "Auf 10 Stellen"
        '
        'tsm_TLB_0
        '
        Me.tsm_TLB_0.CheckOnClick = True
        Me.tsm_TLB_0.Name = "tsm_TLB_0"
        Me.tsm_TLB_0.Size = New System.Drawing.Size(198, 24)
        Me.tsm_TLB_0.Text = "Auf 0 Stellen"
        '
        'tsm_SW
        '
        Me.tsm_SW.CheckOnClick = True
        Me.tsm_SW.Name = "tsm_SW"
        Me.tsm_SW.Size = New System.Drawing.Size(431, 24)
        Me.tsm_SW.Text = "Schwarz/Weiß [Export]"
        Me.tsm_SW.ToolTipText = "Aktiviert: Der Export nach Excel oder PDF erfolgt in Schwarz/Weiß" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(428, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(431, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(428, 6)
        '
        'tsm_I
        '
        Me.tsm_I.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator11, Me.tsm_FAVI, Me.ToolStripSeparator12})
        Me.tsm_I.Name = "tsm_I"
        Me.tsm_I.Size = New System.Drawing.Size(28, 24)
        Me.tsm_I.Text = "&?"
        Me.tsm_I.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator39, Me.tsm_INFO_I, Me.ToolStripSeparator44, Me.tsm_I_Valnolio, Me.ToolStripSeparator40, Me.tsm_I_Miberen, Me.tsm_I_Fenrivia, Me.ToolStripSeparator41, Me.tsm_I_Galdavel, Me.ToolStripSeparator43})
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.Size = New System.Drawing.Size(160, 24)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_INFO_I
        '
        Me.tsm_INFO_I.Image = My.Resources.Resources.about_16
        Me.tsm_INFO_I.Name = "tsm_INFO_I"
        Me.tsm_INFO_I.Size = New System.Drawing.Size(459, 24)
        Me.tsm_INFO_I.Text = "Programminformation"
        '
        'ToolStripSeparator44
        '
        Me.ToolStripSeparator44.Name = "ToolStripSeparator44"
        Me.ToolStripSeparator44.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Valnolio
        '
        Me.tsm_I_Valnolio.Image = CType(resources.GetObject("tsm_I_Valnolio.Image"), System.Drawing.Image)
        Me.tsm_I_Valnolio.Name = "tsm_I_Valnolio"
        Me.tsm_I_Valnolio.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Valnolio.Text = "Systemhaus Musterstadt · 01234 56 789 · www.systemhaus.example/"
        Me.tsm_I_Valnolio.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator40
        '
        Me.ToolStripSeparator40.Name = "ToolStripSeparator40"
        Me.ToolStripSeparator40.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Miberen
        '
        Me.tsm_I_Miberen.Image = CType(resources.GetObject("tsm_I_Miberen.Image"), System.Drawing.Image)
        Me.tsm_I_Miberen.Name = "tsm_I_Miberen"
        Me.tsm_I_Miberen.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Miberen.Text = "M. Muster · 09876 543210 · bar@muster.example"
        Me.tsm_I_Miberen.ToolTipText = "Bauauftragsrechnung"
        '
        'tsm_I_Fenrivia
        '
        Me.tsm_I_Fenrivia.Image = CType(resources.GetObject("tsm_I_Fenrivia.Image"), System.Drawing.Image)
        Me.tsm_I_Fenrivia.Name = "tsm_I_Fenrivia"
        Me.tsm_I_Fenrivia.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Fenrivia.Text = "M. Beispiel · 01234 56789 · m_beispiel@systemhaus.example"
        Me.tsm_I_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        '
        'ToolStripSeparator41
        '
        Me.ToolStripSeparator41.Name = "ToolStripSeparator41"
        Me.ToolStripSeparator41.Size = New System.Drawing.Size(456, 6)
        '
        'tsm_I_Galdavel
        '
        Me.tsm_I_Galdavel.Image = CType(resources.GetObject("tsm_I_Galdavel.Image"), System.Drawing.Image)
        Me.tsm_I_Galdavel.Name = "tsm_I_Galdavel"
        Me.tsm_I_Galdavel.Size = New System.Drawing.Size(459, 24)
        Me.tsm_I_Galdavel.Text = "U. Mustermann · 05555 1234567 · u_mustermann@systemhaus.example"
        Me.tsm_I_Galdavel.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(456, 6)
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
        'toolstripPGM
        '
        Me.toolstripPGM.AutoSize = False
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_DRUCK, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.ToolStripSeparator6, Me.tsb_EKT, Me.ToolStripSeparator19, Me.tsb_KA, Me.ToolStripSeparator21, Me.tsb_KAL, Me.ToolStripSeparator26, Me.tsb_ZUF, Me.tsb_NORM, Me.ToolStripSeparator35, Me.tssb_MH, Me.ToolStripSeparator36})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1272, 30)
        Me.toolstripPGM.TabIndex = 290
        UltraToolTipInfo1.ToolTipText = "Die Anzeige der EKT's wird ausgeblendet oder eingeblendet."
        Me.UTOOLTIP.SetUltraToolTip(Me.toolstripPGM, UltraToolTipInfo1)
        '
        'tsb_DRUCK
        '
        Me.tsb_DRUCK.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_DRUCK.Image = CType(resources.GetObject("tsb_DRUCK.Image"), System.Drawing.Image)
        Me.tsb_DRUCK.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_DRUCK.Name = "tsb_DRUCK"
        Me.tsb_DRUCK.Size = New System.Drawing.Size(23, 27)
        Me.tsb_DRUCK.Text = "Drucken"
        '
        'tsb_CALC
        '
        Me.tsb_CALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_CALC.Image = My.Resources.Resources.calc_24
        Me.tsb_CALC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_CALC.Name = "tsb_CALC"
        Me.tsb_CALC.Size = New System.Drawing.Size(23, 27)
        Me.tsb_CALC.Text = "Rechner"
        '
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = My.Resources.Resources.edit_16
        Me.tsb_EDITOR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_EDITOR.Name = "tsb_EDITOR"
        Me.tsb_EDITOR.Size = New System.Drawing.Size(23, 27)
        Me.tsb_EDITOR.Text = "Editor"
        '
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 27)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 30)
        '
        'tsb_EKT
        '
        Me.tsb_EKT.AutoSize = False
        Me.tsb_EKT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_EKT.Image = CType(resources.GetObject("tsb_EKT.Image"), System.Drawing.Image)
        Me.tsb_EKT.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_EKT.Name = "tsb_EKT"
        Me.tsb_EKT.Size = New System.Drawing.Size(150, 22)
        Me.tsb_EKT.Text = "EKT ausblenden"
        Me.tsb_EKT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsb_EKT.ToolTipText = "EKT anzeigen/nicht anzeigen"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 30)
        '
        'tsb_KA
        '
        Me.tsb_KA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_KA.ForeColor = System.Drawing.Color.Blue
        Me.tsb_KA.Name = "tsb_KA"
        Me.tsb_KA.Size = New System.Drawing.Size(50, 30)
        Me.tsb_KA.ToolTipText = "Druckunterdrückung EKT: EKT's mit dieser Kostenart werden unterdrückt."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 30)
        '
        'tsb_KAL
        '
        Me.tsb_KAL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_KAL.CheckOnClick = True
        Me.tsb_KAL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_KAL.Image = CType(resources.GetObject("tsb_KAL.Image"), System.Drawing.Image)
        Me.tsb_KAL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL.Name = "tsb_KAL"
        Me.tsb_KAL.Size = New System.Drawing.Size(151, 27)
        Me.tsb_KAL.Text = "Kalkulation anzeigen"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 30)
        '
        'tsb_ZUF
        '
        Me.tsb_ZUF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tsb_ZUF.CheckOnClick = True
        Me.tsb_ZUF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsb_ZUF.Image = CType(resources.GetObject("tsb_ZUF.Image"), System.Drawing.Image)
        Me.tsb_ZUF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_ZUF.Name = "tsb_ZUF"
        Me.tsb_ZUF.Size = New System.Drawing.Size(144, 27)
        Me.tsb_ZUF.Text = "Zuschläge anzeigen"
        Me.tsb_ZUF.ToolTipText = "Zuschläge und Projektsumm,en anzeigen"
        '
        'tsb_NORM
        '
        Me.tsb_NORM.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsb_NORM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_NORM.Image = My.Resources.Resources.opts_16
        Me.tsb_NORM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_NORM.Name = "tsb_NORM"
        Me.tsb_NORM.Size = New System.Drawing.Size(23, 27)
        Me.tsb_NORM.ToolTipText = "Maske normieren"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(6, 30)
        '
        'tssb_MH
        '
        Me.tssb_MH.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tssb_MH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssb_MH.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator31, Me.tsm_MH_LV, Me.tsm_MH_VA, Me.ToolStripSeparator32, Me.tsm_MH_FA, Me.ToolStripSeparator33})
        Me.tssb_MH.Image = CType(resources.GetObject("tssb_MH.Image"), System.Drawing.Image)
        Me.tssb_MH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_MH.Name = "tssb_MH"
        Me.tssb_MH.Size = New System.Drawing.Size(133, 27)
        Me.tssb_MH.Text = "Mengenherkunft"
        Me.tssb_MH.ToolTipText = "Mengenherkunft: LV-Mengen oder Geleistete Mengen!"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(168, 6)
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
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(168, 6)
        '
        'tsm_MH_FA
        '
        Me.tsm_MH_FA.CheckOnClick = True
        Me.tsm_MH_FA.Name = "tsm_MH_FA"
        Me.tsm_MH_FA.Size = New System.Drawing.Size(171, 24)
        Me.tsm_MH_FA.Text = "Fakturmengen"
        Me.tsm_MH_FA.ToolTipText = "Die Mengen werden aus der Mengenermittlung übernommen."
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(168, 6)
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(6, 30)
        '
        'DRANZ_PANEL
        '
        Me.DRANZ_PANEL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DRANZ_PANEL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DRANZ_PANEL.Controls.Add(Me.SPLITTER_HOR)
        Me.DRANZ_PANEL.Controls.Add(Me.H_BIE)
        Me.DRANZ_PANEL.Controls.Add(Me.PART)
        Me.DRANZ_PANEL.Controls.Add(Me.PANEL_VOR)
        Me.DRANZ_PANEL.Controls.Add(Me.DRANZ)
        Me.DRANZ_PANEL.Location = New System.Drawing.Point(0, 135)
        Me.DRANZ_PANEL.Margin = New System.Windows.Forms.Padding(4)
        Me.DRANZ_PANEL.Name = "DRANZ_PANEL"
        Me.DRANZ_PANEL.Size = New System.Drawing.Size(1269, 786)
        Me.DRANZ_PANEL.TabIndex = 292
        '
        'SPLITTER_HOR
        '
        Me.SPLITTER_HOR.Location = New System.Drawing.Point(0, 0)
        Me.SPLITTER_HOR.Name = "SPLITTER_HOR"
        '
        'SPLITTER_HOR.Panel1
        '
        Me.SPLITTER_HOR.Panel1.Controls.Add(Me.ZFANZ)
        '
        'SPLITTER_HOR.Panel2
        '
        Me.SPLITTER_HOR.Panel2.Controls.Add(Me.KAANZ)
        Me.SPLITTER_HOR.Size = New System.Drawing.Size(245, 352)
        Me.SPLITTER_HOR.SplitterDistance = 117
        Me.SPLITTER_HOR.TabIndex = 320
        '
        'ZFANZ
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ZFANZ.DisplayLayout.Appearance = Appearance1
        Me.ZFANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ZFANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.ZFANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZFANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.ZFANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ZFANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.ZFANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.ZFANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZFANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ZFANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.ZFANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ZFANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.ZFANZ.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ZFANZ.DisplayLayout.Override.CellAppearance = Appearance8
        Me.ZFANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.ZFANZ.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.ZFANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.ZFANZ.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.ZFANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ZFANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.ZFANZ.DisplayLayout.Override.RowAppearance = Appearance11
        Me.ZFANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ZFANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.ZFANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ZFANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ZFANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ZFANZ.iBSHilfe_Einsprung = Nothing
        Me.ZFANZ.iBSMerkmal01 = Nothing
        Me.ZFANZ.iBSMerkmal02 = Nothing
        Me.ZFANZ.Location = New System.Drawing.Point(4, 4)
        Me.ZFANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ZFANZ.Name = "ZFANZ"
        Me.ZFANZ.Size = New System.Drawing.Size(113, 106)
        Me.ZFANZ.TabIndex = 318
        '
        'KAANZ
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KAANZ.DisplayLayout.Appearance = Appearance13
        Me.KAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.KAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.KAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.KAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.KAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.KAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.KAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.KAANZ.DisplayLayout.Override.CellAppearance = Appearance20
        Me.KAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.KAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.KAANZ.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.KAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.KAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.KAANZ.DisplayLayout.Override.RowAppearance = Appearance23
        Me.KAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.KAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.KAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.KAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.KAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.KAANZ.iBSHilfe_Einsprung = Nothing
        Me.KAANZ.iBSMerkmal01 = Nothing
        Me.KAANZ.iBSMerkmal02 = Nothing
        Me.KAANZ.Location = New System.Drawing.Point(24, 11)
        Me.KAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KAANZ.Name = "KAANZ"
        Me.KAANZ.Size = New System.Drawing.Size(93, 92)
        Me.KAANZ.TabIndex = 319
        '
        'H_BIE
        '
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.H_BIE.DisplayLayout.Appearance = Appearance25
        Me.H_BIE.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.H_BIE.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.H_BIE.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.H_BIE.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.H_BIE.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.H_BIE.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.H_BIE.DisplayLayout.MaxColScrollRegions = 1
        Me.H_BIE.DisplayLayout.MaxRowScrollRegions = 1
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.H_BIE.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.H_BIE.DisplayLayout.Override.ActiveRowAppearance = Appearance30
        Me.H_BIE.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.H_BIE.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Me.H_BIE.DisplayLayout.Override.CardAreaAppearance = Appearance31
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.H_BIE.DisplayLayout.Override.CellAppearance = Appearance32
        Me.H_BIE.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.H_BIE.DisplayLayout.Override.CellPadding = 0
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.H_BIE.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Appearance34.TextHAlignAsString = "Left"
        Me.H_BIE.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.H_BIE.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.H_BIE.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.H_BIE.DisplayLayout.Override.RowAppearance = Appearance35
        Me.H_BIE.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.H_BIE.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.H_BIE.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.H_BIE.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.H_BIE.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.H_BIE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_BIE.iBSMerkmal01 = Nothing
        Me.H_BIE.iBSMerkmal02 = Nothing
        Me.H_BIE.Location = New System.Drawing.Point(1068, 77)
        Me.H_BIE.Margin = New System.Windows.Forms.Padding(4)
        Me.H_BIE.Name = "H_BIE"
        Me.H_BIE.Size = New System.Drawing.Size(79, 26)
        Me.H_BIE.TabIndex = 28
        UltraToolTipInfo2.ToolTipText = "Wählen Sie einen Bieter, für den Preise erfasst werden sollen"
        Me.UTOOLTIP.SetUltraToolTip(Me.H_BIE, UltraToolTipInfo2)
        Me.H_BIE.Visible = False
        '
        'PART
        '
        Me.PART.AutoSize = False
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PART.DisplayLayout.Appearance = Appearance37
        Me.PART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.PART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance40.BackColor2 = System.Drawing.SystemColors.Control
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.PromptAppearance = Appearance40
        Me.PART.DisplayLayout.MaxColScrollRegions = 1
        Me.PART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PART.DisplayLayout.Override.ActiveCellAppearance = Appearance41
        Appearance42.BackColor = System.Drawing.SystemColors.Highlight
        Appearance42.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PART.DisplayLayout.Override.ActiveRowAppearance = Appearance42
        Me.PART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.CardAreaAppearance = Appearance43
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Appearance44.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PART.DisplayLayout.Override.CellAppearance = Appearance44
        Me.PART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.PART.DisplayLayout.Override.CellPadding = 0
        Appearance45.BackColor = System.Drawing.SystemColors.Control
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.GroupByRowAppearance = Appearance45
        Appearance46.TextHAlignAsString = "Left"
        Me.PART.DisplayLayout.Override.HeaderAppearance = Appearance46
        Me.PART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Me.PART.DisplayLayout.Override.RowAppearance = Appearance47
        Me.PART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance48
        Me.PART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PART.iBSMerkmal01 = Nothing
        Me.PART.iBSMerkmal02 = Nothing
        Me.PART.Location = New System.Drawing.Point(367, 1087)
        Me.PART.Margin = New System.Windows.Forms.Padding(4)
        Me.PART.Name = "PART"
        Me.PART.Size = New System.Drawing.Size(35, 27)
        Me.PART.TabIndex = 317
        Me.PART.Visible = False
        '
        'PANEL_VOR
        '
        Me.PANEL_VOR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PANEL_VOR.Controls.Add(Me.GB_VOR)
        Me.PANEL_VOR.Location = New System.Drawing.Point(50, 397)
        Me.PANEL_VOR.Margin = New System.Windows.Forms.Padding(4)
        Me.PANEL_VOR.Name = "PANEL_VOR"
        Me.PANEL_VOR.Size = New System.Drawing.Size(988, 387)
        Me.PANEL_VOR.TabIndex = 264
        Me.PANEL_VOR.Visible = False
        '
        'GB_VOR
        '
        Me.GB_VOR.Controls.Add(Me.CB_EKT)
        Me.GB_VOR.Controls.Add(Me.CB_PZ0)
        Me.GB_VOR.Controls.Add(Me.CB_1OZ)
        Me.GB_VOR.Controls.Add(Me.CB_PROSUM_NS)
        Me.GB_VOR.Controls.Add(Me.IBSLabel3)
        Me.GB_VOR.Controls.Add(Me.NACHLASS)
        Me.GB_VOR.Controls.Add(Me.DD_DV)
        Me.GB_VOR.Controls.Add(Me.B_AB)
        Me.GB_VOR.Controls.Add(Me.B_OK)
        Me.GB_VOR.Controls.Add(Me.IND_VON)
        Me.GB_VOR.Controls.Add(Me.IND_BIS)
        Me.GB_VOR.Controls.Add(Me.F5)
        Me.GB_VOR.Controls.Add(Me.CB_NOTIZ)
        Me.GB_VOR.Controls.Add(Me.H_DATUM)
        Me.GB_VOR.Controls.Add(Me.IBSLabel2)
        Me.GB_VOR.Controls.Add(Me.CB_PROZUS)
        Me.GB_VOR.Controls.Add(Me.GroupBox1)
        Me.GB_VOR.Controls.Add(Me.CB_PROSUM)
        Me.GB_VOR.Controls.Add(Me.DRUVOR_KOM)
        Me.GB_VOR.Controls.Add(Me.CB_BA)
        Me.GB_VOR.Controls.Add(Me.CB_VOR)
        Me.GB_VOR.Controls.Add(Me.CB_DRD)
        Me.GB_VOR.Controls.Add(Me.CB_PDF)
        Me.GB_VOR.Controls.Add(Me.IBSLabel7)
        Me.GB_VOR.Controls.Add(Me.DD_DRU)
        Me.GB_VOR.Controls.Add(Me.LB_Druckvorlagen)
        Me.GB_VOR.Controls.Add(Me.SB_NRBIS)
        Me.GB_VOR.Controls.Add(Me.SB_NRVON)
        Me.GB_VOR.Controls.Add(Me.IBSLabel4)
        Me.GB_VOR.Controls.Add(Me.B_BIS)
        Me.GB_VOR.Controls.Add(Me.B_VON)
        Me.GB_VOR.Controls.Add(Me.OZANZ)
        Me.GB_VOR.Controls.Add(Me.POS_BIS)
        Me.GB_VOR.Controls.Add(Me.ST1_BIS)
        Me.GB_VOR.Controls.Add(Me.ST2_BIS)
        Me.GB_VOR.Controls.Add(Me.ST3_BIS)
        Me.GB_VOR.Controls.Add(Me.ST4_BIS)
        Me.GB_VOR.Controls.Add(Me.ST5_BIS)
        Me.GB_VOR.Controls.Add(Me.IBSLabel1)
        Me.GB_VOR.Controls.Add(Me.POS_VON)
        Me.GB_VOR.Controls.Add(Me.ST1_VON)
        Me.GB_VOR.Controls.Add(Me.ST2_VON)
        Me.GB_VOR.Controls.Add(Me.ST3_VON)
        Me.GB_VOR.Controls.Add(Me.ST4_VON)
        Me.GB_VOR.Controls.Add(Me.ST5_VON)
        Me.GB_VOR.Controls.Add(Me.OZ_Label)
        Me.GB_VOR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GB_VOR.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GB_VOR.Location = New System.Drawing.Point(0, 0)
        Me.GB_VOR.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_VOR.Name = "GB_VOR"
        Me.GB_VOR.Padding = New System.Windows.Forms.Padding(4)
        Me.GB_VOR.Size = New System.Drawing.Size(986, 385)
        Me.GB_VOR.TabIndex = 0
        Me.GB_VOR.TabStop = False
        '
        'CB_PZ0
        '
        Me.CB_PZ0.iBSMerkmal01 = Nothing
        Me.CB_PZ0.iBSMerkmal02 = Nothing
        Me.CB_PZ0.Location = New System.Drawing.Point(242, 148)
        Me.CB_PZ0.Name = "CB_PZ0"
        Me.CB_PZ0.Size = New System.Drawing.Size(20, 25)
        Me.CB_PZ0.TabIndex = 487
        UltraToolTipInfo3.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span><br/>Es werden nur die" & _
            " Zuschläge derjenigen Kostenarten ausgewiesen, die Beträge enthalten."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PZ0, UltraToolTipInfo3)
        Me.CB_PZ0.UseVisualStyleBackColor = True
        '
        'CB_1OZ
        '
        Me.CB_1OZ.iBSMerkmal01 = Nothing
        Me.CB_1OZ.iBSMerkmal02 = Nothing
        Me.CB_1OZ.Location = New System.Drawing.Point(17, 173)
        Me.CB_1OZ.Name = "CB_1OZ"
        Me.CB_1OZ.Size = New System.Drawing.Size(180, 25)
        Me.CB_1OZ.TabIndex = 486
        Me.CB_1OZ.Text = "Eine Position / Seite"
        UltraToolTipInfo4.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Jede Position wir" & _
            "d auf einer eigenen Seite gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_1OZ, UltraToolTipInfo4)
        Me.CB_1OZ.UseVisualStyleBackColor = True
        '
        'CB_PROSUM_NS
        '
        Me.CB_PROSUM_NS.iBSMerkmal01 = Nothing
        Me.CB_PROSUM_NS.iBSMerkmal02 = Nothing
        Me.CB_PROSUM_NS.Location = New System.Drawing.Point(242, 123)
        Me.CB_PROSUM_NS.Name = "CB_PROSUM_NS"
        Me.CB_PROSUM_NS.Size = New System.Drawing.Size(20, 25)
        Me.CB_PROSUM_NS.TabIndex = 485
        UltraToolTipInfo5.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span><br/>Die Projektsumme" & _
            "n werden auf einer <span style=""text-decoration:underline;"">neuen</span> Seite a" & _
            "usgewiesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PROSUM_NS, UltraToolTipInfo5)
        Me.CB_PROSUM_NS.UseVisualStyleBackColor = True
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(308, 173)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(101, 25)
        Me.IBSLabel3.TabIndex = 484
        Me.IBSLabel3.Text = "Nachlaß [%]"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NACHLASS
        '
        Me.NACHLASS.AutoSize = False
        Me.NACHLASS.iBSAutoSelect = False
        Me.NACHLASS.iBSFNr = 0
        Me.NACHLASS.iBSMerkmal01 = Nothing
        Me.NACHLASS.iBSMerkmal02 = Nothing
        Me.NACHLASS.iBSPruefStatus = Nothing
        Me.NACHLASS.iBSSMOD_ok = False
        Me.NACHLASS.Location = New System.Drawing.Point(412, 173)
        Me.NACHLASS.Margin = New System.Windows.Forms.Padding(4)
        Me.NACHLASS.MaxLength = 5
        Me.NACHLASS.Name = "NACHLASS"
        Me.NACHLASS.Size = New System.Drawing.Size(50, 25)
        Me.NACHLASS.TabIndex = 133
        UltraToolTipInfo6.ToolTipTextFormatted = "Nachlaß in <span style=""text-decoration:underline;"">%</span> auf die Gesamtsum" & _
            "me (Negative Eingabe = Zulage!)"
        Me.UTOOLTIP.SetUltraToolTip(Me.NACHLASS, UltraToolTipInfo6)
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance49
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance50.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance50.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance50.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance50
        Appearance51.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance51
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance52.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance52.BackColor2 = System.Drawing.SystemColors.Control
        Appearance52.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance52.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance52
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance53
        Appearance54.BackColor = System.Drawing.SystemColors.Highlight
        Appearance54.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance54
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance55
        Appearance56.BorderColor = System.Drawing.Color.Silver
        Appearance56.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance56
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance57.BackColor = System.Drawing.SystemColors.Control
        Appearance57.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance57.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance57.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance57
        Appearance58.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance58
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance59
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance60.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance60
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(17, 254)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(215, 25)
        Me.DD_DV.TabIndex = 482
        Me.DD_DV.TabStop = False
        '
        'B_AB
        '
        Me.B_AB.Location = New System.Drawing.Point(17, 339)
        Me.B_AB.Name = "B_AB"
        Me.B_AB.Size = New System.Drawing.Size(120, 25)
        Me.B_AB.TabIndex = 161
        Me.B_AB.Text = "Abbruch"
        Me.B_AB.UseVisualStyleBackColor = True
        '
        'B_OK
        '
        Me.B_OK.Location = New System.Drawing.Point(137, 339)
        Me.B_OK.Name = "B_OK"
        Me.B_OK.Size = New System.Drawing.Size(120, 25)
        Me.B_OK.TabIndex = 160
        Me.B_OK.Text = "Drucken"
        Me.B_OK.UseVisualStyleBackColor = True
        '
        'IND_VON
        '
        Me.IND_VON.AutoSize = False
        Me.IND_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IND_VON.iBSAutoSelect = False
        Me.IND_VON.iBSFNr = 0
        Me.IND_VON.iBSMerkmal01 = Nothing
        Me.IND_VON.iBSMerkmal02 = Nothing
        Me.IND_VON.iBSPruefStatus = Nothing
        Me.IND_VON.iBSSMOD_ok = False
        Me.IND_VON.Location = New System.Drawing.Point(388, 16)
        Me.IND_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.IND_VON.MaxLength = 3
        Me.IND_VON.Name = "IND_VON"
        Me.IND_VON.Size = New System.Drawing.Size(40, 25)
        Me.IND_VON.TabIndex = 106
        '
        'IND_BIS
        '
        Me.IND_BIS.AutoSize = False
        Me.IND_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IND_BIS.iBSAutoSelect = False
        Me.IND_BIS.iBSFNr = 0
        Me.IND_BIS.iBSMerkmal01 = Nothing
        Me.IND_BIS.iBSMerkmal02 = Nothing
        Me.IND_BIS.iBSPruefStatus = Nothing
        Me.IND_BIS.iBSSMOD_ok = False
        Me.IND_BIS.Location = New System.Drawing.Point(388, 44)
        Me.IND_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.IND_BIS.MaxLength = 3
        Me.IND_BIS.Name = "IND_BIS"
        Me.IND_BIS.Size = New System.Drawing.Size(40, 25)
        Me.IND_BIS.TabIndex = 116
        '
        'F5
        '
        Me.F5.Image = My.Resources.Resources.ref_16
        Me.F5.Location = New System.Drawing.Point(79, 16)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(25, 25)
        Me.F5.TabIndex = 307
        UltraToolTipInfo7.ToolTipText = "Umschalten der Anzeige der Positionen"
        Me.UTOOLTIP.SetUltraToolTip(Me.F5, UltraToolTipInfo7)
        Me.F5.UseVisualStyleBackColor = True
        '
        'CB_NOTIZ
        '
        Me.CB_NOTIZ.iBSMerkmal01 = Nothing
        Me.CB_NOTIZ.iBSMerkmal02 = Nothing
        Me.CB_NOTIZ.Location = New System.Drawing.Point(272, 123)
        Me.CB_NOTIZ.Name = "CB_NOTIZ"
        Me.CB_NOTIZ.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_NOTIZ.Size = New System.Drawing.Size(190, 25)
        Me.CB_NOTIZ.TabIndex = 132
        Me.CB_NOTIZ.Text = "Mit Positionsnotizen"
        Me.CB_NOTIZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo8.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Die Positionsno" & _
            "tizen werden gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NOTIZ, UltraToolTipInfo8)
        Me.CB_NOTIZ.UseVisualStyleBackColor = True
        '
        'H_DATUM
        '
        Me.H_DATUM.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.H_DATUM.AutoSize = False
        Me.H_DATUM.iBSAutoSelect = True
        Me.H_DATUM.iBSFNr = 0
        Me.H_DATUM.iBSMerkmal01 = Nothing
        Me.H_DATUM.iBSMerkmal02 = Nothing
        Me.H_DATUM.iBSPruefStatus = Nothing
        Me.H_DATUM.iBSSMOD_ok = False
        Me.H_DATUM.Location = New System.Drawing.Point(345, 79)
        Me.H_DATUM.Margin = New System.Windows.Forms.Padding(4)
        Me.H_DATUM.Name = "H_DATUM"
        Me.H_DATUM.Size = New System.Drawing.Size(117, 25)
        Me.H_DATUM.TabIndex = 122
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(254, 79)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(87, 25)
        Me.IBSLabel2.TabIndex = 481
        Me.IBSLabel2.Text = "Druckdatum"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_PROZUS
        '
        Me.CB_PROZUS.iBSMerkmal01 = Nothing
        Me.CB_PROZUS.iBSMerkmal02 = Nothing
        Me.CB_PROZUS.Location = New System.Drawing.Point(17, 148)
        Me.CB_PROZUS.Name = "CB_PROZUS"
        Me.CB_PROZUS.Size = New System.Drawing.Size(225, 25)
        Me.CB_PROZUS.TabIndex = 131
        Me.CB_PROZUS.Text = "Ausgabe der Projektzuschläge"
        UltraToolTipInfo9.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Die Projektzusc" & _
            "hläge werden auf dem Deckblatt ausgewiesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PROZUS, UltraToolTipInfo9)
        Me.CB_PROZUS.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(17, 110)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(448, 2)
        Me.GroupBox1.TabIndex = 479
        Me.GroupBox1.TabStop = False
        '
        'CB_PROSUM
        '
        Me.CB_PROSUM.iBSMerkmal01 = Nothing
        Me.CB_PROSUM.iBSMerkmal02 = Nothing
        Me.CB_PROSUM.Location = New System.Drawing.Point(17, 123)
        Me.CB_PROSUM.Name = "CB_PROSUM"
        Me.CB_PROSUM.Size = New System.Drawing.Size(225, 25)
        Me.CB_PROSUM.TabIndex = 130
        Me.CB_PROSUM.Text = "Ausgabe der Projektsummen"
        UltraToolTipInfo10.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>Die Projektsumme" & _
            "n werden auf dem Deckblatt ausgewiesen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PROSUM, UltraToolTipInfo10)
        Me.CB_PROSUM.UseVisualStyleBackColor = True
        '
        'DRUVOR_KOM
        '
        Me.DRUVOR_KOM.AutoSize = False
        Me.DRUVOR_KOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DRUVOR_KOM.iBSAutoSelect = False
        Me.DRUVOR_KOM.iBSFNr = 0
        Me.DRUVOR_KOM.iBSMerkmal01 = Nothing
        Me.DRUVOR_KOM.iBSMerkmal02 = Nothing
        Me.DRUVOR_KOM.iBSPruefStatus = Nothing
        Me.DRUVOR_KOM.iBSSMOD_ok = False
        Me.DRUVOR_KOM.Location = New System.Drawing.Point(238, 254)
        Me.DRUVOR_KOM.MaxLength = 255
        Me.DRUVOR_KOM.Name = "DRUVOR_KOM"
        Me.DRUVOR_KOM.Size = New System.Drawing.Size(219, 25)
        Me.DRUVOR_KOM.TabIndex = 477
        Me.DRUVOR_KOM.TabStop = False
        UltraToolTipInfo11.ToolTipText = "Der hier eingegebene Text kann in die Druckvorlage übernommen werden."
        Me.UTOOLTIP.SetUltraToolTip(Me.DRUVOR_KOM, UltraToolTipInfo11)
        '
        'CB_BA
        '
        Me.CB_BA.iBSMerkmal01 = Nothing
        Me.CB_BA.iBSMerkmal02 = Nothing
        Me.CB_BA.Location = New System.Drawing.Point(366, 204)
        Me.CB_BA.Name = "CB_BA"
        Me.CB_BA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BA.Size = New System.Drawing.Size(96, 25)
        Me.CB_BA.TabIndex = 143
        Me.CB_BA.Text = "Bauakte"
        Me.CB_BA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo12.ToolTipText = "Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BA, UltraToolTipInfo12)
        Me.CB_BA.UseVisualStyleBackColor = True
        '
        'CB_VOR
        '
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(220, 204)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.Size = New System.Drawing.Size(100, 25)
        Me.CB_VOR.TabIndex = 142
        Me.CB_VOR.Text = "Vorschau"
        UltraToolTipInfo13.ToolTipText = "Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo13)
        Me.CB_VOR.UseVisualStyleBackColor = True
        '
        'CB_DRD
        '
        Me.CB_DRD.iBSMerkmal01 = Nothing
        Me.CB_DRD.iBSMerkmal02 = Nothing
        Me.CB_DRD.Location = New System.Drawing.Point(127, 204)
        Me.CB_DRD.Name = "CB_DRD"
        Me.CB_DRD.Size = New System.Drawing.Size(100, 25)
        Me.CB_DRD.TabIndex = 141
        Me.CB_DRD.Text = "Drucker"
        UltraToolTipInfo14.ToolTipText = "Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo14)
        Me.CB_DRD.UseVisualStyleBackColor = True
        '
        'CB_PDF
        '
        Me.CB_PDF.iBSMerkmal01 = Nothing
        Me.CB_PDF.iBSMerkmal02 = Nothing
        Me.CB_PDF.Location = New System.Drawing.Point(20, 204)
        Me.CB_PDF.Name = "CB_PDF"
        Me.CB_PDF.Size = New System.Drawing.Size(100, 25)
        Me.CB_PDF.TabIndex = 140
        Me.CB_PDF.Text = "PDF"
        UltraToolTipInfo15.ToolTipText = "Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. "
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo15)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(17, 271)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(96, 25)
        Me.IBSLabel7.TabIndex = 472
        Me.IBSLabel7.Text = "Drucker"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DD_DRU
        '
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(17, 298)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(442, 24)
        Me.DD_DRU.TabIndex = 151
        UltraToolTipInfo16.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt w" & _
            "erden."
        UltraToolTipInfo16.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo16)
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.iBSMerkmal01 = Nothing
        Me.LB_Druckvorlagen.iBSMerkmal02 = Nothing
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(17, 228)
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.LB_Druckvorlagen.Size = New System.Drawing.Size(412, 25)
        Me.LB_Druckvorlagen.TabIndex = 469
        Me.LB_Druckvorlagen.Text = "Druckvorlagen"
        Me.LB_Druckvorlagen.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'SB_NRBIS
        '
        Me.SB_NRBIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SB_NRBIS.Location = New System.Drawing.Point(147, 79)
        Me.SB_NRBIS.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.SB_NRBIS.Name = "SB_NRBIS"
        Me.SB_NRBIS.Size = New System.Drawing.Size(40, 22)
        Me.SB_NRBIS.TabIndex = 121
        UltraToolTipInfo17.ToolTipText = "Bis zu dieser Nachtragsnummer werden die Positionen gedruckt"
        Me.UTOOLTIP.SetUltraToolTip(Me.SB_NRBIS, UltraToolTipInfo17)
        '
        'SB_NRVON
        '
        Me.SB_NRVON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SB_NRVON.Location = New System.Drawing.Point(107, 79)
        Me.SB_NRVON.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.SB_NRVON.Name = "SB_NRVON"
        Me.SB_NRVON.Size = New System.Drawing.Size(40, 22)
        Me.SB_NRVON.TabIndex = 120
        UltraToolTipInfo18.ToolTipText = "Ab dieser Nachtragsnummer werden die Positionen gedruckt"
        Me.UTOOLTIP.SetUltraToolTip(Me.SB_NRVON, UltraToolTipInfo18)
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(17, 79)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(70, 25)
        Me.IBSLabel4.TabIndex = 352
        Me.IBSLabel4.Text = "Nachtrag"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_BIS
        '
        Me.B_BIS.Image = My.Resources.Resources.back_16
        Me.B_BIS.Location = New System.Drawing.Point(426, 44)
        Me.B_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.B_BIS.Name = "B_BIS"
        Me.B_BIS.Size = New System.Drawing.Size(36, 25)
        Me.B_BIS.TabIndex = 300
        Me.B_BIS.TabStop = False
        UltraToolTipInfo19.ToolTipText = "Übernahme der aktuellen Positionsnummer"
        UltraToolTipInfo19.ToolTipTitle = "Anschrift"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BIS, UltraToolTipInfo19)
        Me.B_BIS.UseVisualStyleBackColor = True
        '
        'B_VON
        '
        Me.B_VON.Image = My.Resources.Resources.back_16
        Me.B_VON.Location = New System.Drawing.Point(426, 16)
        Me.B_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.B_VON.Name = "B_VON"
        Me.B_VON.Size = New System.Drawing.Size(36, 25)
        Me.B_VON.TabIndex = 299
        Me.B_VON.TabStop = False
        UltraToolTipInfo20.ToolTipText = "Übernahme der aktuellen Positionsnummer"
        UltraToolTipInfo20.ToolTipTitle = "Anschrift"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_VON, UltraToolTipInfo20)
        Me.B_VON.UseVisualStyleBackColor = True
        '
        'OZANZ
        '
        Me.OZANZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Appearance61.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance61
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance62.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance62.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance62.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance62.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance62
        Appearance63.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance63
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance64.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance64.BackColor2 = System.Drawing.SystemColors.Control
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance64.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance64
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance65
        Appearance66.BackColor = System.Drawing.SystemColors.Highlight
        Appearance66.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance66
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance67
        Appearance68.BorderColor = System.Drawing.Color.Silver
        Appearance68.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance68
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance69.BackColor = System.Drawing.SystemColors.Control
        Appearance69.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance69.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance69.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance69.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance69
        Appearance70.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance70
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance71
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance72.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance72
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.Location = New System.Drawing.Point(472, 16)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(505, 361)
        Me.OZANZ.TabIndex = 283
        '
        'POS_BIS
        '
        Me.POS_BIS.AutoSize = False
        Me.POS_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.POS_BIS.iBSAutoSelect = False
        Me.POS_BIS.iBSFNr = 0
        Me.POS_BIS.iBSMerkmal01 = Nothing
        Me.POS_BIS.iBSMerkmal02 = Nothing
        Me.POS_BIS.iBSPruefStatus = Nothing
        Me.POS_BIS.iBSSMOD_ok = False
        Me.POS_BIS.Location = New System.Drawing.Point(307, 44)
        Me.POS_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_BIS.MaxLength = 8
        Me.POS_BIS.Name = "POS_BIS"
        Me.POS_BIS.Size = New System.Drawing.Size(79, 25)
        Me.POS_BIS.TabIndex = 115
        '
        'ST1_BIS
        '
        Me.ST1_BIS.AutoSize = False
        Me.ST1_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST1_BIS.iBSAutoSelect = False
        Me.ST1_BIS.iBSFNr = 0
        Me.ST1_BIS.iBSMerkmal01 = Nothing
        Me.ST1_BIS.iBSMerkmal02 = Nothing
        Me.ST1_BIS.iBSPruefStatus = Nothing
        Me.ST1_BIS.iBSSMOD_ok = False
        Me.ST1_BIS.Location = New System.Drawing.Point(267, 44)
        Me.ST1_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_BIS.MaxLength = 3
        Me.ST1_BIS.Name = "ST1_BIS"
        Me.ST1_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST1_BIS.TabIndex = 114
        '
        'ST2_BIS
        '
        Me.ST2_BIS.AutoSize = False
        Me.ST2_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST2_BIS.iBSAutoSelect = False
        Me.ST2_BIS.iBSFNr = 0
        Me.ST2_BIS.iBSMerkmal01 = Nothing
        Me.ST2_BIS.iBSMerkmal02 = Nothing
        Me.ST2_BIS.iBSPruefStatus = Nothing
        Me.ST2_BIS.iBSSMOD_ok = False
        Me.ST2_BIS.Location = New System.Drawing.Point(227, 44)
        Me.ST2_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_BIS.MaxLength = 3
        Me.ST2_BIS.Name = "ST2_BIS"
        Me.ST2_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST2_BIS.TabIndex = 113
        '
        'ST3_BIS
        '
        Me.ST3_BIS.AutoSize = False
        Me.ST3_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST3_BIS.iBSAutoSelect = False
        Me.ST3_BIS.iBSFNr = 0
        Me.ST3_BIS.iBSMerkmal01 = Nothing
        Me.ST3_BIS.iBSMerkmal02 = Nothing
        Me.ST3_BIS.iBSPruefStatus = Nothing
        Me.ST3_BIS.iBSSMOD_ok = False
        Me.ST3_BIS.Location = New System.Drawing.Point(187, 44)
        Me.ST3_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_BIS.MaxLength = 3
        Me.ST3_BIS.Name = "ST3_BIS"
        Me.ST3_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST3_BIS.TabIndex = 112
        '
        'ST4_BIS
        '
        Me.ST4_BIS.AutoSize = False
        Me.ST4_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST4_BIS.iBSAutoSelect = False
        Me.ST4_BIS.iBSFNr = 0
        Me.ST4_BIS.iBSMerkmal01 = Nothing
        Me.ST4_BIS.iBSMerkmal02 = Nothing
        Me.ST4_BIS.iBSPruefStatus = Nothing
        Me.ST4_BIS.iBSSMOD_ok = False
        Me.ST4_BIS.Location = New System.Drawing.Point(147, 44)
        Me.ST4_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_BIS.MaxLength = 3
        Me.ST4_BIS.Name = "ST4_BIS"
        Me.ST4_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST4_BIS.TabIndex = 111
        '
        'ST5_BIS
        '
        Me.ST5_BIS.AutoSize = False
        Me.ST5_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST5_BIS.iBSAutoSelect = False
        Me.ST5_BIS.iBSFNr = 0
        Me.ST5_BIS.iBSMerkmal01 = Nothing
        Me.ST5_BIS.iBSMerkmal02 = Nothing
        Me.ST5_BIS.iBSPruefStatus = Nothing
        Me.ST5_BIS.iBSSMOD_ok = False
        Me.ST5_BIS.Location = New System.Drawing.Point(107, 44)
        Me.ST5_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_BIS.MaxLength = 3
        Me.ST5_BIS.Name = "ST5_BIS"
        Me.ST5_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST5_BIS.TabIndex = 110
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(17, 44)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(70, 25)
        Me.IBSLabel1.TabIndex = 282
        Me.IBSLabel1.Text = "OZ Bis"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'POS_VON
        '
        Me.POS_VON.AutoSize = False
        Me.POS_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.POS_VON.iBSAutoSelect = False
        Me.POS_VON.iBSFNr = 0
        Me.POS_VON.iBSMerkmal01 = Nothing
        Me.POS_VON.iBSMerkmal02 = Nothing
        Me.POS_VON.iBSPruefStatus = Nothing
        Me.POS_VON.iBSSMOD_ok = False
        Me.POS_VON.Location = New System.Drawing.Point(307, 16)
        Me.POS_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_VON.MaxLength = 8
        Me.POS_VON.Name = "POS_VON"
        Me.POS_VON.Size = New System.Drawing.Size(79, 25)
        Me.POS_VON.TabIndex = 105
        '
        'ST1_VON
        '
        Me.ST1_VON.AutoSize = False
        Me.ST1_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST1_VON.iBSAutoSelect = False
        Me.ST1_VON.iBSFNr = 0
        Me.ST1_VON.iBSMerkmal01 = Nothing
        Me.ST1_VON.iBSMerkmal02 = Nothing
        Me.ST1_VON.iBSPruefStatus = Nothing
        Me.ST1_VON.iBSSMOD_ok = False
        Me.ST1_VON.Location = New System.Drawing.Point(267, 16)
        Me.ST1_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_VON.MaxLength = 3
        Me.ST1_VON.Name = "ST1_VON"
        Me.ST1_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST1_VON.TabIndex = 104
        '
        'ST2_VON
        '
        Me.ST2_VON.AutoSize = False
        Me.ST2_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST2_VON.iBSAutoSelect = False
        Me.ST2_VON.iBSFNr = 0
        Me.ST2_VON.iBSMerkmal01 = Nothing
        Me.ST2_VON.iBSMerkmal02 = Nothing
        Me.ST2_VON.iBSPruefStatus = Nothing
        Me.ST2_VON.iBSSMOD_ok = False
        Me.ST2_VON.Location = New System.Drawing.Point(227, 16)
        Me.ST2_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_VON.MaxLength = 3
        Me.ST2_VON.Name = "ST2_VON"
        Me.ST2_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST2_VON.TabIndex = 103
        '
        'ST3_VON
        '
        Me.ST3_VON.AutoSize = False
        Me.ST3_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST3_VON.iBSAutoSelect = False
        Me.ST3_VON.iBSFNr = 0
        Me.ST3_VON.iBSMerkmal01 = Nothing
        Me.ST3_VON.iBSMerkmal02 = Nothing
        Me.ST3_VON.iBSPruefStatus = Nothing
        Me.ST3_VON.iBSSMOD_ok = False
        Me.ST3_VON.Location = New System.Drawing.Point(187, 16)
        Me.ST3_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_VON.MaxLength = 3
        Me.ST3_VON.Name = "ST3_VON"
        Me.ST3_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST3_VON.TabIndex = 102
        '
        'ST4_VON
        '
        Me.ST4_VON.AutoSize = False
        Me.ST4_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST4_VON.iBSAutoSelect = False
        Me.ST4_VON.iBSFNr = 0
        Me.ST4_VON.iBSMerkmal01 = Nothing
        Me.ST4_VON.iBSMerkmal02 = Nothing
        Me.ST4_VON.iBSPruefStatus = Nothing
        Me.ST4_VON.iBSSMOD_ok = False
        Me.ST4_VON.Location = New System.Drawing.Point(147, 16)
        Me.ST4_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_VON.MaxLength = 3
        Me.ST4_VON.Name = "ST4_VON"
        Me.ST4_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST4_VON.TabIndex = 101
        '
        'ST5_VON
        '
        Me.ST5_VON.AutoSize = False
        Me.ST5_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST5_VON.iBSAutoSelect = False
        Me.ST5_VON.iBSFNr = 0
        Me.ST5_VON.iBSMerkmal01 = Nothing
        Me.ST5_VON.iBSMerkmal02 = Nothing
        Me.ST5_VON.iBSPruefStatus = Nothing
        Me.ST5_VON.iBSSMOD_ok = False
        Me.ST5_VON.Location = New System.Drawing.Point(107, 16)
        Me.ST5_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_VON.MaxLength = 3
        Me.ST5_VON.Name = "ST5_VON"
        Me.ST5_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST5_VON.TabIndex = 100
        '
        'OZ_Label
        '
        Me.OZ_Label.iBSMerkmal01 = Nothing
        Me.OZ_Label.iBSMerkmal02 = Nothing
        Me.OZ_Label.Location = New System.Drawing.Point(17, 16)
        Me.OZ_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OZ_Label.Name = "OZ_Label"
        Me.OZ_Label.Size = New System.Drawing.Size(57, 25)
        Me.OZ_Label.TabIndex = 274
        Me.OZ_Label.Text = "OZ Von"
        Me.OZ_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Appearance73.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance73
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance74.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance74.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance74.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
        Appearance74.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance74
        Appearance75.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance75
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance76.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance76.BackColor2 = System.Drawing.SystemColors.Control
        Appearance76.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance76.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance76
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Appearance77.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance77
        Appearance78.BackColor = System.Drawing.SystemColors.Highlight
        Appearance78.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance78
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance79
        Appearance80.BorderColor = System.Drawing.Color.Silver
        Appearance80.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance80
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance81.BackColor = System.Drawing.SystemColors.Control
        Appearance81.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance81.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance81.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance81.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance81
        Appearance82.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance82
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance83.BackColor = System.Drawing.SystemColors.Window
        Appearance83.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance83
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance84.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance84
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(0, 0)
        Me.DRANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(1000, 383)
        Me.DRANZ.TabIndex = 263
        '
        'GB_EIN
        '
        Me.GB_EIN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_EIN.Controls.Add(Me.CB_EFB1A)
        Me.GB_EIN.Controls.Add(Me.A_PROJEKT)
        Me.GB_EIN.iBSHilfe_Einsprung = Nothing
        Me.GB_EIN.iBSMerkmal01 = Nothing
        Me.GB_EIN.iBSMerkmal02 = Nothing
        Me.GB_EIN.Location = New System.Drawing.Point(12, 70)
        Me.GB_EIN.Margin = New System.Windows.Forms.Padding(4)
        Me.GB_EIN.Name = "GB_EIN"
        Me.GB_EIN.Size = New System.Drawing.Size(1244, 55)
        Me.GB_EIN.TabIndex = 262
        '
        'CB_EFB1A
        '
        Me.CB_EFB1A.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EFB1A.iBSMerkmal01 = Nothing
        Me.CB_EFB1A.iBSMerkmal02 = Nothing
        Me.CB_EFB1A.Location = New System.Drawing.Point(1082, 15)
        Me.CB_EFB1A.Name = "CB_EFB1A"
        Me.CB_EFB1A.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EFB1A.Size = New System.Drawing.Size(150, 25)
        Me.CB_EFB1A.TabIndex = 479
        Me.CB_EFB1A.Text = "Abgleich EFB 1a"
        UltraToolTipInfo21.ToolTipText = "Aktiviert: Die Projektsummen werden mit dem EFB 1a Endsummenblatt abgeglichen!"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EFB1A, UltraToolTipInfo21)
        Me.CB_EFB1A.UseVisualStyleBackColor = True
        '
        'A_PROJEKT
        '
        Me.A_PROJEKT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance85.BackColor = System.Drawing.Color.White
        Appearance85.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.A_PROJEKT.Appearance = Appearance85
        Me.A_PROJEKT.AutoSize = False
        Me.A_PROJEKT.BackColor = System.Drawing.Color.White
        Me.A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.A_PROJEKT.iBSAutoSelect = False
        Me.A_PROJEKT.iBSFNr = 0
        Me.A_PROJEKT.iBSMerkmal01 = Nothing
        Me.A_PROJEKT.iBSMerkmal02 = Nothing
        Me.A_PROJEKT.iBSPruefStatus = Nothing
        Me.A_PROJEKT.iBSSMOD_ok = False
        Me.A_PROJEKT.Location = New System.Drawing.Point(7, 15)
        Me.A_PROJEKT.Margin = New System.Windows.Forms.Padding(4)
        Me.A_PROJEKT.Name = "A_PROJEKT"
        Me.A_PROJEKT.ReadOnly = True
        Me.A_PROJEKT.Size = New System.Drawing.Size(1075, 25)
        Me.A_PROJEKT.TabIndex = 275
        Me.A_PROJEKT.Text = " "
        UltraToolTipInfo22.ToolTipText = "Aktuelles Projekt"
        Me.UTOOLTIP.SetUltraToolTip(Me.A_PROJEKT, UltraToolTipInfo22)
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(5, 923)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(223, 25)
        Me.UPB.TabIndex = 302
        Me.UPB.Text = "[Formatted]"
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(907, 923)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(120, 25)
        Me.F7.TabIndex = 304
        Me.F7.Text = "F7: Ende"
        Me.F7.UseVisualStyleBackColor = True
        '
        'F11
        '
        Me.F11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F11.Location = New System.Drawing.Point(1147, 923)
        Me.F11.Name = "F11"
        Me.F11.Size = New System.Drawing.Size(120, 25)
        Me.F11.TabIndex = 305
        Me.F11.Text = "F11: Drucken"
        Me.F11.UseVisualStyleBackColor = True
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(1027, 923)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(120, 25)
        Me.F8.TabIndex = 306
        Me.F8.Text = "F8: OK"
        Me.F8.UseVisualStyleBackColor = True
        '
        'CB_EKT
        '
        Me.CB_EKT.iBSMerkmal01 = Nothing
        Me.CB_EKT.iBSMerkmal02 = Nothing
        Me.CB_EKT.Location = New System.Drawing.Point(272, 148)
        Me.CB_EKT.Name = "CB_EKT"
        Me.CB_EKT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EKT.Size = New System.Drawing.Size(190, 25)
        Me.CB_EKT.TabIndex = 488
        Me.CB_EKT.Text = "EKT mit '#' nicht drucken"
        Me.CB_EKT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo23.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> <br/>EKT's, bei denen " & _
            "in der Bezeichnung das Zeichen <span style=""text-decoration:underline;"">#</span> v" & _
            "orhanden ist, werden nicht gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EKT, UltraToolTipInfo23)
        Me.CB_EKT.UseVisualStyleBackColor = True
        '
        'KABUR255
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1272, 984)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.F11)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.DRANZ_PANEL)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.MenuStrip2)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.GB_EIN)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MinimizeBox = False
        Me.Name = "KABUR255"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABUR255 - Urkalkulation"
        Me.Controls.SetChildIndex(Me.GB_EIN, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.MenuStrip2, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.DRANZ_PANEL, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F11, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.DRANZ_PANEL.ResumeLayout(False)
        Me.DRANZ_PANEL.PerformLayout()
        Me.SPLITTER_HOR.Panel1.ResumeLayout(False)
        Me.SPLITTER_HOR.Panel2.ResumeLayout(False)
        CType(Me.SPLITTER_HOR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_HOR.ResumeLayout(False)
        CType(Me.ZFANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_BIE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PANEL_VOR.ResumeLayout(False)
        Me.GB_VOR.ResumeLayout(False)
        CType(Me.NACHLASS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IND_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IND_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SB_NRBIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SB_NRVON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.POS_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST1_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST2_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST3_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST4_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST5_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.POS_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST1_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST2_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST3_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST4_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ST5_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GB_EIN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_EIN.ResumeLayout(False)
        CType(Me.A_PROJEKT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
