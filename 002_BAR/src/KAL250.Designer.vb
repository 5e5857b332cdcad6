Partial Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Maximale Positionsnummer", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Gewerk", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Endetext entfernen", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Anfangstext entfernen", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Das Kennzeichen für 'Mit_Grafik' wird auf 'J' gesetzt und dem Formulardesigner  zur weiteren Bearbeitung übergeben. Nicht aktiviert: = 'N'.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Starten des Ausdruckes [Abbruch mit F7!]", Infragistics.Win.ToolTipImage.[Default], "Druckstart", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt werden.", Infragistics.Win.ToolTipImage.[Default], "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "eMail", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird  in diesem Pfadnamenspeicherort gespeichert.", Infragistics.Win.ToolTipImage.Info, "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben.", Infragistics.Win.ToolTipImage.[Default], "Drucker", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. ", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Das Angebot wird als eMailanhang verschickt [Nur PDF!]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Adressen tauschen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Adresse suchen/holen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Einzelnen oder mehrere Adressaten auswählen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Textbaustein suchen/holen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Textbaustein suchen/holen", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bis zu dieser Nachtragsnummer werden die Positionen gedruckt", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ab dieser Nachtragsnummer werden die Positionen gedruckt", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dieser Text wird auf dem Angebot gedruckt. z.B. A n g e b o t...", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme der aktuellen Positionsnummer", Infragistics.Win.ToolTipImage.[Default], "OZ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme der aktuellen Positionsnummer", Infragistics.Win.ToolTipImage.[Default], "OZ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Der hier eingegebene Text kann in die Druckvorlage übernommen werden.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL250))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.PAUSU = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.CB_EP = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_EPAUF = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.H_SEITE = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.CB_SCHUETTELN = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CB_NUZ = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.H_UZEI1 = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.B_TEXT = New CYLARIA.ENTW.iBS.iBSButton
        Me.CB_HT = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_ELO = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_NTE = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_LTS = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.DRANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.B_ZZZ = New CYLARIA.ENTW.iBS.iBSButton
        Me.B_MARK = New CYLARIA.ENTW.iBS.iBSButton
        Me.B_GW = New CYLARIA.ENTW.iBS.iBSButton
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.DD_GW = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.CB_BIETER = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.B_ELOE = New CYLARIA.ENTW.iBS.iBSButton
        Me.B_ALOE = New CYLARIA.ENTW.iBS.iBSButton
        Me.CB_STUSU = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_EPEFB = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.F5 = New CYLARIA.ENTW.iBS.iBSButton
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton
        Me.CB_GRAFIK = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_SS = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.LB_Drucker = New CYLARIA.ENTW.iBS.iBSLabel
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton
        Me.DD_DRU = New System.Windows.Forms.ComboBox
        Me.B_EM = New CYLARIA.ENTW.iBS.iBSButton
        Me.IND_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.PLANER = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.BAUHERR = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CB_PFAD = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_DRW = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.BA_ANZ = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.CB_VOR = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_EXL = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_PDF = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_DRD = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_BA = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.CB_EM = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.H_FAK = New CYLARIA.ENTW.iBS.iBSuNumericEditor
        Me.IBSuGroupBox4 = New CYLARIA.ENTW.iBS.iBSuGroupBox
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.H_DATUM = New CYLARIA.ENTW.iBS.iBSuDateTimeEditor
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.LB_ABSEITE = New CYLARIA.ENTW.iBS.iBSLabel
        Me.LB_BIETER = New CYLARIA.ENTW.iBS.iBSLabel
        Me.BIETER = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.CB_ANSCH = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.B_TAUSCHEN = New CYLARIA.ENTW.iBS.iBSButton
        Me.H_ENDE = New System.Windows.Forms.RichTextBox
        Me.H_ANFANG = New System.Windows.Forms.RichTextBox
        Me.B_PLANER = New CYLARIA.ENTW.iBS.iBSButton
        Me.B_BAUHERR = New CYLARIA.ENTW.iBS.iBSButton
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.B_ENDE = New CYLARIA.ENTW.iBS.iBSButton
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.B_ANFANG = New CYLARIA.ENTW.iBS.iBSButton
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.SB_NRBIS = New System.Windows.Forms.NumericUpDown
        Me.SB_NRVON = New System.Windows.Forms.NumericUpDown
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.H_TEXT = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.DD_ART = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel
        Me.CB_VB = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.PART = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.CB_KT = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.IND_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.RTB = New System.Windows.Forms.RichTextBox
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox
        Me.CB_LT = New CYLARIA.ENTW.iBS.iBSCheckBox
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid
        Me.B_BIS = New CYLARIA.ENTW.iBS.iBSButton
        Me.B_VON = New CYLARIA.ENTW.iBS.iBSButton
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
        Me.LB_Druckvorlagen = New CYLARIA.ENTW.iBS.iBSLabel
        Me.DRUVOR_KOM = New CYLARIA.ENTW.iBS.iBSuTextEditor
        Me.DD_DV = New CYLARIA.ENTW.iBS.iBSuCombo
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip
        Me.tsm_PROGRAMME = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KASGW006 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_KASTX009 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KABA8730 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_ENDE1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_UM = New System.Windows.Forms.ToolStripMenuItem
        Me.tscb_KA = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_QUICKY = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_CENTER = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_MTEXTE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.tst_Textposition = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator56 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EP0 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_LV0 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_BIE = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_UZEILE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_DRUNA = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_DA84 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_WARNEN_01 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_WARNEN_02 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_BILI = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_BAUHERR = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_NEUE_SEITE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_HSTU = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_JSTU = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_KSTU = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_WIF = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_WIF_ART = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_WIF_PAU = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_WIF_MIL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_WIF_DAT = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_WIF_FAK = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_WIF_UNZ = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_WIF_SEI = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_WIF_MBA = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_OZANZ = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_GEWERK = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_BA = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_BA_AG = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.CB_ABSEITE = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_DIV = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_DIV_BF = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.tssb_MH = New System.Windows.Forms.ToolStripSplitButton
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_MH_LV = New System.Windows.Forms.ToolStripMenuItem
        Me.tsm_MH_VA = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_MH_FA = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator
        Me.tssb_EP = New System.Windows.Forms.ToolStripSplitButton
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_EP_KALK = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator39 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_UM = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.OFD = New System.Windows.Forms.OpenFileDialog
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PAUSU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_SEITE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.H_UZEI1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_GW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IND_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PLANER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BAUHERR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.BA_ANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_FAK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BIETER, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SB_NRBIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SB_NRVON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.H_TEXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DD_ART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IND_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'PAUSU
        '
        Me.PAUSU.AutoSize = False
        Me.PAUSU.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PAUSU.iBSAutoSelect = False
        Me.PAUSU.iBSFNr = 0
        Me.PAUSU.iBSMerkmal01 = Nothing
        Me.PAUSU.iBSMerkmal02 = Nothing
        Me.PAUSU.iBSPruefStatus = Nothing
        Me.PAUSU.iBSSMOD_ok = False
        Me.PAUSU.Location = New System.Drawing.Point(250, 219)
        Me.PAUSU.Margin = New System.Windows.Forms.Padding(4)
        Me.PAUSU.MaxLength = 40
        Me.PAUSU.Name = "PAUSU"
        Me.PAUSU.Size = New System.Drawing.Size(138, 20)
        Me.PAUSU.TabIndex = 27
        UltraToolTipInfo1.ToolTipTextFormatted = "Pauschale Angebotssumme Netto, es werden keine Preise gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.PAUSU, UltraToolTipInfo1)
        Me.PAUSU.WordWrap = False
        '
        'CB_EP
        '
        Me.CB_EP.iBSMerkmal01 = Nothing
        Me.CB_EP.iBSMerkmal02 = Nothing
        Me.CB_EP.Location = New System.Drawing.Point(250, 139)
        Me.CB_EP.Name = "CB_EP"
        Me.CB_EP.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EP.Size = New System.Drawing.Size(120, 20)
        Me.CB_EP.TabIndex = 21
        Me.CB_EP.Text = "Mit Preisen"
        Me.CB_EP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo37.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo37.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EP, UltraToolTipInfo37)
        Me.CB_EP.UseVisualStyleBackColor = True
        '
        'CB_EPAUF
        '
        Me.CB_EPAUF.iBSMerkmal01 = Nothing
        Me.CB_EPAUF.iBSMerkmal02 = Nothing
        Me.CB_EPAUF.Location = New System.Drawing.Point(250, 159)
        Me.CB_EPAUF.Name = "CB_EPAUF"
        Me.CB_EPAUF.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EPAUF.Size = New System.Drawing.Size(120, 20)
        Me.CB_EPAUF.TabIndex = 23
        Me.CB_EPAUF.Text = "EP Aufteilung"
        Me.CB_EPAUF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo2.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br/>" & _
            "Ausgabe der EP's mit Kostenartenaufteilung (Lohn, Stoff...).<br/>Diese EP Aufteilu" & _
            "ng muß im Projekt definiert sein!"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EPAUF, UltraToolTipInfo2)
        Me.CB_EPAUF.UseVisualStyleBackColor = True
        '
        'H_SEITE
        '
        Me.H_SEITE.AutoSize = False
        Me.H_SEITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_SEITE.iBSAutoSelect = False
        Me.H_SEITE.iBSFNr = 0
        Me.H_SEITE.iBSMerkmal01 = Nothing
        Me.H_SEITE.iBSMerkmal02 = Nothing
        Me.H_SEITE.iBSPruefStatus = Nothing
        Me.H_SEITE.iBSSMOD_ok = False
        Me.H_SEITE.Location = New System.Drawing.Point(728, 259)
        Me.H_SEITE.Margin = New System.Windows.Forms.Padding(4)
        Me.H_SEITE.MaxLength = 3
        Me.H_SEITE.Name = "H_SEITE"
        Me.H_SEITE.Size = New System.Drawing.Size(45, 20)
        Me.H_SEITE.TabIndex = 34
        UltraToolTipInfo3.ToolTipTextFormatted = "Ein eventuell abweichender Seitenzähler."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_SEITE, UltraToolTipInfo3)
        '
        'CB_SCHUETTELN
        '
        Me.CB_SCHUETTELN.iBSMerkmal01 = Nothing
        Me.CB_SCHUETTELN.iBSMerkmal02 = Nothing
        Me.CB_SCHUETTELN.Location = New System.Drawing.Point(250, 179)
        Me.CB_SCHUETTELN.Name = "CB_SCHUETTELN"
        Me.CB_SCHUETTELN.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_SCHUETTELN.Size = New System.Drawing.Size(120, 20)
        Me.CB_SCHUETTELN.TabIndex = 25
        Me.CB_SCHUETTELN.Text = "Positionsfaktoren"
        Me.CB_SCHUETTELN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo4.ToolTipTextFormatted = "<span style=""font-weight:bold;"">Aktiviert:</span><br/>Die EP's der Positionen we" & _
            "rden mit den <span style=""font-weight:bold;"">ermittelten</span> Faktoren bewert" & _
            "et."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SCHUETTELN, UltraToolTipInfo4)
        Me.CB_SCHUETTELN.UseVisualStyleBackColor = True
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 887)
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
        Me.Panel1.Controls.Add(Me.CB_NUZ)
        Me.Panel1.Controls.Add(Me.H_UZEI1)
        Me.Panel1.Controls.Add(Me.B_TEXT)
        Me.Panel1.Controls.Add(Me.CB_HT)
        Me.Panel1.Controls.Add(Me.CB_ELO)
        Me.Panel1.Controls.Add(Me.CB_NTE)
        Me.Panel1.Controls.Add(Me.CB_LTS)
        Me.Panel1.Controls.Add(Me.DRANZ)
        Me.Panel1.Controls.Add(Me.B_ZZZ)
        Me.Panel1.Controls.Add(Me.B_MARK)
        Me.Panel1.Controls.Add(Me.B_GW)
        Me.Panel1.Controls.Add(Me.IBSLabel2)
        Me.Panel1.Controls.Add(Me.DD_GW)
        Me.Panel1.Controls.Add(Me.CB_BIETER)
        Me.Panel1.Controls.Add(Me.B_ELOE)
        Me.Panel1.Controls.Add(Me.B_ALOE)
        Me.Panel1.Controls.Add(Me.CB_STUSU)
        Me.Panel1.Controls.Add(Me.CB_EPEFB)
        Me.Panel1.Controls.Add(Me.F5)
        Me.Panel1.Controls.Add(Me.F7)
        Me.Panel1.Controls.Add(Me.CB_GRAFIK)
        Me.Panel1.Controls.Add(Me.CB_SS)
        Me.Panel1.Controls.Add(Me.LB_Drucker)
        Me.Panel1.Controls.Add(Me.F8)
        Me.Panel1.Controls.Add(Me.DD_DRU)
        Me.Panel1.Controls.Add(Me.PAUSU)
        Me.Panel1.Controls.Add(Me.B_EM)
        Me.Panel1.Controls.Add(Me.IND_VON)
        Me.Panel1.Controls.Add(Me.PLANER)
        Me.Panel1.Controls.Add(Me.BAUHERR)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.CB_EM)
        Me.Panel1.Controls.Add(Me.H_FAK)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox4)
        Me.Panel1.Controls.Add(Me.IBSLabel13)
        Me.Panel1.Controls.Add(Me.H_DATUM)
        Me.Panel1.Controls.Add(Me.IBSLabel12)
        Me.Panel1.Controls.Add(Me.IBSLabel11)
        Me.Panel1.Controls.Add(Me.H_SEITE)
        Me.Panel1.Controls.Add(Me.LB_ABSEITE)
        Me.Panel1.Controls.Add(Me.LB_BIETER)
        Me.Panel1.Controls.Add(Me.BIETER)
        Me.Panel1.Controls.Add(Me.CB_ANSCH)
        Me.Panel1.Controls.Add(Me.B_TAUSCHEN)
        Me.Panel1.Controls.Add(Me.H_ENDE)
        Me.Panel1.Controls.Add(Me.H_ANFANG)
        Me.Panel1.Controls.Add(Me.CB_SCHUETTELN)
        Me.Panel1.Controls.Add(Me.CB_EPAUF)
        Me.Panel1.Controls.Add(Me.CB_EP)
        Me.Panel1.Controls.Add(Me.B_PLANER)
        Me.Panel1.Controls.Add(Me.B_BAUHERR)
        Me.Panel1.Controls.Add(Me.IBSLabel8)
        Me.Panel1.Controls.Add(Me.IBSLabel7)
        Me.Panel1.Controls.Add(Me.B_ENDE)
        Me.Panel1.Controls.Add(Me.IBSLabel6)
        Me.Panel1.Controls.Add(Me.B_ANFANG)
        Me.Panel1.Controls.Add(Me.IBSLabel5)
        Me.Panel1.Controls.Add(Me.SB_NRBIS)
        Me.Panel1.Controls.Add(Me.SB_NRVON)
        Me.Panel1.Controls.Add(Me.IBSLabel4)
        Me.Panel1.Controls.Add(Me.H_TEXT)
        Me.Panel1.Controls.Add(Me.DD_ART)
        Me.Panel1.Controls.Add(Me.IBSLabel3)
        Me.Panel1.Controls.Add(Me.CB_VB)
        Me.Panel1.Controls.Add(Me.PART)
        Me.Panel1.Controls.Add(Me.CB_KT)
        Me.Panel1.Controls.Add(Me.IND_BIS)
        Me.Panel1.Controls.Add(Me.RTB)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox1)
        Me.Panel1.Controls.Add(Me.CB_LT)
        Me.Panel1.Controls.Add(Me.UPB)
        Me.Panel1.Controls.Add(Me.OZANZ)
        Me.Panel1.Controls.Add(Me.B_BIS)
        Me.Panel1.Controls.Add(Me.B_VON)
        Me.Panel1.Controls.Add(Me.POS_BIS)
        Me.Panel1.Controls.Add(Me.ST1_BIS)
        Me.Panel1.Controls.Add(Me.ST2_BIS)
        Me.Panel1.Controls.Add(Me.ST3_BIS)
        Me.Panel1.Controls.Add(Me.ST4_BIS)
        Me.Panel1.Controls.Add(Me.ST5_BIS)
        Me.Panel1.Controls.Add(Me.IBSLabel1)
        Me.Panel1.Controls.Add(Me.POS_VON)
        Me.Panel1.Controls.Add(Me.ST1_VON)
        Me.Panel1.Controls.Add(Me.ST2_VON)
        Me.Panel1.Controls.Add(Me.ST3_VON)
        Me.Panel1.Controls.Add(Me.ST4_VON)
        Me.Panel1.Controls.Add(Me.ST5_VON)
        Me.Panel1.Controls.Add(Me.OZ_Label)
        Me.Panel1.Controls.Add(Me.LB_Druckvorlagen)
        Me.Panel1.Controls.Add(Me.DRUVOR_KOM)
        Me.Panel1.Controls.Add(Me.DD_DV)
        Me.Panel1.Location = New System.Drawing.Point(0, 6)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(832, 616)
        Me.Panel1.TabIndex = 263
        '
        'CB_NUZ
        '
        Me.CB_NUZ.iBSMerkmal01 = Nothing
        Me.CB_NUZ.iBSMerkmal02 = Nothing
        Me.CB_NUZ.Location = New System.Drawing.Point(370, 199)
        Me.CB_NUZ.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_NUZ.Name = "CB_NUZ"
        Me.CB_NUZ.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_NUZ.Size = New System.Drawing.Size(20, 20)
        Me.CB_NUZ.TabIndex = 927
        UltraToolTipInfo5.ToolTipTextFormatted = "<span style=""font-weight:bold;text-decoration: underline;"">Aktiviert:</span><br/" & _
            ">Es wird <span style=""text-decoration: underline;"">nur</span> die Zusammenstellu" & _
            "ng (=Summen der Stufen) ausgegeben!"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NUZ, UltraToolTipInfo5)
        Me.CB_NUZ.UseVisualStyleBackColor = True
        '
        'H_UZEI1
        '
        Me.H_UZEI1.AutoSize = False
        Me.H_UZEI1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_UZEI1.iBSAutoSelect = False
        Me.H_UZEI1.iBSFNr = 0
        Me.H_UZEI1.iBSMerkmal01 = Nothing
        Me.H_UZEI1.iBSMerkmal02 = Nothing
        Me.H_UZEI1.iBSPruefStatus = Nothing
        Me.H_UZEI1.iBSSMOD_ok = False
        Me.H_UZEI1.Location = New System.Drawing.Point(591, 259)
        Me.H_UZEI1.Margin = New System.Windows.Forms.Padding(4)
        Me.H_UZEI1.MaxLength = 255
        Me.H_UZEI1.Name = "H_UZEI1"
        Me.H_UZEI1.Size = New System.Drawing.Size(130, 20)
        Me.H_UZEI1.TabIndex = 926
        UltraToolTipInfo6.ToolTipTextFormatted = "Ein eventuell abweichender Seitenzähler."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_UZEI1, UltraToolTipInfo6)
        '
        'B_TEXT
        '
        Me.B_TEXT.Image = My.Resources.Resources.ref_16
        Me.B_TEXT.Location = New System.Drawing.Point(737, 289)
        Me.B_TEXT.Name = "B_TEXT"
        Me.B_TEXT.Size = New System.Drawing.Size(22, 20)
        Me.B_TEXT.TabIndex = 925
        UltraToolTipInfo7.ToolTipTextFormatted = "Wiederherstellung der Planungsadresse."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_TEXT, UltraToolTipInfo7)
        Me.B_TEXT.UseVisualStyleBackColor = True
        '
        'CB_HT
        '
        Me.CB_HT.iBSMerkmal01 = Nothing
        Me.CB_HT.iBSMerkmal02 = Nothing
        Me.CB_HT.Location = New System.Drawing.Point(125, 181)
        Me.CB_HT.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_HT.Name = "CB_HT"
        Me.CB_HT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_HT.Size = New System.Drawing.Size(17, 20)
        Me.CB_HT.TabIndex = 924
        UltraToolTipInfo8.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span>&edsp;<br/>Die Hinweis" & _
            "textpositionen (Index=ht) werden gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_HT, UltraToolTipInfo8)
        Me.CB_HT.UseVisualStyleBackColor = True
        '
        'CB_ELO
        '
        Me.CB_ELO.iBSMerkmal01 = Nothing
        Me.CB_ELO.iBSMerkmal02 = Nothing
        Me.CB_ELO.Location = New System.Drawing.Point(464, 521)
        Me.CB_ELO.Name = "CB_ELO"
        Me.CB_ELO.Size = New System.Drawing.Size(48, 20)
        Me.CB_ELO.TabIndex = 458
        Me.CB_ELO.Text = "ELO"
        UltraToolTipInfo9.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br/>Ü" & _
            "bergabe an ELO."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ELO, UltraToolTipInfo9)
        Me.CB_ELO.UseVisualStyleBackColor = True
        '
        'CB_NTE
        '
        Me.CB_NTE.iBSMerkmal01 = Nothing
        Me.CB_NTE.iBSMerkmal02 = Nothing
        Me.CB_NTE.Location = New System.Drawing.Point(584, 52)
        Me.CB_NTE.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_NTE.Name = "CB_NTE"
        Me.CB_NTE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_NTE.Size = New System.Drawing.Size(17, 20)
        Me.CB_NTE.TabIndex = 3
        UltraToolTipInfo10.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span>&edsp;<br/>Jeder Nachtr" & _
            "ag (1,2,...,n) wird als <span style=""text-decoration:underline;"">eigenes</span> " & _
            "Angebot gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_NTE, UltraToolTipInfo10)
        Me.CB_NTE.UseVisualStyleBackColor = True
        '
        'CB_LTS
        '
        Me.CB_LTS.iBSMerkmal01 = Nothing
        Me.CB_LTS.iBSMerkmal02 = Nothing
        Me.CB_LTS.Location = New System.Drawing.Point(125, 141)
        Me.CB_LTS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_LTS.Name = "CB_LTS"
        Me.CB_LTS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_LTS.Size = New System.Drawing.Size(17, 20)
        Me.CB_LTS.TabIndex = 922
        UltraToolTipInfo46.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span>&edsp;<br/>Die Langtext" & _
            "e der Stufen (Lose, Titel...) werden <span style=""text-decoration:underline;"">ni" & _
            "cht</span> gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_LTS, UltraToolTipInfo46)
        Me.CB_LTS.UseVisualStyleBackColor = True
        '
        'DRANZ
        '
        Me.DRANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance46.BackColor = System.Drawing.SystemColors.Window
        Appearance46.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DRANZ.DisplayLayout.Appearance = Appearance46
        Me.DRANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DRANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance47.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance47.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance47.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.GroupByBox.Appearance = Appearance47
        Appearance48.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance48
        Me.DRANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance49.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance49.BackColor2 = System.Drawing.SystemColors.Control
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance49.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DRANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance49
        Me.DRANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.DRANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DRANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance51
        Appearance50.BackColor = System.Drawing.SystemColors.Highlight
        Appearance50.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DRANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance50
        Me.DRANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DRANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance52.BackColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.CardAreaAppearance = Appearance52
        Appearance53.BorderColor = System.Drawing.Color.Silver
        Appearance53.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DRANZ.DisplayLayout.Override.CellAppearance = Appearance53
        Me.DRANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DRANZ.DisplayLayout.Override.CellPadding = 0
        Appearance54.BackColor = System.Drawing.SystemColors.Control
        Appearance54.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance54.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance54.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance54.BorderColor = System.Drawing.SystemColors.Window
        Me.DRANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance54
        Appearance55.TextHAlignAsString = "Left"
        Me.DRANZ.DisplayLayout.Override.HeaderAppearance = Appearance55
        Me.DRANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DRANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance56.BackColor = System.Drawing.SystemColors.Window
        Appearance56.BorderColor = System.Drawing.Color.Silver
        Me.DRANZ.DisplayLayout.Override.RowAppearance = Appearance56
        Me.DRANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance57.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DRANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance57
        Me.DRANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DRANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DRANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DRANZ.iBSHilfe_Einsprung = Nothing
        Me.DRANZ.iBSMerkmal01 = Nothing
        Me.DRANZ.iBSMerkmal02 = Nothing
        Me.DRANZ.Location = New System.Drawing.Point(738, 614)
        Me.DRANZ.Name = "DRANZ"
        Me.DRANZ.Size = New System.Drawing.Size(309, 824)
        Me.DRANZ.TabIndex = 921
        Me.DRANZ.Visible = False
        '
        'B_ZZZ
        '
        Me.B_ZZZ.Image = My.Resources.Resources.pause_16
        Me.B_ZZZ.Location = New System.Drawing.Point(83, 108)
        Me.B_ZZZ.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ZZZ.Name = "B_ZZZ"
        Me.B_ZZZ.Size = New System.Drawing.Size(29, 20)
        Me.B_ZZZ.TabIndex = 882
        Me.B_ZZZ.TabStop = False
        UltraToolTipInfo47.ToolTipText = "Maximale Positionsnummer"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ZZZ, UltraToolTipInfo47)
        Me.B_ZZZ.UseVisualStyleBackColor = True
        '
        'B_MARK
        '
        Me.B_MARK.Image = My.Resources.Resources.opts_16
        Me.B_MARK.Location = New System.Drawing.Point(359, 259)
        Me.B_MARK.Margin = New System.Windows.Forms.Padding(4)
        Me.B_MARK.Name = "B_MARK"
        Me.B_MARK.Size = New System.Drawing.Size(29, 20)
        Me.B_MARK.TabIndex = 881
        Me.B_MARK.TabStop = False
        UltraToolTipInfo48.ToolTipTextFormatted = "Markieren aller Positionen mit <span style=""text-decoration:underline;"">EP&lt;&gt;0" & _
            "</span>."
        Me.UTOOLTIP.SetUltraToolTip(Me.B_MARK, UltraToolTipInfo48)
        Me.B_MARK.UseVisualStyleBackColor = True
        Me.B_MARK.Visible = False
        '
        'B_GW
        '
        Me.B_GW.Image = My.Resources.Resources.forwd_16
        Me.B_GW.Location = New System.Drawing.Point(331, 259)
        Me.B_GW.Margin = New System.Windows.Forms.Padding(4)
        Me.B_GW.Name = "B_GW"
        Me.B_GW.Size = New System.Drawing.Size(29, 20)
        Me.B_GW.TabIndex = 880
        Me.B_GW.TabStop = False
        UltraToolTipInfo49.ToolTipTextFormatted = "Übernahme der Positionen des gewählten Gewerkes."
        UltraToolTipInfo49.ToolTipTitle = "Gewerk"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_GW, UltraToolTipInfo49)
        Me.B_GW.UseVisualStyleBackColor = True
        Me.B_GW.Visible = False
        '
        'IBSLabel2
        '
        Me.IBSLabel2.ForeColor = System.Drawing.Color.Blue
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(250, 239)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(120, 16)
        Me.IBSLabel2.TabIndex = 879
        Me.IBSLabel2.Text = "Pauschalsumme"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DD_GW
        '
        Appearance58.BackColor = System.Drawing.SystemColors.Window
        Appearance58.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_GW.DisplayLayout.Appearance = Appearance58
        Me.DD_GW.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_GW.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance59.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance59.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance59.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance59.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.GroupByBox.Appearance = Appearance59
        Appearance60.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GW.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance60
        Me.DD_GW.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance61.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance61.BackColor2 = System.Drawing.SystemColors.Control
        Appearance61.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance61.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_GW.DisplayLayout.GroupByBox.PromptAppearance = Appearance61
        Me.DD_GW.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_GW.DisplayLayout.MaxRowScrollRegions = 1
        Appearance63.BackColor = System.Drawing.SystemColors.Window
        Appearance63.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_GW.DisplayLayout.Override.ActiveCellAppearance = Appearance63
        Appearance62.BackColor = System.Drawing.SystemColors.Highlight
        Appearance62.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_GW.DisplayLayout.Override.ActiveRowAppearance = Appearance62
        Me.DD_GW.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_GW.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance64.BackColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.Override.CardAreaAppearance = Appearance64
        Appearance65.BorderColor = System.Drawing.Color.Silver
        Appearance65.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_GW.DisplayLayout.Override.CellAppearance = Appearance65
        Me.DD_GW.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_GW.DisplayLayout.Override.CellPadding = 0
        Appearance66.BackColor = System.Drawing.SystemColors.Control
        Appearance66.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance66.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance66.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance66.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_GW.DisplayLayout.Override.GroupByRowAppearance = Appearance66
        Appearance67.TextHAlignAsString = "Left"
        Me.DD_GW.DisplayLayout.Override.HeaderAppearance = Appearance67
        Me.DD_GW.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_GW.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance68.BackColor = System.Drawing.SystemColors.Window
        Appearance68.BorderColor = System.Drawing.Color.Silver
        Me.DD_GW.DisplayLayout.Override.RowAppearance = Appearance68
        Me.DD_GW.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance69.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_GW.DisplayLayout.Override.TemplateAddRowAppearance = Appearance69
        Me.DD_GW.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_GW.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_GW.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_GW.iBSMerkmal01 = Nothing
        Me.DD_GW.iBSMerkmal02 = Nothing
        Me.DD_GW.Location = New System.Drawing.Point(5, 259)
        Me.DD_GW.Margin = New System.Windows.Forms.Padding(4)
        Me.DD_GW.Name = "DD_GW"
        Me.DD_GW.Size = New System.Drawing.Size(325, 22)
        Me.DD_GW.TabIndex = 878
        UltraToolTipInfo11.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo11.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_GW, UltraToolTipInfo11)
        Me.DD_GW.Visible = False
        '
        'CB_BIETER
        '
        Me.CB_BIETER.iBSMerkmal01 = Nothing
        Me.CB_BIETER.iBSMerkmal02 = Nothing
        Me.CB_BIETER.Location = New System.Drawing.Point(5, 221)
        Me.CB_BIETER.Name = "CB_BIETER"
        Me.CB_BIETER.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BIETER.Size = New System.Drawing.Size(120, 20)
        Me.CB_BIETER.TabIndex = 877
        Me.CB_BIETER.Text = "Bieterverzeichnis"
        Me.CB_BIETER.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo12.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert: <br/></span" & _
            ">Das Bieterverzeichnis wird -wenn vorhanden- am Ende ausgedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BIETER, UltraToolTipInfo12)
        Me.CB_BIETER.UseVisualStyleBackColor = True
        '
        'B_ELOE
        '
        Me.B_ELOE.Image = My.Resources.Resources.del_16
        Me.B_ELOE.Location = New System.Drawing.Point(761, 363)
        Me.B_ELOE.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ELOE.Name = "B_ELOE"
        Me.B_ELOE.Size = New System.Drawing.Size(22, 25)
        Me.B_ELOE.TabIndex = 876
        UltraToolTipInfo13.ToolTipText = "Endetext entfernen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ELOE, UltraToolTipInfo13)
        Me.B_ELOE.UseVisualStyleBackColor = True
        '
        'B_ALOE
        '
        Me.B_ALOE.Image = My.Resources.Resources.del_16
        Me.B_ALOE.Location = New System.Drawing.Point(365, 363)
        Me.B_ALOE.Margin = New System.Windows.Forms.Padding(4)
        Me.B_ALOE.Name = "B_ALOE"
        Me.B_ALOE.Size = New System.Drawing.Size(22, 25)
        Me.B_ALOE.TabIndex = 875
        UltraToolTipInfo14.ToolTipText = "Anfangstext entfernen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ALOE, UltraToolTipInfo14)
        Me.B_ALOE.UseVisualStyleBackColor = True
        '
        'CB_STUSU
        '
        Me.CB_STUSU.iBSMerkmal01 = Nothing
        Me.CB_STUSU.iBSMerkmal02 = Nothing
        Me.CB_STUSU.Location = New System.Drawing.Point(250, 199)
        Me.CB_STUSU.Name = "CB_STUSU"
        Me.CB_STUSU.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_STUSU.Size = New System.Drawing.Size(120, 20)
        Me.CB_STUSU.TabIndex = 26
        Me.CB_STUSU.Text = "Zusammenstellung"
        Me.CB_STUSU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo15.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Deaktiviert:</span><br" & _
            "/>Kein Druck der Stufenzusammenstellung, kein Druck der Stufen (=Titel, Lose...) " & _
            "und keine Stufensummen."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_STUSU, UltraToolTipInfo15)
        Me.CB_STUSU.UseVisualStyleBackColor = True
        '
        'CB_EPEFB
        '
        Me.CB_EPEFB.iBSMerkmal01 = Nothing
        Me.CB_EPEFB.iBSMerkmal02 = Nothing
        Me.CB_EPEFB.Location = New System.Drawing.Point(370, 159)
        Me.CB_EPEFB.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_EPEFB.Name = "CB_EPEFB"
        Me.CB_EPEFB.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EPEFB.Size = New System.Drawing.Size(20, 20)
        Me.CB_EPEFB.TabIndex = 24
        UltraToolTipInfo16.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo16.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EPEFB, UltraToolTipInfo16)
        Me.CB_EPEFB.UseVisualStyleBackColor = True
        '
        'F5
        '
        Me.F5.Location = New System.Drawing.Point(5, 580)
        Me.F5.Margin = New System.Windows.Forms.Padding(4)
        Me.F5.Name = "F5"
        Me.F5.Size = New System.Drawing.Size(252, 25)
        Me.F5.TabIndex = 838
        Me.F5.Text = "F5: Formulardesigner aufrufen"
        Me.F5.UseVisualStyleBackColor = True
        '
        'F7
        '
        Me.F7.Location = New System.Drawing.Point(257, 580)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(252, 25)
        Me.F7.TabIndex = 837
        Me.F7.Text = "F7: Ende"
        Me.F7.UseVisualStyleBackColor = True
        '
        'CB_GRAFIK
        '
        Me.CB_GRAFIK.iBSMerkmal01 = Nothing
        Me.CB_GRAFIK.iBSMerkmal02 = Nothing
        Me.CB_GRAFIK.Location = New System.Drawing.Point(609, 521)
        Me.CB_GRAFIK.Name = "CB_GRAFIK"
        Me.CB_GRAFIK.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_GRAFIK.Size = New System.Drawing.Size(168, 20)
        Me.CB_GRAFIK.TabIndex = 874
        Me.CB_GRAFIK.Text = "Grafik-Kennzeichen setzen"
        Me.CB_GRAFIK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo17.ToolTipText = "Aktiviert: Das Kennzeichen für 'Mit_Grafik' wird auf 'J' gesetzt und dem Formular" & _
            "designer  zur weiteren Bearbeitung übergeben. Nicht aktiviert: = 'N'."
        UltraToolTipInfo17.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo17.ToolTipTextFormatted")
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_GRAFIK, UltraToolTipInfo17)
        Me.CB_GRAFIK.UseVisualStyleBackColor = True
        '
        'CB_SS
        '
        Me.CB_SS.iBSMerkmal01 = Nothing
        Me.CB_SS.iBSMerkmal02 = Nothing
        Me.CB_SS.Location = New System.Drawing.Point(370, 139)
        Me.CB_SS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_SS.Name = "CB_SS"
        Me.CB_SS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_SS.Size = New System.Drawing.Size(20, 20)
        Me.CB_SS.TabIndex = 22
        UltraToolTipInfo18.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br/>" & _
            "Es werden <span style=""font-weight:bold;"">nur </span>Stufensummen ausgewiesen, ke" & _
            "ine EP's und GP's!"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SS, UltraToolTipInfo18)
        Me.CB_SS.UseVisualStyleBackColor = True
        '
        'LB_Drucker
        '
        Me.LB_Drucker.iBSMerkmal01 = Nothing
        Me.LB_Drucker.iBSMerkmal02 = Nothing
        Me.LB_Drucker.Location = New System.Drawing.Point(400, 521)
        Me.LB_Drucker.Name = "LB_Drucker"
        Me.LB_Drucker.Size = New System.Drawing.Size(48, 20)
        Me.LB_Drucker.TabIndex = 461
        Me.LB_Drucker.Text = "Drucker"
        Me.LB_Drucker.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'F8
        '
        Me.F8.Location = New System.Drawing.Point(509, 580)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(264, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo19.ToolTipText = "Starten des Ausdruckes [Abbruch mit F7!]"
        UltraToolTipInfo19.ToolTipTextFormatted = "Starten des Ausdruckes [Abbruch mit F7!]"
        UltraToolTipInfo19.ToolTipTitle = "Druckstart"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo19)
        Me.F8.UseVisualStyleBackColor = True
        '
        'DD_DRU
        '
        Me.DD_DRU.FormattingEnabled = True
        Me.DD_DRU.Location = New System.Drawing.Point(400, 547)
        Me.DD_DRU.MaxLength = 255
        Me.DD_DRU.Name = "DD_DRU"
        Me.DD_DRU.Size = New System.Drawing.Size(374, 21)
        Me.DD_DRU.TabIndex = 460
        UltraToolTipInfo20.ToolTipText = "Bei direkter Druckausgabe [-->Drucker] kann hier der gewüschte Drucker gewählt we" & _
            "rden."
        UltraToolTipInfo20.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.DD_DRU, UltraToolTipInfo20)
        '
        'B_EM
        '
        Me.B_EM.Image = My.Resources.Resources.docs_16
        Me.B_EM.Location = New System.Drawing.Point(292, 289)
        Me.B_EM.Name = "B_EM"
        Me.B_EM.Size = New System.Drawing.Size(21, 20)
        Me.B_EM.TabIndex = 459
        UltraToolTipInfo21.ToolTipTextFormatted = "Hier wird das Anschreiben für die eMail verwaltet."
        UltraToolTipInfo21.ToolTipTitle = "eMail"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_EM, UltraToolTipInfo21)
        Me.B_EM.UseVisualStyleBackColor = True
        '
        'IND_VON
        '
        Me.IND_VON.AutoSize = False
        Me.IND_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IND_VON.iBSAutoSelect = False
        Me.IND_VON.iBSFNr = 0
        Me.IND_VON.iBSMerkmal01 = Nothing
        Me.IND_VON.iBSMerkmal02 = Nothing
        Me.IND_VON.iBSPruefStatus = Nothing
        Me.IND_VON.iBSSMOD_ok = False
        Me.IND_VON.Location = New System.Drawing.Point(324, 85)
        Me.IND_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.IND_VON.MaxLength = 3
        Me.IND_VON.Name = "IND_VON"
        Me.IND_VON.Size = New System.Drawing.Size(32, 20)
        Me.IND_VON.TabIndex = 334
        '
        'PLANER
        '
        Me.PLANER.AutoSize = False
        Me.PLANER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PLANER.iBSAutoSelect = False
        Me.PLANER.iBSFNr = 0
        Me.PLANER.iBSMerkmal01 = Nothing
        Me.PLANER.iBSMerkmal02 = Nothing
        Me.PLANER.iBSPruefStatus = Nothing
        Me.PLANER.iBSSMOD_ok = False
        Me.PLANER.Location = New System.Drawing.Point(400, 309)
        Me.PLANER.Margin = New System.Windows.Forms.Padding(4)
        Me.PLANER.MaxLength = 255
        Me.PLANER.Multiline = True
        Me.PLANER.Name = "PLANER"
        Me.PLANER.Size = New System.Drawing.Size(382, 50)
        Me.PLANER.TabIndex = 36
        Me.PLANER.TabStop = False
        '
        'BAUHERR
        '
        Me.BAUHERR.AutoSize = False
        Me.BAUHERR.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAUHERR.iBSAutoSelect = False
        Me.BAUHERR.iBSFNr = 0
        Me.BAUHERR.iBSMerkmal01 = Nothing
        Me.BAUHERR.iBSMerkmal02 = Nothing
        Me.BAUHERR.iBSPruefStatus = Nothing
        Me.BAUHERR.iBSSMOD_ok = False
        Me.BAUHERR.Location = New System.Drawing.Point(5, 309)
        Me.BAUHERR.Margin = New System.Windows.Forms.Padding(4)
        Me.BAUHERR.MaxLength = 255
        Me.BAUHERR.Multiline = True
        Me.BAUHERR.Name = "BAUHERR"
        Me.BAUHERR.Size = New System.Drawing.Size(382, 50)
        Me.BAUHERR.TabIndex = 30
        Me.BAUHERR.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CB_PFAD)
        Me.GroupBox1.Controls.Add(Me.CB_DRW)
        Me.GroupBox1.Controls.Add(Me.BA_ANZ)
        Me.GroupBox1.Controls.Add(Me.CB_VOR)
        Me.GroupBox1.Controls.Add(Me.CB_EXL)
        Me.GroupBox1.Controls.Add(Me.CB_PDF)
        Me.GroupBox1.Controls.Add(Me.CB_DRD)
        Me.GroupBox1.Controls.Add(Me.CB_BA)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 483)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(778, 38)
        Me.GroupBox1.TabIndex = 422
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ausgabe"
        '
        'CB_PFAD
        '
        Me.CB_PFAD.iBSMerkmal01 = Nothing
        Me.CB_PFAD.iBSMerkmal02 = Nothing
        Me.CB_PFAD.Location = New System.Drawing.Point(947, 16)
        Me.CB_PFAD.Name = "CB_PFAD"
        Me.CB_PFAD.Size = New System.Drawing.Size(20, 25)
        Me.CB_PFAD.TabIndex = 457
        UltraToolTipInfo22.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        UltraToolTipInfo22.ToolTipText = "Aktiviert: Der Druck wird  in diesem Pfadnamenspeicherort gespeichert."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PFAD, UltraToolTipInfo22)
        Me.CB_PFAD.UseVisualStyleBackColor = True
        '
        'CB_DRW
        '
        Me.CB_DRW.iBSMerkmal01 = Nothing
        Me.CB_DRW.iBSMerkmal02 = Nothing
        Me.CB_DRW.Location = New System.Drawing.Point(179, 16)
        Me.CB_DRW.Name = "CB_DRW"
        Me.CB_DRW.Size = New System.Drawing.Size(20, 25)
        Me.CB_DRW.TabIndex = 456
        UltraToolTipInfo23.ToolTipText = "Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben."
        UltraToolTipInfo23.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br/>" & _
            "Das Angebot wird auf einen noch zu wählenden Drucker ausgegeben."
        UltraToolTipInfo23.ToolTipTitle = "Drucker"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRW, UltraToolTipInfo23)
        Me.CB_DRW.UseVisualStyleBackColor = True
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
        Me.BA_ANZ.Location = New System.Drawing.Point(599, 16)
        Me.BA_ANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.BA_ANZ.MaxLength = 255
        Me.BA_ANZ.Name = "BA_ANZ"
        Me.BA_ANZ.ReadOnly = True
        Me.BA_ANZ.Size = New System.Drawing.Size(340, 25)
        Me.BA_ANZ.TabIndex = 455
        Me.BA_ANZ.WordWrap = False
        '
        'CB_VOR
        '
        Me.CB_VOR.iBSMerkmal01 = Nothing
        Me.CB_VOR.iBSMerkmal02 = Nothing
        Me.CB_VOR.Location = New System.Drawing.Point(231, 16)
        Me.CB_VOR.Name = "CB_VOR"
        Me.CB_VOR.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_VOR.Size = New System.Drawing.Size(100, 25)
        Me.CB_VOR.TabIndex = 12
        Me.CB_VOR.Text = "Vorschau"
        UltraToolTipInfo24.ToolTipText = "Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben."
        UltraToolTipInfo24.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br/>" & _
            "Das Angebot wird mit der Standardvorschau ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VOR, UltraToolTipInfo24)
        Me.CB_VOR.UseVisualStyleBackColor = True
        '
        'CB_EXL
        '
        Me.CB_EXL.iBSMerkmal01 = Nothing
        Me.CB_EXL.iBSMerkmal02 = Nothing
        Me.CB_EXL.Location = New System.Drawing.Point(331, 16)
        Me.CB_EXL.Name = "CB_EXL"
        Me.CB_EXL.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EXL.Size = New System.Drawing.Size(100, 25)
        Me.CB_EXL.TabIndex = 420
        Me.CB_EXL.Text = "Excel"
        UltraToolTipInfo25.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br/>" & _
            "Die Ausgabe erfolgt in Excel."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EXL, UltraToolTipInfo25)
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
        Me.CB_PDF.TabIndex = 10
        Me.CB_PDF.Text = "PDF"
        UltraToolTipInfo26.ToolTipText = "Aktiviert: Es wird eine PDF Ansicht erzeugt und angezeigt. "
        UltraToolTipInfo26.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br/>" & _
            "Es wird eine Vorschau des Angebotes in der <span style=""font-weight:bold;"">PDF </" & _
            "span>Ansicht erzeugt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_PDF, UltraToolTipInfo26)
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
        Me.CB_DRD.TabIndex = 11
        Me.CB_DRD.Text = "Drucker"
        UltraToolTipInfo27.ToolTipText = "Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben."
        UltraToolTipInfo27.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br/>" & _
            "Das Angebot wird sofort auf den angegebenen Drucker ausgegeben."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_DRD, UltraToolTipInfo27)
        Me.CB_DRD.UseVisualStyleBackColor = True
        '
        'CB_BA
        '
        Me.CB_BA.iBSMerkmal01 = Nothing
        Me.CB_BA.iBSMerkmal02 = Nothing
        Me.CB_BA.Location = New System.Drawing.Point(494, 16)
        Me.CB_BA.Name = "CB_BA"
        Me.CB_BA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_BA.Size = New System.Drawing.Size(96, 25)
        Me.CB_BA.TabIndex = 13
        Me.CB_BA.Text = "Bauakte"
        Me.CB_BA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo28.ToolTipText = "Aktiviert: Die PDF Ausgabe wird automatisch in der Bauakte gespeichert"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_BA, UltraToolTipInfo28)
        Me.CB_BA.UseVisualStyleBackColor = True
        '
        'CB_EM
        '
        Me.CB_EM.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CB_EM.iBSMerkmal01 = Nothing
        Me.CB_EM.iBSMerkmal02 = Nothing
        Me.CB_EM.Location = New System.Drawing.Point(196, 289)
        Me.CB_EM.Name = "CB_EM"
        Me.CB_EM.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_EM.Size = New System.Drawing.Size(96, 20)
        Me.CB_EM.TabIndex = 375
        Me.CB_EM.Text = "eMailversand"
        Me.CB_EM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo29.ToolTipText = "Aktiviert: Das Angebot wird als eMailanhang verschickt [Nur PDF!]"
        UltraToolTipInfo29.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br/>" & _
            "Das Angebot wird als eMailanhang verschickt [Nur bei der Ausgabe <span style=""fon" & _
            "t-weight:bold;"">PDF</span>!]"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_EM, UltraToolTipInfo29)
        Me.CB_EM.UseVisualStyleBackColor = True
        '
        'H_FAK
        '
        Me.H_FAK.AutoSize = False
        Me.H_FAK.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_FAK.iBSAutoSelect = True
        Me.H_FAK.iBSFNr = 0
        Me.H_FAK.iBSMerkmal01 = Nothing
        Me.H_FAK.iBSMerkmal02 = Nothing
        Me.H_FAK.iBSPruefStatus = Nothing
        Me.H_FAK.iBSSMOD_ok = False
        Me.H_FAK.Location = New System.Drawing.Point(501, 259)
        Me.H_FAK.MaskInput = "-nnn.nnnnnn"
        Me.H_FAK.Name = "H_FAK"
        Me.H_FAK.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.H_FAK.Size = New System.Drawing.Size(80, 20)
        Me.H_FAK.TabIndex = 32
        Me.H_FAK.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
        UltraToolTipInfo30.ToolTipTextFormatted = "Der EP der Positionen wird mit diesem Faktor multipliziert."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_FAK, UltraToolTipInfo30)
        '
        'IBSuGroupBox4
        '
        Me.IBSuGroupBox4.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox4.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox4.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox4.Location = New System.Drawing.Point(3, 133)
        Me.IBSuGroupBox4.Name = "IBSuGroupBox4"
        Me.IBSuGroupBox4.Size = New System.Drawing.Size(383, 2)
        Me.IBSuGroupBox4.TabIndex = 374
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(588, 235)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(131, 20)
        Me.IBSLabel13.TabIndex = 373
        Me.IBSLabel13.Text = "Unser Zeichen"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.BottomLeft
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
        Me.H_DATUM.Location = New System.Drawing.Point(400, 259)
        Me.H_DATUM.Margin = New System.Windows.Forms.Padding(4)
        Me.H_DATUM.Name = "H_DATUM"
        Me.H_DATUM.Size = New System.Drawing.Size(94, 20)
        Me.H_DATUM.TabIndex = 30
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(500, 235)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(76, 20)
        Me.IBSLabel12.TabIndex = 369
        Me.IBSLabel12.Text = "Faktor EP"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(400, 235)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(91, 20)
        Me.IBSLabel11.TabIndex = 368
        Me.IBSLabel11.Text = "Druckdatum"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LB_ABSEITE
        '
        Me.LB_ABSEITE.iBSMerkmal01 = Nothing
        Me.LB_ABSEITE.iBSMerkmal02 = Nothing
        Me.LB_ABSEITE.Location = New System.Drawing.Point(725, 235)
        Me.LB_ABSEITE.Name = "LB_ABSEITE"
        Me.LB_ABSEITE.Size = New System.Drawing.Size(40, 20)
        Me.LB_ABSEITE.TabIndex = 367
        Me.LB_ABSEITE.Text = "Seite"
        Me.LB_ABSEITE.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LB_BIETER
        '
        Me.LB_BIETER.iBSMerkmal01 = Nothing
        Me.LB_BIETER.iBSMerkmal02 = Nothing
        Me.LB_BIETER.Location = New System.Drawing.Point(5, 240)
        Me.LB_BIETER.Name = "LB_BIETER"
        Me.LB_BIETER.Size = New System.Drawing.Size(120, 16)
        Me.LB_BIETER.TabIndex = 366
        Me.LB_BIETER.Text = "Absender/Bieter"
        Me.LB_BIETER.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'BIETER
        '
        Me.BIETER.AutoSize = False
        Me.BIETER.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BIETER.iBSAutoSelect = False
        Me.BIETER.iBSFNr = 0
        Me.BIETER.iBSMerkmal01 = Nothing
        Me.BIETER.iBSMerkmal02 = Nothing
        Me.BIETER.iBSPruefStatus = Nothing
        Me.BIETER.iBSSMOD_ok = False
        Me.BIETER.Location = New System.Drawing.Point(5, 259)
        Me.BIETER.Margin = New System.Windows.Forms.Padding(4)
        Me.BIETER.MaxLength = 255
        Me.BIETER.Name = "BIETER"
        Me.BIETER.Size = New System.Drawing.Size(382, 20)
        Me.BIETER.TabIndex = 30
        Me.BIETER.TabStop = False
        '
        'CB_ANSCH
        '
        Me.CB_ANSCH.iBSMerkmal01 = Nothing
        Me.CB_ANSCH.iBSMerkmal02 = Nothing
        Me.CB_ANSCH.Location = New System.Drawing.Point(5, 201)
        Me.CB_ANSCH.Name = "CB_ANSCH"
        Me.CB_ANSCH.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_ANSCH.Size = New System.Drawing.Size(120, 20)
        Me.CB_ANSCH.TabIndex = 20
        Me.CB_ANSCH.Text = "Mit Anschreiben"
        Me.CB_ANSCH.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo31.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br/>" & _
            "Das Anschreiben für das Angebot wird gedruckt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_ANSCH, UltraToolTipInfo31)
        Me.CB_ANSCH.UseVisualStyleBackColor = True
        '
        'B_TAUSCHEN
        '
        Me.B_TAUSCHEN.Image = My.Resources.Resources.ref_24
        Me.B_TAUSCHEN.Location = New System.Drawing.Point(341, 289)
        Me.B_TAUSCHEN.Name = "B_TAUSCHEN"
        Me.B_TAUSCHEN.Size = New System.Drawing.Size(22, 20)
        Me.B_TAUSCHEN.TabIndex = 361
        UltraToolTipInfo32.ToolTipText = "Adressen tauschen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_TAUSCHEN, UltraToolTipInfo32)
        Me.B_TAUSCHEN.UseVisualStyleBackColor = True
        '
        'H_ENDE
        '
        Me.H_ENDE.Location = New System.Drawing.Point(400, 393)
        Me.H_ENDE.Name = "H_ENDE"
        Me.H_ENDE.Size = New System.Drawing.Size(382, 80)
        Me.H_ENDE.TabIndex = 41
        Me.H_ENDE.Text = ""
        '
        'H_ANFANG
        '
        Me.H_ANFANG.Location = New System.Drawing.Point(5, 393)
        Me.H_ANFANG.Name = "H_ANFANG"
        Me.H_ANFANG.Size = New System.Drawing.Size(382, 80)
        Me.H_ANFANG.TabIndex = 40
        Me.H_ANFANG.Text = ""
        '
        'B_PLANER
        '
        Me.B_PLANER.Image = My.Resources.Resources.srch_16
        Me.B_PLANER.Location = New System.Drawing.Point(759, 289)
        Me.B_PLANER.Name = "B_PLANER"
        Me.B_PLANER.Size = New System.Drawing.Size(22, 20)
        Me.B_PLANER.TabIndex = 359
        UltraToolTipInfo33.ToolTipText = "Adresse suchen/holen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_PLANER, UltraToolTipInfo33)
        Me.B_PLANER.UseVisualStyleBackColor = True
        '
        'B_BAUHERR
        '
        Me.B_BAUHERR.Image = My.Resources.Resources.srch_16
        Me.B_BAUHERR.Location = New System.Drawing.Point(365, 289)
        Me.B_BAUHERR.Name = "B_BAUHERR"
        Me.B_BAUHERR.Size = New System.Drawing.Size(22, 20)
        Me.B_BAUHERR.TabIndex = 358
        UltraToolTipInfo34.ToolTipText = "Einzelnen oder mehrere Adressaten auswählen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BAUHERR, UltraToolTipInfo34)
        Me.B_BAUHERR.UseVisualStyleBackColor = True
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(400, 289)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(176, 20)
        Me.IBSLabel8.TabIndex = 357
        Me.IBSLabel8.Text = "Planungsadresse [Über...]"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(5, 289)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(185, 20)
        Me.IBSLabel7.TabIndex = 356
        Me.IBSLabel7.Text = "Auftraggeberadresse [An...]"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'B_ENDE
        '
        Me.B_ENDE.Image = My.Resources.Resources.srch_16
        Me.B_ENDE.Location = New System.Drawing.Point(725, 363)
        Me.B_ENDE.Name = "B_ENDE"
        Me.B_ENDE.Size = New System.Drawing.Size(34, 25)
        Me.B_ENDE.TabIndex = 355
        UltraToolTipInfo35.ToolTipText = "Textbaustein suchen/holen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ENDE, UltraToolTipInfo35)
        Me.B_ENDE.UseVisualStyleBackColor = True
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(400, 363)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(300, 25)
        Me.IBSLabel6.TabIndex = 354
        Me.IBSLabel6.Text = "Endetext der Angebotsschreibung"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'B_ANFANG
        '
        Me.B_ANFANG.Image = My.Resources.Resources.srch_16
        Me.B_ANFANG.Location = New System.Drawing.Point(329, 363)
        Me.B_ANFANG.Name = "B_ANFANG"
        Me.B_ANFANG.Size = New System.Drawing.Size(34, 25)
        Me.B_ANFANG.TabIndex = 353
        UltraToolTipInfo36.ToolTipText = "Textbaustein suchen/holen"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_ANFANG, UltraToolTipInfo36)
        Me.B_ANFANG.UseVisualStyleBackColor = True
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(5, 363)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(319, 25)
        Me.IBSLabel5.TabIndex = 352
        Me.IBSLabel5.Text = "Anfangstext der Angebotsschreibung"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'SB_NRBIS
        '
        Me.SB_NRBIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SB_NRBIS.Location = New System.Drawing.Point(759, 50)
        Me.SB_NRBIS.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.SB_NRBIS.Name = "SB_NRBIS"
        Me.SB_NRBIS.Size = New System.Drawing.Size(50, 19)
        Me.SB_NRBIS.TabIndex = 5
        UltraToolTipInfo38.ToolTipText = "Bis zu dieser Nachtragsnummer werden die Positionen gedruckt"
        Me.UTOOLTIP.SetUltraToolTip(Me.SB_NRBIS, UltraToolTipInfo38)
        '
        'SB_NRVON
        '
        Me.SB_NRVON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SB_NRVON.Location = New System.Drawing.Point(709, 50)
        Me.SB_NRVON.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.SB_NRVON.Name = "SB_NRVON"
        Me.SB_NRVON.Size = New System.Drawing.Size(50, 19)
        Me.SB_NRVON.TabIndex = 4
        UltraToolTipInfo39.ToolTipText = "Ab dieser Nachtragsnummer werden die Positionen gedruckt"
        Me.UTOOLTIP.SetUltraToolTip(Me.SB_NRVON, UltraToolTipInfo39)
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(608, 49)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(102, 20)
        Me.IBSLabel4.TabIndex = 349
        Me.IBSLabel4.Text = "Nachtrag Von/Bis"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'H_TEXT
        '
        Me.H_TEXT.AutoSize = False
        Me.H_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.H_TEXT.iBSAutoSelect = False
        Me.H_TEXT.iBSFNr = 0
        Me.H_TEXT.iBSMerkmal01 = Nothing
        Me.H_TEXT.iBSMerkmal02 = Nothing
        Me.H_TEXT.iBSPruefStatus = Nothing
        Me.H_TEXT.iBSSMOD_ok = False
        Me.H_TEXT.Location = New System.Drawing.Point(332, 52)
        Me.H_TEXT.Margin = New System.Windows.Forms.Padding(4)
        Me.H_TEXT.MaxLength = 255
        Me.H_TEXT.Name = "H_TEXT"
        Me.H_TEXT.Size = New System.Drawing.Size(240, 20)
        Me.H_TEXT.TabIndex = 2
        UltraToolTipInfo40.ToolTipText = "Dieser Text wird auf dem Angebot gedruckt. z.B. A n g e b o t..."
        Me.UTOOLTIP.SetUltraToolTip(Me.H_TEXT, UltraToolTipInfo40)
        '
        'DD_ART
        '
        Me.DD_ART.AutoSize = False
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_ART.DisplayLayout.Appearance = Appearance1
        Me.DD_ART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_ART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_ART.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_ART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.DD_ART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_ART.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.DD_ART.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_ART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_ART.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance5.BackColor = System.Drawing.SystemColors.Highlight
        Appearance5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_ART.DisplayLayout.Override.ActiveRowAppearance = Appearance5
        Me.DD_ART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_ART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.DD_ART.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_ART.DisplayLayout.Override.CellAppearance = Appearance8
        Me.DD_ART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_ART.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_ART.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.DD_ART.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.DD_ART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_ART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.DD_ART.DisplayLayout.Override.RowAppearance = Appearance11
        Me.DD_ART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_ART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.DD_ART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_ART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_ART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_ART.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DD_ART.iBSMerkmal01 = Nothing
        Me.DD_ART.iBSMerkmal02 = Nothing
        Me.DD_ART.Location = New System.Drawing.Point(112, 52)
        Me.DD_ART.Name = "DD_ART"
        Me.DD_ART.Size = New System.Drawing.Size(220, 20)
        Me.DD_ART.TabIndex = 1
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(3, 52)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(90, 20)
        Me.IBSLabel3.TabIndex = 346
        Me.IBSLabel3.Text = "Angebotsart/text"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_VB
        '
        Me.CB_VB.iBSMerkmal01 = Nothing
        Me.CB_VB.iBSMerkmal02 = Nothing
        Me.CB_VB.Location = New System.Drawing.Point(5, 181)
        Me.CB_VB.Name = "CB_VB"
        Me.CB_VB.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_VB.Size = New System.Drawing.Size(120, 20)
        Me.CB_VB.TabIndex = 19
        Me.CB_VB.Text = "Vorbemerkungen"
        Me.CB_VB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo41.ToolTipTextFormatted = "<span style=""font-weight:bold; text-decoration:underline;"">Aktiviert:</span><br/>" & _
            "Die Vorbemerkungen(=Langtext der Position, Index=0) werden gedruckt"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_VB, UltraToolTipInfo41)
        Me.CB_VB.UseVisualStyleBackColor = True
        '
        'PART
        '
        Me.PART.AutoSize = False
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PART.DisplayLayout.Appearance = Appearance13
        Me.PART.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PART.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.PART.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PART.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.PART.DisplayLayout.MaxColScrollRegions = 1
        Me.PART.DisplayLayout.MaxRowScrollRegions = 1
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PART.DisplayLayout.Override.ActiveCellAppearance = Appearance18
        Appearance17.BackColor = System.Drawing.SystemColors.Highlight
        Appearance17.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PART.DisplayLayout.Override.ActiveRowAppearance = Appearance17
        Me.PART.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PART.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PART.DisplayLayout.Override.CellAppearance = Appearance20
        Me.PART.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PART.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.PART.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.PART.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.PART.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PART.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.PART.DisplayLayout.Override.RowAppearance = Appearance23
        Me.PART.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PART.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.PART.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PART.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PART.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PART.iBSMerkmal01 = Nothing
        Me.PART.iBSMerkmal02 = Nothing
        Me.PART.Location = New System.Drawing.Point(427, 147)
        Me.PART.Name = "PART"
        Me.PART.Size = New System.Drawing.Size(59, 20)
        Me.PART.TabIndex = 337
        Me.PART.Visible = False
        '
        'CB_KT
        '
        Me.CB_KT.iBSMerkmal01 = Nothing
        Me.CB_KT.iBSMerkmal02 = Nothing
        Me.CB_KT.Location = New System.Drawing.Point(5, 161)
        Me.CB_KT.Name = "CB_KT"
        Me.CB_KT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_KT.Size = New System.Drawing.Size(120, 20)
        Me.CB_KT.TabIndex = 18
        Me.CB_KT.Text = "Mit Kurztexten"
        Me.CB_KT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_KT.UseVisualStyleBackColor = True
        '
        'IND_BIS
        '
        Me.IND_BIS.AutoSize = False
        Me.IND_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IND_BIS.iBSAutoSelect = False
        Me.IND_BIS.iBSFNr = 0
        Me.IND_BIS.iBSMerkmal01 = Nothing
        Me.IND_BIS.iBSMerkmal02 = Nothing
        Me.IND_BIS.iBSPruefStatus = Nothing
        Me.IND_BIS.iBSSMOD_ok = False
        Me.IND_BIS.Location = New System.Drawing.Point(324, 108)
        Me.IND_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.IND_BIS.MaxLength = 3
        Me.IND_BIS.Name = "IND_BIS"
        Me.IND_BIS.Size = New System.Drawing.Size(32, 20)
        Me.IND_BIS.TabIndex = 335
        '
        'RTB
        '
        Me.RTB.Location = New System.Drawing.Point(419, 119)
        Me.RTB.Name = "RTB"
        Me.RTB.Size = New System.Drawing.Size(80, 24)
        Me.RTB.TabIndex = 333
        Me.RTB.Text = ""
        Me.RTB.Visible = False
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(10, 77)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(1741, 4)
        Me.IBSuGroupBox1.TabIndex = 332
        '
        'CB_LT
        '
        Me.CB_LT.iBSMerkmal01 = Nothing
        Me.CB_LT.iBSMerkmal02 = Nothing
        Me.CB_LT.Location = New System.Drawing.Point(5, 141)
        Me.CB_LT.Name = "CB_LT"
        Me.CB_LT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_LT.Size = New System.Drawing.Size(120, 20)
        Me.CB_LT.TabIndex = 17
        Me.CB_LT.Text = "Mit Langtexten"
        Me.CB_LT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo42.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Aktiviert:</span>&edsp;<br/>Die Langtext" & _
            "e der Positionen und Stufen (Lose, Titel...) werden gedruckt."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_LT, UltraToolTipInfo42)
        Me.CB_LT.UseVisualStyleBackColor = True
        '
        'UPB
        '
        Me.UPB.Location = New System.Drawing.Point(5, 580)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(80, 20)
        Me.UPB.TabIndex = 330
        Me.UPB.Text = "[Formatted]"
        '
        'OZANZ
        '
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.OZANZ.DisplayLayout.Appearance = Appearance25
        Me.OZANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.OZANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance26.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance26.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance26.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.GroupByBox.Appearance = Appearance26
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance27
        Me.OZANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance28.BackColor2 = System.Drawing.SystemColors.Control
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.OZANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance28
        Me.OZANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.OZANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance30
        Appearance29.BackColor = System.Drawing.SystemColors.Highlight
        Appearance29.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance29
        Me.OZANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.OZANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.CardAreaAppearance = Appearance31
        Appearance32.BorderColor = System.Drawing.Color.Silver
        Appearance32.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.OZANZ.DisplayLayout.Override.CellAppearance = Appearance32
        Me.OZANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.OZANZ.DisplayLayout.Override.CellPadding = 0
        Appearance33.BackColor = System.Drawing.SystemColors.Control
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.OZANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance33
        Appearance34.TextHAlignAsString = "Left"
        Me.OZANZ.DisplayLayout.Override.HeaderAppearance = Appearance34
        Me.OZANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.OZANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.OZANZ.DisplayLayout.Override.RowAppearance = Appearance35
        Me.OZANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLight
        Me.OZANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance36
        Me.OZANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.OZANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.OZANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.OZANZ.iBSHilfe_Einsprung = Nothing
        Me.OZANZ.iBSMerkmal01 = Nothing
        Me.OZANZ.iBSMerkmal02 = Nothing
        Me.OZANZ.Location = New System.Drawing.Point(403, 88)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(370, 143)
        Me.OZANZ.TabIndex = 328
        '
        'B_BIS
        '
        Me.B_BIS.Image = My.Resources.Resources.back_16
        Me.B_BIS.Location = New System.Drawing.Point(357, 108)
        Me.B_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.B_BIS.Name = "B_BIS"
        Me.B_BIS.Size = New System.Drawing.Size(29, 20)
        Me.B_BIS.TabIndex = 327
        Me.B_BIS.TabStop = False
        UltraToolTipInfo43.ToolTipText = "Übernahme der aktuellen Positionsnummer"
        UltraToolTipInfo43.ToolTipTitle = "OZ"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BIS, UltraToolTipInfo43)
        Me.B_BIS.UseVisualStyleBackColor = True
        '
        'B_VON
        '
        Me.B_VON.Image = My.Resources.Resources.back_16
        Me.B_VON.Location = New System.Drawing.Point(357, 85)
        Me.B_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.B_VON.Name = "B_VON"
        Me.B_VON.Size = New System.Drawing.Size(29, 20)
        Me.B_VON.TabIndex = 326
        Me.B_VON.TabStop = False
        UltraToolTipInfo44.ToolTipText = "Übernahme der aktuellen Positionsnummer"
        UltraToolTipInfo44.ToolTipTitle = "OZ"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_VON, UltraToolTipInfo44)
        Me.B_VON.UseVisualStyleBackColor = True
        '
        'POS_BIS
        '
        Me.POS_BIS.AutoSize = False
        Me.POS_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.POS_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_BIS.iBSAutoSelect = False
        Me.POS_BIS.iBSFNr = 0
        Me.POS_BIS.iBSMerkmal01 = Nothing
        Me.POS_BIS.iBSMerkmal02 = Nothing
        Me.POS_BIS.iBSPruefStatus = Nothing
        Me.POS_BIS.iBSSMOD_ok = False
        Me.POS_BIS.Location = New System.Drawing.Point(272, 108)
        Me.POS_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_BIS.MaxLength = 8
        Me.POS_BIS.Name = "POS_BIS"
        Me.POS_BIS.Size = New System.Drawing.Size(52, 20)
        Me.POS_BIS.TabIndex = 16
        '
        'ST1_BIS
        '
        Me.ST1_BIS.AutoSize = False
        Me.ST1_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST1_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST1_BIS.iBSAutoSelect = False
        Me.ST1_BIS.iBSFNr = 0
        Me.ST1_BIS.iBSMerkmal01 = Nothing
        Me.ST1_BIS.iBSMerkmal02 = Nothing
        Me.ST1_BIS.iBSPruefStatus = Nothing
        Me.ST1_BIS.iBSSMOD_ok = False
        Me.ST1_BIS.Location = New System.Drawing.Point(240, 108)
        Me.ST1_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_BIS.MaxLength = 3
        Me.ST1_BIS.Name = "ST1_BIS"
        Me.ST1_BIS.Size = New System.Drawing.Size(32, 20)
        Me.ST1_BIS.TabIndex = 15
        '
        'ST2_BIS
        '
        Me.ST2_BIS.AutoSize = False
        Me.ST2_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST2_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST2_BIS.iBSAutoSelect = False
        Me.ST2_BIS.iBSFNr = 0
        Me.ST2_BIS.iBSMerkmal01 = Nothing
        Me.ST2_BIS.iBSMerkmal02 = Nothing
        Me.ST2_BIS.iBSPruefStatus = Nothing
        Me.ST2_BIS.iBSSMOD_ok = False
        Me.ST2_BIS.Location = New System.Drawing.Point(208, 108)
        Me.ST2_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_BIS.MaxLength = 3
        Me.ST2_BIS.Name = "ST2_BIS"
        Me.ST2_BIS.Size = New System.Drawing.Size(32, 20)
        Me.ST2_BIS.TabIndex = 14
        '
        'ST3_BIS
        '
        Me.ST3_BIS.AutoSize = False
        Me.ST3_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST3_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST3_BIS.iBSAutoSelect = False
        Me.ST3_BIS.iBSFNr = 0
        Me.ST3_BIS.iBSMerkmal01 = Nothing
        Me.ST3_BIS.iBSMerkmal02 = Nothing
        Me.ST3_BIS.iBSPruefStatus = Nothing
        Me.ST3_BIS.iBSSMOD_ok = False
        Me.ST3_BIS.Location = New System.Drawing.Point(176, 108)
        Me.ST3_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_BIS.MaxLength = 3
        Me.ST3_BIS.Name = "ST3_BIS"
        Me.ST3_BIS.Size = New System.Drawing.Size(32, 20)
        Me.ST3_BIS.TabIndex = 13
        '
        'ST4_BIS
        '
        Me.ST4_BIS.AutoSize = False
        Me.ST4_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST4_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST4_BIS.iBSAutoSelect = False
        Me.ST4_BIS.iBSFNr = 0
        Me.ST4_BIS.iBSMerkmal01 = Nothing
        Me.ST4_BIS.iBSMerkmal02 = Nothing
        Me.ST4_BIS.iBSPruefStatus = Nothing
        Me.ST4_BIS.iBSSMOD_ok = False
        Me.ST4_BIS.Location = New System.Drawing.Point(144, 108)
        Me.ST4_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_BIS.MaxLength = 3
        Me.ST4_BIS.Name = "ST4_BIS"
        Me.ST4_BIS.Size = New System.Drawing.Size(32, 20)
        Me.ST4_BIS.TabIndex = 12
        '
        'ST5_BIS
        '
        Me.ST5_BIS.AutoSize = False
        Me.ST5_BIS.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST5_BIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST5_BIS.iBSAutoSelect = False
        Me.ST5_BIS.iBSFNr = 0
        Me.ST5_BIS.iBSMerkmal01 = Nothing
        Me.ST5_BIS.iBSMerkmal02 = Nothing
        Me.ST5_BIS.iBSPruefStatus = Nothing
        Me.ST5_BIS.iBSSMOD_ok = False
        Me.ST5_BIS.Location = New System.Drawing.Point(112, 108)
        Me.ST5_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_BIS.MaxLength = 3
        Me.ST5_BIS.Name = "ST5_BIS"
        Me.ST5_BIS.Size = New System.Drawing.Size(32, 20)
        Me.ST5_BIS.TabIndex = 11
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(3, 108)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(76, 20)
        Me.IBSLabel1.TabIndex = 325
        Me.IBSLabel1.Text = "Position Bis"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'POS_VON
        '
        Me.POS_VON.AutoSize = False
        Me.POS_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.POS_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.POS_VON.iBSAutoSelect = False
        Me.POS_VON.iBSFNr = 0
        Me.POS_VON.iBSMerkmal01 = Nothing
        Me.POS_VON.iBSMerkmal02 = Nothing
        Me.POS_VON.iBSPruefStatus = Nothing
        Me.POS_VON.iBSSMOD_ok = False
        Me.POS_VON.Location = New System.Drawing.Point(272, 85)
        Me.POS_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_VON.MaxLength = 8
        Me.POS_VON.Name = "POS_VON"
        Me.POS_VON.Size = New System.Drawing.Size(52, 20)
        Me.POS_VON.TabIndex = 10
        '
        'ST1_VON
        '
        Me.ST1_VON.AutoSize = False
        Me.ST1_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST1_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST1_VON.iBSAutoSelect = False
        Me.ST1_VON.iBSFNr = 0
        Me.ST1_VON.iBSMerkmal01 = Nothing
        Me.ST1_VON.iBSMerkmal02 = Nothing
        Me.ST1_VON.iBSPruefStatus = Nothing
        Me.ST1_VON.iBSSMOD_ok = False
        Me.ST1_VON.Location = New System.Drawing.Point(240, 85)
        Me.ST1_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_VON.MaxLength = 3
        Me.ST1_VON.Name = "ST1_VON"
        Me.ST1_VON.Size = New System.Drawing.Size(32, 20)
        Me.ST1_VON.TabIndex = 9
        '
        'ST2_VON
        '
        Me.ST2_VON.AutoSize = False
        Me.ST2_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST2_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST2_VON.iBSAutoSelect = False
        Me.ST2_VON.iBSFNr = 0
        Me.ST2_VON.iBSMerkmal01 = Nothing
        Me.ST2_VON.iBSMerkmal02 = Nothing
        Me.ST2_VON.iBSPruefStatus = Nothing
        Me.ST2_VON.iBSSMOD_ok = False
        Me.ST2_VON.Location = New System.Drawing.Point(208, 85)
        Me.ST2_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_VON.MaxLength = 3
        Me.ST2_VON.Name = "ST2_VON"
        Me.ST2_VON.Size = New System.Drawing.Size(32, 20)
        Me.ST2_VON.TabIndex = 8
        '
        'ST3_VON
        '
        Me.ST3_VON.AutoSize = False
        Me.ST3_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST3_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST3_VON.iBSAutoSelect = False
        Me.ST3_VON.iBSFNr = 0
        Me.ST3_VON.iBSMerkmal01 = Nothing
        Me.ST3_VON.iBSMerkmal02 = Nothing
        Me.ST3_VON.iBSPruefStatus = Nothing
        Me.ST3_VON.iBSSMOD_ok = False
        Me.ST3_VON.Location = New System.Drawing.Point(176, 85)
        Me.ST3_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_VON.MaxLength = 3
        Me.ST3_VON.Name = "ST3_VON"
        Me.ST3_VON.Size = New System.Drawing.Size(32, 20)
        Me.ST3_VON.TabIndex = 7
        '
        'ST4_VON
        '
        Me.ST4_VON.AutoSize = False
        Me.ST4_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST4_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST4_VON.iBSAutoSelect = False
        Me.ST4_VON.iBSFNr = 0
        Me.ST4_VON.iBSMerkmal01 = Nothing
        Me.ST4_VON.iBSMerkmal02 = Nothing
        Me.ST4_VON.iBSPruefStatus = Nothing
        Me.ST4_VON.iBSSMOD_ok = False
        Me.ST4_VON.Location = New System.Drawing.Point(144, 85)
        Me.ST4_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_VON.MaxLength = 3
        Me.ST4_VON.Name = "ST4_VON"
        Me.ST4_VON.Size = New System.Drawing.Size(32, 20)
        Me.ST4_VON.TabIndex = 6
        '
        'ST5_VON
        '
        Me.ST5_VON.AutoSize = False
        Me.ST5_VON.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ST5_VON.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ST5_VON.iBSAutoSelect = False
        Me.ST5_VON.iBSFNr = 0
        Me.ST5_VON.iBSMerkmal01 = Nothing
        Me.ST5_VON.iBSMerkmal02 = Nothing
        Me.ST5_VON.iBSPruefStatus = Nothing
        Me.ST5_VON.iBSSMOD_ok = False
        Me.ST5_VON.Location = New System.Drawing.Point(112, 85)
        Me.ST5_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_VON.MaxLength = 3
        Me.ST5_VON.Name = "ST5_VON"
        Me.ST5_VON.Size = New System.Drawing.Size(32, 20)
        Me.ST5_VON.TabIndex = 5
        '
        'OZ_Label
        '
        Me.OZ_Label.iBSMerkmal01 = Nothing
        Me.OZ_Label.iBSMerkmal02 = Nothing
        Me.OZ_Label.Location = New System.Drawing.Point(3, 85)
        Me.OZ_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OZ_Label.Name = "OZ_Label"
        Me.OZ_Label.Size = New System.Drawing.Size(86, 20)
        Me.OZ_Label.TabIndex = 318
        Me.OZ_Label.Text = "Position Von"
        Me.OZ_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_Druckvorlagen
        '
        Me.LB_Druckvorlagen.iBSMerkmal01 = Nothing
        Me.LB_Druckvorlagen.iBSMerkmal02 = Nothing
        Me.LB_Druckvorlagen.Location = New System.Drawing.Point(3, 521)
        Me.LB_Druckvorlagen.Name = "LB_Druckvorlagen"
        Me.LB_Druckvorlagen.Size = New System.Drawing.Size(280, 20)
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
        Me.DRUVOR_KOM.Location = New System.Drawing.Point(285, 547)
        Me.DRUVOR_KOM.MaxLength = 255
        Me.DRUVOR_KOM.Name = "DRUVOR_KOM"
        Me.DRUVOR_KOM.Size = New System.Drawing.Size(112, 20)
        Me.DRUVOR_KOM.TabIndex = 51
        UltraToolTipInfo45.ToolTipText = "Der hier eingegebene Text kann in die Druckvorlage übernommen werden."
        Me.UTOOLTIP.SetUltraToolTip(Me.DRUVOR_KOM, UltraToolTipInfo45)
        '
        'DD_DV
        '
        Me.DD_DV.AutoSize = False
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.DD_DV.DisplayLayout.Appearance = Appearance37
        Me.DD_DV.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.DD_DV.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance38.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.GroupByBox.Appearance = Appearance38
        Appearance39.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance39
        Me.DD_DV.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance40.BackColor2 = System.Drawing.SystemColors.Control
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance40.ForeColor = System.Drawing.SystemColors.GrayText
        Me.DD_DV.DisplayLayout.GroupByBox.PromptAppearance = Appearance40
        Me.DD_DV.DisplayLayout.MaxColScrollRegions = 1
        Me.DD_DV.DisplayLayout.MaxRowScrollRegions = 1
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Appearance42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DD_DV.DisplayLayout.Override.ActiveCellAppearance = Appearance42
        Appearance41.BackColor = System.Drawing.SystemColors.Highlight
        Appearance41.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.DD_DV.DisplayLayout.Override.ActiveRowAppearance = Appearance41
        Me.DD_DV.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.DD_DV.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.CardAreaAppearance = Appearance43
        Appearance44.BorderColor = System.Drawing.Color.Silver
        Appearance44.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.DD_DV.DisplayLayout.Override.CellAppearance = Appearance44
        Me.DD_DV.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.DD_DV.DisplayLayout.Override.CellPadding = 0
        Appearance45.BackColor = System.Drawing.SystemColors.Control
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.DD_DV.DisplayLayout.Override.GroupByRowAppearance = Appearance45
        Appearance70.TextHAlignAsString = "Left"
        Me.DD_DV.DisplayLayout.Override.HeaderAppearance = Appearance70
        Me.DD_DV.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.DD_DV.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.BorderColor = System.Drawing.Color.Silver
        Me.DD_DV.DisplayLayout.Override.RowAppearance = Appearance71
        Me.DD_DV.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance72.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DD_DV.DisplayLayout.Override.TemplateAddRowAppearance = Appearance72
        Me.DD_DV.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DD_DV.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DD_DV.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.DD_DV.iBSMerkmal01 = Nothing
        Me.DD_DV.iBSMerkmal02 = Nothing
        Me.DD_DV.Location = New System.Drawing.Point(5, 547)
        Me.DD_DV.Name = "DD_DV"
        Me.DD_DV.Size = New System.Drawing.Size(280, 20)
        Me.DD_DV.TabIndex = 50
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'mnuPGM
        '
        Me.mnuPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_PROGRAMME, Me.tsm_FUNKTIONEN, Me.tsm_MTEXTE, Me.tsm_OPTIONEN, Me.tssb_MH, Me.tssb_EP, Me.ToolStripMenuItem2})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(832, 26)
        Me.mnuPGM.TabIndex = 264
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_PROGRAMME
        '
        Me.tsm_PROGRAMME.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator23, Me.tsm_KASGW006, Me.tsm_KASTX009, Me.ToolStripSeparator8, Me.tsm_KABA8730, Me.ToolStripSeparator9, Me.tsm_ENDE1, Me.ToolStripSeparator29})
        Me.tsm_PROGRAMME.Name = "tsm_PROGRAMME"
        Me.tsm_PROGRAMME.Size = New System.Drawing.Size(82, 22)
        Me.tsm_PROGRAMME.Text = "&Programme"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_KASGW006
        '
        Me.tsm_KASGW006.Name = "tsm_KASGW006"
        Me.tsm_KASGW006.Size = New System.Drawing.Size(193, 22)
        Me.tsm_KASGW006.Text = "006 Stamm&gewerke"
        '
        'tsm_KASTX009
        '
        Me.tsm_KASTX009.Name = "tsm_KASTX009"
        Me.tsm_KASTX009.Size = New System.Drawing.Size(193, 22)
        Me.tsm_KASTX009.Text = "009 Textbausteine"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_KABA8730
        '
        Me.tsm_KABA8730.Name = "tsm_KABA8730"
        Me.tsm_KABA8730.Size = New System.Drawing.Size(193, 22)
        Me.tsm_KABA8730.Text = "730 Datenexport GAEB"
        Me.tsm_KABA8730.ToolTipText = "Auslesen von LV's [Datenarten: 81, 83, 84 und 86]."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(190, 6)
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
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(190, 6)
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_UM, Me.tscb_KA, Me.ToolStripSeparator13, Me.tsm_QUICKY, Me.ToolStripSeparator14, Me.tsm_NORM, Me.tsm_CENTER, Me.ToolStripSeparator20})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(79, 22)
        Me.tsm_FUNKTIONEN.Text = "&Funktionen"
        '
        'tsm_UM
        '
        Me.tsm_UM.Image = My.Resources.Resources.ref_32
        Me.tsm_UM.Name = "tsm_UM"
        Me.tsm_UM.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.tsm_UM.Size = New System.Drawing.Size(310, 22)
        Me.tsm_UM.Text = "Umschalten Positionsanzeige"
        Me.tsm_UM.ToolTipText = "Umschalten zur Liste der Positionen mit der Möglichkeit einzelne Positionen zu ma" & _
            "rkieren (-->Gewerkezuordnung!)."
        '
        'tscb_KA
        '
        Me.tscb_KA.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tscb_KA.Name = "tscb_KA"
        Me.tscb_KA.Size = New System.Drawing.Size(250, 23)
        Me.tscb_KA.ToolTipText = "Umschalten der Anzeige mit allen Positionen der gewählten Kostenart."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(307, 6)
        '
        'tsm_QUICKY
        '
        Me.tsm_QUICKY.Name = "tsm_QUICKY"
        Me.tsm_QUICKY.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsm_QUICKY.Size = New System.Drawing.Size(310, 22)
        Me.tsm_QUICKY.Text = "Programmfavoriten"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(307, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(310, 22)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grösse und Maskenteiler normieren"
        '
        'tsm_CENTER
        '
        Me.tsm_CENTER.CheckOnClick = True
        Me.tsm_CENTER.Name = "tsm_CENTER"
        Me.tsm_CENTER.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsm_CENTER.Size = New System.Drawing.Size(310, 22)
        Me.tsm_CENTER.Text = "Maske immer zentrieren"
        Me.tsm_CENTER.ToolTipText = "Diese Maske wird immer zentriert gesendet."
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(307, 6)
        '
        'tsm_MTEXTE
        '
        Me.tsm_MTEXTE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator22, Me.tst_Textposition, Me.ToolStripSeparator56})
        Me.tsm_MTEXTE.Name = "tsm_MTEXTE"
        Me.tsm_MTEXTE.Size = New System.Drawing.Size(82, 22)
        Me.tsm_MTEXTE.Text = "&Sondertexte"
        Me.tsm_MTEXTE.ToolTipText = "Sondertexte, z.B. bei der Ausgabe von Textpositionen anstatt der Positionsnummer."
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(257, 6)
        '
        'tst_Textposition
        '
        Me.tst_Textposition.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tst_Textposition.Font = New System.Drawing.Font("Segoe UI", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tst_Textposition.ForeColor = System.Drawing.Color.Blue
        Me.tst_Textposition.MaxLength = 50
        Me.tst_Textposition.Name = "tst_Textposition"
        Me.tst_Textposition.Size = New System.Drawing.Size(200, 21)
        Me.tst_Textposition.ToolTipText = "Bei Textpositionen wird statt der OZ der hier hinterlegte Text gedruckt [Die Kon" & _
            "stante 'OZ' druckt die Original-OZ!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "]."
        '
        'ToolStripSeparator56
        '
        Me.ToolStripSeparator56.Name = "ToolStripSeparator56"
        Me.ToolStripSeparator56.Size = New System.Drawing.Size(257, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator21, Me.tsm_EP0, Me.tsm_LV0, Me.tsm_BIE, Me.tsm_UZEILE, Me.ToolStripSeparator30, Me.tsm_DRUNA, Me.tsm_DA84, Me.ToolStripSeparator19, Me.tsm_WARNEN_01, Me.tsm_WARNEN_02, Me.ToolStripSeparator18, Me.tsm_BILI, Me.tsm_BAUHERR, Me.ToolStripSeparator10, Me.tsm_NEUE_SEITE, Me.ToolStripSeparator15, Me.tsm_ENDE, Me.ToolStripSeparator35, Me.tsm_WIF, Me.tsm_SCHRIST, Me.tsm_OZANZ, Me.tsm_GEWERK, Me.ToolStripSeparator7, Me.tsm_BA, Me.ToolStripSeparator3, Me.CB_ABSEITE, Me.tsm_DIV, Me.ToolStripSeparator11})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(69, 22)
        Me.tsm_OPTIONEN.Text = "&Optionen"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(384, 6)
        '
        'tsm_EP0
        '
        Me.tsm_EP0.CheckOnClick = True
        Me.tsm_EP0.Name = "tsm_EP0"
        Me.tsm_EP0.Size = New System.Drawing.Size(387, 22)
        Me.tsm_EP0.Text = "EP=0 überlesen"
        Me.tsm_EP0.ToolTipText = "Aktiviert: Positionen die den EP = 0 haben, werden nicht gedruckt."
        '
        'tsm_LV0
        '
        Me.tsm_LV0.CheckOnClick = True
        Me.tsm_LV0.Name = "tsm_LV0"
        Me.tsm_LV0.Size = New System.Drawing.Size(387, 22)
        Me.tsm_LV0.Text = "Menge=0 überlesen"
        Me.tsm_LV0.ToolTipText = "Aktiviert: Positionen die die Menge = 0 (je nach Mengenherkunft) haben, werden ni" & _
            "cht gedruckt."
        '
        'tsm_BIE
        '
        Me.tsm_BIE.CheckOnClick = True
        Me.tsm_BIE.Name = "tsm_BIE"
        Me.tsm_BIE.Size = New System.Drawing.Size(387, 22)
        Me.tsm_BIE.Text = "Bieter nicht drucken"
        Me.tsm_BIE.ToolTipText = "Aktiviert: Die Anschrift des Bieters wird nirgends gedruckt."
        '
        'tsm_UZEILE
        '
        Me.tsm_UZEILE.CheckOnClick = True
        Me.tsm_UZEILE.Name = "tsm_UZEILE"
        Me.tsm_UZEILE.Size = New System.Drawing.Size(387, 22)
        Me.tsm_UZEILE.Text = "Unterschriftenzeile nicht drucken"
        Me.tsm_UZEILE.ToolTipText = "Aktiviert: Die Unterschriftenzeile wird nicht gedruckt [Achtung: Muss in der Dru" & _
            "ckvorlage über das Feld 'Mit_Unterschrift' (J/N) seperat angesteuert werden!]"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(384, 6)
        '
        'tsm_DRUNA
        '
        Me.tsm_DRUNA.CheckOnClick = True
        Me.tsm_DRUNA.Name = "tsm_DRUNA"
        Me.tsm_DRUNA.Size = New System.Drawing.Size(387, 22)
        Me.tsm_DRUNA.Text = "Nachlaß/Zulage der Positionen ausweisen"
        Me.tsm_DRUNA.ToolTipText = "Aktiviert: Ein vorhandener Nachlaß/Zulage einer Position wird ausgewiesen."
        '
        'tsm_DA84
        '
        Me.tsm_DA84.CheckOnClick = True
        Me.tsm_DA84.Name = "tsm_DA84"
        Me.tsm_DA84.Size = New System.Drawing.Size(387, 22)
        Me.tsm_DA84.Text = "Abfrage, ob nach dem Druck eine DA84 erzeugt werden soll"
        Me.tsm_DA84.ToolTipText = "Aktiviert: Nach dem Drucken kann optional die DA84 automatisch erzeugt werden."
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(384, 6)
        '
        'tsm_WARNEN_01
        '
        Me.tsm_WARNEN_01.CheckOnClick = True
        Me.tsm_WARNEN_01.Name = "tsm_WARNEN_01"
        Me.tsm_WARNEN_01.Size = New System.Drawing.Size(387, 22)
        Me.tsm_WARNEN_01.Text = "Warnhinweis, wenn der Ziel-EP den kalk.EP überschreibt"
        Me.tsm_WARNEN_01.ToolTipText = "Aktiviert: Im Protokoll wird der Hinweis, daß der Ziel-EP den kalk.EP überschreib" & _
            "t, nicht gedruckt."
        '
        'tsm_WARNEN_02
        '
        Me.tsm_WARNEN_02.CheckOnClick = True
        Me.tsm_WARNEN_02.Name = "tsm_WARNEN_02"
        Me.tsm_WARNEN_02.Size = New System.Drawing.Size(387, 22)
        Me.tsm_WARNEN_02.Text = "Warnhinweis, wenn eine Stufe fehlt"
        Me.tsm_WARNEN_02.ToolTipText = "Aktiviert: Im Protokoll wird der Hinweis, daß die Stufe fehlt, nicht gedruckt."
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(384, 6)
        '
        'tsm_BILI
        '
        Me.tsm_BILI.CheckOnClick = True
        Me.tsm_BILI.Name = "tsm_BILI"
        Me.tsm_BILI.Size = New System.Drawing.Size(387, 22)
        Me.tsm_BILI.Text = "In Bieterliste einfügen"
        Me.tsm_BILI.ToolTipText = "Aktiviert: Der Auftraggebername wird in der Bieterliste gespeichert."
        '
        'tsm_BAUHERR
        '
        Me.tsm_BAUHERR.CheckOnClick = True
        Me.tsm_BAUHERR.Name = "tsm_BAUHERR"
        Me.tsm_BAUHERR.Size = New System.Drawing.Size(387, 22)
        Me.tsm_BAUHERR.Text = "Kundenanschrift: Immer Anschrift Bauherr"
        Me.tsm_BAUHERR.ToolTipText = "Aktiviert: Als Adresse wird immer die Anschrift des Bauherrn übernommen und nich" & _
            "t eine evtl. eingegebene Rechnungsanschrift."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(384, 6)
        '
        'tsm_NEUE_SEITE
        '
        Me.tsm_NEUE_SEITE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator34, Me.tsm_HSTU, Me.tsm_JSTU, Me.ToolStripSeparator2, Me.tsm_KSTU, Me.ToolStripSeparator32})
        Me.tsm_NEUE_SEITE.Name = "tsm_NEUE_SEITE"
        Me.tsm_NEUE_SEITE.Size = New System.Drawing.Size(387, 22)
        Me.tsm_NEUE_SEITE.Text = "Neue Seite, wenn:"
        Me.tsm_NEUE_SEITE.ToolTipText = "Steuert die Regelung, ob ein Seitenwechsel nach jeder Stufensumme oder nur nach " & _
            "der höchsten Stufensumme erfolgt oder garnicht"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(291, 6)
        '
        'tsm_HSTU
        '
        Me.tsm_HSTU.CheckOnClick = True
        Me.tsm_HSTU.Name = "tsm_HSTU"
        Me.tsm_HSTU.Size = New System.Drawing.Size(294, 22)
        Me.tsm_HSTU.Text = "Nach höchster Stufensumme [Los, Titel...]"
        Me.tsm_HSTU.ToolTipText = "Aktiviert: Nach der Stufensumme der höchsten Stufe wird eine neue Seite angefange" & _
            "n."
        '
        'tsm_JSTU
        '
        Me.tsm_JSTU.CheckOnClick = True
        Me.tsm_JSTU.Name = "tsm_JSTU"
        Me.tsm_JSTU.Size = New System.Drawing.Size(294, 22)
        Me.tsm_JSTU.Text = "Nach jeder Stufensumme [Los, Titel...]"
        Me.tsm_JSTU.ToolTipText = "Aktiviert: Nach jeder Stufensumme wird eine neue Seite angefangen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(291, 6)
        '
        'tsm_KSTU
        '
        Me.tsm_KSTU.CheckOnClick = True
        Me.tsm_KSTU.Name = "tsm_KSTU"
        Me.tsm_KSTU.Size = New System.Drawing.Size(294, 22)
        Me.tsm_KSTU.Text = "Kein Seitenwechsel nach Stufensumme"
        Me.tsm_KSTU.ToolTipText = "Aktiviert: Keine neue Seite bei einem Stufenwechsel." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(291, 6)
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(384, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.CheckOnClick = True
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.Size = New System.Drawing.Size(387, 22)
        Me.tsm_ENDE.Text = "Das Programm nach dem Drucken 'nicht' beenden"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(384, 6)
        '
        'tsm_WIF
        '
        Me.tsm_WIF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator31, Me.tsm_WIF_ART, Me.ToolStripSeparator24, Me.tsm_WIF_PAU, Me.tsm_WIF_MIL, Me.tsm_WIF_DAT, Me.tsm_WIF_FAK, Me.tsm_WIF_UNZ, Me.tsm_WIF_SEI, Me.ToolStripSeparator17, Me.tsm_WIF_MBA, Me.ToolStripSeparator16})
        Me.tsm_WIF.Name = "tsm_WIF"
        Me.tsm_WIF.Size = New System.Drawing.Size(387, 22)
        Me.tsm_WIF.Text = "Kennzeichnung wichtiger Felder"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(158, 6)
        '
        'tsm_WIF_ART
        '
        Me.tsm_WIF_ART.CheckOnClick = True
        Me.tsm_WIF_ART.Name = "tsm_WIF_ART"
        Me.tsm_WIF_ART.Size = New System.Drawing.Size(161, 22)
        Me.tsm_WIF_ART.Text = "Angebotsart"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(158, 6)
        '
        'tsm_WIF_PAU
        '
        Me.tsm_WIF_PAU.CheckOnClick = True
        Me.tsm_WIF_PAU.Name = "tsm_WIF_PAU"
        Me.tsm_WIF_PAU.Size = New System.Drawing.Size(161, 22)
        Me.tsm_WIF_PAU.Text = "Pauschalsumme"
        '
        'tsm_WIF_MIL
        '
        Me.tsm_WIF_MIL.CheckOnClick = True
        Me.tsm_WIF_MIL.Name = "tsm_WIF_MIL"
        Me.tsm_WIF_MIL.Size = New System.Drawing.Size(161, 22)
        Me.tsm_WIF_MIL.Text = "Mit Langtexten"
        '
        'tsm_WIF_DAT
        '
        Me.tsm_WIF_DAT.CheckOnClick = True
        Me.tsm_WIF_DAT.Name = "tsm_WIF_DAT"
        Me.tsm_WIF_DAT.Size = New System.Drawing.Size(161, 22)
        Me.tsm_WIF_DAT.Text = "Druckdatum"
        '
        'tsm_WIF_FAK
        '
        Me.tsm_WIF_FAK.CheckOnClick = True
        Me.tsm_WIF_FAK.Name = "tsm_WIF_FAK"
        Me.tsm_WIF_FAK.Size = New System.Drawing.Size(161, 22)
        Me.tsm_WIF_FAK.Text = "Faktor EP"
        '
        'tsm_WIF_UNZ
        '
        Me.tsm_WIF_UNZ.CheckOnClick = True
        Me.tsm_WIF_UNZ.Name = "tsm_WIF_UNZ"
        Me.tsm_WIF_UNZ.Size = New System.Drawing.Size(161, 22)
        Me.tsm_WIF_UNZ.Text = "Unser Zeichen"
        '
        'tsm_WIF_SEI
        '
        Me.tsm_WIF_SEI.CheckOnClick = True
        Me.tsm_WIF_SEI.Name = "tsm_WIF_SEI"
        Me.tsm_WIF_SEI.Size = New System.Drawing.Size(161, 22)
        Me.tsm_WIF_SEI.Text = "Seite"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(158, 6)
        '
        'tsm_WIF_MBA
        '
        Me.tsm_WIF_MBA.CheckOnClick = True
        Me.tsm_WIF_MBA.Name = "tsm_WIF_MBA"
        Me.tsm_WIF_MBA.Size = New System.Drawing.Size(161, 22)
        Me.tsm_WIF_MBA.Text = "Bauakte"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(158, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(387, 22)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'tsm_OZANZ
        '
        Me.tsm_OZANZ.CheckOnClick = True
        Me.tsm_OZANZ.Name = "tsm_OZANZ"
        Me.tsm_OZANZ.Size = New System.Drawing.Size(387, 22)
        Me.tsm_OZANZ.Text = "Anzeige der aktuellen Druckposition"
        Me.tsm_OZANZ.ToolTipText = "Aktiviert: Anzeige der aktuellen Druckposition in der Infozeile/Statuszeile."
        '
        'tsm_GEWERK
        '
        Me.tsm_GEWERK.CheckOnClick = True
        Me.tsm_GEWERK.Name = "tsm_GEWERK"
        Me.tsm_GEWERK.Size = New System.Drawing.Size(387, 22)
        Me.tsm_GEWERK.Text = "Gewerkesortierung nach Bezeichnung"
        Me.tsm_GEWERK.ToolTipText = "Aktiviert: Die Gewerke werden aufsteigend nach Bezeichnung angezeigt. Deaktiviert" & _
            ": Nach Gewerkenummer.."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(384, 6)
        '
        'tsm_BA
        '
        Me.tsm_BA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator36, Me.tsm_BA_AG, Me.ToolStripSeparator5})
        Me.tsm_BA.Name = "tsm_BA"
        Me.tsm_BA.Size = New System.Drawing.Size(387, 22)
        Me.tsm_BA.Text = "Bauakte"
        Me.tsm_BA.ToolTipText = "Sondersteuerung für die Bauakte"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(243, 6)
        '
        'tsm_BA_AG
        '
        Me.tsm_BA_AG.CheckOnClick = True
        Me.tsm_BA_AG.Name = "tsm_BA_AG"
        Me.tsm_BA_AG.Size = New System.Drawing.Size(246, 22)
        Me.tsm_BA_AG.Text = "Auftraggeberadresse-->Bauakte "
        Me.tsm_BA_AG.ToolTipText = "Aktiviert: Der 'Name 1' des AG's wird in den Pfadnamen des Angebotes für die Bau" & _
            "akte übernommen."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(243, 6)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(384, 6)
        '
        'CB_ABSEITE
        '
        Me.CB_ABSEITE.CheckOnClick = True
        Me.CB_ABSEITE.Name = "CB_ABSEITE"
        Me.CB_ABSEITE.Size = New System.Drawing.Size(387, 22)
        Me.CB_ABSEITE.Text = "Abweichender Seitenzähler"
        Me.CB_ABSEITE.ToolTipText = "Aktiviert: Es kann ein abweichender Seitenzähler z.B. '5' eingegeben werden"
        '
        'tsm_DIV
        '
        Me.tsm_DIV.CheckOnClick = True
        Me.tsm_DIV.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator38, Me.tsm_DIV_BF, Me.ToolStripSeparator37})
        Me.tsm_DIV.Name = "tsm_DIV"
        Me.tsm_DIV.Size = New System.Drawing.Size(387, 22)
        Me.tsm_DIV.Text = "Diverses"
        Me.tsm_DIV.ToolTipText = "Diverse Zusatzoptionen: Bindefrist..."
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(87, 6)
        '
        'tsm_DIV_BF
        '
        Me.tsm_DIV_BF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.tsm_DIV_BF.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsm_DIV_BF.Name = "tsm_DIV_BF"
        Me.tsm_DIV_BF.Size = New System.Drawing.Size(30, 23)
        Me.tsm_DIV_BF.ToolTipText = "Bindefrist in Monaten (4,5,6...)"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(87, 6)
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(384, 6)
        '
        'tssb_MH
        '
        Me.tssb_MH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssb_MH.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator26, Me.tsm_MH_LV, Me.tsm_MH_VA, Me.ToolStripSeparator27, Me.tsm_MH_FA, Me.ToolStripSeparator33})
        Me.tssb_MH.Image = CType(resources.GetObject("tssb_MH.Image"), System.Drawing.Image)
        Me.tssb_MH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_MH.Name = "tssb_MH"
        Me.tssb_MH.Size = New System.Drawing.Size(112, 19)
        Me.tssb_MH.Text = "Mengenherkunft"
        Me.tssb_MH.ToolTipText = "Mengenherkunft: LV-Mengen oder Geleistete Mengen!"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(134, 6)
        '
        'tsm_MH_LV
        '
        Me.tsm_MH_LV.CheckOnClick = True
        Me.tsm_MH_LV.Name = "tsm_MH_LV"
        Me.tsm_MH_LV.Size = New System.Drawing.Size(137, 22)
        Me.tsm_MH_LV.Text = "LV-Mengen"
        '
        'tsm_MH_VA
        '
        Me.tsm_MH_VA.CheckOnClick = True
        Me.tsm_MH_VA.Name = "tsm_MH_VA"
        Me.tsm_MH_VA.Size = New System.Drawing.Size(137, 22)
        Me.tsm_MH_VA.Text = "VA-Mengen"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(134, 6)
        '
        'tsm_MH_FA
        '
        Me.tsm_MH_FA.CheckOnClick = True
        Me.tsm_MH_FA.Name = "tsm_MH_FA"
        Me.tsm_MH_FA.Size = New System.Drawing.Size(137, 22)
        Me.tsm_MH_FA.Text = "FA-Mengen"
        Me.tsm_MH_FA.ToolTipText = "Die Mengen werden aus der Mengenermittlung übernommen."
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(134, 6)
        '
        'tssb_EP
        '
        Me.tssb_EP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tssb_EP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator28, Me.tsm_EP_KALK, Me.ToolStripSeparator39})
        Me.tssb_EP.Image = CType(resources.GetObject("tssb_EP.Image"), System.Drawing.Image)
        Me.tssb_EP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tssb_EP.Name = "tssb_EP"
        Me.tssb_EP.Size = New System.Drawing.Size(93, 19)
        Me.tssb_EP.Text = "Steuerung EP"
        Me.tssb_EP.ToolTipText = "Steuerung für den gedrucktenn EP (Standard: Ziel-EP überschreibt kalk.EP!)"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(233, 6)
        '
        'tsm_EP_KALK
        '
        Me.tsm_EP_KALK.CheckOnClick = True
        Me.tsm_EP_KALK.Name = "tsm_EP_KALK"
        Me.tsm_EP_KALK.Size = New System.Drawing.Size(236, 22)
        Me.tsm_EP_KALK.Text = "Ziel-EP's nicht berücksichtigen"
        Me.tsm_EP_KALK.ToolTipText = "Der Ziel-EP wird nicht berücksichtigt, sondern generell der kalkulierte EP!"
        '
        'ToolStripSeparator39
        '
        Me.ToolStripSeparator39.Name = "ToolStripSeparator39"
        Me.ToolStripSeparator39.Size = New System.Drawing.Size(233, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator25, Me.tsm_INFO, Me.ToolStripSeparator4, Me.tsm_FAVI})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(24, 22)
        Me.ToolStripMenuItem2.Text = "?"
        Me.ToolStripMenuItem2.ToolTipText = "Unterstützung für dieses Programm"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(138, 6)
        '
        'tsm_INFO
        '
        Me.tsm_INFO.Name = "tsm_INFO"
        Me.tsm_INFO.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.tsm_INFO.Size = New System.Drawing.Size(141, 22)
        Me.tsm_INFO.Text = "Info"
        Me.tsm_INFO.ToolTipText = "Information zum gewählten Programm"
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
        Me.toolstripPGM.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_UM, Me.ToolStripSeparator12, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.tsb_QUICKY, Me.ToolStripSeparator6, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 26)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(832, 27)
        Me.toolstripPGM.TabIndex = 265
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'tsb_UM
        '
        Me.tsb_UM.CheckOnClick = True
        Me.tsb_UM.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_UM.Image = My.Resources.Resources.ref_32
        Me.tsb_UM.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_UM.Name = "tsb_UM"
        Me.tsb_UM.Size = New System.Drawing.Size(24, 24)
        Me.tsb_UM.ToolTipText = "Umschalten zwischen Explorer- und Listenanzeige (-->Gewerkezuordnung) der Positio" & _
            "nen"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 27)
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
        'tsb_QUICKY
        '
        Me.tsb_QUICKY.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_QUICKY.Image = My.Resources.Resources.open_24
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(24, 24)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 27)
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
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(32, 19)
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'KAL250
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(832, 652)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MinimizeBox = False
        Me.Name = "KAL250"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KAL250 - Drucken Angebot"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PAUSU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_SEITE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.H_UZEI1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DRANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_GW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IND_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PLANER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BAUHERR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.BA_ANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_FAK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_DATUM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BIETER, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SB_NRBIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SB_NRVON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.H_TEXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DD_ART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IND_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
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
