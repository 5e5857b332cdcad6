Partial Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 1", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Positionsart Entfallend.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Positionsart Entfallend.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Positionsart Entfallend.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Positionsart Entfallend.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Positionsart Entfallend.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nachtragspositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nachtragspositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nachtragspositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nachtragspositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Nachtragspositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Alternativpositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Alternativpositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Alternativpositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Alternativpositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Alternativpositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bedarfspositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bedarfspositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bedarfspositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bedarfspositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 8", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 8", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 8", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 8", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 8", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 7", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 7", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 7", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 7", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 7", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 6", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 6", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 6", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 6", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 6", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 5", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 5", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 5", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 5", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 5", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 4", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 4", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 4", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 4", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 4", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 3", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 3", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 3", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 3", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 3", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 2", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 2", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 2", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 2", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 2", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 1", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 1", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo58 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 1", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo59 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Kostenart der Spalte 1", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Die Unterkostenarten werden zu den Hauptkostenarten verdichtet.", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo61 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Bedarfspositionsart.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo62 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Pfadname des Excelmakros", Infragistics.Win.ToolTipImage.[Default], "", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo63 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Als Istmenge wird die Menge der Schnellfaktura genommen.", Infragistics.Win.ToolTipImage.[Default], "Adresse", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo64 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Als Istmenge wird die Menge der Mengenermittlung genommen.", Infragistics.Win.ToolTipImage.[Default], "Adresse", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo65 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Als Sollmenge wird die VA Menge der Positionen genommen.", Infragistics.Win.ToolTipImage.[Default], "Adresse", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo66 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Als Sollmenge wird die LV Menge der Positionen genommen.", Infragistics.Win.ToolTipImage.[Default], "Adresse", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo67 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme der aktuellen Positionsnummer", Infragistics.Win.ToolTipImage.[Default], "OZ", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo68 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Übernahme der aktuellen Positionsnummer", Infragistics.Win.ToolTipImage.[Default], "OZ", Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo69 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Starten des Ausdruckes [Abbruch mit F7!]", Infragistics.Win.ToolTipImage.[Default], "Druckstart", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KAL374K))
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.KA11 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.START_GE = New CYLARIA.ENTW.iBS.iBSButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.EPA2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EPA3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EPA4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EPA5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.EPA1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NPA2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NPA3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NPA4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NPA5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NPA1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.APA2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.APA3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.APA4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.APA5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.APA1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BPA2 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BPA3 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BPA4 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.BPA5 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA82 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA83 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA84 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA85 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA81 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA72 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA73 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA74 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA75 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA71 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA62 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA63 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA64 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA65 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA61 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA52 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA53 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA54 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA55 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA51 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA42 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA43 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA44 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA45 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA41 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA32 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA33 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA34 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA35 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA31 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA22 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA23 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA24 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA25 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA21 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA12 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA13 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA14 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.KA15 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.CB_UKA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.PAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.KAANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.IBSLabel15 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel14 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel12 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.BPA1 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel11 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.DNAME = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.B_DNAME = New CYLARIA.ENTW.iBS.iBSButton()
        Me.CB_IST_SFA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_IST_MAS = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_SOLL_VA = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.CB_SOLL_LV = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.LB_Ist = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.LB_Soll = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IND_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IND_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSuGroupBox7 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox8 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox5 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox6 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.B_BIS = New CYLARIA.ENTW.iBS.iBSButton()
        Me.B_VON = New CYLARIA.ENTW.iBS.iBSButton()
        Me.POS_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST1_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST2_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST3_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST4_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST5_BIS = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.POS_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST1_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST2_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST3_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST4_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.ST5_VON = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.OZ_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.OZANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.IBSuGroupBox2 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox4 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSuGroupBox1 = New CYLARIA.ENTW.iBS.iBSuGroupBox()
        Me.IBSLabel13 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.ibs_Label1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsm_FUNKTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator50 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_KAL113 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsb_EDITOR = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsb_QUICKY = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltraGridExcelExporter = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.F7 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.UPB = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.EPA2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EPA3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EPA4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EPA5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EPA1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NPA2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NPA3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NPA4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NPA5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NPA1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.APA2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.APA3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.APA4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.APA5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.APA1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BPA2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BPA3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BPA4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BPA5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA82, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA83, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA84, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA85, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA81, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA72, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA73, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA74, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA75, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA71, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA62, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA63, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA64, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA65, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA61, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA52, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA53, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA54, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA55, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA51, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KA15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BPA1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DNAME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IND_VON, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IND_BIS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox7.SuspendLayout()
        CType(Me.IBSuGroupBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox5.SuspendLayout()
        CType(Me.IBSuGroupBox6, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IBSuGroupBox2.SuspendLayout()
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuPGM.SuspendLayout()
        Me.toolstripPGM.SuspendLayout()
        Me.SuspendLayout()
        '
        'EP
        '
        Me.EP.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        Me.EP.ContainerControl = Me
        '
        'KA11
        '
        Me.KA11.AutoSize = False
        Me.KA11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA11.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA11.iBSAutoSelect = False
        Me.KA11.iBSFNr = 0
        Me.KA11.iBSMerkmal01 = Nothing
        Me.KA11.iBSMerkmal02 = Nothing
        Me.KA11.iBSPruefStatus = Nothing
        Me.KA11.iBSSMOD_ok = False
        Me.KA11.Location = New System.Drawing.Point(173, 190)
        Me.KA11.Margin = New System.Windows.Forms.Padding(4)
        Me.KA11.MaxLength = 10
        Me.KA11.Name = "KA11"
        Me.KA11.Size = New System.Drawing.Size(50, 25)
        Me.KA11.TabIndex = 21
        UltraToolTipInfo1.ToolTipText = "Kostenart der Spalte 1"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA11, UltraToolTipInfo1)
        '
        'START_GE
        '
        Me.START_GE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.START_GE.Location = New System.Drawing.Point(344, 888)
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
        Me.Panel1.Controls.Add(Me.EPA2)
        Me.Panel1.Controls.Add(Me.EPA3)
        Me.Panel1.Controls.Add(Me.EPA4)
        Me.Panel1.Controls.Add(Me.EPA5)
        Me.Panel1.Controls.Add(Me.EPA1)
        Me.Panel1.Controls.Add(Me.NPA2)
        Me.Panel1.Controls.Add(Me.NPA3)
        Me.Panel1.Controls.Add(Me.NPA4)
        Me.Panel1.Controls.Add(Me.NPA5)
        Me.Panel1.Controls.Add(Me.NPA1)
        Me.Panel1.Controls.Add(Me.APA2)
        Me.Panel1.Controls.Add(Me.APA3)
        Me.Panel1.Controls.Add(Me.APA4)
        Me.Panel1.Controls.Add(Me.APA5)
        Me.Panel1.Controls.Add(Me.APA1)
        Me.Panel1.Controls.Add(Me.BPA2)
        Me.Panel1.Controls.Add(Me.BPA3)
        Me.Panel1.Controls.Add(Me.BPA4)
        Me.Panel1.Controls.Add(Me.BPA5)
        Me.Panel1.Controls.Add(Me.KA82)
        Me.Panel1.Controls.Add(Me.KA83)
        Me.Panel1.Controls.Add(Me.KA84)
        Me.Panel1.Controls.Add(Me.KA85)
        Me.Panel1.Controls.Add(Me.KA81)
        Me.Panel1.Controls.Add(Me.KA72)
        Me.Panel1.Controls.Add(Me.KA73)
        Me.Panel1.Controls.Add(Me.KA74)
        Me.Panel1.Controls.Add(Me.KA75)
        Me.Panel1.Controls.Add(Me.KA71)
        Me.Panel1.Controls.Add(Me.KA62)
        Me.Panel1.Controls.Add(Me.KA63)
        Me.Panel1.Controls.Add(Me.KA64)
        Me.Panel1.Controls.Add(Me.KA65)
        Me.Panel1.Controls.Add(Me.KA61)
        Me.Panel1.Controls.Add(Me.KA52)
        Me.Panel1.Controls.Add(Me.KA53)
        Me.Panel1.Controls.Add(Me.KA54)
        Me.Panel1.Controls.Add(Me.KA55)
        Me.Panel1.Controls.Add(Me.KA51)
        Me.Panel1.Controls.Add(Me.KA42)
        Me.Panel1.Controls.Add(Me.KA43)
        Me.Panel1.Controls.Add(Me.KA44)
        Me.Panel1.Controls.Add(Me.KA45)
        Me.Panel1.Controls.Add(Me.KA41)
        Me.Panel1.Controls.Add(Me.KA32)
        Me.Panel1.Controls.Add(Me.KA33)
        Me.Panel1.Controls.Add(Me.KA34)
        Me.Panel1.Controls.Add(Me.KA35)
        Me.Panel1.Controls.Add(Me.KA31)
        Me.Panel1.Controls.Add(Me.KA22)
        Me.Panel1.Controls.Add(Me.KA23)
        Me.Panel1.Controls.Add(Me.KA24)
        Me.Panel1.Controls.Add(Me.KA25)
        Me.Panel1.Controls.Add(Me.KA21)
        Me.Panel1.Controls.Add(Me.KA12)
        Me.Panel1.Controls.Add(Me.KA13)
        Me.Panel1.Controls.Add(Me.KA14)
        Me.Panel1.Controls.Add(Me.KA15)
        Me.Panel1.Controls.Add(Me.CB_UKA)
        Me.Panel1.Controls.Add(Me.PAANZ)
        Me.Panel1.Controls.Add(Me.KAANZ)
        Me.Panel1.Controls.Add(Me.IBSLabel15)
        Me.Panel1.Controls.Add(Me.IBSLabel14)
        Me.Panel1.Controls.Add(Me.IBSLabel12)
        Me.Panel1.Controls.Add(Me.BPA1)
        Me.Panel1.Controls.Add(Me.IBSLabel11)
        Me.Panel1.Controls.Add(Me.IBSLabel8)
        Me.Panel1.Controls.Add(Me.IBSLabel7)
        Me.Panel1.Controls.Add(Me.IBSLabel6)
        Me.Panel1.Controls.Add(Me.IBSLabel5)
        Me.Panel1.Controls.Add(Me.IBSLabel4)
        Me.Panel1.Controls.Add(Me.IBSLabel3)
        Me.Panel1.Controls.Add(Me.IBSLabel2)
        Me.Panel1.Controls.Add(Me.DNAME)
        Me.Panel1.Controls.Add(Me.B_DNAME)
        Me.Panel1.Controls.Add(Me.CB_IST_SFA)
        Me.Panel1.Controls.Add(Me.CB_IST_MAS)
        Me.Panel1.Controls.Add(Me.CB_SOLL_VA)
        Me.Panel1.Controls.Add(Me.CB_SOLL_LV)
        Me.Panel1.Controls.Add(Me.LB_Ist)
        Me.Panel1.Controls.Add(Me.LB_Soll)
        Me.Panel1.Controls.Add(Me.IND_VON)
        Me.Panel1.Controls.Add(Me.IND_BIS)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox7)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox5)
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
        Me.Panel1.Controls.Add(Me.OZANZ)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox2)
        Me.Panel1.Controls.Add(Me.IBSuGroupBox1)
        Me.Panel1.Controls.Add(Me.IBSLabel13)
        Me.Panel1.Controls.Add(Me.KA11)
        Me.Panel1.Controls.Add(Me.ibs_Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, 5)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(992, 559)
        Me.Panel1.TabIndex = 263
        '
        'EPA2
        '
        Me.EPA2.AutoSize = False
        Me.EPA2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EPA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EPA2.iBSAutoSelect = False
        Me.EPA2.iBSFNr = 0
        Me.EPA2.iBSMerkmal01 = Nothing
        Me.EPA2.iBSMerkmal02 = Nothing
        Me.EPA2.iBSPruefStatus = Nothing
        Me.EPA2.iBSSMOD_ok = False
        Me.EPA2.Location = New System.Drawing.Point(253, 481)
        Me.EPA2.Margin = New System.Windows.Forms.Padding(4)
        Me.EPA2.MaxLength = 3
        Me.EPA2.Name = "EPA2"
        Me.EPA2.Size = New System.Drawing.Size(50, 25)
        Me.EPA2.TabIndex = 132
        UltraToolTipInfo2.ToolTipText = "Positionsart Entfallend."
        Me.UTOOLTIP.SetUltraToolTip(Me.EPA2, UltraToolTipInfo2)
        '
        'EPA3
        '
        Me.EPA3.AutoSize = False
        Me.EPA3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EPA3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EPA3.iBSAutoSelect = False
        Me.EPA3.iBSFNr = 0
        Me.EPA3.iBSMerkmal01 = Nothing
        Me.EPA3.iBSMerkmal02 = Nothing
        Me.EPA3.iBSPruefStatus = Nothing
        Me.EPA3.iBSSMOD_ok = False
        Me.EPA3.Location = New System.Drawing.Point(333, 481)
        Me.EPA3.Margin = New System.Windows.Forms.Padding(4)
        Me.EPA3.MaxLength = 3
        Me.EPA3.Name = "EPA3"
        Me.EPA3.Size = New System.Drawing.Size(50, 25)
        Me.EPA3.TabIndex = 133
        UltraToolTipInfo3.ToolTipText = "Positionsart Entfallend."
        Me.UTOOLTIP.SetUltraToolTip(Me.EPA3, UltraToolTipInfo3)
        '
        'EPA4
        '
        Me.EPA4.AutoSize = False
        Me.EPA4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EPA4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EPA4.iBSAutoSelect = False
        Me.EPA4.iBSFNr = 0
        Me.EPA4.iBSMerkmal01 = Nothing
        Me.EPA4.iBSMerkmal02 = Nothing
        Me.EPA4.iBSPruefStatus = Nothing
        Me.EPA4.iBSSMOD_ok = False
        Me.EPA4.Location = New System.Drawing.Point(413, 481)
        Me.EPA4.Margin = New System.Windows.Forms.Padding(4)
        Me.EPA4.MaxLength = 3
        Me.EPA4.Name = "EPA4"
        Me.EPA4.Size = New System.Drawing.Size(50, 25)
        Me.EPA4.TabIndex = 134
        UltraToolTipInfo4.ToolTipText = "Positionsart Entfallend."
        Me.UTOOLTIP.SetUltraToolTip(Me.EPA4, UltraToolTipInfo4)
        '
        'EPA5
        '
        Me.EPA5.AutoSize = False
        Me.EPA5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EPA5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EPA5.iBSAutoSelect = False
        Me.EPA5.iBSFNr = 0
        Me.EPA5.iBSMerkmal01 = Nothing
        Me.EPA5.iBSMerkmal02 = Nothing
        Me.EPA5.iBSPruefStatus = Nothing
        Me.EPA5.iBSSMOD_ok = False
        Me.EPA5.Location = New System.Drawing.Point(493, 481)
        Me.EPA5.Margin = New System.Windows.Forms.Padding(4)
        Me.EPA5.MaxLength = 3
        Me.EPA5.Name = "EPA5"
        Me.EPA5.Size = New System.Drawing.Size(50, 25)
        Me.EPA5.TabIndex = 135
        UltraToolTipInfo5.ToolTipText = "Positionsart Entfallend."
        Me.UTOOLTIP.SetUltraToolTip(Me.EPA5, UltraToolTipInfo5)
        '
        'EPA1
        '
        Me.EPA1.AutoSize = False
        Me.EPA1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.EPA1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EPA1.iBSAutoSelect = False
        Me.EPA1.iBSFNr = 0
        Me.EPA1.iBSMerkmal01 = Nothing
        Me.EPA1.iBSMerkmal02 = Nothing
        Me.EPA1.iBSPruefStatus = Nothing
        Me.EPA1.iBSSMOD_ok = False
        Me.EPA1.Location = New System.Drawing.Point(173, 481)
        Me.EPA1.Margin = New System.Windows.Forms.Padding(4)
        Me.EPA1.MaxLength = 3
        Me.EPA1.Name = "EPA1"
        Me.EPA1.Size = New System.Drawing.Size(50, 25)
        Me.EPA1.TabIndex = 131
        UltraToolTipInfo6.ToolTipText = "Positionsart Entfallend."
        Me.UTOOLTIP.SetUltraToolTip(Me.EPA1, UltraToolTipInfo6)
        '
        'NPA2
        '
        Me.NPA2.AutoSize = False
        Me.NPA2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NPA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NPA2.iBSAutoSelect = False
        Me.NPA2.iBSFNr = 0
        Me.NPA2.iBSMerkmal01 = Nothing
        Me.NPA2.iBSMerkmal02 = Nothing
        Me.NPA2.iBSPruefStatus = Nothing
        Me.NPA2.iBSSMOD_ok = False
        Me.NPA2.Location = New System.Drawing.Point(253, 456)
        Me.NPA2.Margin = New System.Windows.Forms.Padding(4)
        Me.NPA2.MaxLength = 3
        Me.NPA2.Name = "NPA2"
        Me.NPA2.Size = New System.Drawing.Size(50, 25)
        Me.NPA2.TabIndex = 122
        UltraToolTipInfo7.ToolTipText = "Nachtragspositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.NPA2, UltraToolTipInfo7)
        '
        'NPA3
        '
        Me.NPA3.AutoSize = False
        Me.NPA3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NPA3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NPA3.iBSAutoSelect = False
        Me.NPA3.iBSFNr = 0
        Me.NPA3.iBSMerkmal01 = Nothing
        Me.NPA3.iBSMerkmal02 = Nothing
        Me.NPA3.iBSPruefStatus = Nothing
        Me.NPA3.iBSSMOD_ok = False
        Me.NPA3.Location = New System.Drawing.Point(333, 456)
        Me.NPA3.Margin = New System.Windows.Forms.Padding(4)
        Me.NPA3.MaxLength = 3
        Me.NPA3.Name = "NPA3"
        Me.NPA3.Size = New System.Drawing.Size(50, 25)
        Me.NPA3.TabIndex = 123
        UltraToolTipInfo8.ToolTipText = "Nachtragspositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.NPA3, UltraToolTipInfo8)
        '
        'NPA4
        '
        Me.NPA4.AutoSize = False
        Me.NPA4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NPA4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NPA4.iBSAutoSelect = False
        Me.NPA4.iBSFNr = 0
        Me.NPA4.iBSMerkmal01 = Nothing
        Me.NPA4.iBSMerkmal02 = Nothing
        Me.NPA4.iBSPruefStatus = Nothing
        Me.NPA4.iBSSMOD_ok = False
        Me.NPA4.Location = New System.Drawing.Point(413, 456)
        Me.NPA4.Margin = New System.Windows.Forms.Padding(4)
        Me.NPA4.MaxLength = 3
        Me.NPA4.Name = "NPA4"
        Me.NPA4.Size = New System.Drawing.Size(50, 25)
        Me.NPA4.TabIndex = 124
        UltraToolTipInfo9.ToolTipText = "Nachtragspositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.NPA4, UltraToolTipInfo9)
        '
        'NPA5
        '
        Me.NPA5.AutoSize = False
        Me.NPA5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NPA5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NPA5.iBSAutoSelect = False
        Me.NPA5.iBSFNr = 0
        Me.NPA5.iBSMerkmal01 = Nothing
        Me.NPA5.iBSMerkmal02 = Nothing
        Me.NPA5.iBSPruefStatus = Nothing
        Me.NPA5.iBSSMOD_ok = False
        Me.NPA5.Location = New System.Drawing.Point(493, 456)
        Me.NPA5.Margin = New System.Windows.Forms.Padding(4)
        Me.NPA5.MaxLength = 3
        Me.NPA5.Name = "NPA5"
        Me.NPA5.Size = New System.Drawing.Size(50, 25)
        Me.NPA5.TabIndex = 125
        UltraToolTipInfo10.ToolTipText = "Nachtragspositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.NPA5, UltraToolTipInfo10)
        '
        'NPA1
        '
        Me.NPA1.AutoSize = False
        Me.NPA1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.NPA1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NPA1.iBSAutoSelect = False
        Me.NPA1.iBSFNr = 0
        Me.NPA1.iBSMerkmal01 = Nothing
        Me.NPA1.iBSMerkmal02 = Nothing
        Me.NPA1.iBSPruefStatus = Nothing
        Me.NPA1.iBSSMOD_ok = False
        Me.NPA1.Location = New System.Drawing.Point(173, 456)
        Me.NPA1.Margin = New System.Windows.Forms.Padding(4)
        Me.NPA1.MaxLength = 3
        Me.NPA1.Name = "NPA1"
        Me.NPA1.Size = New System.Drawing.Size(50, 25)
        Me.NPA1.TabIndex = 121
        UltraToolTipInfo11.ToolTipText = "Nachtragspositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.NPA1, UltraToolTipInfo11)
        '
        'APA2
        '
        Me.APA2.AutoSize = False
        Me.APA2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.APA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.APA2.iBSAutoSelect = False
        Me.APA2.iBSFNr = 0
        Me.APA2.iBSMerkmal01 = Nothing
        Me.APA2.iBSMerkmal02 = Nothing
        Me.APA2.iBSPruefStatus = Nothing
        Me.APA2.iBSSMOD_ok = False
        Me.APA2.Location = New System.Drawing.Point(253, 431)
        Me.APA2.Margin = New System.Windows.Forms.Padding(4)
        Me.APA2.MaxLength = 3
        Me.APA2.Name = "APA2"
        Me.APA2.Size = New System.Drawing.Size(50, 25)
        Me.APA2.TabIndex = 112
        UltraToolTipInfo12.ToolTipText = "Alternativpositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.APA2, UltraToolTipInfo12)
        '
        'APA3
        '
        Me.APA3.AutoSize = False
        Me.APA3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.APA3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.APA3.iBSAutoSelect = False
        Me.APA3.iBSFNr = 0
        Me.APA3.iBSMerkmal01 = Nothing
        Me.APA3.iBSMerkmal02 = Nothing
        Me.APA3.iBSPruefStatus = Nothing
        Me.APA3.iBSSMOD_ok = False
        Me.APA3.Location = New System.Drawing.Point(333, 431)
        Me.APA3.Margin = New System.Windows.Forms.Padding(4)
        Me.APA3.MaxLength = 3
        Me.APA3.Name = "APA3"
        Me.APA3.Size = New System.Drawing.Size(50, 25)
        Me.APA3.TabIndex = 113
        UltraToolTipInfo13.ToolTipText = "Alternativpositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.APA3, UltraToolTipInfo13)
        '
        'APA4
        '
        Me.APA4.AutoSize = False
        Me.APA4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.APA4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.APA4.iBSAutoSelect = False
        Me.APA4.iBSFNr = 0
        Me.APA4.iBSMerkmal01 = Nothing
        Me.APA4.iBSMerkmal02 = Nothing
        Me.APA4.iBSPruefStatus = Nothing
        Me.APA4.iBSSMOD_ok = False
        Me.APA4.Location = New System.Drawing.Point(413, 431)
        Me.APA4.Margin = New System.Windows.Forms.Padding(4)
        Me.APA4.MaxLength = 3
        Me.APA4.Name = "APA4"
        Me.APA4.Size = New System.Drawing.Size(50, 25)
        Me.APA4.TabIndex = 114
        UltraToolTipInfo14.ToolTipText = "Alternativpositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.APA4, UltraToolTipInfo14)
        '
        'APA5
        '
        Me.APA5.AutoSize = False
        Me.APA5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.APA5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.APA5.iBSAutoSelect = False
        Me.APA5.iBSFNr = 0
        Me.APA5.iBSMerkmal01 = Nothing
        Me.APA5.iBSMerkmal02 = Nothing
        Me.APA5.iBSPruefStatus = Nothing
        Me.APA5.iBSSMOD_ok = False
        Me.APA5.Location = New System.Drawing.Point(493, 431)
        Me.APA5.Margin = New System.Windows.Forms.Padding(4)
        Me.APA5.MaxLength = 3
        Me.APA5.Name = "APA5"
        Me.APA5.Size = New System.Drawing.Size(50, 25)
        Me.APA5.TabIndex = 115
        UltraToolTipInfo15.ToolTipText = "Alternativpositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.APA5, UltraToolTipInfo15)
        '
        'APA1
        '
        Me.APA1.AutoSize = False
        Me.APA1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.APA1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.APA1.iBSAutoSelect = False
        Me.APA1.iBSFNr = 0
        Me.APA1.iBSMerkmal01 = Nothing
        Me.APA1.iBSMerkmal02 = Nothing
        Me.APA1.iBSPruefStatus = Nothing
        Me.APA1.iBSSMOD_ok = False
        Me.APA1.Location = New System.Drawing.Point(173, 431)
        Me.APA1.Margin = New System.Windows.Forms.Padding(4)
        Me.APA1.MaxLength = 3
        Me.APA1.Name = "APA1"
        Me.APA1.Size = New System.Drawing.Size(50, 25)
        Me.APA1.TabIndex = 111
        UltraToolTipInfo16.ToolTipText = "Alternativpositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.APA1, UltraToolTipInfo16)
        '
        'BPA2
        '
        Me.BPA2.AutoSize = False
        Me.BPA2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BPA2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BPA2.iBSAutoSelect = False
        Me.BPA2.iBSFNr = 0
        Me.BPA2.iBSMerkmal01 = Nothing
        Me.BPA2.iBSMerkmal02 = Nothing
        Me.BPA2.iBSPruefStatus = Nothing
        Me.BPA2.iBSSMOD_ok = False
        Me.BPA2.Location = New System.Drawing.Point(253, 406)
        Me.BPA2.Margin = New System.Windows.Forms.Padding(4)
        Me.BPA2.MaxLength = 3
        Me.BPA2.Name = "BPA2"
        Me.BPA2.Size = New System.Drawing.Size(50, 25)
        Me.BPA2.TabIndex = 102
        UltraToolTipInfo17.ToolTipText = "Bedarfspositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.BPA2, UltraToolTipInfo17)
        '
        'BPA3
        '
        Me.BPA3.AutoSize = False
        Me.BPA3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BPA3.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BPA3.iBSAutoSelect = False
        Me.BPA3.iBSFNr = 0
        Me.BPA3.iBSMerkmal01 = Nothing
        Me.BPA3.iBSMerkmal02 = Nothing
        Me.BPA3.iBSPruefStatus = Nothing
        Me.BPA3.iBSSMOD_ok = False
        Me.BPA3.Location = New System.Drawing.Point(333, 406)
        Me.BPA3.Margin = New System.Windows.Forms.Padding(4)
        Me.BPA3.MaxLength = 3
        Me.BPA3.Name = "BPA3"
        Me.BPA3.Size = New System.Drawing.Size(50, 25)
        Me.BPA3.TabIndex = 103
        UltraToolTipInfo18.ToolTipText = "Bedarfspositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.BPA3, UltraToolTipInfo18)
        '
        'BPA4
        '
        Me.BPA4.AutoSize = False
        Me.BPA4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BPA4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BPA4.iBSAutoSelect = False
        Me.BPA4.iBSFNr = 0
        Me.BPA4.iBSMerkmal01 = Nothing
        Me.BPA4.iBSMerkmal02 = Nothing
        Me.BPA4.iBSPruefStatus = Nothing
        Me.BPA4.iBSSMOD_ok = False
        Me.BPA4.Location = New System.Drawing.Point(413, 406)
        Me.BPA4.Margin = New System.Windows.Forms.Padding(4)
        Me.BPA4.MaxLength = 3
        Me.BPA4.Name = "BPA4"
        Me.BPA4.Size = New System.Drawing.Size(50, 25)
        Me.BPA4.TabIndex = 104
        UltraToolTipInfo19.ToolTipText = "Bedarfspositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.BPA4, UltraToolTipInfo19)
        '
        'BPA5
        '
        Me.BPA5.AutoSize = False
        Me.BPA5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BPA5.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BPA5.iBSAutoSelect = False
        Me.BPA5.iBSFNr = 0
        Me.BPA5.iBSMerkmal01 = Nothing
        Me.BPA5.iBSMerkmal02 = Nothing
        Me.BPA5.iBSPruefStatus = Nothing
        Me.BPA5.iBSSMOD_ok = False
        Me.BPA5.Location = New System.Drawing.Point(493, 406)
        Me.BPA5.Margin = New System.Windows.Forms.Padding(4)
        Me.BPA5.MaxLength = 3
        Me.BPA5.Name = "BPA5"
        Me.BPA5.Size = New System.Drawing.Size(50, 25)
        Me.BPA5.TabIndex = 105
        UltraToolTipInfo20.ToolTipText = "Bedarfspositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.BPA5, UltraToolTipInfo20)
        '
        'KA82
        '
        Me.KA82.AutoSize = False
        Me.KA82.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA82.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA82.iBSAutoSelect = False
        Me.KA82.iBSFNr = 0
        Me.KA82.iBSMerkmal01 = Nothing
        Me.KA82.iBSMerkmal02 = Nothing
        Me.KA82.iBSPruefStatus = Nothing
        Me.KA82.iBSSMOD_ok = False
        Me.KA82.Location = New System.Drawing.Point(253, 365)
        Me.KA82.Margin = New System.Windows.Forms.Padding(4)
        Me.KA82.MaxLength = 10
        Me.KA82.Name = "KA82"
        Me.KA82.Size = New System.Drawing.Size(50, 25)
        Me.KA82.TabIndex = 92
        UltraToolTipInfo21.ToolTipText = "Kostenart der Spalte 8"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA82, UltraToolTipInfo21)
        '
        'KA83
        '
        Me.KA83.AutoSize = False
        Me.KA83.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA83.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA83.iBSAutoSelect = False
        Me.KA83.iBSFNr = 0
        Me.KA83.iBSMerkmal01 = Nothing
        Me.KA83.iBSMerkmal02 = Nothing
        Me.KA83.iBSPruefStatus = Nothing
        Me.KA83.iBSSMOD_ok = False
        Me.KA83.Location = New System.Drawing.Point(333, 365)
        Me.KA83.Margin = New System.Windows.Forms.Padding(4)
        Me.KA83.MaxLength = 10
        Me.KA83.Name = "KA83"
        Me.KA83.Size = New System.Drawing.Size(50, 25)
        Me.KA83.TabIndex = 93
        UltraToolTipInfo22.ToolTipText = "Kostenart der Spalte 8"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA83, UltraToolTipInfo22)
        '
        'KA84
        '
        Me.KA84.AutoSize = False
        Me.KA84.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA84.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA84.iBSAutoSelect = False
        Me.KA84.iBSFNr = 0
        Me.KA84.iBSMerkmal01 = Nothing
        Me.KA84.iBSMerkmal02 = Nothing
        Me.KA84.iBSPruefStatus = Nothing
        Me.KA84.iBSSMOD_ok = False
        Me.KA84.Location = New System.Drawing.Point(413, 365)
        Me.KA84.Margin = New System.Windows.Forms.Padding(4)
        Me.KA84.MaxLength = 10
        Me.KA84.Name = "KA84"
        Me.KA84.Size = New System.Drawing.Size(50, 25)
        Me.KA84.TabIndex = 94
        UltraToolTipInfo23.ToolTipText = "Kostenart der Spalte 8"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA84, UltraToolTipInfo23)
        '
        'KA85
        '
        Me.KA85.AutoSize = False
        Me.KA85.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA85.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA85.iBSAutoSelect = False
        Me.KA85.iBSFNr = 0
        Me.KA85.iBSMerkmal01 = Nothing
        Me.KA85.iBSMerkmal02 = Nothing
        Me.KA85.iBSPruefStatus = Nothing
        Me.KA85.iBSSMOD_ok = False
        Me.KA85.Location = New System.Drawing.Point(493, 365)
        Me.KA85.Margin = New System.Windows.Forms.Padding(4)
        Me.KA85.MaxLength = 10
        Me.KA85.Name = "KA85"
        Me.KA85.Size = New System.Drawing.Size(50, 25)
        Me.KA85.TabIndex = 95
        UltraToolTipInfo24.ToolTipText = "Kostenart der Spalte 8"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA85, UltraToolTipInfo24)
        '
        'KA81
        '
        Me.KA81.AutoSize = False
        Me.KA81.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA81.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA81.iBSAutoSelect = False
        Me.KA81.iBSFNr = 0
        Me.KA81.iBSMerkmal01 = Nothing
        Me.KA81.iBSMerkmal02 = Nothing
        Me.KA81.iBSPruefStatus = Nothing
        Me.KA81.iBSSMOD_ok = False
        Me.KA81.Location = New System.Drawing.Point(173, 365)
        Me.KA81.Margin = New System.Windows.Forms.Padding(4)
        Me.KA81.MaxLength = 10
        Me.KA81.Name = "KA81"
        Me.KA81.Size = New System.Drawing.Size(50, 25)
        Me.KA81.TabIndex = 91
        UltraToolTipInfo25.ToolTipText = "Kostenart der Spalte 8"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA81, UltraToolTipInfo25)
        '
        'KA72
        '
        Me.KA72.AutoSize = False
        Me.KA72.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA72.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA72.iBSAutoSelect = False
        Me.KA72.iBSFNr = 0
        Me.KA72.iBSMerkmal01 = Nothing
        Me.KA72.iBSMerkmal02 = Nothing
        Me.KA72.iBSPruefStatus = Nothing
        Me.KA72.iBSSMOD_ok = False
        Me.KA72.Location = New System.Drawing.Point(253, 340)
        Me.KA72.Margin = New System.Windows.Forms.Padding(4)
        Me.KA72.MaxLength = 10
        Me.KA72.Name = "KA72"
        Me.KA72.Size = New System.Drawing.Size(50, 25)
        Me.KA72.TabIndex = 82
        UltraToolTipInfo26.ToolTipText = "Kostenart der Spalte 7"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA72, UltraToolTipInfo26)
        '
        'KA73
        '
        Me.KA73.AutoSize = False
        Me.KA73.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA73.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA73.iBSAutoSelect = False
        Me.KA73.iBSFNr = 0
        Me.KA73.iBSMerkmal01 = Nothing
        Me.KA73.iBSMerkmal02 = Nothing
        Me.KA73.iBSPruefStatus = Nothing
        Me.KA73.iBSSMOD_ok = False
        Me.KA73.Location = New System.Drawing.Point(333, 340)
        Me.KA73.Margin = New System.Windows.Forms.Padding(4)
        Me.KA73.MaxLength = 10
        Me.KA73.Name = "KA73"
        Me.KA73.Size = New System.Drawing.Size(50, 25)
        Me.KA73.TabIndex = 83
        UltraToolTipInfo27.ToolTipText = "Kostenart der Spalte 7"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA73, UltraToolTipInfo27)
        '
        'KA74
        '
        Me.KA74.AutoSize = False
        Me.KA74.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA74.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA74.iBSAutoSelect = False
        Me.KA74.iBSFNr = 0
        Me.KA74.iBSMerkmal01 = Nothing
        Me.KA74.iBSMerkmal02 = Nothing
        Me.KA74.iBSPruefStatus = Nothing
        Me.KA74.iBSSMOD_ok = False
        Me.KA74.Location = New System.Drawing.Point(413, 340)
        Me.KA74.Margin = New System.Windows.Forms.Padding(4)
        Me.KA74.MaxLength = 10
        Me.KA74.Name = "KA74"
        Me.KA74.Size = New System.Drawing.Size(50, 25)
        Me.KA74.TabIndex = 84
        UltraToolTipInfo28.ToolTipText = "Kostenart der Spalte 7"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA74, UltraToolTipInfo28)
        '
        'KA75
        '
        Me.KA75.AutoSize = False
        Me.KA75.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA75.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA75.iBSAutoSelect = False
        Me.KA75.iBSFNr = 0
        Me.KA75.iBSMerkmal01 = Nothing
        Me.KA75.iBSMerkmal02 = Nothing
        Me.KA75.iBSPruefStatus = Nothing
        Me.KA75.iBSSMOD_ok = False
        Me.KA75.Location = New System.Drawing.Point(493, 340)
        Me.KA75.Margin = New System.Windows.Forms.Padding(4)
        Me.KA75.MaxLength = 10
        Me.KA75.Name = "KA75"
        Me.KA75.Size = New System.Drawing.Size(50, 25)
        Me.KA75.TabIndex = 85
        UltraToolTipInfo29.ToolTipText = "Kostenart der Spalte 7"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA75, UltraToolTipInfo29)
        '
        'KA71
        '
        Me.KA71.AutoSize = False
        Me.KA71.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA71.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA71.iBSAutoSelect = False
        Me.KA71.iBSFNr = 0
        Me.KA71.iBSMerkmal01 = Nothing
        Me.KA71.iBSMerkmal02 = Nothing
        Me.KA71.iBSPruefStatus = Nothing
        Me.KA71.iBSSMOD_ok = False
        Me.KA71.Location = New System.Drawing.Point(173, 340)
        Me.KA71.Margin = New System.Windows.Forms.Padding(4)
        Me.KA71.MaxLength = 10
        Me.KA71.Name = "KA71"
        Me.KA71.Size = New System.Drawing.Size(50, 25)
        Me.KA71.TabIndex = 81
        UltraToolTipInfo30.ToolTipText = "Kostenart der Spalte 7"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA71, UltraToolTipInfo30)
        '
        'KA62
        '
        Me.KA62.AutoSize = False
        Me.KA62.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA62.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA62.iBSAutoSelect = False
        Me.KA62.iBSFNr = 0
        Me.KA62.iBSMerkmal01 = Nothing
        Me.KA62.iBSMerkmal02 = Nothing
        Me.KA62.iBSPruefStatus = Nothing
        Me.KA62.iBSSMOD_ok = False
        Me.KA62.Location = New System.Drawing.Point(253, 315)
        Me.KA62.Margin = New System.Windows.Forms.Padding(4)
        Me.KA62.MaxLength = 10
        Me.KA62.Name = "KA62"
        Me.KA62.Size = New System.Drawing.Size(50, 25)
        Me.KA62.TabIndex = 72
        UltraToolTipInfo31.ToolTipText = "Kostenart der Spalte 6"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA62, UltraToolTipInfo31)
        '
        'KA63
        '
        Me.KA63.AutoSize = False
        Me.KA63.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA63.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA63.iBSAutoSelect = False
        Me.KA63.iBSFNr = 0
        Me.KA63.iBSMerkmal01 = Nothing
        Me.KA63.iBSMerkmal02 = Nothing
        Me.KA63.iBSPruefStatus = Nothing
        Me.KA63.iBSSMOD_ok = False
        Me.KA63.Location = New System.Drawing.Point(333, 315)
        Me.KA63.Margin = New System.Windows.Forms.Padding(4)
        Me.KA63.MaxLength = 10
        Me.KA63.Name = "KA63"
        Me.KA63.Size = New System.Drawing.Size(50, 25)
        Me.KA63.TabIndex = 73
        UltraToolTipInfo32.ToolTipText = "Kostenart der Spalte 6"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA63, UltraToolTipInfo32)
        '
        'KA64
        '
        Me.KA64.AutoSize = False
        Me.KA64.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA64.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA64.iBSAutoSelect = False
        Me.KA64.iBSFNr = 0
        Me.KA64.iBSMerkmal01 = Nothing
        Me.KA64.iBSMerkmal02 = Nothing
        Me.KA64.iBSPruefStatus = Nothing
        Me.KA64.iBSSMOD_ok = False
        Me.KA64.Location = New System.Drawing.Point(413, 315)
        Me.KA64.Margin = New System.Windows.Forms.Padding(4)
        Me.KA64.MaxLength = 10
        Me.KA64.Name = "KA64"
        Me.KA64.Size = New System.Drawing.Size(50, 25)
        Me.KA64.TabIndex = 74
        UltraToolTipInfo33.ToolTipText = "Kostenart der Spalte 6"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA64, UltraToolTipInfo33)
        '
        'KA65
        '
        Me.KA65.AutoSize = False
        Me.KA65.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA65.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA65.iBSAutoSelect = False
        Me.KA65.iBSFNr = 0
        Me.KA65.iBSMerkmal01 = Nothing
        Me.KA65.iBSMerkmal02 = Nothing
        Me.KA65.iBSPruefStatus = Nothing
        Me.KA65.iBSSMOD_ok = False
        Me.KA65.Location = New System.Drawing.Point(493, 315)
        Me.KA65.Margin = New System.Windows.Forms.Padding(4)
        Me.KA65.MaxLength = 10
        Me.KA65.Name = "KA65"
        Me.KA65.Size = New System.Drawing.Size(50, 25)
        Me.KA65.TabIndex = 75
        UltraToolTipInfo34.ToolTipText = "Kostenart der Spalte 6"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA65, UltraToolTipInfo34)
        '
        'KA61
        '
        Me.KA61.AutoSize = False
        Me.KA61.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA61.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA61.iBSAutoSelect = False
        Me.KA61.iBSFNr = 0
        Me.KA61.iBSMerkmal01 = Nothing
        Me.KA61.iBSMerkmal02 = Nothing
        Me.KA61.iBSPruefStatus = Nothing
        Me.KA61.iBSSMOD_ok = False
        Me.KA61.Location = New System.Drawing.Point(173, 315)
        Me.KA61.Margin = New System.Windows.Forms.Padding(4)
        Me.KA61.MaxLength = 10
        Me.KA61.Name = "KA61"
        Me.KA61.Size = New System.Drawing.Size(50, 25)
        Me.KA61.TabIndex = 71
        UltraToolTipInfo35.ToolTipText = "Kostenart der Spalte 6"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA61, UltraToolTipInfo35)
        '
        'KA52
        '
        Me.KA52.AutoSize = False
        Me.KA52.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA52.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA52.iBSAutoSelect = False
        Me.KA52.iBSFNr = 0
        Me.KA52.iBSMerkmal01 = Nothing
        Me.KA52.iBSMerkmal02 = Nothing
        Me.KA52.iBSPruefStatus = Nothing
        Me.KA52.iBSSMOD_ok = False
        Me.KA52.Location = New System.Drawing.Point(253, 290)
        Me.KA52.Margin = New System.Windows.Forms.Padding(4)
        Me.KA52.MaxLength = 10
        Me.KA52.Name = "KA52"
        Me.KA52.Size = New System.Drawing.Size(50, 25)
        Me.KA52.TabIndex = 62
        UltraToolTipInfo36.ToolTipText = "Kostenart der Spalte 5"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA52, UltraToolTipInfo36)
        '
        'KA53
        '
        Me.KA53.AutoSize = False
        Me.KA53.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA53.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA53.iBSAutoSelect = False
        Me.KA53.iBSFNr = 0
        Me.KA53.iBSMerkmal01 = Nothing
        Me.KA53.iBSMerkmal02 = Nothing
        Me.KA53.iBSPruefStatus = Nothing
        Me.KA53.iBSSMOD_ok = False
        Me.KA53.Location = New System.Drawing.Point(333, 290)
        Me.KA53.Margin = New System.Windows.Forms.Padding(4)
        Me.KA53.MaxLength = 10
        Me.KA53.Name = "KA53"
        Me.KA53.Size = New System.Drawing.Size(50, 25)
        Me.KA53.TabIndex = 63
        UltraToolTipInfo37.ToolTipText = "Kostenart der Spalte 5"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA53, UltraToolTipInfo37)
        '
        'KA54
        '
        Me.KA54.AutoSize = False
        Me.KA54.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA54.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA54.iBSAutoSelect = False
        Me.KA54.iBSFNr = 0
        Me.KA54.iBSMerkmal01 = Nothing
        Me.KA54.iBSMerkmal02 = Nothing
        Me.KA54.iBSPruefStatus = Nothing
        Me.KA54.iBSSMOD_ok = False
        Me.KA54.Location = New System.Drawing.Point(413, 290)
        Me.KA54.Margin = New System.Windows.Forms.Padding(4)
        Me.KA54.MaxLength = 10
        Me.KA54.Name = "KA54"
        Me.KA54.Size = New System.Drawing.Size(50, 25)
        Me.KA54.TabIndex = 64
        UltraToolTipInfo38.ToolTipText = "Kostenart der Spalte 5"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA54, UltraToolTipInfo38)
        '
        'KA55
        '
        Me.KA55.AutoSize = False
        Me.KA55.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA55.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA55.iBSAutoSelect = False
        Me.KA55.iBSFNr = 0
        Me.KA55.iBSMerkmal01 = Nothing
        Me.KA55.iBSMerkmal02 = Nothing
        Me.KA55.iBSPruefStatus = Nothing
        Me.KA55.iBSSMOD_ok = False
        Me.KA55.Location = New System.Drawing.Point(493, 290)
        Me.KA55.Margin = New System.Windows.Forms.Padding(4)
        Me.KA55.MaxLength = 10
        Me.KA55.Name = "KA55"
        Me.KA55.Size = New System.Drawing.Size(50, 25)
        Me.KA55.TabIndex = 65
        UltraToolTipInfo39.ToolTipText = "Kostenart der Spalte 5"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA55, UltraToolTipInfo39)
        '
        'KA51
        '
        Me.KA51.AutoSize = False
        Me.KA51.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA51.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA51.iBSAutoSelect = False
        Me.KA51.iBSFNr = 0
        Me.KA51.iBSMerkmal01 = Nothing
        Me.KA51.iBSMerkmal02 = Nothing
        Me.KA51.iBSPruefStatus = Nothing
        Me.KA51.iBSSMOD_ok = False
        Me.KA51.Location = New System.Drawing.Point(173, 290)
        Me.KA51.Margin = New System.Windows.Forms.Padding(4)
        Me.KA51.MaxLength = 10
        Me.KA51.Name = "KA51"
        Me.KA51.Size = New System.Drawing.Size(50, 25)
        Me.KA51.TabIndex = 61
        UltraToolTipInfo40.ToolTipText = "Kostenart der Spalte 5"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA51, UltraToolTipInfo40)
        '
        'KA42
        '
        Me.KA42.AutoSize = False
        Me.KA42.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA42.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA42.iBSAutoSelect = False
        Me.KA42.iBSFNr = 0
        Me.KA42.iBSMerkmal01 = Nothing
        Me.KA42.iBSMerkmal02 = Nothing
        Me.KA42.iBSPruefStatus = Nothing
        Me.KA42.iBSSMOD_ok = False
        Me.KA42.Location = New System.Drawing.Point(253, 265)
        Me.KA42.Margin = New System.Windows.Forms.Padding(4)
        Me.KA42.MaxLength = 10
        Me.KA42.Name = "KA42"
        Me.KA42.Size = New System.Drawing.Size(50, 25)
        Me.KA42.TabIndex = 52
        UltraToolTipInfo41.ToolTipText = "Kostenart der Spalte 4"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA42, UltraToolTipInfo41)
        '
        'KA43
        '
        Me.KA43.AutoSize = False
        Me.KA43.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA43.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA43.iBSAutoSelect = False
        Me.KA43.iBSFNr = 0
        Me.KA43.iBSMerkmal01 = Nothing
        Me.KA43.iBSMerkmal02 = Nothing
        Me.KA43.iBSPruefStatus = Nothing
        Me.KA43.iBSSMOD_ok = False
        Me.KA43.Location = New System.Drawing.Point(333, 265)
        Me.KA43.Margin = New System.Windows.Forms.Padding(4)
        Me.KA43.MaxLength = 10
        Me.KA43.Name = "KA43"
        Me.KA43.Size = New System.Drawing.Size(50, 25)
        Me.KA43.TabIndex = 53
        UltraToolTipInfo42.ToolTipText = "Kostenart der Spalte 4"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA43, UltraToolTipInfo42)
        '
        'KA44
        '
        Me.KA44.AutoSize = False
        Me.KA44.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA44.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA44.iBSAutoSelect = False
        Me.KA44.iBSFNr = 0
        Me.KA44.iBSMerkmal01 = Nothing
        Me.KA44.iBSMerkmal02 = Nothing
        Me.KA44.iBSPruefStatus = Nothing
        Me.KA44.iBSSMOD_ok = False
        Me.KA44.Location = New System.Drawing.Point(413, 265)
        Me.KA44.Margin = New System.Windows.Forms.Padding(4)
        Me.KA44.MaxLength = 10
        Me.KA44.Name = "KA44"
        Me.KA44.Size = New System.Drawing.Size(50, 25)
        Me.KA44.TabIndex = 54
        UltraToolTipInfo43.ToolTipText = "Kostenart der Spalte 4"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA44, UltraToolTipInfo43)
        '
        'KA45
        '
        Me.KA45.AutoSize = False
        Me.KA45.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA45.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA45.iBSAutoSelect = False
        Me.KA45.iBSFNr = 0
        Me.KA45.iBSMerkmal01 = Nothing
        Me.KA45.iBSMerkmal02 = Nothing
        Me.KA45.iBSPruefStatus = Nothing
        Me.KA45.iBSSMOD_ok = False
        Me.KA45.Location = New System.Drawing.Point(493, 265)
        Me.KA45.Margin = New System.Windows.Forms.Padding(4)
        Me.KA45.MaxLength = 10
        Me.KA45.Name = "KA45"
        Me.KA45.Size = New System.Drawing.Size(50, 25)
        Me.KA45.TabIndex = 55
        UltraToolTipInfo44.ToolTipText = "Kostenart der Spalte 4"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA45, UltraToolTipInfo44)
        '
        'KA41
        '
        Me.KA41.AutoSize = False
        Me.KA41.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA41.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA41.iBSAutoSelect = False
        Me.KA41.iBSFNr = 0
        Me.KA41.iBSMerkmal01 = Nothing
        Me.KA41.iBSMerkmal02 = Nothing
        Me.KA41.iBSPruefStatus = Nothing
        Me.KA41.iBSSMOD_ok = False
        Me.KA41.Location = New System.Drawing.Point(173, 265)
        Me.KA41.Margin = New System.Windows.Forms.Padding(4)
        Me.KA41.MaxLength = 10
        Me.KA41.Name = "KA41"
        Me.KA41.Size = New System.Drawing.Size(50, 25)
        Me.KA41.TabIndex = 51
        UltraToolTipInfo45.ToolTipText = "Kostenart der Spalte 4"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA41, UltraToolTipInfo45)
        '
        'KA32
        '
        Me.KA32.AutoSize = False
        Me.KA32.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA32.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA32.iBSAutoSelect = False
        Me.KA32.iBSFNr = 0
        Me.KA32.iBSMerkmal01 = Nothing
        Me.KA32.iBSMerkmal02 = Nothing
        Me.KA32.iBSPruefStatus = Nothing
        Me.KA32.iBSSMOD_ok = False
        Me.KA32.Location = New System.Drawing.Point(253, 240)
        Me.KA32.Margin = New System.Windows.Forms.Padding(4)
        Me.KA32.MaxLength = 10
        Me.KA32.Name = "KA32"
        Me.KA32.Size = New System.Drawing.Size(50, 25)
        Me.KA32.TabIndex = 42
        UltraToolTipInfo46.ToolTipText = "Kostenart der Spalte 3"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA32, UltraToolTipInfo46)
        '
        'KA33
        '
        Me.KA33.AutoSize = False
        Me.KA33.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA33.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA33.iBSAutoSelect = False
        Me.KA33.iBSFNr = 0
        Me.KA33.iBSMerkmal01 = Nothing
        Me.KA33.iBSMerkmal02 = Nothing
        Me.KA33.iBSPruefStatus = Nothing
        Me.KA33.iBSSMOD_ok = False
        Me.KA33.Location = New System.Drawing.Point(333, 240)
        Me.KA33.Margin = New System.Windows.Forms.Padding(4)
        Me.KA33.MaxLength = 10
        Me.KA33.Name = "KA33"
        Me.KA33.Size = New System.Drawing.Size(50, 25)
        Me.KA33.TabIndex = 43
        UltraToolTipInfo47.ToolTipText = "Kostenart der Spalte 3"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA33, UltraToolTipInfo47)
        '
        'KA34
        '
        Me.KA34.AutoSize = False
        Me.KA34.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA34.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA34.iBSAutoSelect = False
        Me.KA34.iBSFNr = 0
        Me.KA34.iBSMerkmal01 = Nothing
        Me.KA34.iBSMerkmal02 = Nothing
        Me.KA34.iBSPruefStatus = Nothing
        Me.KA34.iBSSMOD_ok = False
        Me.KA34.Location = New System.Drawing.Point(413, 240)
        Me.KA34.Margin = New System.Windows.Forms.Padding(4)
        Me.KA34.MaxLength = 10
        Me.KA34.Name = "KA34"
        Me.KA34.Size = New System.Drawing.Size(50, 25)
        Me.KA34.TabIndex = 44
        UltraToolTipInfo48.ToolTipText = "Kostenart der Spalte 3"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA34, UltraToolTipInfo48)
        '
        'KA35
        '
        Me.KA35.AutoSize = False
        Me.KA35.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA35.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA35.iBSAutoSelect = False
        Me.KA35.iBSFNr = 0
        Me.KA35.iBSMerkmal01 = Nothing
        Me.KA35.iBSMerkmal02 = Nothing
        Me.KA35.iBSPruefStatus = Nothing
        Me.KA35.iBSSMOD_ok = False
        Me.KA35.Location = New System.Drawing.Point(493, 240)
        Me.KA35.Margin = New System.Windows.Forms.Padding(4)
        Me.KA35.MaxLength = 10
        Me.KA35.Name = "KA35"
        Me.KA35.Size = New System.Drawing.Size(50, 25)
        Me.KA35.TabIndex = 45
        UltraToolTipInfo49.ToolTipText = "Kostenart der Spalte 3"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA35, UltraToolTipInfo49)
        '
        'KA31
        '
        Me.KA31.AutoSize = False
        Me.KA31.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA31.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA31.iBSAutoSelect = False
        Me.KA31.iBSFNr = 0
        Me.KA31.iBSMerkmal01 = Nothing
        Me.KA31.iBSMerkmal02 = Nothing
        Me.KA31.iBSPruefStatus = Nothing
        Me.KA31.iBSSMOD_ok = False
        Me.KA31.Location = New System.Drawing.Point(173, 240)
        Me.KA31.Margin = New System.Windows.Forms.Padding(4)
        Me.KA31.MaxLength = 10
        Me.KA31.Name = "KA31"
        Me.KA31.Size = New System.Drawing.Size(50, 25)
        Me.KA31.TabIndex = 41
        UltraToolTipInfo50.ToolTipText = "Kostenart der Spalte 3"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA31, UltraToolTipInfo50)
        '
        'KA22
        '
        Me.KA22.AutoSize = False
        Me.KA22.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA22.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA22.iBSAutoSelect = False
        Me.KA22.iBSFNr = 0
        Me.KA22.iBSMerkmal01 = Nothing
        Me.KA22.iBSMerkmal02 = Nothing
        Me.KA22.iBSPruefStatus = Nothing
        Me.KA22.iBSSMOD_ok = False
        Me.KA22.Location = New System.Drawing.Point(253, 215)
        Me.KA22.Margin = New System.Windows.Forms.Padding(4)
        Me.KA22.MaxLength = 10
        Me.KA22.Name = "KA22"
        Me.KA22.Size = New System.Drawing.Size(50, 25)
        Me.KA22.TabIndex = 32
        UltraToolTipInfo51.ToolTipText = "Kostenart der Spalte 2"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA22, UltraToolTipInfo51)
        '
        'KA23
        '
        Me.KA23.AutoSize = False
        Me.KA23.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA23.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA23.iBSAutoSelect = False
        Me.KA23.iBSFNr = 0
        Me.KA23.iBSMerkmal01 = Nothing
        Me.KA23.iBSMerkmal02 = Nothing
        Me.KA23.iBSPruefStatus = Nothing
        Me.KA23.iBSSMOD_ok = False
        Me.KA23.Location = New System.Drawing.Point(333, 215)
        Me.KA23.Margin = New System.Windows.Forms.Padding(4)
        Me.KA23.MaxLength = 10
        Me.KA23.Name = "KA23"
        Me.KA23.Size = New System.Drawing.Size(50, 25)
        Me.KA23.TabIndex = 33
        UltraToolTipInfo52.ToolTipText = "Kostenart der Spalte 2"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA23, UltraToolTipInfo52)
        '
        'KA24
        '
        Me.KA24.AutoSize = False
        Me.KA24.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA24.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA24.iBSAutoSelect = False
        Me.KA24.iBSFNr = 0
        Me.KA24.iBSMerkmal01 = Nothing
        Me.KA24.iBSMerkmal02 = Nothing
        Me.KA24.iBSPruefStatus = Nothing
        Me.KA24.iBSSMOD_ok = False
        Me.KA24.Location = New System.Drawing.Point(413, 215)
        Me.KA24.Margin = New System.Windows.Forms.Padding(4)
        Me.KA24.MaxLength = 10
        Me.KA24.Name = "KA24"
        Me.KA24.Size = New System.Drawing.Size(50, 25)
        Me.KA24.TabIndex = 34
        UltraToolTipInfo53.ToolTipText = "Kostenart der Spalte 2"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA24, UltraToolTipInfo53)
        '
        'KA25
        '
        Me.KA25.AutoSize = False
        Me.KA25.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA25.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA25.iBSAutoSelect = False
        Me.KA25.iBSFNr = 0
        Me.KA25.iBSMerkmal01 = Nothing
        Me.KA25.iBSMerkmal02 = Nothing
        Me.KA25.iBSPruefStatus = Nothing
        Me.KA25.iBSSMOD_ok = False
        Me.KA25.Location = New System.Drawing.Point(493, 215)
        Me.KA25.Margin = New System.Windows.Forms.Padding(4)
        Me.KA25.MaxLength = 10
        Me.KA25.Name = "KA25"
        Me.KA25.Size = New System.Drawing.Size(50, 25)
        Me.KA25.TabIndex = 35
        UltraToolTipInfo54.ToolTipText = "Kostenart der Spalte 2"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA25, UltraToolTipInfo54)
        '
        'KA21
        '
        Me.KA21.AutoSize = False
        Me.KA21.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA21.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA21.iBSAutoSelect = False
        Me.KA21.iBSFNr = 0
        Me.KA21.iBSMerkmal01 = Nothing
        Me.KA21.iBSMerkmal02 = Nothing
        Me.KA21.iBSPruefStatus = Nothing
        Me.KA21.iBSSMOD_ok = False
        Me.KA21.Location = New System.Drawing.Point(173, 215)
        Me.KA21.Margin = New System.Windows.Forms.Padding(4)
        Me.KA21.MaxLength = 10
        Me.KA21.Name = "KA21"
        Me.KA21.Size = New System.Drawing.Size(50, 25)
        Me.KA21.TabIndex = 31
        UltraToolTipInfo55.ToolTipText = "Kostenart der Spalte 2"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA21, UltraToolTipInfo55)
        '
        'KA12
        '
        Me.KA12.AutoSize = False
        Me.KA12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA12.iBSAutoSelect = False
        Me.KA12.iBSFNr = 0
        Me.KA12.iBSMerkmal01 = Nothing
        Me.KA12.iBSMerkmal02 = Nothing
        Me.KA12.iBSPruefStatus = Nothing
        Me.KA12.iBSSMOD_ok = False
        Me.KA12.Location = New System.Drawing.Point(253, 190)
        Me.KA12.Margin = New System.Windows.Forms.Padding(4)
        Me.KA12.MaxLength = 10
        Me.KA12.Name = "KA12"
        Me.KA12.Size = New System.Drawing.Size(50, 25)
        Me.KA12.TabIndex = 22
        UltraToolTipInfo56.ToolTipText = "Kostenart der Spalte 1"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA12, UltraToolTipInfo56)
        '
        'KA13
        '
        Me.KA13.AutoSize = False
        Me.KA13.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA13.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA13.iBSAutoSelect = False
        Me.KA13.iBSFNr = 0
        Me.KA13.iBSMerkmal01 = Nothing
        Me.KA13.iBSMerkmal02 = Nothing
        Me.KA13.iBSPruefStatus = Nothing
        Me.KA13.iBSSMOD_ok = False
        Me.KA13.Location = New System.Drawing.Point(333, 190)
        Me.KA13.Margin = New System.Windows.Forms.Padding(4)
        Me.KA13.MaxLength = 10
        Me.KA13.Name = "KA13"
        Me.KA13.Size = New System.Drawing.Size(50, 25)
        Me.KA13.TabIndex = 23
        UltraToolTipInfo57.ToolTipText = "Kostenart der Spalte 1"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA13, UltraToolTipInfo57)
        '
        'KA14
        '
        Me.KA14.AutoSize = False
        Me.KA14.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA14.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA14.iBSAutoSelect = False
        Me.KA14.iBSFNr = 0
        Me.KA14.iBSMerkmal01 = Nothing
        Me.KA14.iBSMerkmal02 = Nothing
        Me.KA14.iBSPruefStatus = Nothing
        Me.KA14.iBSSMOD_ok = False
        Me.KA14.Location = New System.Drawing.Point(413, 190)
        Me.KA14.Margin = New System.Windows.Forms.Padding(4)
        Me.KA14.MaxLength = 10
        Me.KA14.Name = "KA14"
        Me.KA14.Size = New System.Drawing.Size(50, 25)
        Me.KA14.TabIndex = 24
        UltraToolTipInfo58.ToolTipText = "Kostenart der Spalte 1"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA14, UltraToolTipInfo58)
        '
        'KA15
        '
        Me.KA15.AutoSize = False
        Me.KA15.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.KA15.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KA15.iBSAutoSelect = False
        Me.KA15.iBSFNr = 0
        Me.KA15.iBSMerkmal01 = Nothing
        Me.KA15.iBSMerkmal02 = Nothing
        Me.KA15.iBSPruefStatus = Nothing
        Me.KA15.iBSSMOD_ok = False
        Me.KA15.Location = New System.Drawing.Point(493, 190)
        Me.KA15.Margin = New System.Windows.Forms.Padding(4)
        Me.KA15.MaxLength = 10
        Me.KA15.Name = "KA15"
        Me.KA15.Size = New System.Drawing.Size(50, 25)
        Me.KA15.TabIndex = 25
        UltraToolTipInfo59.ToolTipText = "Kostenart der Spalte 1"
        Me.UTOOLTIP.SetUltraToolTip(Me.KA15, UltraToolTipInfo59)
        '
        'CB_UKA
        '
        Me.CB_UKA.iBSMerkmal01 = Nothing
        Me.CB_UKA.iBSMerkmal02 = Nothing
        Me.CB_UKA.Location = New System.Drawing.Point(3, 521)
        Me.CB_UKA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_UKA.Name = "CB_UKA"
        Me.CB_UKA.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_UKA.Size = New System.Drawing.Size(220, 25)
        Me.CB_UKA.TabIndex = 200
        Me.CB_UKA.Text = "Unterkostenarten verdichten"
        Me.CB_UKA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        UltraToolTipInfo60.ToolTipText = "Aktiviert: Die Unterkostenarten werden zu den Hauptkostenarten verdichtet."
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_UKA, UltraToolTipInfo60)
        Me.CB_UKA.UseVisualStyleBackColor = True
        '
        'PAANZ
        '
        Me.PAANZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.PAANZ.DisplayLayout.Appearance = Appearance1
        Me.PAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.PAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.PAANZ.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.PAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.PAANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.PAANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.PAANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PAANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.PAANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.PAANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.PAANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.PAANZ.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.PAANZ.DisplayLayout.Override.CellAppearance = Appearance8
        Me.PAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.PAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.PAANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.PAANZ.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.PAANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.PAANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.PAANZ.DisplayLayout.Override.RowAppearance = Appearance11
        Me.PAANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PAANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.PAANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.PAANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.PAANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.PAANZ.iBSHilfe_Einsprung = Nothing
        Me.PAANZ.iBSMerkmal01 = Nothing
        Me.PAANZ.iBSMerkmal02 = Nothing
        Me.PAANZ.Location = New System.Drawing.Point(571, 406)
        Me.PAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.PAANZ.Name = "PAANZ"
        Me.PAANZ.Size = New System.Drawing.Size(405, 100)
        Me.PAANZ.TabIndex = 900
        Me.PAANZ.TabStop = False
        '
        'KAANZ
        '
        Me.KAANZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.KAANZ.DisplayLayout.Appearance = Appearance13
        Me.KAANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.KAANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.KAANZ.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.KAANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.KAANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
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
        Me.KAANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.KAANZ.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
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
        Me.KAANZ.Location = New System.Drawing.Point(573, 190)
        Me.KAANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.KAANZ.Name = "KAANZ"
        Me.KAANZ.Size = New System.Drawing.Size(405, 197)
        Me.KAANZ.TabIndex = 899
        Me.KAANZ.TabStop = False
        '
        'IBSLabel15
        '
        Me.IBSLabel15.iBSMerkmal01 = Nothing
        Me.IBSLabel15.iBSMerkmal02 = Nothing
        Me.IBSLabel15.Location = New System.Drawing.Point(3, 431)
        Me.IBSLabel15.Name = "IBSLabel15"
        Me.IBSLabel15.Size = New System.Drawing.Size(170, 25)
        Me.IBSLabel15.TabIndex = 898
        Me.IBSLabel15.Text = "Alternativpositionsarten"
        Me.IBSLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel14
        '
        Me.IBSLabel14.iBSMerkmal01 = Nothing
        Me.IBSLabel14.iBSMerkmal02 = Nothing
        Me.IBSLabel14.Location = New System.Drawing.Point(3, 456)
        Me.IBSLabel14.Name = "IBSLabel14"
        Me.IBSLabel14.Size = New System.Drawing.Size(170, 25)
        Me.IBSLabel14.TabIndex = 897
        Me.IBSLabel14.Text = "Nachtragspositionsarten"
        Me.IBSLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel12
        '
        Me.IBSLabel12.iBSMerkmal01 = Nothing
        Me.IBSLabel12.iBSMerkmal02 = Nothing
        Me.IBSLabel12.Location = New System.Drawing.Point(3, 481)
        Me.IBSLabel12.Name = "IBSLabel12"
        Me.IBSLabel12.Size = New System.Drawing.Size(170, 25)
        Me.IBSLabel12.TabIndex = 896
        Me.IBSLabel12.Text = "Entfallende Pos.-arten"
        Me.IBSLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BPA1
        '
        Me.BPA1.AutoSize = False
        Me.BPA1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.BPA1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BPA1.iBSAutoSelect = False
        Me.BPA1.iBSFNr = 0
        Me.BPA1.iBSMerkmal01 = Nothing
        Me.BPA1.iBSMerkmal02 = Nothing
        Me.BPA1.iBSPruefStatus = Nothing
        Me.BPA1.iBSSMOD_ok = False
        Me.BPA1.Location = New System.Drawing.Point(173, 406)
        Me.BPA1.Margin = New System.Windows.Forms.Padding(4)
        Me.BPA1.MaxLength = 3
        Me.BPA1.Name = "BPA1"
        Me.BPA1.Size = New System.Drawing.Size(50, 25)
        Me.BPA1.TabIndex = 101
        UltraToolTipInfo61.ToolTipText = "Bedarfspositionsart."
        Me.UTOOLTIP.SetUltraToolTip(Me.BPA1, UltraToolTipInfo61)
        '
        'IBSLabel11
        '
        Me.IBSLabel11.iBSMerkmal01 = Nothing
        Me.IBSLabel11.iBSMerkmal02 = Nothing
        Me.IBSLabel11.Location = New System.Drawing.Point(3, 406)
        Me.IBSLabel11.Name = "IBSLabel11"
        Me.IBSLabel11.Size = New System.Drawing.Size(170, 25)
        Me.IBSLabel11.TabIndex = 894
        Me.IBSLabel11.Text = "Bedarfspositionsarten"
        Me.IBSLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(3, 215)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(170, 25)
        Me.IBSLabel8.TabIndex = 893
        Me.IBSLabel8.Text = "Kostenarten Spalte 2"
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel7
        '
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(3, 240)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(170, 25)
        Me.IBSLabel7.TabIndex = 892
        Me.IBSLabel7.Text = "Kostenarten Spalte 3"
        Me.IBSLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(3, 265)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(170, 25)
        Me.IBSLabel6.TabIndex = 891
        Me.IBSLabel6.Text = "Kostenarten Spalte 4"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(3, 290)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(170, 25)
        Me.IBSLabel5.TabIndex = 890
        Me.IBSLabel5.Text = "Kostenarten Spalte 5"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(3, 315)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(170, 25)
        Me.IBSLabel4.TabIndex = 889
        Me.IBSLabel4.Text = "Kostenarten Spalte 6"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(3, 340)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(170, 25)
        Me.IBSLabel3.TabIndex = 888
        Me.IBSLabel3.Text = "Kostenarten Spalte 7"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(3, 365)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(170, 25)
        Me.IBSLabel2.TabIndex = 887
        Me.IBSLabel2.Text = "Kostenarten Spalte 8"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DNAME
        '
        Me.DNAME.AutoSize = False
        Me.DNAME.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DNAME.iBSAutoSelect = False
        Me.DNAME.iBSFNr = 0
        Me.DNAME.iBSMerkmal01 = Nothing
        Me.DNAME.iBSMerkmal02 = Nothing
        Me.DNAME.iBSPruefStatus = Nothing
        Me.DNAME.iBSSMOD_ok = False
        Me.DNAME.Location = New System.Drawing.Point(655, 521)
        Me.DNAME.Margin = New System.Windows.Forms.Padding(4)
        Me.DNAME.MaxLength = 255
        Me.DNAME.Name = "DNAME"
        Me.DNAME.Size = New System.Drawing.Size(295, 25)
        Me.DNAME.TabIndex = 201
        '
        'B_DNAME
        '
        Me.B_DNAME.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_DNAME.Image = CType(resources.GetObject("B_DNAME.Image"), System.Drawing.Image)
        Me.B_DNAME.Location = New System.Drawing.Point(952, 521)
        Me.B_DNAME.Name = "B_DNAME"
        Me.B_DNAME.Size = New System.Drawing.Size(27, 25)
        Me.B_DNAME.TabIndex = 885
        Me.B_DNAME.TabStop = False
        UltraToolTipInfo62.ToolTipText = "Pfadname des Excelmakros"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_DNAME, UltraToolTipInfo62)
        Me.B_DNAME.UseVisualStyleBackColor = True
        '
        'CB_IST_SFA
        '
        Me.CB_IST_SFA.iBSMerkmal01 = Nothing
        Me.CB_IST_SFA.iBSMerkmal02 = Nothing
        Me.CB_IST_SFA.Location = New System.Drawing.Point(374, 150)
        Me.CB_IST_SFA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_IST_SFA.Name = "CB_IST_SFA"
        Me.CB_IST_SFA.Size = New System.Drawing.Size(169, 25)
        Me.CB_IST_SFA.TabIndex = 17
        Me.CB_IST_SFA.Text = "Schnellfaktura"
        UltraToolTipInfo63.ToolTipText = "Aktiviert: Als Istmenge wird die Menge der Schnellfaktura genommen."
        UltraToolTipInfo63.ToolTipTitle = "Adresse"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_IST_SFA, UltraToolTipInfo63)
        Me.CB_IST_SFA.UseVisualStyleBackColor = True
        '
        'CB_IST_MAS
        '
        Me.CB_IST_MAS.iBSMerkmal01 = Nothing
        Me.CB_IST_MAS.iBSMerkmal02 = Nothing
        Me.CB_IST_MAS.Location = New System.Drawing.Point(374, 125)
        Me.CB_IST_MAS.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_IST_MAS.Name = "CB_IST_MAS"
        Me.CB_IST_MAS.Size = New System.Drawing.Size(169, 25)
        Me.CB_IST_MAS.TabIndex = 16
        Me.CB_IST_MAS.Text = "Mengenermittlung"
        UltraToolTipInfo64.ToolTipText = "Aktiviert: Als Istmenge wird die Menge der Mengenermittlung genommen."
        UltraToolTipInfo64.ToolTipTitle = "Adresse"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_IST_MAS, UltraToolTipInfo64)
        Me.CB_IST_MAS.UseVisualStyleBackColor = True
        '
        'CB_SOLL_VA
        '
        Me.CB_SOLL_VA.iBSMerkmal01 = Nothing
        Me.CB_SOLL_VA.iBSMerkmal02 = Nothing
        Me.CB_SOLL_VA.Location = New System.Drawing.Point(141, 150)
        Me.CB_SOLL_VA.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_SOLL_VA.Name = "CB_SOLL_VA"
        Me.CB_SOLL_VA.Size = New System.Drawing.Size(100, 25)
        Me.CB_SOLL_VA.TabIndex = 15
        Me.CB_SOLL_VA.Text = "VA Menge"
        UltraToolTipInfo65.ToolTipText = "Aktiviert: Als Sollmenge wird die VA Menge der Positionen genommen."
        UltraToolTipInfo65.ToolTipTitle = "Adresse"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SOLL_VA, UltraToolTipInfo65)
        Me.CB_SOLL_VA.UseVisualStyleBackColor = True
        '
        'CB_SOLL_LV
        '
        Me.CB_SOLL_LV.iBSMerkmal01 = Nothing
        Me.CB_SOLL_LV.iBSMerkmal02 = Nothing
        Me.CB_SOLL_LV.Location = New System.Drawing.Point(141, 125)
        Me.CB_SOLL_LV.Margin = New System.Windows.Forms.Padding(4)
        Me.CB_SOLL_LV.Name = "CB_SOLL_LV"
        Me.CB_SOLL_LV.Size = New System.Drawing.Size(100, 25)
        Me.CB_SOLL_LV.TabIndex = 14
        Me.CB_SOLL_LV.Text = "LV Menge"
        UltraToolTipInfo66.ToolTipText = "Aktiviert: Als Sollmenge wird die LV Menge der Positionen genommen."
        UltraToolTipInfo66.ToolTipTitle = "Adresse"
        Me.UTOOLTIP.SetUltraToolTip(Me.CB_SOLL_LV, UltraToolTipInfo66)
        Me.CB_SOLL_LV.UseVisualStyleBackColor = True
        '
        'LB_Ist
        '
        Me.LB_Ist.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Ist.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB_Ist.iBSMerkmal01 = Nothing
        Me.LB_Ist.iBSMerkmal02 = Nothing
        Me.LB_Ist.Location = New System.Drawing.Point(260, 130)
        Me.LB_Ist.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Ist.Name = "LB_Ist"
        Me.LB_Ist.Size = New System.Drawing.Size(111, 38)
        Me.LB_Ist.TabIndex = 884
        Me.LB_Ist.Text = "Mengenherkunft der Istmengen:"
        '
        'LB_Soll
        '
        Me.LB_Soll.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Soll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB_Soll.iBSMerkmal01 = Nothing
        Me.LB_Soll.iBSMerkmal02 = Nothing
        Me.LB_Soll.Location = New System.Drawing.Point(4, 130)
        Me.LB_Soll.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LB_Soll.Name = "LB_Soll"
        Me.LB_Soll.Size = New System.Drawing.Size(111, 38)
        Me.LB_Soll.TabIndex = 883
        Me.LB_Soll.Text = "Mengenherkunft der Sollmengen:"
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
        Me.IND_VON.Location = New System.Drawing.Point(441, 58)
        Me.IND_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.IND_VON.MaxLength = 3
        Me.IND_VON.Name = "IND_VON"
        Me.IND_VON.Size = New System.Drawing.Size(40, 25)
        Me.IND_VON.TabIndex = 6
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
        Me.IND_BIS.Location = New System.Drawing.Point(441, 83)
        Me.IND_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.IND_BIS.MaxLength = 3
        Me.IND_BIS.Name = "IND_BIS"
        Me.IND_BIS.Size = New System.Drawing.Size(40, 25)
        Me.IND_BIS.TabIndex = 13
        '
        'IBSuGroupBox7
        '
        Me.IBSuGroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox7.Controls.Add(Me.IBSuGroupBox8)
        Me.IBSuGroupBox7.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox7.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox7.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox7.Location = New System.Drawing.Point(7, 396)
        Me.IBSuGroupBox7.Name = "IBSuGroupBox7"
        Me.IBSuGroupBox7.Size = New System.Drawing.Size(965, 2)
        Me.IBSuGroupBox7.TabIndex = 496
        '
        'IBSuGroupBox8
        '
        Me.IBSuGroupBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox8.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox8.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox8.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox8.Location = New System.Drawing.Point(0, 45)
        Me.IBSuGroupBox8.Name = "IBSuGroupBox8"
        Me.IBSuGroupBox8.Size = New System.Drawing.Size(965, 2)
        Me.IBSuGroupBox8.TabIndex = 373
        '
        'IBSuGroupBox5
        '
        Me.IBSuGroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox5.Controls.Add(Me.IBSuGroupBox6)
        Me.IBSuGroupBox5.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox5.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox5.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox5.Location = New System.Drawing.Point(7, 181)
        Me.IBSuGroupBox5.Name = "IBSuGroupBox5"
        Me.IBSuGroupBox5.Size = New System.Drawing.Size(965, 2)
        Me.IBSuGroupBox5.TabIndex = 490
        '
        'IBSuGroupBox6
        '
        Me.IBSuGroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox6.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox6.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox6.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox6.Location = New System.Drawing.Point(0, 45)
        Me.IBSuGroupBox6.Name = "IBSuGroupBox6"
        Me.IBSuGroupBox6.Size = New System.Drawing.Size(965, 2)
        Me.IBSuGroupBox6.TabIndex = 373
        '
        'B_BIS
        '
        Me.B_BIS.Image = My.Resources.Resources.back_16
        Me.B_BIS.Location = New System.Drawing.Point(481, 83)
        Me.B_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.B_BIS.Name = "B_BIS"
        Me.B_BIS.Size = New System.Drawing.Size(62, 25)
        Me.B_BIS.TabIndex = 482
        Me.B_BIS.TabStop = False
        UltraToolTipInfo67.ToolTipText = "Übernahme der aktuellen Positionsnummer"
        UltraToolTipInfo67.ToolTipTitle = "OZ"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_BIS, UltraToolTipInfo67)
        Me.B_BIS.UseVisualStyleBackColor = True
        '
        'B_VON
        '
        Me.B_VON.Image = My.Resources.Resources.back_16
        Me.B_VON.Location = New System.Drawing.Point(481, 58)
        Me.B_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.B_VON.Name = "B_VON"
        Me.B_VON.Size = New System.Drawing.Size(62, 25)
        Me.B_VON.TabIndex = 481
        Me.B_VON.TabStop = False
        UltraToolTipInfo68.ToolTipText = "Übernahme der aktuellen Positionsnummer"
        UltraToolTipInfo68.ToolTipTitle = "OZ"
        Me.UTOOLTIP.SetUltraToolTip(Me.B_VON, UltraToolTipInfo68)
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
        Me.POS_BIS.Location = New System.Drawing.Point(341, 83)
        Me.POS_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_BIS.MaxLength = 8
        Me.POS_BIS.Name = "POS_BIS"
        Me.POS_BIS.Size = New System.Drawing.Size(100, 25)
        Me.POS_BIS.TabIndex = 12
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
        Me.ST1_BIS.Location = New System.Drawing.Point(301, 83)
        Me.ST1_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_BIS.MaxLength = 3
        Me.ST1_BIS.Name = "ST1_BIS"
        Me.ST1_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST1_BIS.TabIndex = 11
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
        Me.ST2_BIS.Location = New System.Drawing.Point(261, 83)
        Me.ST2_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_BIS.MaxLength = 3
        Me.ST2_BIS.Name = "ST2_BIS"
        Me.ST2_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST2_BIS.TabIndex = 10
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
        Me.ST3_BIS.Location = New System.Drawing.Point(221, 83)
        Me.ST3_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_BIS.MaxLength = 3
        Me.ST3_BIS.Name = "ST3_BIS"
        Me.ST3_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST3_BIS.TabIndex = 9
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
        Me.ST4_BIS.Location = New System.Drawing.Point(181, 83)
        Me.ST4_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_BIS.MaxLength = 3
        Me.ST4_BIS.Name = "ST4_BIS"
        Me.ST4_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST4_BIS.TabIndex = 8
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
        Me.ST5_BIS.Location = New System.Drawing.Point(141, 83)
        Me.ST5_BIS.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_BIS.MaxLength = 3
        Me.ST5_BIS.Name = "ST5_BIS"
        Me.ST5_BIS.Size = New System.Drawing.Size(40, 25)
        Me.ST5_BIS.TabIndex = 7
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(4, 83)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(113, 25)
        Me.IBSLabel1.TabIndex = 480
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
        Me.POS_VON.Location = New System.Drawing.Point(341, 58)
        Me.POS_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.POS_VON.MaxLength = 8
        Me.POS_VON.Name = "POS_VON"
        Me.POS_VON.Size = New System.Drawing.Size(100, 25)
        Me.POS_VON.TabIndex = 5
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
        Me.ST1_VON.Location = New System.Drawing.Point(301, 58)
        Me.ST1_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST1_VON.MaxLength = 3
        Me.ST1_VON.Name = "ST1_VON"
        Me.ST1_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST1_VON.TabIndex = 4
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
        Me.ST2_VON.Location = New System.Drawing.Point(261, 58)
        Me.ST2_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST2_VON.MaxLength = 3
        Me.ST2_VON.Name = "ST2_VON"
        Me.ST2_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST2_VON.TabIndex = 3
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
        Me.ST3_VON.Location = New System.Drawing.Point(221, 58)
        Me.ST3_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST3_VON.MaxLength = 3
        Me.ST3_VON.Name = "ST3_VON"
        Me.ST3_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST3_VON.TabIndex = 2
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
        Me.ST4_VON.Location = New System.Drawing.Point(181, 58)
        Me.ST4_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST4_VON.MaxLength = 3
        Me.ST4_VON.Name = "ST4_VON"
        Me.ST4_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST4_VON.TabIndex = 1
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
        Me.ST5_VON.Location = New System.Drawing.Point(141, 58)
        Me.ST5_VON.Margin = New System.Windows.Forms.Padding(4)
        Me.ST5_VON.MaxLength = 3
        Me.ST5_VON.Name = "ST5_VON"
        Me.ST5_VON.Size = New System.Drawing.Size(40, 25)
        Me.ST5_VON.TabIndex = 0
        '
        'OZ_Label
        '
        Me.OZ_Label.iBSMerkmal01 = Nothing
        Me.OZ_Label.iBSMerkmal02 = Nothing
        Me.OZ_Label.Location = New System.Drawing.Point(4, 58)
        Me.OZ_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.OZ_Label.Name = "OZ_Label"
        Me.OZ_Label.Size = New System.Drawing.Size(107, 25)
        Me.OZ_Label.TabIndex = 479
        Me.OZ_Label.Text = "Position Von"
        Me.OZ_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OZANZ
        '
        Me.OZANZ.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Appearance29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OZANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.SystemColors.Highlight
        Appearance30.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.OZANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance30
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
        Me.OZANZ.Location = New System.Drawing.Point(572, 58)
        Me.OZANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.OZANZ.Name = "OZANZ"
        Me.OZANZ.Size = New System.Drawing.Size(405, 114)
        Me.OZANZ.TabIndex = 466
        Me.OZANZ.TabStop = False
        '
        'IBSuGroupBox2
        '
        Me.IBSuGroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox2.Controls.Add(Me.IBSuGroupBox4)
        Me.IBSuGroupBox2.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox2.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox2.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox2.Location = New System.Drawing.Point(6, 115)
        Me.IBSuGroupBox2.Name = "IBSuGroupBox2"
        Me.IBSuGroupBox2.Size = New System.Drawing.Size(551, 2)
        Me.IBSuGroupBox2.TabIndex = 372
        '
        'IBSuGroupBox4
        '
        Me.IBSuGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox4.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox4.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox4.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox4.Location = New System.Drawing.Point(0, 45)
        Me.IBSuGroupBox4.Name = "IBSuGroupBox4"
        Me.IBSuGroupBox4.Size = New System.Drawing.Size(551, 2)
        Me.IBSuGroupBox4.TabIndex = 373
        '
        'IBSuGroupBox1
        '
        Me.IBSuGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSuGroupBox1.iBSHilfe_Einsprung = Nothing
        Me.IBSuGroupBox1.iBSMerkmal01 = Nothing
        Me.IBSuGroupBox1.iBSMerkmal02 = Nothing
        Me.IBSuGroupBox1.Location = New System.Drawing.Point(7, 512)
        Me.IBSuGroupBox1.Name = "IBSuGroupBox1"
        Me.IBSuGroupBox1.Size = New System.Drawing.Size(965, 2)
        Me.IBSuGroupBox1.TabIndex = 372
        '
        'IBSLabel13
        '
        Me.IBSLabel13.iBSMerkmal01 = Nothing
        Me.IBSLabel13.iBSMerkmal02 = Nothing
        Me.IBSLabel13.Location = New System.Drawing.Point(3, 190)
        Me.IBSLabel13.Name = "IBSLabel13"
        Me.IBSLabel13.Size = New System.Drawing.Size(170, 25)
        Me.IBSLabel13.TabIndex = 373
        Me.IBSLabel13.Text = "Kostenarten Spalte 1"
        Me.IBSLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ibs_Label1
        '
        Me.ibs_Label1.iBSMerkmal01 = Nothing
        Me.ibs_Label1.iBSMerkmal02 = Nothing
        Me.ibs_Label1.Location = New System.Drawing.Point(571, 521)
        Me.ibs_Label1.Name = "ibs_Label1"
        Me.ibs_Label1.Size = New System.Drawing.Size(84, 25)
        Me.ibs_Label1.TabIndex = 25
        Me.ibs_Label1.Text = "Excelmakro"
        Me.ibs_Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.Location = New System.Drawing.Point(571, 580)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(405, 25)
        Me.F8.TabIndex = 210
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo69.ToolTipText = "Starten des Ausdruckes [Abbruch mit F7!]"
        UltraToolTipInfo69.ToolTipTitle = "Druckstart"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo69)
        Me.F8.UseVisualStyleBackColor = True
        '
        'UTOOLTIP
        '
        Me.UTOOLTIP.ContainingControl = Me
        '
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_FUNKTIONEN, Me.tsm_OPTIONEN, Me.ToolStripMenuItem2})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Size = New System.Drawing.Size(992, 28)
        Me.mnuPGM.TabIndex = 264
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsm_FUNKTIONEN
        '
        Me.tsm_FUNKTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator14, Me.tsm_NORM, Me.ToolStripSeparator50, Me.tsm_ENDE, Me.ToolStripSeparator30})
        Me.tsm_FUNKTIONEN.Name = "tsm_FUNKTIONEN"
        Me.tsm_FUNKTIONEN.Size = New System.Drawing.Size(93, 24)
        Me.tsm_FUNKTIONEN.Text = "Funktionen"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(239, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator50
        '
        Me.ToolStripSeparator50.Name = "ToolStripSeparator50"
        Me.ToolStripSeparator50.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_ENDE
        '
        Me.tsm_ENDE.Image = CType(resources.GetObject("tsm_ENDE.Image"), System.Drawing.Image)
        Me.tsm_ENDE.Name = "tsm_ENDE"
        Me.tsm_ENDE.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.tsm_ENDE.Size = New System.Drawing.Size(239, 24)
        Me.tsm_ENDE.Text = "&Beenden (ESC)"
        Me.tsm_ENDE.ToolTipText = "Programmende"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator24, Me.tsm_SCHRIST, Me.ToolStripSeparator9})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_SCHRIST
        '
        Me.tsm_SCHRIST.CheckOnClick = True
        Me.tsm_SCHRIST.Name = "tsm_SCHRIST"
        Me.tsm_SCHRIST.Size = New System.Drawing.Size(204, 24)
        Me.tsm_SCHRIST.Text = "Starke Schriftstärke"
        Me.tsm_SCHRIST.ToolTipText = "Aktiviert: Alle Schriften werden in 'fett' dargestellt."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(201, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator4, Me.tsm_FAVI})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(28, 24)
        Me.ToolStripMenuItem2.Text = "?"
        Me.ToolStripMenuItem2.ToolTipText = "Unterstützung für dieses Programm"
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
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsb_KAL113, Me.ToolStripSeparator25, Me.tsb_CALC, Me.tsb_EDITOR, Me.tsbHardCopy, Me.tsb_QUICKY, Me.ToolStripSeparator5, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(992, 25)
        Me.toolstripPGM.TabIndex = 265
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsb_KAL113
        '
        Me.tsb_KAL113.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_KAL113.Image = CType(resources.GetObject("tsb_KAL113.Image"), System.Drawing.Image)
        Me.tsb_KAL113.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_KAL113.Name = "tsb_KAL113"
        Me.tsb_KAL113.Size = New System.Drawing.Size(23, 22)
        Me.tsb_KAL113.Text = "Positionsliste"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(6, 25)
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
        'tsb_EDITOR
        '
        Me.tsb_EDITOR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsb_EDITOR.Image = My.Resources.Resources.edit_16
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
        Me.tsb_QUICKY.Image = My.Resources.Resources.open_24
        Me.tsb_QUICKY.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_QUICKY.Name = "tsb_QUICKY"
        Me.tsb_QUICKY.Size = New System.Drawing.Size(23, 22)
        Me.tsb_QUICKY.ToolTipText = "Programmfavoriten aufrufen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(32, 19)
        '
        'OFD
        '
        Me.OFD.FileName = "OpenFileDialog1"
        '
        'F7
        '
        Me.F7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F7.Location = New System.Drawing.Point(438, 580)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(120, 25)
        Me.F7.TabIndex = 212
        Me.F7.Text = "F7: Ende"
        '
        'UPB
        '
        Me.UPB.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UPB.Location = New System.Drawing.Point(3, 580)
        Me.UPB.Name = "UPB"
        Me.UPB.Size = New System.Drawing.Size(128, 25)
        Me.UPB.TabIndex = 419
        Me.UPB.Text = "[Formatted]"
        '
        'KAL374K
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(992, 653)
        Me.Controls.Add(Me.UPB)
        Me.Controls.Add(Me.F7)
        Me.Controls.Add(Me.toolstripPGM)
        Me.Controls.Add(Me.mnuPGM)
        Me.Controls.Add(Me.F8)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.START_GE)
        Me.iBSExakteBreite = 100.0R
        Me.iBSRelease = "01.01"
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KAL374K"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KAL374K - Kapellmannliste"
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.UPB, 0)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.EPA2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPA3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPA4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPA5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EPA1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NPA2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NPA3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NPA4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NPA5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NPA1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.APA2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.APA3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.APA4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.APA5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.APA1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BPA2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BPA3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BPA4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BPA5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA82, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA83, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA84, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA85, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA81, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA72, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA73, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA74, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA75, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA71, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA62, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA63, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA64, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA65, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA61, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA52, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA53, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA54, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA55, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA51, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KA15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KAANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BPA1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DNAME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IND_VON, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IND_BIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox7.ResumeLayout(False)
        CType(Me.IBSuGroupBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox5.ResumeLayout(False)
        CType(Me.IBSuGroupBox6, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.OZANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IBSuGroupBox2.ResumeLayout(False)
        CType(Me.IBSuGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IBSuGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
