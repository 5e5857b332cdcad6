Imports iBS = CYLARIA.ENTW.iBS

Partial Class KAL280
    Inherits iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2753 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2754 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Das Anschreiben wird gedruckt (gilt nur für das Auftrags-LV!).", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2759 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ab dieser Nachtragsnummer werden die Positionen gedruckt", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2751 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2760 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nachlaß in %, z.B. -3 [Nur für Auftrags LV!]]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2762 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der Pfadname für den zusätzlichen Mailanhang löschen.", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2756 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Beim Markieren eines Gewerkes werden die dort vorhandenen Bieter in die Bieterliste übertragen.", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2768 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Zusätzlicher Anhang z.B. AGB's zur Ausschreibung.", Infragistics.Win.ToolTipImage.Info, "eMail", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2769 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt werden.", Infragistics.Win.ToolTipImage.Info, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2765 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Drucken Auftrags-LV für den eingestellten Bieter", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2771 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Es wird eine Blankoausschreibung gedruckt, die gewählten Bieter werden in der Bieterli" &
        "ste gespeichert und auf einer eigenen Seite ausgegeben", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2767 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anschreiben für eMail verwalten.", Infragistics.Win.ToolTipImage.Info, "eMail", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2757 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abgabedatum", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2773 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Einzelnen oder mehrere Bieter auswählen", Infragistics.Win.ToolTipImage.Info, "Bieter", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2775 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Obergruppe zur Auswahl einer automatischen Bieterliste", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2778 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enbdetext entfernen", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2779 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anfangstext entfernen", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2781 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bieterliste löschen", Infragistics.Win.ToolTipImage.Info, "Bieterliste", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2782 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aufrufen der Adressverwaltung um einen neuen Bieter hinzufügen [Bieter entfernen: Z" &
        "eile markieren-->Entf]", Infragistics.Win.ToolTipImage.Info, "Adressverwaltung", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2770 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Alle Bieter markieren oder demarkieren", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2774 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Alle Gewerke markieren oder demarkieren", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2763 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Bei der Ausgabe mehrerer Gewerke wird jedes Gewerk in einer eigenen PDF " &
        "Datei gespeichert.", Infragistics.Win.ToolTipImage.Info, "Ausgabe", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2764 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird  in diesem Pfadnamenspeicherort gespeichert.", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2761 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben.", Infragistics.Win.ToolTipImage.Info, "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2758 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2755 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Ausgabe erfolgt in Excel.", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2752 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. ", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2766 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2772 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2783 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Das Angebot wird als eMailanhang verschickt [PDF!]", Infragistics.Win.ToolTipImage.Info, "eMail", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2787 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Textbaustein suchen/holen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2790 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Textbaustein suchen/holen", Infragistics.Win.ToolTipImage.Info, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2791 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der hier eingegebene Text kann in die Druckvorlage übernommen werden.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2776 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Drucken der Ausschreibung für die angezeigten oder eingegebenen Bieter [Keine Bieter" &
        "angabe=Blankoausschreibung!]", Infragistics.Win.ToolTipImage.Info, "Drucken", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL280))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.H_UZEI = New iBS.iBSuTextEditor()
        Me.H_AUSF = New iBS.iBSuTextEditor()
        Me.H_ART = New iBS.iBSuTextEditor()
        Me.H_ASTICH = New iBS.iBSuTextEditor()
        Me.H_ESTICH = New iBS.iBSuTextEditor()
        Me.BIETER = New iBS.iBSuTextEditor()
        Me.VERGABEART = New iBS.iBSuTextEditor()
        Me.ANLAGEN = New iBS.iBSuTextEditor()
        Me.KOMMENTAR = New iBS.iBSuTextEditor()
        Me.START_GE = New iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GOANZ = New iBS.iBSuGrid()
        Me.CB_ST = New iBS.iBSCheckBox()
        Me.CB_ANSCH = New iBS.iBSCheckBox()
        Me.IBSLabel2 = New iBS.iBSLabel()
        Me.SB_NRVON = New System.Windows.Forms.NumericUpDown()
        Me.LB_KOMMENTAR = New iBS.iBSLabel()
        Me.LB_ANLAGEN = New iBS.iBSLabel()
        Me.LB_VERGABEART = New iBS.iBSLabel()
        Me.CB_VB = New iBS.iBSCheckBox()
        Me.BI_NL = New iBS.iBSuTextEditor()
        Me.B_LMA = New iBS.iBSButton()
        Me.CB_GW_BIE = New iBS.iBSCheckBox()
        Me.B_AM = New iBS.iBSButton()
        Me.LB_Drucker = New iBS.iBSLabel()
        Me.DD_DRU = New System.Windows.Forms.ComboBox()
        Me.CB_AUFTRAG = New iBS.iBSCheckBox()
        Me.CB_BLANKO = New iBS.iBSCheckBox()
        Me.B_EM = New iBS.iBSButton()
        Me.RichTextBox = New System.Windows.Forms.RichTextBox()
        Me.AB_DATUM = New iBS.iBSuDateTimeEditor()
        Me.IBSLabel9 = New iBS.iBSLabel()
        Me.IBSuGroupBox7 = New iBS.iBSuGroupBox()
        Me.IBSuGroupBox8 = New iBS.iBSuGroupBox()
        Me.IBSuGroupBox9 = New iBS.iBSuGroupBox()
        Me.IBSuGroupBox4 = New iBS.iBSuGroupBox()
        Me.IBSuGroupBox5 = New iBS.iBSuGroupBox()
        Me.IBSuGroupBox6 = New iBS.iBSuGroupBox()
        Me.B_BMA = New iBS.iBSButton()
        Me.H_ETXNR = New iBS.iBSuTextEditor()
        Me.H_ATXNR = New iBS.iBSuTextEditor()
        Me.DD_OGR = New iBS.iBSuCombo()
        Me.B_ELOE = New iBS.iBSButton()
        Me.B_ALOE = New iBS.iBSButton()
        Me.UGANZ = New iBS.iBSuGrid()
        Me.B_LOE = New iBS.iBSButton()
        Me.B_BIETER = New iBS.iBSButton()
        Me.B_BI = New iBS.iBSButton()
        Me.B_GW = New iBS.iBSButton()
        Me.BIANZ = New iBS.iBSuGrid()
        Me.LB_Bieter = New iBS.iBSLabel()
        Me.IBSLabel4 = New iBS.iBSLabel()
        Me.IBSLabel3 = New iBS.iBSLabel()
        Me.IBSLabel1 = New iBS.iBSLabel()
        Me.GWANZ = New iBS.iBSuGrid()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CB_PDF_1 = New iBS.iBSCheckBox()
        Me.CB_PFAD = New iBS.iBSCheckBox()
        Me.CB_DRW = New iBS.iBSCheckBox()
        Me.BA_ANZ = New iBS.iBSuTextEditor()
        Me.CB_VOR = New iBS.iBSCheckBox()
        Me.CB_EXL = New iBS.iBSCheckBox()
        Me.CB_PDF = New iBS.iBSCheckBox()
        Me.CB_DRD = New iBS.iBSCheckBox()
        Me.CB_BA = New iBS.iBSCheckBox()
        Me.CB_EM = New iBS.iBSCheckBox()
        Me.IBSLabel13 = New iBS.iBSLabel()
        Me.H_DATUM = New iBS.iBSuDateTimeEditor()
        Me.IBSuGroupBox3 = New iBS.iBSuGroupBox()
        Me.IBSuGroupBox1 = New iBS.iBSuGroupBox()
        Me.IBSuGroupBox2 = New iBS.iBSuGroupBox()
        Me.IBSLabel11 = New iBS.iBSLabel()
        Me.IBSLabel7 = New iBS.iBSLabel()
        Me.B_ENDE = New iBS.iBSButton()
        Me.IBSLabel6 = New iBS.iBSLabel()
        Me.B_ANFANG = New iBS.iBSButton()
        Me.IBSLabel5 = New iBS.iBSLabel()
        Me.CB_KT = New iBS.iBSCheckBox()
        Me.RTB = New System.Windows.Forms.RichTextBox()
        Me.CB_LT = New iBS.iBSCheckBox()
        Me.LB_Druckvorlagen = New iBS.iBSLabel()
        Me.DRUVOR_KOM = New iBS.iBSuTextEditor()
        Me.DD_DV = New iBS.iBSuCombo()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.F8 = New iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.ProgrammeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KASTX009 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KASGW006 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KABSP111 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_CENTER = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_MTEXTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tst_Textposition = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator56 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_KEISEI = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_GW_VOR = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_BIEBA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OUTLOOK = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NEUE_SEITE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_HSTU = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_JSTU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_KSTU = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator77 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_INFO_I = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator78 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Valnolio = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator79 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Miberen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_I_Fenrivia = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator80 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_I_Beck = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator81 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_UM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsb_WORDPAD = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.F7 = New iBS.iBSButton()
        Me.F5 = New iBS.iBSButton()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_UZEI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_AUSF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ASTICH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ESTICH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BIETER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VERGABEART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ANLAGEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KOMMENTAR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.GOANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SB_NRVON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BI_NL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AB_DATUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox7.SuspendLayout()
        CType(Me.IBSuGroupBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox8.SuspendLayout()
        CType(Me.IBSuGroupBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox4.SuspendLayout()
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox5.SuspendLayout()
        CType(Me.IBSuGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ETXNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_ATXNR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_OGR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UGANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BIANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GWANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.BA_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox3.SuspendLayout()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox1.SuspendLayout()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'H_UZEI
        '
        Me.H_UZEI.AutoSize = False
        Me.H_UZEI.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_UZEI.iBSAutoSelect = False
        Me.H_UZEI.iBSFNr = 0
        Me.H_UZEI.iBSMerkmal01 = Nothing
        Me.H_UZEI.iBSMerkmal02 = Nothing
        Me.H_UZEI.iBSPruefStatus = Nothing
        Me.H_UZEI.iBSSMOD_ok = False
        Me.H_UZEI.Location = New System.Drawing.Point(139, 429)
        Me.H_UZEI.Margin = New System.Windows.Forms.Padding(4)
        Me.H_UZEI.MaxLength = 255
        Me.H_UZEI.Name = "H_UZEI"
        Me.H_UZEI.Size = New System.Drawing.Size(342, 25)
        Me.H_UZEI.TabIndex = 28
        Me.tipFTaste.SetToolTip(Me.H_UZEI, "'Unser Zeichen' für den Ausdruck auf dem Angebot, z.B. Fr/Ma.")
        '
        'H_AUSF
        '
        Me.H_AUSF.AutoSize = False
        Me.H_AUSF.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_AUSF.iBSAutoSelect = False
        Me.H_AUSF.iBSFNr = 0
        Me.H_AUSF.iBSMerkmal01 = Nothing
        Me.H_AUSF.iBSMerkmal02 = Nothing
        Me.H_AUSF.iBSPruefStatus = Nothing
        Me.H_AUSF.iBSSMOD_ok = False
        Me.H_AUSF.Location = New System.Drawing.Point(139, 454)
        Me.H_AUSF.Margin = New System.Windows.Forms.Padding(4)
        Me.H_AUSF.MaxLength = 255
        Me.H_AUSF.Name = "H_AUSF"
        Me.H_AUSF.Size = New System.Drawing.Size(342, 25)
        Me.H_AUSF.TabIndex = 29
        Me.tipFTaste.SetToolTip(Me.H_AUSF, "Ausführungszeitraum Von/Bis der Baumassnahme.")
        '
        'H_ART
        '
        Me.H_ART.AutoSize = False
        Me.H_ART.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ART.iBSAutoSelect = False
        Me.H_ART.iBSFNr = 0
        Me.H_ART.iBSMerkmal01 = Nothing
        Me.H_ART.iBSMerkmal02 = Nothing
        Me.H_ART.iBSPruefStatus = Nothing
        Me.H_ART.iBSSMOD_ok = False
        Me.H_ART.Location = New System.Drawing.Point(139, 479)
        Me.H_ART.Margin = New System.Windows.Forms.Padding(4)
        Me.H_ART.MaxLength = 255
        Me.H_ART.Name = "H_ART"
        Me.H_ART.Size = New System.Drawing.Size(342, 25)
        Me.H_ART.TabIndex = 30
        Me.tipFTaste.SetToolTip(Me.H_ART, "Der hier eingegebene Text wird als Überschrift in der Ausschreibung gedruckt [z.B" &
        ". Ausschreibung...]")
        '
        'H_ASTICH
        '
        Me.H_ASTICH.AutoSize = False
        Me.H_ASTICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ASTICH.iBSAutoSelect = False
        Me.H_ASTICH.iBSFNr = 0
        Me.H_ASTICH.iBSMerkmal01 = Nothing
        Me.H_ASTICH.iBSMerkmal02 = Nothing
        Me.H_ASTICH.iBSPruefStatus = Nothing
        Me.H_ASTICH.iBSSMOD_ok = False
        Me.H_ASTICH.Location = New System.Drawing.Point(139, 542)
        Me.H_ASTICH.Margin = New System.Windows.Forms.Padding(4)
        Me.H_ASTICH.MaxLength = 80
        Me.H_ASTICH.Name = "H_ASTICH"
        Me.H_ASTICH.ReadOnly = True
        Me.H_ASTICH.Size = New System.Drawing.Size(288, 25)
        Me.H_ASTICH.TabIndex = 40
        Me.tipFTaste.SetToolTip(Me.H_ASTICH, "Textbaustein für Ausschreibunganfang z.B. Vorbemerkungen")
        '
        'H_ESTICH
        '
        Me.H_ESTICH.AutoSize = False
        Me.H_ESTICH.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ESTICH.iBSAutoSelect = False
        Me.H_ESTICH.iBSFNr = 0
        Me.H_ESTICH.iBSMerkmal01 = Nothing
        Me.H_ESTICH.iBSMerkmal02 = Nothing
        Me.H_ESTICH.iBSPruefStatus = Nothing
        Me.H_ESTICH.iBSSMOD_ok = False
        Me.H_ESTICH.Location = New System.Drawing.Point(139, 567)
        Me.H_ESTICH.Margin = New System.Windows.Forms.Padding(4)
        Me.H_ESTICH.MaxLength = 80
        Me.H_ESTICH.Name = "H_ESTICH"
        Me.H_ESTICH.ReadOnly = True
        Me.H_ESTICH.Size = New System.Drawing.Size(288, 25)
        Me.H_ESTICH.TabIndex = 42
        Me.tipFTaste.SetToolTip(Me.H_ESTICH, "Textbaustein für Ausschreibungende z.B. Schlußtexte")
        '
        'BIETER
        '
        Me.BIETER.AutoSize = False
        Me.BIETER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BIETER.iBSAutoSelect = False
        Me.BIETER.iBSFNr = 0
        Me.BIETER.iBSMerkmal01 = Nothing
        Me.BIETER.iBSMerkmal02 = Nothing
        Me.BIETER.iBSPruefStatus = Nothing
        Me.BIETER.iBSSMOD_ok = False
        Me.BIETER.Location = New System.Drawing.Point(506, 343)
        Me.BIETER.Margin = New System.Windows.Forms.Padding(4)
        Me.BIETER.MaxLength = 32500
        Me.BIETER.Multiline = True
        Me.BIETER.Name = "BIETER"
        Me.BIETER.Size = New System.Drawing.Size(477, 80)
        Me.BIETER.TabIndex = 453
        Me.tipFTaste.SetToolTip(Me.BIETER, "Bieteradresse ggf. manuell eingeben oder über Adressverzeichnis")
        '
        'VERGABEART
        '
        Me.VERGABEART.AutoSize = False
        Me.VERGABEART.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VERGABEART.iBSAutoSelect = False
        Me.VERGABEART.iBSFNr = 0
        Me.VERGABEART.iBSMerkmal01 = Nothing
        Me.VERGABEART.iBSMerkmal02 = Nothing
        Me.VERGABEART.iBSPruefStatus = Nothing
        Me.VERGABEART.iBSSMOD_ok = False
        Me.VERGABEART.Location = New System.Drawing.Point(608, 429)
        Me.VERGABEART.Margin = New System.Windows.Forms.Padding(4)
        Me.VERGABEART.MaxLength = 255
        Me.VERGABEART.Name = "VERGABEART"
        Me.VERGABEART.Size = New System.Drawing.Size(375, 25)
        Me.VERGABEART.TabIndex = 31
        Me.tipFTaste.SetToolTip(Me.VERGABEART, "Art der Vergabe z.B. Öffentlich..." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'ANLAGEN
        '
        Me.ANLAGEN.AutoSize = False
        Me.ANLAGEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ANLAGEN.iBSAutoSelect = False
        Me.ANLAGEN.iBSFNr = 0
        Me.ANLAGEN.iBSMerkmal01 = Nothing
        Me.ANLAGEN.iBSMerkmal02 = Nothing
        Me.ANLAGEN.iBSPruefStatus = Nothing
        Me.ANLAGEN.iBSSMOD_ok = False
        Me.ANLAGEN.Location = New System.Drawing.Point(608, 454)
        Me.ANLAGEN.Margin = New System.Windows.Forms.Padding(4)
        Me.ANLAGEN.MaxLength = 255
        Me.ANLAGEN.Name = "ANLAGEN"
        Me.ANLAGEN.Size = New System.Drawing.Size(375, 25)
        Me.ANLAGEN.TabIndex = 32
        Me.tipFTaste.SetToolTip(Me.ANLAGEN, "z.B Liste der beigefügten Anlagen, Pläne etc.")
        '
        'KOMMENTAR
        '
        Me.KOMMENTAR.AutoSize = False
        Me.KOMMENTAR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KOMMENTAR.iBSAutoSelect = False
        Me.KOMMENTAR.iBSFNr = 0
        Me.KOMMENTAR.iBSMerkmal01 = Nothing
        Me.KOMMENTAR.iBSMerkmal02 = Nothing
        Me.KOMMENTAR.iBSPruefStatus = Nothing
        Me.KOMMENTAR.iBSSMOD_ok = False
        Me.KOMMENTAR.Location = New System.Drawing.Point(608, 479)
        Me.KOMMENTAR.Margin = New System.Windows.Forms.Padding(4)
        Me.KOMMENTAR.MaxLength = 255
        Me.KOMMENTAR.Name = "KOMMENTAR"
        Me.KOMMENTAR.Size = New System.Drawing.Size(375, 25)
        Me.KOMMENTAR.TabIndex = 33
        Me.tipFTaste.SetToolTip(Me.KOMMENTAR, "Belieibiger Kommentar .")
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
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GOANZ)
        Me.Panel1.Controls.Add(Me.CB_ST)
        Me.Panel1.Controls.Add(Me.CB_ANSCH)
        Me.Panel1.Controls.Add(Me.IBSLabel2)
        Me.Panel1.Controls.Add(Me.SB_NRVON)
        Me.Panel1.Controls.Add(Me.LB_KOMMENTAR)
        Me.Panel1.Controls.Add(Me.KOMMENTAR)
        Me.Panel1.Controls.Add(Me.LB_ANLAGEN)
        Me.Panel1.Controls.Add(Me.ANLAGEN)
        Me.Panel1.Controls.Add(Me.LB_VERGABEART)
        Me.Panel1.Controls.Add(Me.VERGABEART)
        Me.Panel1.Controls.Add(Me.CB_VB)
        Me.Panel1.Controls.Add(Me.BI_NL)
        Me.Panel1.Controls.Add(Me.B_LMA)
        Me.Panel1.Controls.Add(Me.CB_GW_BIE)
        Me.Panel1.Controls.Add(Me.B_AM)
        Me.Panel1.Controls.Add(Me.LB_Drucker)
        Me.Panel1.Controls.Add(Me.DD_DRU)
        Me.Panel1.Controls.Add(Me.CB_AUFTRAG)
        Me.Panel1.Controls.Add(Me.CB_BLANKO)
        Me.Panel1.Controls.Add(Me.B_EM)
        Me.Panel1.Controls.Add(Me.RichTextBox)
        Me.Panel1.Controls.Add(Me.AB_DATUM)
        Me.Panel1.Controls.Add(Me.IBSLabel9)
        Me.Panel1.Controls.Add(Me.BIETER)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox7)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox4)
        Me.Panel1.Controls.Add(Me.B_BMA)
        Me.Panel1.Controls.Add(Me.H_ETXNR)
        Me.Panel1.Controls.Add(Me.H_ATXNR)
        Me.Panel1.Controls.Add(Me.DD_OGR)
        Me.Panel1.Controls.Add(Me.B_ELOE)
        Me.Panel1.Controls.Add(Me.B_ALOE)
        Me.Panel1.Controls.Add(Me.H_ESTICH)
        Me.Panel1.Controls.Add(Me.H_ASTICH)
        Me.Panel1.Controls.Add(Me.UGANZ)
        Me.Panel1.Controls.Add(Me.B_LOE)
        Me.Panel1.Controls.Add(Me.B_BIETER)
        Me.Panel1.Controls.Add(Me.B_BI)
        Me.Panel1.Controls.Add(Me.B_GW)
        Me.Panel1.Controls.Add(Me.BIANZ)
        Me.Panel1.Controls.Add(Me.LB_Bieter)
        Me.Panel1.Controls.Add(Me.IBSLabel4)
        Me.Panel1.Controls.Add(Me.IBSLabel3)
        Me.Panel1.Controls.Add(Me.H_ART)
        Me.Panel1.Controls.Add(Me.IBSLabel1)
        Me.Panel1.Controls.Add(Me.H_AUSF)
        Me.Panel1.Controls.Add(Me.GWANZ)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.CB_EM)
        Me.Panel1.Controls.Add(Me.IBSLabel13)
        Me.Panel1.Controls.Add(Me.H_UZEI)
        Me.Panel1.Controls.Add(Me.H_DATUM)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox3)
        Me.Panel1.Controls.Add(Me.IBSLabel11)
        Me.Panel1.Controls.Add(Me.IBSLabel7)
        Me.Panel1.Controls.Add(Me.B_ENDE)
        Me.Panel1.Controls.Add(Me.IBSLabel6)
        Me.Panel1.Controls.Add(Me.B_ANFANG)
        Me.Panel1.Controls.Add(Me.IBSLabel5)
        Me.Panel1.Controls.Add(Me.CB_KT)
        Me.Panel1.Controls.Add(Me.RTB)
        Me.Panel1.Controls.Add(Me.CB_LT)
        Me.Panel1.Controls.Add(Me.LB_Druckvorlagen)
        Me.Panel1.Controls.Add(Me.DRUVOR_KOM)
        Me.Panel1.Controls.Add(Me.DD_DV)
        Me.Panel1.Location = New System.Drawing.Point(0, 5)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(992, 716)
        Me.Panel1.TabIndex = 263
        '
        'GOANZ
        '
        Me.GOANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.GOANZ.DisplayLayout.Appearance = Appearance27
        Me.GOANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.GOANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance51.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.GOANZ.DisplayLayout.GroupByBox.Appearance = Appearance51
        Appearance76.ForeColor = System.Drawing.SystemColors.GrayText
        Me.GOANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance76
        Me.GOANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance77.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance77.BackColor2 = System.Drawing.SystemColors.Control
        Appearance77.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance77.ForeColor = System.Drawing.SystemColors.GrayText
        Me.GOANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance77
        Me.GOANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.GOANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Appearance79.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GOANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance79
        Appearance82.BackColor = System.Drawing.SystemColors.Highlight
        Appearance82.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GOANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance82
        Me.GOANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.GOANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Me.GOANZ.DisplayLayout.Override.CardAreaAppearance = Appearance2
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Appearance3.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.GOANZ.DisplayLayout.Override.CellAppearance = Appearance3
        Me.GOANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.GOANZ.DisplayLayout.Override.CellPadding = 0
        Appearance4.BackColor = System.Drawing.SystemColors.Control
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.GOANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance4
        Appearance5.TextHAlignAsString = "Left"
        Me.GOANZ.DisplayLayout.Override.HeaderAppearance = Appearance5
        Me.GOANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.GOANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Me.GOANZ.DisplayLayout.Override.RowAppearance = Appearance6
        Me.GOANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GOANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance1
        Me.GOANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.GOANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.GOANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.GOANZ.iBSHilfe_Einsprung = Nothing
        Me.GOANZ.iBSMerkmal01 = Nothing
        Me.GOANZ.iBSMerkmal02 = Nothing
        Me.GOANZ.Location = New System.Drawing.Point(531, 122)
        Me.GOANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.GOANZ.Name = "GOANZ"
        Me.GOANZ.Size = New System.Drawing.Size(270, 116)
        Me.GOANZ.TabIndex = 473
        Me.GOANZ.Text = "IBSuGrid1"
        Me.GOANZ.Visible = False
        '
        'CB_ST
        '
        Me.CB_ST.iBSMerkmal01 = Nothing
        Me.CB_ST.iBSMerkmal02 = Nothing
        Me.CB_ST.Location = New System.Drawing.Point(161, 370)
        Me.CB_ST.Name = "CB_ST"
        Me.CB_ST.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ST.Size = New System.Drawing.Size(95, 25)
        Me.CB_ST.TabIndex = 20
        Me.CB_ST.Text = "Mit Stufen"
        Me.CB_ST.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2753.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> Die Texte der Stufen " &
    "(=Los, Titel...) werden gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ST, UltraToolTipInfo2753)
        Me.CB_ST.UseVisualStyleBackColor = True
        '
        'CB_ANSCH
        '
        Me.CB_ANSCH.iBSMerkmal01 = Nothing
        Me.CB_ANSCH.iBSMerkmal02 = Nothing
        Me.CB_ANSCH.Location = New System.Drawing.Point(408, 344)
        Me.CB_ANSCH.Name = "CB_ANSCH"
        Me.CB_ANSCH.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ANSCH.Size = New System.Drawing.Size(20, 25)
        Me.CB_ANSCH.TabIndex = 23
        Me.CB_ANSCH.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2754.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2754.ToolTipText = "Aktiviert: Das Anschreiben wird gedruckt (gilt nur für das Auftrags-LV!)."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ANSCH, UltraToolTipInfo2754)
        Me.CB_ANSCH.UseVisualStyleBackColor = True
        '
        'IBSLabel2
        '
        Me.IBSLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(298, 370)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(121, 25)
        Me.IBSLabel2.TabIndex = 472
        Me.IBSLabel2.Text = "Nachtrag Nr.:"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SB_NRVON
        '
        Me.SB_NRVON.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SB_NRVON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SB_NRVON.Location = New System.Drawing.Point(433, 373)
        Me.SB_NRVON.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.SB_NRVON.Name = "SB_NRVON"
        Me.SB_NRVON.Size = New System.Drawing.Size(50, 19)
        Me.SB_NRVON.TabIndex = 25
        UltraToolTipInfo2759.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2759.ToolTipText = "Ab dieser Nachtragsnummer werden die Positionen gedruckt"
        Me.UTOOLTIP.SetUltraToolTip(Me.SB_NRVON, UltraToolTipInfo2759)
        '
        'LB_KOMMENTAR
        '
        Me.LB_KOMMENTAR.iBSMerkmal01 = Nothing
        Me.LB_KOMMENTAR.iBSMerkmal02 = Nothing
        Me.LB_KOMMENTAR.Location = New System.Drawing.Point(506, 479)
        Me.LB_KOMMENTAR.Name = "LB_KOMMENTAR"
        Me.LB_KOMMENTAR.Size = New System.Drawing.Size(100, 25)
        Me.LB_KOMMENTAR.TabIndex = 470
        Me.LB_KOMMENTAR.Text = "Kommentar"
        Me.LB_KOMMENTAR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_ANLAGEN
        '
        Me.LB_ANLAGEN.iBSMerkmal01 = Nothing
        Me.LB_ANLAGEN.iBSMerkmal02 = Nothing
        Me.LB_ANLAGEN.Location = New System.Drawing.Point(506, 454)
        Me.LB_ANLAGEN.Name = "LB_ANLAGEN"
        Me.LB_ANLAGEN.Size = New System.Drawing.Size(100, 25)
        Me.LB_ANLAGEN.TabIndex = 468
        Me.LB_ANLAGEN.Text = "Anlagen"
        Me.LB_ANLAGEN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_VERGABEART
        '
        Me.LB_VERGABEART.iBSMerkmal01 = Nothing
        Me.LB_VERGABEART.iBSMerkmal02 = Nothing
        Me.LB_VERGABEART.Location = New System.Drawing.Point(506, 429)
        Me.LB_VERGABEART.Name = "LB_VERGABEART"
        Me.LB_VERGABEART.Size = New System.Drawing.Size(100, 25)
        Me.LB_VERGABEART.TabIndex = 466
        Me.LB_VERGABEART.Text = "Vergabeart"
        Me.LB_VERGABEART.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_VB
        '
        Me.CB_VB.iBSMerkmal01 = Nothing
        Me.CB_VB.iBSMerkmal02 = Nothing
        Me.CB_VB.Location = New System.Drawing.Point(6, 370)
        Me.CB_VB.Name = "CB_VB"
        Me.CB_VB.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_VB.Size = New System.Drawing.Size(150, 25)
        Me.CB_VB.TabIndex = 19
        Me.CB_VB.Text = "Vorbemerkungen"
        Me.CB_VB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2751.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span> Vorhandene&edsp;&edsp" &
    ";Vorbemerkungen [Positionsverwaltung, Index=1] werden gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VB, UltraToolTipInfo2751)
        Me.CB_VB.UseVisualStyleBackColor = True
        '
        'BI_NL
        '
        Me.BI_NL.AutoSize = False
        Me.BI_NL.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BI_NL.iBSAutoSelect = False
        Me.BI_NL.iBSFNr = 0
        Me.BI_NL.iBSMerkmal01 = Nothing
        Me.BI_NL.iBSMerkmal02 = Nothing
        Me.BI_NL.iBSPruefStatus = Nothing
        Me.BI_NL.iBSSMOD_ok = False
        Me.BI_NL.Location = New System.Drawing.Point(433, 345)
        Me.BI_NL.Margin = New System.Windows.Forms.Padding(4)
        Me.BI_NL.MaxLength = 10
        Me.BI_NL.Name = "BI_NL"
        Me.BI_NL.Size = New System.Drawing.Size(50, 25)
        Me.BI_NL.TabIndex = 24
        UltraToolTipInfo2760.ToolTipText = "Nachlaß in %, z.B. -3 [Nur für Auftrags LV!]]"
        Me.UTOOLTIP.SetUltraToolTip(Me.BI_NL, UltraToolTipInfo2760)
        '
        'B_LMA
        '
        Me.B_LMA.Image = My.Resources.Resources.del_16
        Me.B_LMA.Location = New System.Drawing.Point(908, 318)
        Me.B_LMA.Margin = New System.Windows.Forms.Padding(4)
        Me.B_LMA.Name = "B_LMA"
        Me.B_LMA.Size = New System.Drawing.Size(26, 25)
        Me.B_LMA.TabIndex = 464
        UltraToolTipInfo2762.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2762.ToolTipText = "Der Pfadname für den zusätzlichen Mailanhang löschen."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_LMA, UltraToolTipInfo2762)
        Me.B_LMA.UseVisualStyleBackColor = True
        '
        'CB_GW_BIE
        '
        Me.CB_GW_BIE.iBSMerkmal01 = Nothing
        Me.CB_GW_BIE.iBSMerkmal02 = Nothing
        Me.CB_GW_BIE.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.CB_GW_BIE.Location = New System.Drawing.Point(316, 51)
        Me.CB_GW_BIE.Name = "CB_GW_BIE"
        Me.CB_GW_BIE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_GW_BIE.Size = New System.Drawing.Size(125, 25)
        Me.CB_GW_BIE.TabIndex = 463
        Me.CB_GW_BIE.Text = "Bieterübertrag"
        Me.CB_GW_BIE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2756.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2756.ToolTipText = "Aktiviert: Beim Markieren eines Gewerkes werden die dort vorhandenen Bieter in di" &
    "e Bieterliste übertragen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_GW_BIE, UltraToolTipInfo2756)
        Me.CB_GW_BIE.UseVisualStyleBackColor = True
        '
        'B_AM
        '
        Me.B_AM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_AM.Image = My.Resources.Resources.docs_16
        Me.B_AM.Location = New System.Drawing.Point(882, 318)
        Me.B_AM.Name = "B_AM"
        Me.B_AM.Size = New System.Drawing.Size(26, 25)
        Me.B_AM.TabIndex = 462
        UltraToolTipInfo2768.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2768.ToolTipText = "Zusätzlicher Anhang z.B. AGB's zur Ausschreibung."
        UltraToolTipInfo2768.ToolTipTitle = "eMail"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_AM, UltraToolTipInfo2768)
        Me.B_AM.UseVisualStyleBackColor = True
        '
        'LB_Drucker
        '
        Me.LB_Drucker.iBSMerkmal01 = Nothing
        Me.LB_Drucker.iBSMerkmal02 = Nothing
        Me.LB_Drucker.Location = New System.Drawing.Point(506, 652)
        Me.LB_Drucker.Name = "LB_Drucker"
        Me.LB_Drucker.Size = New System.Drawing.Size(238, 25)
        Me.LB_Drucker.TabIndex = 461
        Me.LB_Drucker.Text = "Drucker"
        Me.LB_Drucker.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'DD_DRU
        '
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(506, 684)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(464, 21)
        Me.DD_DRU.TabIndex = 62
        UltraToolTipInfo2769.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2769.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt w" &
    "erden."
        UltraToolTipInfo2769.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo2769)
        '
        'CB_AUFTRAG
        '
        Me.CB_AUFTRAG.iBSMerkmal01 = Nothing
        Me.CB_AUFTRAG.iBSMerkmal02 = Nothing
        Me.CB_AUFTRAG.Location = New System.Drawing.Point(298, 343)
        Me.CB_AUFTRAG.Name = "CB_AUFTRAG"
        Me.CB_AUFTRAG.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_AUFTRAG.Size = New System.Drawing.Size(110, 27)
        Me.CB_AUFTRAG.TabIndex = 22
        Me.CB_AUFTRAG.Text = "Auftrags-LV"
        Me.CB_AUFTRAG.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2765.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2765.ToolTipText = "Drucken Auftrags-LV für den eingestellten Bieter"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_AUFTRAG, UltraToolTipInfo2765)
        Me.CB_AUFTRAG.UseVisualStyleBackColor = True
        '
        'CB_BLANKO
        '
        Me.CB_BLANKO.iBSMerkmal01 = Nothing
        Me.CB_BLANKO.iBSMerkmal02 = Nothing
        Me.CB_BLANKO.Location = New System.Drawing.Point(298, 316)
        Me.CB_BLANKO.Name = "CB_BLANKO"
        Me.CB_BLANKO.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BLANKO.Size = New System.Drawing.Size(185, 27)
        Me.CB_BLANKO.TabIndex = 21
        Me.CB_BLANKO.Text = "Blankoausschreibung"
        Me.CB_BLANKO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2771.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2771.ToolTipText = "Es wird eine Blankoausschreibung gedruckt, die gewählten Bieter werden in der Bie" &
    "terliste gespeichert und auf einer eigenen Seite ausgegeben"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BLANKO, UltraToolTipInfo2771)
        Me.CB_BLANKO.UseVisualStyleBackColor = True
        '
        'B_EM
        '
        Me.B_EM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_EM.Image = My.Resources.Resources.docs_16
        Me.B_EM.Location = New System.Drawing.Point(841, 318)
        Me.B_EM.Name = "B_EM"
        Me.B_EM.Size = New System.Drawing.Size(26, 25)
        Me.B_EM.TabIndex = 458
        UltraToolTipInfo2767.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2767.ToolTipText = "Anschreiben für eMail verwalten."
        UltraToolTipInfo2767.ToolTipTitle = "eMail"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EM, UltraToolTipInfo2767)
        Me.B_EM.UseVisualStyleBackColor = True
        '
        'RichTextBox
        '
        Me.RichTextBox.Location = New System.Drawing.Point(545, 355)
        Me.RichTextBox.Name = "RichTextBox"
        Me.RichTextBox.Size = New System.Drawing.Size(100, 50)
        Me.RichTextBox.TabIndex = 457
        Me.RichTextBox.Text = ""
        Me.RichTextBox.Visible = False
        '
        'AB_DATUM
        '
        Me.AB_DATUM.AutoFillDate = Infragistics.Win.UltraWinMaskedEdit.AutoFillDate.MonthAndYear
        Me.AB_DATUM.AutoSize = False
        Me.AB_DATUM.DateTime = New Date(2013, 2, 2, 0, 0, 0, 0)
        Me.AB_DATUM.iBSAutoSelect = True
        Me.AB_DATUM.iBSFNr = 0
        Me.AB_DATUM.iBSMerkmal01 = Nothing
        Me.AB_DATUM.iBSMerkmal02 = Nothing
        Me.AB_DATUM.iBSPruefStatus = Nothing
        Me.AB_DATUM.iBSSMOD_ok = False
        Me.AB_DATUM.Location = New System.Drawing.Point(364, 404)
        Me.AB_DATUM.Margin = New System.Windows.Forms.Padding(4)
        Me.AB_DATUM.Name = "AB_DATUM"
        Me.AB_DATUM.Size = New System.Drawing.Size(117, 25)
        Me.AB_DATUM.TabIndex = 27
        UltraToolTipInfo2757.ToolTipText = "Abgabedatum"
        Me.UTOOLTIP.SetUltraToolTip(Me.AB_DATUM, UltraToolTipInfo2757)
        Me.AB_DATUM.Value = New Date(2013, 2, 2, 0, 0, 0, 0)
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(263, 404)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(97, 25)
        Me.IBSLabel9.TabIndex = 456
        Me.IBSLabel9.Text = "Abgabe bis"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSuGroupBox7
        '
        Me.IBSuGroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox7.Controls.Add(Me.IBSuGroupBox8)
        Me.IBSuGroupBox7.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox7.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox7.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox7.Location = New System.Drawing.Point(10, 394)
        Me.IBSuGroupBox7.Name = "IBSuGroupBox7"
        Me.IBSuGroupBox7.Size = New System.Drawing.Size(490, 2)
        Me.IBSuGroupBox7.TabIndex = 452
        '
        'IBSuGroupBox8
        '
        Me.IBSuGroupBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox8.Controls.Add(Me.IBSuGroupBox9)
        Me.IBSuGroupBox8.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox8.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox8.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox8.Location = New System.Drawing.Point(0, 61)
        Me.IBSuGroupBox8.Name = "IBSuGroupBox8"
        Me.IBSuGroupBox8.Size = New System.Drawing.Size(11, 2)
        Me.IBSuGroupBox8.TabIndex = 372
        '
        'IBSuGroupBox9
        '
        Me.IBSuGroupBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox9.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox9.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox9.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox9.Location = New System.Drawing.Point(0, -2)
        Me.IBSuGroupBox9.Name = "IBSuGroupBox9"
        Me.IBSuGroupBox9.Size = New System.Drawing.Size(11, 2)
        Me.IBSuGroupBox9.TabIndex = 373
        '
        'IBSuGroupBox4
        '
        Me.IBSuGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox4.Controls.Add(Me.IBSuGroupBox5)
        Me.IBSuGroupBox4.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox4.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox4.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox4.Location = New System.Drawing.Point(10, 520)
        Me.IBSuGroupBox4.Name = "IBSuGroupBox4"
        Me.IBSuGroupBox4.Size = New System.Drawing.Size(971, 2)
        Me.IBSuGroupBox4.TabIndex = 451
        '
        'IBSuGroupBox5
        '
        Me.IBSuGroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox5.Controls.Add(Me.IBSuGroupBox6)
        Me.IBSuGroupBox5.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox5.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox5.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox5.Location = New System.Drawing.Point(0, 61)
        Me.IBSuGroupBox5.Name = "IBSuGroupBox5"
        Me.IBSuGroupBox5.Size = New System.Drawing.Size(492, 2)
        Me.IBSuGroupBox5.TabIndex = 372
        '
        'IBSuGroupBox6
        '
        Me.IBSuGroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox6.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox6.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox6.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox6.Location = New System.Drawing.Point(0, -2)
        Me.IBSuGroupBox6.Name = "IBSuGroupBox6"
        Me.IBSuGroupBox6.Size = New System.Drawing.Size(492, 2)
        Me.IBSuGroupBox6.TabIndex = 373
        '
        'B_BMA
        '
        Me.B_BMA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_BMA.Image = My.Resources.Resources.down_16
        Me.B_BMA.Location = New System.Drawing.Point(956, 318)
        Me.B_BMA.Name = "B_BMA"
        Me.B_BMA.Size = New System.Drawing.Size(27, 25)
        Me.B_BMA.TabIndex = 450
        UltraToolTipInfo2773.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2773.ToolTipText = "Einzelnen oder mehrere Bieter auswählen"
        UltraToolTipInfo2773.ToolTipTitle = "Bieter"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BMA, UltraToolTipInfo2773)
        Me.B_BMA.UseVisualStyleBackColor = True
        '
        'H_ETXNR
        '
        Me.H_ETXNR.AutoSize = False
        Me.H_ETXNR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ETXNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ETXNR.iBSAutoSelect = False
        Me.H_ETXNR.iBSFNr = 0
        Me.H_ETXNR.iBSMerkmal01 = Nothing
        Me.H_ETXNR.iBSMerkmal02 = Nothing
        Me.H_ETXNR.iBSPruefStatus = Nothing
        Me.H_ETXNR.iBSSMOD_ok = False
        Me.H_ETXNR.Location = New System.Drawing.Point(481, 567)
        Me.H_ETXNR.Margin = New System.Windows.Forms.Padding(4)
        Me.H_ETXNR.MaxLength = 15
        Me.H_ETXNR.Name = "H_ETXNR"
        Me.H_ETXNR.ReadOnly = True
        Me.H_ETXNR.Size = New System.Drawing.Size(98, 25)
        Me.H_ETXNR.TabIndex = 43
        Me.H_ETXNR.TabStop = False
        Me.H_ETXNR.Visible = False
        Me.H_ETXNR.WordWrap = False
        '
        'H_ATXNR
        '
        Me.H_ATXNR.AutoSize = False
        Me.H_ATXNR.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.H_ATXNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_ATXNR.iBSAutoSelect = False
        Me.H_ATXNR.iBSFNr = 0
        Me.H_ATXNR.iBSMerkmal01 = Nothing
        Me.H_ATXNR.iBSMerkmal02 = Nothing
        Me.H_ATXNR.iBSPruefStatus = Nothing
        Me.H_ATXNR.iBSSMOD_ok = False
        Me.H_ATXNR.Location = New System.Drawing.Point(481, 542)
        Me.H_ATXNR.Margin = New System.Windows.Forms.Padding(4)
        Me.H_ATXNR.MaxLength = 15
        Me.H_ATXNR.Name = "H_ATXNR"
        Me.H_ATXNR.ReadOnly = True
        Me.H_ATXNR.Size = New System.Drawing.Size(98, 25)
        Me.H_ATXNR.TabIndex = 41
        Me.H_ATXNR.TabStop = False
        Me.H_ATXNR.Visible = False
        Me.H_ATXNR.WordWrap = False
        '
        'DD_OGR
        '
        Me.DD_OGR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DD_OGR.AutoSize = False
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_OGR.DisplayLayout.Appearance = Appearance13
        Me.DD_OGR.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_OGR.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance37.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance37.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_OGR.DisplayLayout.GroupByBox.Appearance = Appearance37
        Appearance38.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_OGR.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance38
        Me.DD_OGR.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance39.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance39.BackColor2 = System.Drawing.SystemColors.Control
        Appearance39.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_OGR.DisplayLayout.GroupByBox.PromptAppearance = Appearance39
        Me.DD_OGR.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_OGR.DisplayLayout.MaxRowScrollRegions = 1
        Appearance40.BackColor = System.Drawing.SystemColors.Window
        Appearance40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_OGR.DisplayLayout.Override.ActiveCellAppearance = Appearance40
        Appearance41.BackColor = System.Drawing.SystemColors.Highlight
        Appearance41.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_OGR.DisplayLayout.Override.ActiveRowAppearance = Appearance41
        Me.DD_OGR.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_OGR.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Me.DD_OGR.DisplayLayout.Override.CardAreaAppearance = Appearance42
        Appearance43.BorderColor = System.Drawing.Color.Silver
        Appearance43.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_OGR.DisplayLayout.Override.CellAppearance = Appearance43
        Me.DD_OGR.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_OGR.DisplayLayout.Override.CellPadding = 0
        Appearance69.BackColor = System.Drawing.SystemColors.Control
        Appearance69.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance69.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance69.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance69.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_OGR.DisplayLayout.Override.GroupByRowAppearance = Appearance69
        Appearance70.TextHAlignAsString = "Left"
        Me.DD_OGR.DisplayLayout.Override.HeaderAppearance = Appearance70
        Me.DD_OGR.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_OGR.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Appearance45.BorderColor = System.Drawing.Color.Silver
        Me.DD_OGR.DisplayLayout.Override.RowAppearance = Appearance45
        Me.DD_OGR.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance46.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_OGR.DisplayLayout.Override.TemplateAddRowAppearance = Appearance46
        Me.DD_OGR.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_OGR.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_OGR.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_OGR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_OGR.iBSMerkmal01 = Nothing
        Me.DD_OGR.iBSMerkmal02 = Nothing
        Me.DD_OGR.Location = New System.Drawing.Point(394, 651)
        Me.DD_OGR.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_OGR.Name = "DD_OGR"
        Me.DD_OGR.Size = New System.Drawing.Size(99, 25)
        Me.DD_OGR.TabIndex = 430
        UltraToolTipInfo2775.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2775.ToolTipText = "Obergruppe zur Auswahl einer automatischen Bieterliste"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_OGR, UltraToolTipInfo2775)
        Me.DD_OGR.Visible = False
        '
        'B_ELOE
        '
        Me.B_ELOE.Image = My.Resources.Resources.del_16
        Me.B_ELOE.Location = New System.Drawing.Point(454, 567)
        Me.B_ELOE.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ELOE.Name = "B_ELOE"
        Me.B_ELOE.Size = New System.Drawing.Size(27, 25)
        Me.B_ELOE.TabIndex = 447
        UltraToolTipInfo2778.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2778.ToolTipText = "Enbdetext entfernen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ELOE, UltraToolTipInfo2778)
        Me.B_ELOE.UseVisualStyleBackColor = True
        '
        'B_ALOE
        '
        Me.B_ALOE.Image = My.Resources.Resources.del_16
        Me.B_ALOE.Location = New System.Drawing.Point(454, 542)
        Me.B_ALOE.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ALOE.Name = "B_ALOE"
        Me.B_ALOE.Size = New System.Drawing.Size(27, 25)
        Me.B_ALOE.TabIndex = 446
        UltraToolTipInfo2779.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2779.ToolTipText = "Anfangstext entfernen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ALOE, UltraToolTipInfo2779)
        Me.B_ALOE.UseVisualStyleBackColor = True
        '
        'UGANZ
        '
        Me.UGANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.UGANZ.DisplayLayout.Appearance = Appearance47
        Me.UGANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.UGANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.UGANZ.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance26.ForeColor = System.Drawing.SystemColors.GrayText
        Me.UGANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance26
        Me.UGANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance55.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance55.BackColor2 = System.Drawing.SystemColors.Control
        Appearance55.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance55.ForeColor = System.Drawing.SystemColors.GrayText
        Me.UGANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance55
        Me.UGANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.UGANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Appearance56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UGANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance56
        Appearance57.BackColor = System.Drawing.SystemColors.Highlight
        Appearance57.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.UGANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance57
        Me.UGANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.UGANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance58.BackColor = System.Drawing.SystemColors.Window
        Me.UGANZ.DisplayLayout.Override.CardAreaAppearance = Appearance58
        Appearance59.BorderColor = System.Drawing.Color.Silver
        Appearance59.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.UGANZ.DisplayLayout.Override.CellAppearance = Appearance59
        Me.UGANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.UGANZ.DisplayLayout.Override.CellPadding = 0
        Appearance60.BackColor = System.Drawing.SystemColors.Control
        Appearance60.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance60.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance60.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance60.BorderColor = System.Drawing.SystemColors.Window
        Me.UGANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance60
        Appearance61.TextHAlignAsString = "Left"
        Me.UGANZ.DisplayLayout.Override.HeaderAppearance = Appearance61
        Me.UGANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.UGANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance62.BackColor = System.Drawing.SystemColors.Window
        Appearance62.BorderColor = System.Drawing.Color.Silver
        Me.UGANZ.DisplayLayout.Override.RowAppearance = Appearance62
        Me.UGANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance63.BackColor = System.Drawing.SystemColors.ControlLight
        Me.UGANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance63
        Me.UGANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.UGANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.UGANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.UGANZ.iBSHilfe_Einsprung = Nothing
        Me.UGANZ.iBSMerkmal01 = Nothing
        Me.UGANZ.iBSMerkmal02 = Nothing
        Me.UGANZ.Location = New System.Drawing.Point(785, 515)
        Me.UGANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.UGANZ.Name = "UGANZ"
        Me.UGANZ.Size = New System.Drawing.Size(181, 77)
        Me.UGANZ.TabIndex = 443
        Me.UGANZ.Text = "IBSuGrid1"
        '
        'B_LOE
        '
        Me.B_LOE.Image = My.Resources.Resources.del_16
        Me.B_LOE.Location = New System.Drawing.Point(906, 51)
        Me.B_LOE.Margin = New System.Windows.Forms.Padding(4)
        Me.B_LOE.Name = "B_LOE"
        Me.B_LOE.Size = New System.Drawing.Size(36, 25)
        Me.B_LOE.TabIndex = 437
        UltraToolTipInfo2781.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2781.ToolTipText = "Bieterliste löschen"
        UltraToolTipInfo2781.ToolTipTitle = "Bieterliste"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_LOE, UltraToolTipInfo2781)
        Me.B_LOE.UseVisualStyleBackColor = True
        '
        'B_BIETER
        '
        Me.B_BIETER.Image = CType(resources.GetObject("B_BIETER.Image"), System.Drawing.Image)
        Me.B_BIETER.Location = New System.Drawing.Point(506, 51)
        Me.B_BIETER.Margin = New System.Windows.Forms.Padding(4)
        Me.B_BIETER.Name = "B_BIETER"
        Me.B_BIETER.Size = New System.Drawing.Size(36, 25)
        Me.B_BIETER.TabIndex = 436
        UltraToolTipInfo2782.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2782.ToolTipText = "Aufrufen der Adressverwaltung um einen neuen Bieter hinzufügen [Bieter entfernen:" &
    " Zeile markieren-->Entf]"
        UltraToolTipInfo2782.ToolTipTitle = "Adressverwaltung"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BIETER, UltraToolTipInfo2782)
        Me.B_BIETER.UseVisualStyleBackColor = True
        '
        'B_BI
        '
        Me.B_BI.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_BI.Image = My.Resources.Resources.del_16
        Me.B_BI.Location = New System.Drawing.Point(945, 51)
        Me.B_BI.Name = "B_BI"
        Me.B_BI.Size = New System.Drawing.Size(27, 25)
        Me.B_BI.TabIndex = 433
        UltraToolTipInfo2770.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2770.ToolTipText = "Alle Bieter markieren oder demarkieren"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BI, UltraToolTipInfo2770)
        Me.B_BI.UseVisualStyleBackColor = True
        '
        'B_GW
        '
        Me.B_GW.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_GW.Image = My.Resources.Resources.del_16
        Me.B_GW.Location = New System.Drawing.Point(456, 51)
        Me.B_GW.Name = "B_GW"
        Me.B_GW.Size = New System.Drawing.Size(27, 25)
        Me.B_GW.TabIndex = 354
        UltraToolTipInfo2774.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2774.ToolTipText = "Alle Gewerke markieren oder demarkieren"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_GW, UltraToolTipInfo2774)
        Me.B_GW.UseVisualStyleBackColor = True
        '
        'BIANZ
        '
        Me.BIANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.BIANZ.DisplayLayout.Appearance = Appearance18
        Me.BIANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.BIANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance35.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance35.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance35.BorderColor = System.Drawing.SystemColors.Window
        Me.BIANZ.DisplayLayout.GroupByBox.Appearance = Appearance35
        Appearance36.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BIANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance36
        Me.BIANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance29.BackColor2 = System.Drawing.SystemColors.Control
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.BIANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance29
        Me.BIANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.BIANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BIANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance30
        Appearance31.BackColor = System.Drawing.SystemColors.Highlight
        Appearance31.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.BIANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance31
        Me.BIANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.BIANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Me.BIANZ.DisplayLayout.Override.CardAreaAppearance = Appearance32
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Appearance33.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.BIANZ.DisplayLayout.Override.CellAppearance = Appearance33
        Me.BIANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.BIANZ.DisplayLayout.Override.CellPadding = 0
        Appearance20.BackColor = System.Drawing.SystemColors.Control
        Appearance20.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance20.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance20.BorderColor = System.Drawing.SystemColors.Window
        Me.BIANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance20
        Appearance21.TextHAlignAsString = "Left"
        Me.BIANZ.DisplayLayout.Override.HeaderAppearance = Appearance21
        Me.BIANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.BIANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Me.BIANZ.DisplayLayout.Override.RowAppearance = Appearance22
        Me.BIANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.BIANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.BIANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.BIANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.BIANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.BIANZ.iBSHilfe_Einsprung = Nothing
        Me.BIANZ.iBSMerkmal01 = Nothing
        Me.BIANZ.iBSMerkmal02 = Nothing
        Me.BIANZ.Location = New System.Drawing.Point(506, 80)
        Me.BIANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BIANZ.Name = "BIANZ"
        Me.BIANZ.Size = New System.Drawing.Size(467, 220)
        Me.BIANZ.TabIndex = 431
        '
        'LB_Bieter
        '
        Me.LB_Bieter.iBSMerkmal01 = Nothing
        Me.LB_Bieter.iBSMerkmal02 = Nothing
        Me.LB_Bieter.Location = New System.Drawing.Point(542, 51)
        Me.LB_Bieter.Name = "LB_Bieter"
        Me.LB_Bieter.Size = New System.Drawing.Size(259, 25)
        Me.LB_Bieter.TabIndex = 429
        Me.LB_Bieter.Text = "Wählen Sie die gewünschten Bieter:"
        Me.LB_Bieter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(6, 51)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(310, 25)
        Me.IBSLabel4.TabIndex = 428
        Me.IBSLabel4.Text = "Wählen Sie die zu druckenden Gewerke aus:"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(7, 479)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(126, 25)
        Me.IBSLabel3.TabIndex = 427
        Me.IBSLabel3.Text = "Überschrift"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(7, 454)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(126, 25)
        Me.IBSLabel1.TabIndex = 425
        Me.IBSLabel1.Text = "Ausführung Von..."
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GWANZ
        '
        Me.GWANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.GWANZ.DisplayLayout.Appearance = Appearance44
        Me.GWANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.GWANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance80.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance80.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance80.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance80.BorderColor = System.Drawing.SystemColors.Window
        Me.GWANZ.DisplayLayout.GroupByBox.Appearance = Appearance80
        Appearance68.ForeColor = System.Drawing.SystemColors.GrayText
        Me.GWANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance68
        Me.GWANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance54.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance54.BackColor2 = System.Drawing.SystemColors.Control
        Appearance54.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance54.ForeColor = System.Drawing.SystemColors.GrayText
        Me.GWANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance54
        Me.GWANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.GWANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance72.BackColor = System.Drawing.SystemColors.Window
        Appearance72.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GWANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance72
        Appearance73.BackColor = System.Drawing.SystemColors.Highlight
        Appearance73.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.GWANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance73
        Me.GWANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.GWANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance74.BackColor = System.Drawing.SystemColors.Window
        Me.GWANZ.DisplayLayout.Override.CardAreaAppearance = Appearance74
        Appearance75.BorderColor = System.Drawing.Color.Silver
        Appearance75.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.GWANZ.DisplayLayout.Override.CellAppearance = Appearance75
        Me.GWANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.GWANZ.DisplayLayout.Override.CellPadding = 0
        Appearance64.BackColor = System.Drawing.SystemColors.Control
        Appearance64.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance64.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance64.BorderColor = System.Drawing.SystemColors.Window
        Me.GWANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance64
        Appearance65.TextHAlignAsString = "Left"
        Me.GWANZ.DisplayLayout.Override.HeaderAppearance = Appearance65
        Me.GWANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.GWANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance66.BackColor = System.Drawing.SystemColors.Window
        Appearance66.BorderColor = System.Drawing.Color.Silver
        Me.GWANZ.DisplayLayout.Override.RowAppearance = Appearance66
        Me.GWANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance71.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GWANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance71
        Me.GWANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.GWANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.GWANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.GWANZ.iBSHilfe_Einsprung = Nothing
        Me.GWANZ.iBSMerkmal01 = Nothing
        Me.GWANZ.iBSMerkmal02 = Nothing
        Me.GWANZ.Location = New System.Drawing.Point(6, 80)
        Me.GWANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.GWANZ.Name = "GWANZ"
        Me.GWANZ.Size = New System.Drawing.Size(477, 220)
        Me.GWANZ.TabIndex = 423
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CB_PDF_1)
        Me.GroupBox1.Controls.Add(Me.CB_PFAD)
        Me.GroupBox1.Controls.Add(Me.CB_DRW)
        Me.GroupBox1.Controls.Add(Me.BA_ANZ)
        Me.GroupBox1.Controls.Add(Me.CB_VOR)
        Me.GroupBox1.Controls.Add(Me.CB_EXL)
        Me.GroupBox1.Controls.Add(Me.CB_PDF)
        Me.GroupBox1.Controls.Add(Me.CB_DRD)
        Me.GroupBox1.Controls.Add(Me.CB_BA)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 603)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(973, 48)
        Me.GroupBox1.TabIndex = 422
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ausgabe"
        '
        'CB_PDF_1
        '
        Me.CB_PDF_1.iBSMerkmal01 = Nothing
        Me.CB_PDF_1.iBSMerkmal02 = Nothing
        Me.CB_PDF_1.Location = New System.Drawing.Point(79, 16)
        Me.CB_PDF_1.Name = "CB_PDF_1"
        Me.CB_PDF_1.Size = New System.Drawing.Size(20, 25)
        Me.CB_PDF_1.TabIndex = 457
        UltraToolTipInfo2763.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2763.ToolTipText = "Aktiviert: Bei der Ausgabe mehrerer Gewerke wird jedes Gewerk in einer eigenen PD" &
    "F Datei gespeichert."
        UltraToolTipInfo2763.ToolTipTitle = "Ausgabe"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF_1, UltraToolTipInfo2763)
        Me.CB_PDF_1.UseVisualStyleBackColor = True
        '
        'CB_PFAD
        '
        Me.CB_PFAD.iBSMerkmal01 = Nothing
        Me.CB_PFAD.iBSMerkmal02 = Nothing
        Me.CB_PFAD.Location = New System.Drawing.Point(942, 16)
        Me.CB_PFAD.Name = "CB_PFAD"
        Me.CB_PFAD.Size = New System.Drawing.Size(20, 25)
        Me.CB_PFAD.TabIndex = 456
        UltraToolTipInfo2764.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2764.ToolTipText = "Aktiviert: Der Druck wird  in diesem Pfadnamenspeicherort gespeichert."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PFAD, UltraToolTipInfo2764)
        Me.CB_PFAD.UseVisualStyleBackColor = True
        '
        'CB_DRW
        '
        Me.CB_DRW.iBSMerkmal01 = Nothing
        Me.CB_DRW.iBSMerkmal02 = Nothing
        Me.CB_DRW.Location = New System.Drawing.Point(179, 16)
        Me.CB_DRW.Name = "CB_DRW"
        Me.CB_DRW.Size = New System.Drawing.Size(20, 25)
        Me.CB_DRW.TabIndex = 52
        UltraToolTipInfo2761.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2761.ToolTipText = "Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben."
        UltraToolTipInfo2761.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRW, UltraToolTipInfo2761)
        Me.CB_DRW.UseVisualStyleBackColor = True
        Me.CB_DRW.Visible = False
        '
        'BA_ANZ
        '
        Me.BA_ANZ.AutoSize = False
        Me.BA_ANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BA_ANZ.iBSAutoSelect = False
        Me.BA_ANZ.iBSFNr = 0
        Me.BA_ANZ.iBSMerkmal01 = Nothing
        Me.BA_ANZ.iBSMerkmal02 = Nothing
        Me.BA_ANZ.iBSPruefStatus = Nothing
        Me.BA_ANZ.iBSSMOD_ok = False
        Me.BA_ANZ.Location = New System.Drawing.Point(602, 16)
        Me.BA_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_ANZ.MaxLength = 255
        Me.BA_ANZ.Name = "BA_ANZ"
        Me.BA_ANZ.ReadOnly = True
        Me.BA_ANZ.Size = New System.Drawing.Size(333, 25)
        Me.BA_ANZ.TabIndex = 454
        Me.BA_ANZ.WordWrap = False
        '
        'CB_VOR
        '
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(239, 16)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_VOR.Size = New System.Drawing.Size(100, 25)
        Me.CB_VOR.TabIndex = 53
        Me.CB_VOR.Text = "Vorschau"
        UltraToolTipInfo2758.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2758.ToolTipText = "Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo2758)
        Me.CB_VOR.UseVisualStyleBackColor = True
        '
        'CB_EXL
        '
        Me.CB_EXL.iBSMerkmal01 = Nothing
        Me.CB_EXL.iBSMerkmal02 = Nothing
        Me.CB_EXL.Location = New System.Drawing.Point(339, 16)
        Me.CB_EXL.Name = "CB_EXL"
        Me.CB_EXL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EXL.Size = New System.Drawing.Size(100, 25)
        Me.CB_EXL.TabIndex = 54
        Me.CB_EXL.Text = "Excel"
        UltraToolTipInfo2755.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2755.ToolTipText = "Aktiviert: Die Ausgabe erfolgt in Excel."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EXL, UltraToolTipInfo2755)
        Me.CB_EXL.UseVisualStyleBackColor = True
        '
        'CB_PDF
        '
        Me.CB_PDF.iBSMerkmal01 = Nothing
        Me.CB_PDF.iBSMerkmal02 = Nothing
        Me.CB_PDF.Location = New System.Drawing.Point(19, 16)
        Me.CB_PDF.Name = "CB_PDF"
        Me.CB_PDF.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_PDF.Size = New System.Drawing.Size(60, 25)
        Me.CB_PDF.TabIndex = 50
        Me.CB_PDF.Text = "PDF"
        UltraToolTipInfo2752.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2752.ToolTipText = "Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. "
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo2752)
        Me.CB_PDF.UseVisualStyleBackColor = True
        '
        'CB_DRD
        '
        Me.CB_DRD.iBSMerkmal01 = Nothing
        Me.CB_DRD.iBSMerkmal02 = Nothing
        Me.CB_DRD.Location = New System.Drawing.Point(79, 16)
        Me.CB_DRD.Name = "CB_DRD"
        Me.CB_DRD.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_DRD.Size = New System.Drawing.Size(100, 25)
        Me.CB_DRD.TabIndex = 51
        Me.CB_DRD.Text = "Drucker"
        UltraToolTipInfo2766.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2766.ToolTipText = "Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo2766)
        Me.CB_DRD.UseVisualStyleBackColor = True
        '
        'CB_BA
        '
        Me.CB_BA.iBSMerkmal01 = Nothing
        Me.CB_BA.iBSMerkmal02 = Nothing
        Me.CB_BA.Location = New System.Drawing.Point(506, 16)
        Me.CB_BA.Name = "CB_BA"
        Me.CB_BA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BA.Size = New System.Drawing.Size(90, 25)
        Me.CB_BA.TabIndex = 55
        Me.CB_BA.Text = "Bauakte"
        Me.CB_BA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2772.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2772.ToolTipText = "Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BA, UltraToolTipInfo2772)
        Me.CB_BA.UseVisualStyleBackColor = True
        '
        'CB_EM
        '
        Me.CB_EM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_EM.iBSMerkmal01 = Nothing
        Me.CB_EM.iBSMerkmal02 = Nothing
        Me.CB_EM.Location = New System.Drawing.Point(722, 318)
        Me.CB_EM.Name = "CB_EM"
        Me.CB_EM.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EM.Size = New System.Drawing.Size(119, 25)
        Me.CB_EM.TabIndex = 375
        Me.CB_EM.Text = "eMailversand"
        Me.CB_EM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2783.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2783.ToolTipText = "Aktiviert: Das Angebot wird als eMailanhang verschickt [PDF!]"
        UltraToolTipInfo2783.ToolTipTitle = "eMail"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EM, UltraToolTipInfo2783)
        Me.CB_EM.UseVisualStyleBackColor = True
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(7, 429)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(112, 25)
        Me.IBSLabel13.TabIndex = 373
        Me.IBSLabel13.Text = "Unser Zeichen"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.H_DATUM.Location = New System.Drawing.Point(139, 404)
        Me.H_DATUM.Margin = New System.Windows.Forms.Padding(4)
        Me.H_DATUM.Name = "H_DATUM"
        Me.H_DATUM.Size = New System.Drawing.Size(117, 25)
        Me.H_DATUM.TabIndex = 26
        '
        'IBSuGroupBox3
        '
        Me.IBSuGroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox3.Controls.Add(Me.IBSuGroupBox1)
        Me.IBSuGroupBox3.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox3.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox3.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox3.Location = New System.Drawing.Point(6, 313)
        Me.IBSuGroupBox3.Name = "IBSuGroupBox3"
        Me.IBSuGroupBox3.Size = New System.Drawing.Size(971, 2)
        Me.IBSuGroupBox3.TabIndex = 371
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.Controls.Add(Me.IBSuGroupBox2)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(0, 61)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(492, 2)
        Me.IBSuGroupBox1.TabIndex = 372
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(0, -2)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(492, 2)
        Me.IBSuGroupBox2.TabIndex = 373
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(7, 404)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(114, 25)
        Me.IBSLabel11.TabIndex = 368
        Me.IBSLabel11.Text = "Druckdatum"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(503, 318)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(190, 25)
        Me.IBSLabel7.TabIndex = 356
        Me.IBSLabel7.Text = "oder Bieteradresse manuell:"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_ENDE
        '
        Me.B_ENDE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_ENDE.Image = My.Resources.Resources.srch_16
        Me.B_ENDE.Location = New System.Drawing.Point(427, 567)
        Me.B_ENDE.Name = "B_ENDE"
        Me.B_ENDE.Size = New System.Drawing.Size(27, 25)
        Me.B_ENDE.TabIndex = 355
        UltraToolTipInfo2787.ToolTipText = "Textbaustein suchen/holen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ENDE, UltraToolTipInfo2787)
        Me.B_ENDE.UseVisualStyleBackColor = True
        '
        'IBSLabel6
        '
        Me.IBSLabel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(7, 567)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(126, 25)
        Me.IBSLabel6.TabIndex = 354
        Me.IBSLabel6.Text = "Endetext"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_ANFANG
        '
        Me.B_ANFANG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_ANFANG.Image = My.Resources.Resources.srch_16
        Me.B_ANFANG.Location = New System.Drawing.Point(427, 542)
        Me.B_ANFANG.Name = "B_ANFANG"
        Me.B_ANFANG.Size = New System.Drawing.Size(27, 25)
        Me.B_ANFANG.TabIndex = 353
        UltraToolTipInfo2790.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2790.ToolTipText = "Textbaustein suchen/holen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ANFANG, UltraToolTipInfo2790)
        Me.B_ANFANG.UseVisualStyleBackColor = True
        '
        'IBSLabel5
        '
        Me.IBSLabel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(7, 542)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(126, 25)
        Me.IBSLabel5.TabIndex = 352
        Me.IBSLabel5.Text = "Anfangstext"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_KT
        '
        Me.CB_KT.iBSMerkmal01 = Nothing
        Me.CB_KT.iBSMerkmal02 = Nothing
        Me.CB_KT.Location = New System.Drawing.Point(6, 343)
        Me.CB_KT.Name = "CB_KT"
        Me.CB_KT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KT.Size = New System.Drawing.Size(150, 27)
        Me.CB_KT.TabIndex = 18
        Me.CB_KT.Text = "Mit Kurztexten"
        Me.CB_KT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_KT.UseVisualStyleBackColor = True
        '
        'RTB
        '
        Me.RTB.Location = New System.Drawing.Point(21, 520)
        Me.RTB.Name = "RTB"
        Me.RTB.Size = New System.Drawing.Size(45, 24)
        Me.RTB.TabIndex = 333
        Me.RTB.Text = ""
        Me.RTB.Visible = False
        '
        'CB_LT
        '
        Me.CB_LT.iBSMerkmal01 = Nothing
        Me.CB_LT.iBSMerkmal02 = Nothing
        Me.CB_LT.Location = New System.Drawing.Point(6, 316)
        Me.CB_LT.Name = "CB_LT"
        Me.CB_LT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_LT.Size = New System.Drawing.Size(150, 27)
        Me.CB_LT.TabIndex = 17
        Me.CB_LT.Text = "Mit Langtexten"
        Me.CB_LT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_LT.UseVisualStyleBackColor = True
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.iBSMerkmal01 = Nothing
        Me.LB_Druckvorlagen.iBSMerkmal02 = Nothing
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(3, 652)
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.LB_Druckvorlagen.Size = New System.Drawing.Size(314, 25)
        Me.LB_Druckvorlagen.TabIndex = 25
        Me.LB_Druckvorlagen.Text = "Druckvorlagen"
        Me.LB_Druckvorlagen.TextAlign = System.Drawing.ContentAlignment.BottomLeft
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
        Me.DRUVOR_KOM.Location = New System.Drawing.Point(337, 683)
        Me.DRUVOR_KOM.MaxLength = 255
        Me.DRUVOR_KOM.Name = "DRUVOR_KOM"
        Me.DRUVOR_KOM.Size = New System.Drawing.Size(160, 25)
        Me.DRUVOR_KOM.TabIndex = 51
        UltraToolTipInfo2791.ToolTipText = "Der hier eingegebene Text kann in die Druckvorlage übernommen werden."
        Me.UTOOLTIP.SetUltraToolTip(Me.DRUVOR_KOM, UltraToolTipInfo2791)
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance78.BackColor = System.Drawing.SystemColors.Window
        Appearance78.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance78
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance19.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance19.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance19.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance19
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance28
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance53.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance53.BackColor2 = System.Drawing.SystemColors.Control
        Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance53.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance53
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Appearance67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance67
        Appearance23.BackColor = System.Drawing.SystemColors.Highlight
        Appearance23.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance23
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance50
        Appearance48.BorderColor = System.Drawing.Color.Silver
        Appearance48.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance48
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance15.BackColor = System.Drawing.SystemColors.Control
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance15
        Appearance16.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance16
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance17
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(6, 683)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(312, 25)
        Me.DD_DV.TabIndex = 60
        '
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(6, 737)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(100, 25)
        Me.UPB.TabIndex = 330
        Me.UPB.Text = "[Formatted]"
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(636, 737)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(334, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo2776.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo2776.ToolTipText = "Drucken der Ausschreibung für die angezeigten oder eingegebenen Bieter [Keine Bie" &
    "terangabe=Blankoausschreibung!]"
        UltraToolTipInfo2776.ToolTipTitle = "Drucken"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo2776)
        Me.F8.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgrammeToolStripMenuItem, Me.tsm_FUNKTIONEN, Me.tsm_MTEXTE, Me.tsm_OPTIONEN, Me.ToolStripMenuItem2})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(992, 24)
        Me.mnuPGM.TabIndex = 264
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'ProgrammeToolStripMenuItem
        '
        Me.ProgrammeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator10, Me.tsm_KASTX009, Me.tsm_KASGW006, Me.ToolStripSeparator7, Me.tsm_KABSP111, Me.ToolStripSeparator32, Me.tsm_ENDE1, Me.ToolStripSeparator35})
        Me.ProgrammeToolStripMenuItem.Name = "ProgrammeToolStripMenuItem"
        Me.ProgrammeToolStripMenuItem.Size = New System.Drawing.Size(82, 20)
        Me.ProgrammeToolStripMenuItem.Text = "&Programme"
        Me.ProgrammeToolStripMenuItem.ToolTipText = "Positionsverwaltung, Kalkulation, Faktura, Datenaustausch, Einstellungen..."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_KASTX009
        '
        Me.tsm_KASTX009.Name = "tsm_KASTX009"
        Me.tsm_KASTX009.Size = New System.Drawing.Size(193, 22)
        Me.tsm_KASTX009.Text = "Te&xtbausteine"
        Me.tsm_KASTX009.ToolTipText = "Verwaltung der Belegkreise für die Rechnungsschreibung"
        '
        'tsm_KASGW006
        '
        Me.tsm_KASGW006.Name = "tsm_KASGW006"
        Me.tsm_KASGW006.Size = New System.Drawing.Size(193, 22)
        Me.tsm_KASGW006.Text = "&Gewerkeverwaltung"
        Me.tsm_KASGW006.ToolTipText = "Verwaltung von Stammgruppen: Gewerke, Warengruppen, Gerätegruppen, Lohngruppen..." &
    "."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_KABSP111
        '
        Me.tsm_KABSP111.Name = "tsm_KABSP111"
        Me.tsm_KABSP111.Size = New System.Drawing.Size(193, 22)
        Me.tsm_KABSP111.Text = "&Bieterliste"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_ENDE1
        '
        Me.tsm_ENDE1.Image = CType(resources.GetObject("tsm_ENDE1.Image"), System.Drawing.Image)
        Me.tsm_ENDE1.Name = "tsm_ENDE1"
        Me.tsm_ENDE1.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE1.Size = New System.Drawing.Size(193, 22)
        Me.tsm_ENDE1.Text = "&Beenden (ESC)"
        Me.tsm_ENDE1.ToolTipText = "Programmende"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator9, Me.tsm_QUICKY, Me.ToolStripSeparator14, Me.tsm_NORM, Me.tsm_CENTER, Me.ToolStripSeparator21})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 20)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(235, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(238, 22)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(235, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(238, 22)
        Me.tsm_NORM.Text = "Maske  normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'tsm_CENTER
        '
        Me.tsm_CENTER.CheckOnClick = True
        Me.tsm_CENTER.Name = "tsm_CENTER"
        Me.tsm_CENTER.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsm_CENTER.Size = New System.Drawing.Size(238, 22)
        Me.tsm_CENTER.Text = "Maske immer zentrieren"
        Me.tsm_CENTER.ToolTipText = "Diese Maske wird immer zentriert gesendet."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(235, 6)
        '
        'tsm_MTEXTE
        '
        Me.tsm_MTEXTE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator11, Me.tst_Textposition, Me.ToolStripSeparator56})
        Me.tsm_MTEXTE.Name = "tsm_MTEXTE"
        Me.tsm_MTEXTE.Size = New System.Drawing.Size(82, 20)
        Me.tsm_MTEXTE.Text = "&Sondertexte"
        Me.tsm_MTEXTE.ToolTipText = "Sondertexte, z.B. bei der Ausgabe von Textpositionen anstatt der Positionsnummer."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Textposition
        '
        Me.tst_Textposition.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Textposition.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Textposition.ForeColor = System.Drawing.Color.Blue
        Me.tst_Textposition.MaxLength = 50
        Me.tst_Textposition.Name = "tst_Textposition"
        Me.tst_Textposition.Size = New System.Drawing.Size(200, 21)
        Me.tst_Textposition.ToolTipText = "Bei Textpositionen wird statt der OZ der hier hinterlegte Text gedruckt [Der Tex" &
    "t 'OZ' druckt die Original-OZ!]."
        '
        'ToolStripSeparator56
        '
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator12, Me.tsm_ENDE, Me.tsm_KEISEI, Me.tsm_GW_VOR, Me.tsm_BIEBA, Me.ToolStripSeparator3, Me.tsm_OUTLOOK, Me.ToolStripSeparator5, Me.tsm_NEUE_SEITE, Me.ToolStripSeparator6, Me.tsm_SCHRIST, Me.ToolStripSeparator16})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 20)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(354, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.CheckOnClick = True
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.Size = New System.Drawing.Size(357, 22)
        Me.tsm_ENDE.Text = "Programm nach Druckende 'nicht' beenden"
        '
        'tsm_KEISEI
        '
        Me.tsm_KEISEI.CheckOnClick = True
        Me.tsm_KEISEI.Name = "tsm_KEISEI"
        Me.tsm_KEISEI.Size = New System.Drawing.Size(357, 22)
        Me.tsm_KEISEI.Text = "Keine Summenzusammenstellung nach Gewerkeende"
        Me.tsm_KEISEI.ToolTipText = "Aktiviert: Nach Gewerkewechsel wird keine neue Seite angefangen, Keine Summenzusa" &
    "mmenstellung der Stufen."
        '
        'tsm_GW_VOR
        '
        Me.tsm_GW_VOR.CheckOnClick = True
        Me.tsm_GW_VOR.Name = "tsm_GW_VOR"
        Me.tsm_GW_VOR.Size = New System.Drawing.Size(357, 22)
        Me.tsm_GW_VOR.Text = "Voreinstellung Gewerkeaktiviertung"
        Me.tsm_GW_VOR.ToolTipText = "Aktiviert: Bei Programmstart werden die angezeigten Gewerke zum Drucken markiert." &
    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tsm_BIEBA
        '
        Me.tsm_BIEBA.CheckOnClick = True
        Me.tsm_BIEBA.Name = "tsm_BIEBA"
        Me.tsm_BIEBA.Size = New System.Drawing.Size(357, 22)
        Me.tsm_BIEBA.Text = "Bietername in Pfadname Bauakte"
        Me.tsm_BIEBA.ToolTipText = "Aktiviert: Der Bietername wird mit in den Pfadnamen der Bauakte übernommen."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(354, 6)
        '
        'tsm_OUTLOOK
        '
        Me.tsm_OUTLOOK.CheckOnClick = True
        Me.tsm_OUTLOOK.Name = "tsm_OUTLOOK"
        Me.tsm_OUTLOOK.Size = New System.Drawing.Size(357, 22)
        Me.tsm_OUTLOOK.Text = "eMail über Outlook"
        Me.tsm_OUTLOOK.ToolTipText = "Aktiviert: Mail's werden über den Outlook Mail Client versendet bzw. vorher anges" &
    "zeigt."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(354, 6)
        '
        'tsm_NEUE_SEITE
        '
        Me.tsm_NEUE_SEITE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_HSTU, Me.tsm_JSTU, Me.ToolStripSeparator2, Me.tsm_KSTU})
        Me.tsm_NEUE_SEITE.Name = "tsm_NEUE_SEITE"
        Me.tsm_NEUE_SEITE.Size = New System.Drawing.Size(357, 22)
        Me.tsm_NEUE_SEITE.Text = "Neue Seite, wenn:"
        Me.tsm_NEUE_SEITE.ToolTipText = "Steuert die Regelung, ob ein Seitenwechsel nach jeder Stufensumme oder nur nach " &
    "der höchsten Stufensumme erfolgt oder garnicht"
        '
        'tsm_HSTU
        '
        Me.tsm_HSTU.CheckOnClick = True
        Me.tsm_HSTU.Name = "tsm_HSTU"
        Me.tsm_HSTU.Size = New System.Drawing.Size(247, 22)
        Me.tsm_HSTU.Text = "Nach höchster Stufe [Los, Titel...]"
        Me.tsm_HSTU.ToolTipText = "Aktiviert: Nach der Stufensumme der höchsten Stufe wird eine neue Seite angefange" &
    "n."
        '
        'tsm_JSTU
        '
        Me.tsm_JSTU.CheckOnClick = True
        Me.tsm_JSTU.Name = "tsm_JSTU"
        Me.tsm_JSTU.Size = New System.Drawing.Size(247, 22)
        Me.tsm_JSTU.Text = "Nach jeder Stufe [Los, Titel...]"
        Me.tsm_JSTU.ToolTipText = "Aktiviert: Nach jeder Stufensumme wird eine neue Seite angefangen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(244, 6)
        '
        'tsm_KSTU
        '
        Me.tsm_KSTU.CheckOnClick = True
        Me.tsm_KSTU.Name = "tsm_KSTU"
        Me.tsm_KSTU.Size = New System.Drawing.Size(247, 22)
        Me.tsm_KSTU.Text = "Kein Seitenwechsel nach Stufe"
        Me.tsm_KSTU.ToolTipText = "Aktiviert: Keine neue Seite bei einem Stufenwechsel." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(354, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(357, 22)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(354, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator4, Me.tsm_FAVI})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem2.Text = "?"
        Me.ToolStripMenuItem2.ToolTipText = "Unterstützung für dieses Programm"
        '
        'tsm_INFO
        '
        Me.tsm_INFO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator77, Me.tsm_INFO_I, Me.ToolStripSeparator78, Me.tsm_I_Valnolio, Me.ToolStripSeparator79, Me.tsm_I_Miberen, Me.tsm_I_Fenrivia, Me.ToolStripSeparator80, Me.tsm_I_Beck, Me.ToolStripSeparator81})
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
        Me.tsm_I_Valnolio.Text = "EDV-Service Musterstadt · 00000 00 000 · www.support.example/"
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
        Me.tsm_I_Miberen.Text = "M. Muster · 00000 000000 · kontakt@support.example"
        Me.tsm_I_Miberen.ToolTipText = "Bauauftragsrechnung"
        '
        'tsm_I_Fenrivia
        '
        Me.tsm_I_Fenrivia.Image = CType(resources.GetObject("tsm_I_Fenrivia.Image"), System.Drawing.Image)
        Me.tsm_I_Fenrivia.Name = "tsm_I_Fenrivia"
        Me.tsm_I_Fenrivia.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Fenrivia.Text = "K. Beispiel · 00000 00000 · k_beispiel@support.example"
        Me.tsm_I_Fenrivia.ToolTipText = "Bauauftragsrechnung"
        '
        'ToolStripSeparator80
        '
        Me.ToolStripSeparator80.Name = "ToolStripSeparator80"
        Me.ToolStripSeparator80.Size = New System.Drawing.Size(374, 6)
        '
        'tsm_I_Beck
        '
        Me.tsm_I_Beck.Image = CType(resources.GetObject("tsm_I_Beck.Image"), System.Drawing.Image)
        Me.tsm_I_Beck.Name = "tsm_I_Beck"
        Me.tsm_I_Beck.Size = New System.Drawing.Size(377, 22)
        Me.tsm_I_Beck.Text = "A. Probe · 00000 0000000 · a_probe@support.example"
        Me.tsm_I_Beck.ToolTipText = "System, Datenbanken"
        '
        'ToolStripSeparator81
        '
        Me.ToolStripSeparator81.Name = "ToolStripSeparator81"
        Me.ToolStripSeparator81.Size = New System.Drawing.Size(374, 6)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(138, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(141, 22)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_UM, Me.ToolStripSeparator17, Me.tsb_CALC, Me.ToolStripSeparator8, Me.tsbHardCopy, Me.tsb_WORDPAD, Me.ToolStripSeparator13, Me.tsb_QUICKY, Me.tsb_NORM, Me.ToolStripSeparator15})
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
        'tsb_UM
        '
        Me.tsb_UM.CheckOnClick = True
        Me.tsb_UM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_UM.Image = My.Resources.Resources.ref_32
        Me.tsb_UM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_UM.Name = "tsb_UM"
        Me.tsb_UM.Size = New System.Drawing.Size(23, 22)
        Me.tsb_UM.ToolTipText = "Umschalten zwischen Explorer- und Listenanzeige (-->Gewerkezuordnung) der Positio" &
    "nen"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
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
        'tsb_WORDPAD
        '
        Me.tsb_WORDPAD.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_WORDPAD.Image = My.Resources.Resources.edit_16
        Me.tsb_WORDPAD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_WORDPAD.Name = "tsb_WORDPAD"
        Me.tsb_WORDPAD.Size = New System.Drawing.Size(23, 22)
        Me.tsb_WORDPAD.Text = "Wordpad"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(32, 19)
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        Me.OFD.Multiselect = True
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(321, 737)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(315, 25)
        Me.F7.TabIndex = 101
        Me.F7.Text = "F7: Ende"
        Me.F7.UseVisualStyleBackColor = True
        '
        'F5
        '
        Me.F5.Location = New System.Drawing.Point(6, 737)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(315, 25)
        Me.F5.TabIndex = 102
        Me.F5.Text = "F5: Formulardesigner aufrufen"
        Me.F5.UseVisualStyleBackColor = True
        '
        'KAL280
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(992, 810)
        Me.Controls.Add(Me.F5)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.Controls.Add(Me.UPB)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KAL280"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KAL280 - Drucken Ausschreibung"
        Me.Controls.SetChildIndex(Me.UPB, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F5, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_UZEI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_AUSF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ASTICH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ESTICH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BIETER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VERGABEART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ANLAGEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KOMMENTAR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GOANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SB_NRVON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BI_NL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AB_DATUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox7.ResumeLayout(False)
        CType(Me.IBSuGroupBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox8.ResumeLayout(False)
        CType(Me.IBSuGroupBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox4.ResumeLayout(False)
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox5.ResumeLayout(False)
        CType(Me.IBSuGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ETXNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_ATXNR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_OGR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UGANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BIANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GWANZ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.BA_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox3.ResumeLayout(False)
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox1.ResumeLayout(False)
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRUVOR_KOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_DV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
