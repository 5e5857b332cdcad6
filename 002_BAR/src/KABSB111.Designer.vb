Partial Friend Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KABSB111))
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Speichern der eingegebenen Daten", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abzugs- oder Zuschlagsart", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abzugs- oder Zuschlagsart", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abzugs- oder Zuschlagsart", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abzugs- oder Zuschlagsart", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abzugs- oder Zuschlagsart", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abzugs- oder Zuschlagsart", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abzugs- oder Zuschlagsart", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abzugs- oder Zuschlagsart", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abzugs- oder Zuschlagsart", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Abzugs- oder Zuschlagsart", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden die weiteren Nachlässe von dieser Zwischensumme ermittelt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden die weiteren Nachlässe von dieser Zwischensumme ermittelt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden die weiteren Nachlässe von dieser Zwischensumme ermittelt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden die weiteren Nachlässe von dieser Zwischensumme ermittelt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden die weiteren Nachlässe von dieser Zwischensumme ermittelt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden die weiteren Nachlässe von dieser Zwischensumme ermittelt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden die weiteren Nachlässe von dieser Zwischensumme ermittelt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden die weiteren Nachlässe von dieser Zwischensumme ermittelt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo58 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo59 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden die weiteren Nachlässe von dieser Zwischensumme ermittelt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo61 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo62 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo63 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung berücksichtigt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo64 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo65 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden die weiteren Nachlässe von dieser Zwischensumme ermittelt", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo66 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo67 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Abzug Brutto!", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo68 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Abzug Brutto!", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo69 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo70 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.toolstripPGM = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_CALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbHardCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsb_NORM = New System.Windows.Forms.ToolStripButton()
        Me.mnuPGM = New System.Windows.Forms.MenuStrip()
        Me.tsmFunktion = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_NORM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_ENDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_OPTIONEN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_SCHRIST = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_TT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_HILFE = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsm_INFO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsm_FAVI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiLoeschen = New System.Windows.Forms.ToolStripMenuItem()
        Me.EP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tipFTaste = New System.Windows.Forms.ToolTip(Me.components)
        Me.NL_BEZ03 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel2 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel3 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.KUBEZ1_Label = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel4 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel5 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel6 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel8 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.IBSLabel9 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.F8 = New CYLARIA.ENTW.iBS.iBSButton()
        Me.AA_01 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.AA_02 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.AA_03 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.AA_04 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.AA_05 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.AA_06 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.AA_07 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.AA_08 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.AA_09 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.AA_10 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.NL_PRO01 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.NL_ZWI01 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.MW01 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_FRE01 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_FAN01 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_PRO02 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.NL_FAN02 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_FRE02 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.MW02 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_ZWI02 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_FAN03 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_FRE03 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.MW03 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_ZWI03 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_PRO03 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.NL_FAN04 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_FRE04 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.MW04 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_ZWI04 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_PRO04 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.NL_FAN05 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_FRE05 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.MW05 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_ZWI05 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_PRO05 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.NL_FAN06 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_FRE06 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.MW06 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_ZWI06 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_PRO06 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.NL_FAN07 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_FRE07 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.MW07 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_ZWI07 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_PRO07 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.NL_FAN08 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_FRE08 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.MW08 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_ZWI08 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_PRO08 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.NL_FAN09 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_FRE09 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.MW09 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_ZWI09 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_PRO09 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.NL_FAN10 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_FRE10 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.MW10 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_ZWI10 = New CYLARIA.ENTW.iBS.iBSCheckBox()
        Me.NL_PRO10 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.NL_BEZ01 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NL_BEZ04 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NL_BEZ05 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NL_BEZ06 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NL_BEZ07 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NL_BEZ08 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NL_BEZ09 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.NL_BEZ10 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SPLITTER_VER = New System.Windows.Forms.SplitContainer()
        Me.ABANZ = New CYLARIA.ENTW.iBS.iBSuGrid()
        Me.NL_AB02 = New CYLARIA.ENTW.iBS.iBSuNumericEditor()
        Me.IBSLabel7 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.NL_BEZ02 = New CYLARIA.ENTW.iBS.iBSuTextEditor()
        Me.IBSLabel1 = New CYLARIA.ENTW.iBS.iBSLabel()
        Me.UTOOLTIP = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.toolstripPGM.SuspendLayout()
        Me.mnuPGM.SuspendLayout()
        Me.cmnAnzeige.SuspendLayout()
        CType(Me.EP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_BEZ03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AA_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AA_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AA_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AA_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AA_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AA_06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AA_07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AA_08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AA_09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AA_10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_PRO01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_PRO02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_PRO03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_PRO04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_PRO05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_PRO06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_PRO07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_PRO08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_PRO09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_PRO10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_BEZ01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_BEZ04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_BEZ05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_BEZ06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_BEZ07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_BEZ08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_BEZ09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_BEZ10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnm218.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SPLITTER_VER.Panel1.SuspendLayout()
        Me.SPLITTER_VER.Panel2.SuspendLayout()
        Me.SPLITTER_VER.SuspendLayout()
        CType(Me.ABANZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_AB02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NL_BEZ02, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolstripPGM
        '
        Me.toolstripPGM.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolstripPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator11, Me.tsb_CALC, Me.tsbHardCopy, Me.ToolStripSeparator3, Me.tsb_NORM})
        Me.toolstripPGM.Location = New System.Drawing.Point(0, 28)
        Me.toolstripPGM.Name = "toolstripPGM"
        Me.toolstripPGM.Size = New System.Drawing.Size(1092, 25)
        Me.toolstripPGM.TabIndex = 126
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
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
        'tsbHardCopy
        '
        Me.tsbHardCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHardCopy.Image = CType(resources.GetObject("tsbHardCopy.Image"), System.Drawing.Image)
        Me.tsbHardCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHardCopy.Name = "tsbHardCopy"
        Me.tsbHardCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbHardCopy.ToolTipText = "Druck Bildschirminhalt"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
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
        'mnuPGM
        '
        Me.mnuPGM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFunktion, Me.tsm_OPTIONEN, Me.tsm_HILFE})
        Me.mnuPGM.Location = New System.Drawing.Point(0, 0)
        Me.mnuPGM.Name = "mnuPGM"
        Me.mnuPGM.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.mnuPGM.Size = New System.Drawing.Size(1092, 28)
        Me.mnuPGM.TabIndex = 9
        Me.mnuPGM.Text = "MenuStrip1"
        '
        'tsmFunktion
        '
        Me.tsmFunktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator7, Me.tsm_NORM, Me.ToolStripSeparator4, Me.tsm_ENDE, Me.ToolStripSeparator10})
        Me.tsmFunktion.Name = "tsmFunktion"
        Me.tsmFunktion.Size = New System.Drawing.Size(93, 24)
        Me.tsmFunktion.Text = "Funktionen"
        Me.tsmFunktion.ToolTipText = "Verschieden Funktionen..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_NORM
        '
        Me.tsm_NORM.Name = "tsm_NORM"
        Me.tsm_NORM.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsm_NORM.Size = New System.Drawing.Size(239, 24)
        Me.tsm_NORM.Text = "Maske normieren"
        Me.tsm_NORM.ToolTipText = "Grundeinstellung der Maske wiederherstellen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(236, 6)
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
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(236, 6)
        '
        'tsm_OPTIONEN
        '
        Me.tsm_OPTIONEN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator8, Me.tsm_SCHRIST, Me.tsm_TT, Me.ToolStripSeparator5})
        Me.tsm_OPTIONEN.Name = "tsm_OPTIONEN"
        Me.tsm_OPTIONEN.Size = New System.Drawing.Size(83, 24)
        Me.tsm_OPTIONEN.Text = "Optionen"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(201, 6)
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(201, 6)
        '
        'tsm_HILFE
        '
        Me.tsm_HILFE.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsm_INFO, Me.ToolStripSeparator1, Me.tsm_FAVI, Me.ToolStripSeparator2})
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(157, 6)
        '
        'tsm_FAVI
        '
        Me.tsm_FAVI.Name = "tsm_FAVI"
        Me.tsm_FAVI.Size = New System.Drawing.Size(160, 24)
        Me.tsm_FAVI.Text = "Fernwartung"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(157, 6)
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
        'NL_BEZ03
        '
        Me.NL_BEZ03.AutoSize = False
        Me.NL_BEZ03.iBSAutoSelect = True
        Me.NL_BEZ03.iBSFNr = 0
        Me.NL_BEZ03.iBSMerkmal01 = Nothing
        Me.NL_BEZ03.iBSMerkmal02 = Nothing
        Me.NL_BEZ03.iBSPruefStatus = Nothing
        Me.NL_BEZ03.iBSSMOD_ok = False
        Me.NL_BEZ03.Location = New System.Drawing.Point(9, 82)
        Me.NL_BEZ03.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_BEZ03.MaxLength = 40
        Me.NL_BEZ03.Name = "NL_BEZ03"
        Me.NL_BEZ03.Size = New System.Drawing.Size(220, 25)
        Me.NL_BEZ03.TabIndex = 15
        Me.tipFTaste.SetToolTip(Me.NL_BEZ03, "Zusatztext 1 [50 Stellen] für den Ausdruck auf Rechnungen, z.B. Bestellnummer... " &
        "oder Angeboten")
        Me.NL_BEZ03.WordWrap = False
        '
        'IBSLabel2
        '
        Me.IBSLabel2.iBSMerkmal01 = Nothing
        Me.IBSLabel2.iBSMerkmal02 = Nothing
        Me.IBSLabel2.Location = New System.Drawing.Point(232, 0)
        Me.IBSLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel2.Name = "IBSLabel2"
        Me.IBSLabel2.Size = New System.Drawing.Size(129, 28)
        Me.IBSLabel2.TabIndex = 318
        Me.IBSLabel2.Text = "% oder €"
        Me.IBSLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tipFTaste.SetToolTip(Me.IBSLabel2, "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €")
        '
        'IBSLabel3
        '
        Me.IBSLabel3.iBSMerkmal01 = Nothing
        Me.IBSLabel3.iBSMerkmal02 = Nothing
        Me.IBSLabel3.Location = New System.Drawing.Point(372, 2)
        Me.IBSLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel3.Name = "IBSLabel3"
        Me.IBSLabel3.Size = New System.Drawing.Size(19, 28)
        Me.IBSLabel3.TabIndex = 328
        Me.IBSLabel3.Text = "1"
        Me.IBSLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tipFTaste.SetToolTip(Me.IBSLabel3, "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €")
        '
        'KUBEZ1_Label
        '
        Me.KUBEZ1_Label.iBSMerkmal01 = Nothing
        Me.KUBEZ1_Label.iBSMerkmal02 = Nothing
        Me.KUBEZ1_Label.Location = New System.Drawing.Point(13, 0)
        Me.KUBEZ1_Label.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.KUBEZ1_Label.Name = "KUBEZ1_Label"
        Me.KUBEZ1_Label.Size = New System.Drawing.Size(215, 28)
        Me.KUBEZ1_Label.TabIndex = 294
        Me.KUBEZ1_Label.Text = "Bezeichnung für den Nachlaß"
        Me.KUBEZ1_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.KUBEZ1_Label, "Nachlaß, Sicherheitseingehalt...")
        '
        'IBSLabel4
        '
        Me.IBSLabel4.iBSMerkmal01 = Nothing
        Me.IBSLabel4.iBSMerkmal02 = Nothing
        Me.IBSLabel4.Location = New System.Drawing.Point(415, 2)
        Me.IBSLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel4.Name = "IBSLabel4"
        Me.IBSLabel4.Size = New System.Drawing.Size(19, 28)
        Me.IBSLabel4.TabIndex = 329
        Me.IBSLabel4.Text = "3"
        Me.IBSLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tipFTaste.SetToolTip(Me.IBSLabel4, "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €")
        '
        'IBSLabel5
        '
        Me.IBSLabel5.iBSMerkmal01 = Nothing
        Me.IBSLabel5.iBSMerkmal02 = Nothing
        Me.IBSLabel5.Location = New System.Drawing.Point(436, 2)
        Me.IBSLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel5.Name = "IBSLabel5"
        Me.IBSLabel5.Size = New System.Drawing.Size(19, 28)
        Me.IBSLabel5.TabIndex = 330
        Me.IBSLabel5.Text = "4"
        Me.IBSLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tipFTaste.SetToolTip(Me.IBSLabel5, "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €")
        '
        'IBSLabel6
        '
        Me.IBSLabel6.iBSMerkmal01 = Nothing
        Me.IBSLabel6.iBSMerkmal02 = Nothing
        Me.IBSLabel6.Location = New System.Drawing.Point(393, 2)
        Me.IBSLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel6.Name = "IBSLabel6"
        Me.IBSLabel6.Size = New System.Drawing.Size(19, 28)
        Me.IBSLabel6.TabIndex = 331
        Me.IBSLabel6.Text = "2"
        Me.IBSLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.tipFTaste.SetToolTip(Me.IBSLabel6, "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €")
        '
        'IBSLabel8
        '
        Me.IBSLabel8.iBSMerkmal01 = Nothing
        Me.IBSLabel8.iBSMerkmal02 = Nothing
        Me.IBSLabel8.Location = New System.Drawing.Point(568, 88)
        Me.IBSLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel8.Name = "IBSLabel8"
        Me.IBSLabel8.Size = New System.Drawing.Size(200, 28)
        Me.IBSLabel8.TabIndex = 333
        Me.IBSLabel8.Text = "Aktivierung von..."
        Me.IBSLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tipFTaste.SetToolTip(Me.IBSLabel8, "Aktivierungsart")
        '
        'IBSLabel9
        '
        Me.IBSLabel9.iBSMerkmal01 = Nothing
        Me.IBSLabel9.iBSMerkmal02 = Nothing
        Me.IBSLabel9.Location = New System.Drawing.Point(564, 54)
        Me.IBSLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel9.Name = "IBSLabel9"
        Me.IBSLabel9.Size = New System.Drawing.Size(85, 28)
        Me.IBSLabel9.TabIndex = 335
        Me.IBSLabel9.Text = "Ab Summe"
        Me.IBSLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        UltraToolTipInfo3.ToolTipTextFormatted = "Ab dieser Rechnungssumme wird dieser Nachlass (=2.Nachlass) berücksichtigt❗"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel9, UltraToolTipInfo3)
        '
        'F8
        '
        Me.F8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.F8.BackColor = System.Drawing.SystemColors.Control
        Me.F8.Location = New System.Drawing.Point(949, 357)
        Me.F8.Margin = New System.Windows.Forms.Padding(4)
        Me.F8.Name = "F8"
        Me.F8.Size = New System.Drawing.Size(133, 25)
        Me.F8.TabIndex = 100
        Me.F8.Text = "F8: OK"
        UltraToolTipInfo4.ToolTipText = "Speichern der eingegebenen Daten"
        Me.UTOOLTIP.SetUltraToolTip(Me.F8, UltraToolTipInfo4)
        Me.F8.UseVisualStyleBackColor = False
        '
        'AA_01
        '
        Appearance4.TextHAlignAsString = "Left"
        Me.AA_01.Appearance = Appearance4
        Me.AA_01.AutoSize = False
        Me.AA_01.iBSAutoSelect = True
        Me.AA_01.iBSFNr = 0
        Me.AA_01.iBSMerkmal01 = Nothing
        Me.AA_01.iBSMerkmal02 = Nothing
        Me.AA_01.iBSPruefStatus = Nothing
        Me.AA_01.iBSSMOD_ok = False
        Me.AA_01.Location = New System.Drawing.Point(464, 32)
        Me.AA_01.Margin = New System.Windows.Forms.Padding(4)
        Me.AA_01.MaskInput = "nnnnnnnnnn"
        Me.AA_01.MaxValue = 999
        Me.AA_01.MinValue = 0
        Me.AA_01.Name = "AA_01"
        Me.AA_01.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.AA_01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AA_01.Size = New System.Drawing.Size(100, 25)
        Me.AA_01.TabIndex = 7
        Me.AA_01.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo5.ToolTipText = "Abzugs- oder Zuschlagsart"
        Me.UTOOLTIP.SetUltraToolTip(Me.AA_01, UltraToolTipInfo5)
        '
        'AA_02
        '
        Appearance5.TextHAlignAsString = "Left"
        Me.AA_02.Appearance = Appearance5
        Me.AA_02.AutoSize = False
        Me.AA_02.iBSAutoSelect = True
        Me.AA_02.iBSFNr = 0
        Me.AA_02.iBSMerkmal01 = Nothing
        Me.AA_02.iBSMerkmal02 = Nothing
        Me.AA_02.iBSPruefStatus = Nothing
        Me.AA_02.iBSSMOD_ok = False
        Me.AA_02.Location = New System.Drawing.Point(464, 57)
        Me.AA_02.Margin = New System.Windows.Forms.Padding(4)
        Me.AA_02.MaskInput = "nnnnnnnnnn"
        Me.AA_02.MaxValue = 999
        Me.AA_02.MinValue = 0
        Me.AA_02.Name = "AA_02"
        Me.AA_02.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.AA_02.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AA_02.Size = New System.Drawing.Size(100, 25)
        Me.AA_02.TabIndex = 14
        Me.AA_02.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo6.ToolTipText = "Abzugs- oder Zuschlagsart"
        Me.UTOOLTIP.SetUltraToolTip(Me.AA_02, UltraToolTipInfo6)
        '
        'AA_03
        '
        Appearance6.TextHAlignAsString = "Left"
        Me.AA_03.Appearance = Appearance6
        Me.AA_03.AutoSize = False
        Me.AA_03.iBSAutoSelect = True
        Me.AA_03.iBSFNr = 0
        Me.AA_03.iBSMerkmal01 = Nothing
        Me.AA_03.iBSMerkmal02 = Nothing
        Me.AA_03.iBSPruefStatus = Nothing
        Me.AA_03.iBSSMOD_ok = False
        Me.AA_03.Location = New System.Drawing.Point(464, 82)
        Me.AA_03.Margin = New System.Windows.Forms.Padding(4)
        Me.AA_03.MaskInput = "nnnnnnnnnn"
        Me.AA_03.MaxValue = 999
        Me.AA_03.MinValue = 0
        Me.AA_03.Name = "AA_03"
        Me.AA_03.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.AA_03.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AA_03.Size = New System.Drawing.Size(100, 25)
        Me.AA_03.TabIndex = 21
        Me.AA_03.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo7.ToolTipText = "Abzugs- oder Zuschlagsart"
        Me.UTOOLTIP.SetUltraToolTip(Me.AA_03, UltraToolTipInfo7)
        '
        'AA_04
        '
        Appearance7.TextHAlignAsString = "Left"
        Me.AA_04.Appearance = Appearance7
        Me.AA_04.AutoSize = False
        Me.AA_04.iBSAutoSelect = True
        Me.AA_04.iBSFNr = 0
        Me.AA_04.iBSMerkmal01 = Nothing
        Me.AA_04.iBSMerkmal02 = Nothing
        Me.AA_04.iBSPruefStatus = Nothing
        Me.AA_04.iBSSMOD_ok = False
        Me.AA_04.Location = New System.Drawing.Point(464, 107)
        Me.AA_04.Margin = New System.Windows.Forms.Padding(4)
        Me.AA_04.MaskInput = "nnnnnnnnnn"
        Me.AA_04.MaxValue = 999
        Me.AA_04.MinValue = 0
        Me.AA_04.Name = "AA_04"
        Me.AA_04.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.AA_04.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AA_04.Size = New System.Drawing.Size(100, 25)
        Me.AA_04.TabIndex = 28
        Me.AA_04.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo8.ToolTipText = "Abzugs- oder Zuschlagsart"
        Me.UTOOLTIP.SetUltraToolTip(Me.AA_04, UltraToolTipInfo8)
        '
        'AA_05
        '
        Appearance8.TextHAlignAsString = "Left"
        Me.AA_05.Appearance = Appearance8
        Me.AA_05.AutoSize = False
        Me.AA_05.iBSAutoSelect = True
        Me.AA_05.iBSFNr = 0
        Me.AA_05.iBSMerkmal01 = Nothing
        Me.AA_05.iBSMerkmal02 = Nothing
        Me.AA_05.iBSPruefStatus = Nothing
        Me.AA_05.iBSSMOD_ok = False
        Me.AA_05.Location = New System.Drawing.Point(464, 132)
        Me.AA_05.Margin = New System.Windows.Forms.Padding(4)
        Me.AA_05.MaskInput = "nnnnnnnnnn"
        Me.AA_05.MaxValue = 999
        Me.AA_05.MinValue = 0
        Me.AA_05.Name = "AA_05"
        Me.AA_05.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.AA_05.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AA_05.Size = New System.Drawing.Size(100, 25)
        Me.AA_05.TabIndex = 35
        Me.AA_05.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo9.ToolTipText = "Abzugs- oder Zuschlagsart"
        Me.UTOOLTIP.SetUltraToolTip(Me.AA_05, UltraToolTipInfo9)
        '
        'AA_06
        '
        Appearance9.TextHAlignAsString = "Left"
        Me.AA_06.Appearance = Appearance9
        Me.AA_06.AutoSize = False
        Me.AA_06.iBSAutoSelect = True
        Me.AA_06.iBSFNr = 0
        Me.AA_06.iBSMerkmal01 = Nothing
        Me.AA_06.iBSMerkmal02 = Nothing
        Me.AA_06.iBSPruefStatus = Nothing
        Me.AA_06.iBSSMOD_ok = False
        Me.AA_06.Location = New System.Drawing.Point(464, 158)
        Me.AA_06.Margin = New System.Windows.Forms.Padding(4)
        Me.AA_06.MaskInput = "nnnnnnnnnn"
        Me.AA_06.MaxValue = 999
        Me.AA_06.MinValue = 0
        Me.AA_06.Name = "AA_06"
        Me.AA_06.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.AA_06.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AA_06.Size = New System.Drawing.Size(100, 24)
        Me.AA_06.TabIndex = 42
        Me.AA_06.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo10.ToolTipText = "Abzugs- oder Zuschlagsart"
        Me.UTOOLTIP.SetUltraToolTip(Me.AA_06, UltraToolTipInfo10)
        '
        'AA_07
        '
        Appearance10.TextHAlignAsString = "Left"
        Me.AA_07.Appearance = Appearance10
        Me.AA_07.AutoSize = False
        Me.AA_07.iBSAutoSelect = True
        Me.AA_07.iBSFNr = 0
        Me.AA_07.iBSMerkmal01 = Nothing
        Me.AA_07.iBSMerkmal02 = Nothing
        Me.AA_07.iBSPruefStatus = Nothing
        Me.AA_07.iBSSMOD_ok = False
        Me.AA_07.Location = New System.Drawing.Point(464, 182)
        Me.AA_07.Margin = New System.Windows.Forms.Padding(4)
        Me.AA_07.MaskInput = "nnnnnnnnnn"
        Me.AA_07.MaxValue = 999
        Me.AA_07.MinValue = 0
        Me.AA_07.Name = "AA_07"
        Me.AA_07.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.AA_07.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AA_07.Size = New System.Drawing.Size(100, 25)
        Me.AA_07.TabIndex = 49
        Me.AA_07.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo11.ToolTipText = "Abzugs- oder Zuschlagsart"
        Me.UTOOLTIP.SetUltraToolTip(Me.AA_07, UltraToolTipInfo11)
        '
        'AA_08
        '
        Appearance11.TextHAlignAsString = "Left"
        Me.AA_08.Appearance = Appearance11
        Me.AA_08.AutoSize = False
        Me.AA_08.iBSAutoSelect = True
        Me.AA_08.iBSFNr = 0
        Me.AA_08.iBSMerkmal01 = Nothing
        Me.AA_08.iBSMerkmal02 = Nothing
        Me.AA_08.iBSPruefStatus = Nothing
        Me.AA_08.iBSSMOD_ok = False
        Me.AA_08.Location = New System.Drawing.Point(464, 207)
        Me.AA_08.Margin = New System.Windows.Forms.Padding(4)
        Me.AA_08.MaskInput = "nnnnnnnnnn"
        Me.AA_08.MaxValue = 999
        Me.AA_08.MinValue = 0
        Me.AA_08.Name = "AA_08"
        Me.AA_08.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.AA_08.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AA_08.Size = New System.Drawing.Size(100, 25)
        Me.AA_08.TabIndex = 56
        Me.AA_08.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo12.ToolTipText = "Abzugs- oder Zuschlagsart"
        Me.UTOOLTIP.SetUltraToolTip(Me.AA_08, UltraToolTipInfo12)
        '
        'AA_09
        '
        Appearance12.TextHAlignAsString = "Left"
        Me.AA_09.Appearance = Appearance12
        Me.AA_09.AutoSize = False
        Me.AA_09.iBSAutoSelect = True
        Me.AA_09.iBSFNr = 0
        Me.AA_09.iBSMerkmal01 = Nothing
        Me.AA_09.iBSMerkmal02 = Nothing
        Me.AA_09.iBSPruefStatus = Nothing
        Me.AA_09.iBSSMOD_ok = False
        Me.AA_09.Location = New System.Drawing.Point(464, 232)
        Me.AA_09.Margin = New System.Windows.Forms.Padding(4)
        Me.AA_09.MaskInput = "nnnnnnnnnn"
        Me.AA_09.MaxValue = 999
        Me.AA_09.MinValue = 0
        Me.AA_09.Name = "AA_09"
        Me.AA_09.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.AA_09.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AA_09.Size = New System.Drawing.Size(100, 25)
        Me.AA_09.TabIndex = 63
        Me.AA_09.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo13.ToolTipText = "Abzugs- oder Zuschlagsart"
        Me.UTOOLTIP.SetUltraToolTip(Me.AA_09, UltraToolTipInfo13)
        '
        'AA_10
        '
        Appearance13.TextHAlignAsString = "Left"
        Me.AA_10.Appearance = Appearance13
        Me.AA_10.AutoSize = False
        Me.AA_10.iBSAutoSelect = True
        Me.AA_10.iBSFNr = 0
        Me.AA_10.iBSMerkmal01 = Nothing
        Me.AA_10.iBSMerkmal02 = Nothing
        Me.AA_10.iBSPruefStatus = Nothing
        Me.AA_10.iBSSMOD_ok = False
        Me.AA_10.Location = New System.Drawing.Point(464, 257)
        Me.AA_10.Margin = New System.Windows.Forms.Padding(4)
        Me.AA_10.MaskInput = "nnnnnnnnnn"
        Me.AA_10.MaxValue = 999
        Me.AA_10.MinValue = 0
        Me.AA_10.Name = "AA_10"
        Me.AA_10.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.AA_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AA_10.Size = New System.Drawing.Size(100, 25)
        Me.AA_10.TabIndex = 70
        Me.AA_10.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo14.ToolTipText = "Abzugs- oder Zuschlagsart"
        Me.UTOOLTIP.SetUltraToolTip(Me.AA_10, UltraToolTipInfo14)
        '
        'NL_PRO01
        '
        Me.NL_PRO01.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NL_PRO01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NL_PRO01.iBSAutoSelect = True
        Me.NL_PRO01.iBSFNr = 0
        Me.NL_PRO01.iBSMerkmal01 = Nothing
        Me.NL_PRO01.iBSMerkmal02 = Nothing
        Me.NL_PRO01.iBSPruefStatus = Nothing
        Me.NL_PRO01.iBSSMOD_ok = False
        Me.NL_PRO01.Location = New System.Drawing.Point(229, 32)
        Me.NL_PRO01.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_PRO01.MaskInput = "-nnn,nnn,nnn.nn"
        Me.NL_PRO01.Name = "NL_PRO01"
        Me.NL_PRO01.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.NL_PRO01.Size = New System.Drawing.Size(133, 25)
        Me.NL_PRO01.TabIndex = 2
        Me.NL_PRO01.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo15.ToolTipText = "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_PRO01, UltraToolTipInfo15)
        '
        'NL_ZWI01
        '
        Me.NL_ZWI01.iBSMerkmal01 = Nothing
        Me.NL_ZWI01.iBSMerkmal02 = Nothing
        Me.NL_ZWI01.Location = New System.Drawing.Point(371, 32)
        Me.NL_ZWI01.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_ZWI01.Name = "NL_ZWI01"
        Me.NL_ZWI01.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_ZWI01.Size = New System.Drawing.Size(21, 25)
        Me.NL_ZWI01.TabIndex = 3
        UltraToolTipInfo16.ToolTipText = "Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden" &
    " die weiteren Nachlässe von dieser Zwischensumme ermittelt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_ZWI01, UltraToolTipInfo16)
        Me.NL_ZWI01.UseVisualStyleBackColor = True
        '
        'MW01
        '
        Me.MW01.iBSMerkmal01 = Nothing
        Me.MW01.iBSMerkmal02 = Nothing
        Me.MW01.Location = New System.Drawing.Point(392, 32)
        Me.MW01.Margin = New System.Windows.Forms.Padding(4)
        Me.MW01.Name = "MW01"
        Me.MW01.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MW01.Size = New System.Drawing.Size(21, 25)
        Me.MW01.TabIndex = 4
        UltraToolTipInfo17.ToolTipText = "Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer"
        Me.UTOOLTIP.SetUltraToolTip(Me.MW01, UltraToolTipInfo17)
        Me.MW01.UseVisualStyleBackColor = True
        '
        'NL_FRE01
        '
        Me.NL_FRE01.iBSMerkmal01 = Nothing
        Me.NL_FRE01.iBSMerkmal02 = Nothing
        Me.NL_FRE01.Location = New System.Drawing.Point(413, 32)
        Me.NL_FRE01.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FRE01.Name = "NL_FRE01"
        Me.NL_FRE01.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FRE01.Size = New System.Drawing.Size(21, 25)
        Me.NL_FRE01.TabIndex = 5
        UltraToolTipInfo18.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung b" &
    "erücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FRE01, UltraToolTipInfo18)
        Me.NL_FRE01.UseVisualStyleBackColor = True
        '
        'NL_FAN01
        '
        Me.NL_FAN01.iBSMerkmal01 = Nothing
        Me.NL_FAN01.iBSMerkmal02 = Nothing
        Me.NL_FAN01.Location = New System.Drawing.Point(435, 32)
        Me.NL_FAN01.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FAN01.Name = "NL_FAN01"
        Me.NL_FAN01.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FAN01.Size = New System.Drawing.Size(21, 25)
        Me.NL_FAN01.TabIndex = 6
        UltraToolTipInfo19.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibu" &
    "ng berücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FAN01, UltraToolTipInfo19)
        Me.NL_FAN01.UseVisualStyleBackColor = True
        '
        'NL_PRO02
        '
        Me.NL_PRO02.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NL_PRO02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NL_PRO02.iBSAutoSelect = True
        Me.NL_PRO02.iBSFNr = 0
        Me.NL_PRO02.iBSMerkmal01 = Nothing
        Me.NL_PRO02.iBSMerkmal02 = Nothing
        Me.NL_PRO02.iBSPruefStatus = Nothing
        Me.NL_PRO02.iBSSMOD_ok = False
        Me.NL_PRO02.Location = New System.Drawing.Point(229, 57)
        Me.NL_PRO02.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_PRO02.MaskInput = "-nnn,nnn,nnn.nn"
        Me.NL_PRO02.Name = "NL_PRO02"
        Me.NL_PRO02.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.NL_PRO02.Size = New System.Drawing.Size(133, 25)
        Me.NL_PRO02.TabIndex = 9
        Me.NL_PRO02.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo20.ToolTipText = "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_PRO02, UltraToolTipInfo20)
        '
        'NL_FAN02
        '
        Me.NL_FAN02.iBSMerkmal01 = Nothing
        Me.NL_FAN02.iBSMerkmal02 = Nothing
        Me.NL_FAN02.Location = New System.Drawing.Point(435, 57)
        Me.NL_FAN02.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FAN02.Name = "NL_FAN02"
        Me.NL_FAN02.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FAN02.Size = New System.Drawing.Size(21, 25)
        Me.NL_FAN02.TabIndex = 13
        UltraToolTipInfo21.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibu" &
    "ng berücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FAN02, UltraToolTipInfo21)
        Me.NL_FAN02.UseVisualStyleBackColor = True
        '
        'NL_FRE02
        '
        Me.NL_FRE02.iBSMerkmal01 = Nothing
        Me.NL_FRE02.iBSMerkmal02 = Nothing
        Me.NL_FRE02.Location = New System.Drawing.Point(413, 57)
        Me.NL_FRE02.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FRE02.Name = "NL_FRE02"
        Me.NL_FRE02.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FRE02.Size = New System.Drawing.Size(21, 25)
        Me.NL_FRE02.TabIndex = 12
        UltraToolTipInfo22.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung b" &
    "erücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FRE02, UltraToolTipInfo22)
        Me.NL_FRE02.UseVisualStyleBackColor = True
        '
        'MW02
        '
        Me.MW02.iBSMerkmal01 = Nothing
        Me.MW02.iBSMerkmal02 = Nothing
        Me.MW02.Location = New System.Drawing.Point(392, 57)
        Me.MW02.Margin = New System.Windows.Forms.Padding(4)
        Me.MW02.Name = "MW02"
        Me.MW02.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MW02.Size = New System.Drawing.Size(21, 25)
        Me.MW02.TabIndex = 11
        UltraToolTipInfo23.ToolTipText = "Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer"
        Me.UTOOLTIP.SetUltraToolTip(Me.MW02, UltraToolTipInfo23)
        Me.MW02.UseVisualStyleBackColor = True
        '
        'NL_ZWI02
        '
        Me.NL_ZWI02.iBSMerkmal01 = Nothing
        Me.NL_ZWI02.iBSMerkmal02 = Nothing
        Me.NL_ZWI02.Location = New System.Drawing.Point(371, 57)
        Me.NL_ZWI02.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_ZWI02.Name = "NL_ZWI02"
        Me.NL_ZWI02.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_ZWI02.Size = New System.Drawing.Size(21, 25)
        Me.NL_ZWI02.TabIndex = 10
        UltraToolTipInfo24.ToolTipText = "Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden" &
    " die weiteren Nachlässe von dieser Zwischensumme ermittelt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_ZWI02, UltraToolTipInfo24)
        Me.NL_ZWI02.UseVisualStyleBackColor = True
        '
        'NL_FAN03
        '
        Me.NL_FAN03.iBSMerkmal01 = Nothing
        Me.NL_FAN03.iBSMerkmal02 = Nothing
        Me.NL_FAN03.Location = New System.Drawing.Point(435, 82)
        Me.NL_FAN03.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FAN03.Name = "NL_FAN03"
        Me.NL_FAN03.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FAN03.Size = New System.Drawing.Size(21, 25)
        Me.NL_FAN03.TabIndex = 20
        UltraToolTipInfo25.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibu" &
    "ng berücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FAN03, UltraToolTipInfo25)
        Me.NL_FAN03.UseVisualStyleBackColor = True
        '
        'NL_FRE03
        '
        Me.NL_FRE03.iBSMerkmal01 = Nothing
        Me.NL_FRE03.iBSMerkmal02 = Nothing
        Me.NL_FRE03.Location = New System.Drawing.Point(413, 82)
        Me.NL_FRE03.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FRE03.Name = "NL_FRE03"
        Me.NL_FRE03.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FRE03.Size = New System.Drawing.Size(21, 25)
        Me.NL_FRE03.TabIndex = 19
        UltraToolTipInfo26.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung b" &
    "erücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FRE03, UltraToolTipInfo26)
        Me.NL_FRE03.UseVisualStyleBackColor = True
        '
        'MW03
        '
        Me.MW03.iBSMerkmal01 = Nothing
        Me.MW03.iBSMerkmal02 = Nothing
        Me.MW03.Location = New System.Drawing.Point(392, 82)
        Me.MW03.Margin = New System.Windows.Forms.Padding(4)
        Me.MW03.Name = "MW03"
        Me.MW03.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MW03.Size = New System.Drawing.Size(21, 25)
        Me.MW03.TabIndex = 18
        UltraToolTipInfo27.ToolTipText = "Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer"
        Me.UTOOLTIP.SetUltraToolTip(Me.MW03, UltraToolTipInfo27)
        Me.MW03.UseVisualStyleBackColor = True
        '
        'NL_ZWI03
        '
        Me.NL_ZWI03.iBSMerkmal01 = Nothing
        Me.NL_ZWI03.iBSMerkmal02 = Nothing
        Me.NL_ZWI03.Location = New System.Drawing.Point(371, 82)
        Me.NL_ZWI03.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_ZWI03.Name = "NL_ZWI03"
        Me.NL_ZWI03.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_ZWI03.Size = New System.Drawing.Size(21, 25)
        Me.NL_ZWI03.TabIndex = 17
        UltraToolTipInfo28.ToolTipText = "Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden" &
    " die weiteren Nachlässe von dieser Zwischensumme ermittelt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_ZWI03, UltraToolTipInfo28)
        Me.NL_ZWI03.UseVisualStyleBackColor = True
        '
        'NL_PRO03
        '
        Me.NL_PRO03.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NL_PRO03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NL_PRO03.iBSAutoSelect = True
        Me.NL_PRO03.iBSFNr = 0
        Me.NL_PRO03.iBSMerkmal01 = Nothing
        Me.NL_PRO03.iBSMerkmal02 = Nothing
        Me.NL_PRO03.iBSPruefStatus = Nothing
        Me.NL_PRO03.iBSSMOD_ok = False
        Me.NL_PRO03.Location = New System.Drawing.Point(229, 82)
        Me.NL_PRO03.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_PRO03.MaskInput = "-nnn,nnn,nnn.nn"
        Me.NL_PRO03.Name = "NL_PRO03"
        Me.NL_PRO03.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.NL_PRO03.Size = New System.Drawing.Size(133, 25)
        Me.NL_PRO03.TabIndex = 16
        Me.NL_PRO03.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo29.ToolTipText = "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_PRO03, UltraToolTipInfo29)
        '
        'NL_FAN04
        '
        Me.NL_FAN04.iBSMerkmal01 = Nothing
        Me.NL_FAN04.iBSMerkmal02 = Nothing
        Me.NL_FAN04.Location = New System.Drawing.Point(435, 107)
        Me.NL_FAN04.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FAN04.Name = "NL_FAN04"
        Me.NL_FAN04.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FAN04.Size = New System.Drawing.Size(21, 25)
        Me.NL_FAN04.TabIndex = 27
        UltraToolTipInfo30.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibu" &
    "ng berücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FAN04, UltraToolTipInfo30)
        Me.NL_FAN04.UseVisualStyleBackColor = True
        '
        'NL_FRE04
        '
        Me.NL_FRE04.iBSMerkmal01 = Nothing
        Me.NL_FRE04.iBSMerkmal02 = Nothing
        Me.NL_FRE04.Location = New System.Drawing.Point(413, 107)
        Me.NL_FRE04.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FRE04.Name = "NL_FRE04"
        Me.NL_FRE04.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FRE04.Size = New System.Drawing.Size(21, 25)
        Me.NL_FRE04.TabIndex = 26
        UltraToolTipInfo31.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung b" &
    "erücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FRE04, UltraToolTipInfo31)
        Me.NL_FRE04.UseVisualStyleBackColor = True
        '
        'MW04
        '
        Me.MW04.iBSMerkmal01 = Nothing
        Me.MW04.iBSMerkmal02 = Nothing
        Me.MW04.Location = New System.Drawing.Point(392, 107)
        Me.MW04.Margin = New System.Windows.Forms.Padding(4)
        Me.MW04.Name = "MW04"
        Me.MW04.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MW04.Size = New System.Drawing.Size(21, 25)
        Me.MW04.TabIndex = 25
        UltraToolTipInfo32.ToolTipText = "Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer"
        Me.UTOOLTIP.SetUltraToolTip(Me.MW04, UltraToolTipInfo32)
        Me.MW04.UseVisualStyleBackColor = True
        '
        'NL_ZWI04
        '
        Me.NL_ZWI04.iBSMerkmal01 = Nothing
        Me.NL_ZWI04.iBSMerkmal02 = Nothing
        Me.NL_ZWI04.Location = New System.Drawing.Point(371, 107)
        Me.NL_ZWI04.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_ZWI04.Name = "NL_ZWI04"
        Me.NL_ZWI04.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_ZWI04.Size = New System.Drawing.Size(21, 25)
        Me.NL_ZWI04.TabIndex = 24
        UltraToolTipInfo33.ToolTipText = "Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden" &
    " die weiteren Nachlässe von dieser Zwischensumme ermittelt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_ZWI04, UltraToolTipInfo33)
        Me.NL_ZWI04.UseVisualStyleBackColor = True
        '
        'NL_PRO04
        '
        Me.NL_PRO04.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NL_PRO04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NL_PRO04.iBSAutoSelect = True
        Me.NL_PRO04.iBSFNr = 0
        Me.NL_PRO04.iBSMerkmal01 = Nothing
        Me.NL_PRO04.iBSMerkmal02 = Nothing
        Me.NL_PRO04.iBSPruefStatus = Nothing
        Me.NL_PRO04.iBSSMOD_ok = False
        Me.NL_PRO04.Location = New System.Drawing.Point(229, 107)
        Me.NL_PRO04.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_PRO04.MaskInput = "-nnn,nnn,nnn.nn"
        Me.NL_PRO04.Name = "NL_PRO04"
        Me.NL_PRO04.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.NL_PRO04.Size = New System.Drawing.Size(133, 25)
        Me.NL_PRO04.TabIndex = 23
        Me.NL_PRO04.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo34.ToolTipText = "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_PRO04, UltraToolTipInfo34)
        '
        'NL_FAN05
        '
        Me.NL_FAN05.iBSMerkmal01 = Nothing
        Me.NL_FAN05.iBSMerkmal02 = Nothing
        Me.NL_FAN05.Location = New System.Drawing.Point(435, 132)
        Me.NL_FAN05.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FAN05.Name = "NL_FAN05"
        Me.NL_FAN05.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FAN05.Size = New System.Drawing.Size(21, 25)
        Me.NL_FAN05.TabIndex = 34
        UltraToolTipInfo35.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibu" &
    "ng berücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FAN05, UltraToolTipInfo35)
        Me.NL_FAN05.UseVisualStyleBackColor = True
        '
        'NL_FRE05
        '
        Me.NL_FRE05.iBSMerkmal01 = Nothing
        Me.NL_FRE05.iBSMerkmal02 = Nothing
        Me.NL_FRE05.Location = New System.Drawing.Point(413, 132)
        Me.NL_FRE05.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FRE05.Name = "NL_FRE05"
        Me.NL_FRE05.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FRE05.Size = New System.Drawing.Size(21, 25)
        Me.NL_FRE05.TabIndex = 33
        UltraToolTipInfo36.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung b" &
    "erücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FRE05, UltraToolTipInfo36)
        Me.NL_FRE05.UseVisualStyleBackColor = True
        '
        'MW05
        '
        Me.MW05.iBSMerkmal01 = Nothing
        Me.MW05.iBSMerkmal02 = Nothing
        Me.MW05.Location = New System.Drawing.Point(392, 132)
        Me.MW05.Margin = New System.Windows.Forms.Padding(4)
        Me.MW05.Name = "MW05"
        Me.MW05.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MW05.Size = New System.Drawing.Size(21, 25)
        Me.MW05.TabIndex = 32
        UltraToolTipInfo37.ToolTipText = "Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer"
        Me.UTOOLTIP.SetUltraToolTip(Me.MW05, UltraToolTipInfo37)
        Me.MW05.UseVisualStyleBackColor = True
        '
        'NL_ZWI05
        '
        Me.NL_ZWI05.iBSMerkmal01 = Nothing
        Me.NL_ZWI05.iBSMerkmal02 = Nothing
        Me.NL_ZWI05.Location = New System.Drawing.Point(371, 132)
        Me.NL_ZWI05.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_ZWI05.Name = "NL_ZWI05"
        Me.NL_ZWI05.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_ZWI05.Size = New System.Drawing.Size(21, 25)
        Me.NL_ZWI05.TabIndex = 31
        UltraToolTipInfo38.ToolTipText = "Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden" &
    " die weiteren Nachlässe von dieser Zwischensumme ermittelt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_ZWI05, UltraToolTipInfo38)
        Me.NL_ZWI05.UseVisualStyleBackColor = True
        '
        'NL_PRO05
        '
        Me.NL_PRO05.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NL_PRO05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NL_PRO05.iBSAutoSelect = True
        Me.NL_PRO05.iBSFNr = 0
        Me.NL_PRO05.iBSMerkmal01 = Nothing
        Me.NL_PRO05.iBSMerkmal02 = Nothing
        Me.NL_PRO05.iBSPruefStatus = Nothing
        Me.NL_PRO05.iBSSMOD_ok = False
        Me.NL_PRO05.Location = New System.Drawing.Point(229, 132)
        Me.NL_PRO05.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_PRO05.MaskInput = "-nnn,nnn,nnn.nn"
        Me.NL_PRO05.Name = "NL_PRO05"
        Me.NL_PRO05.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.NL_PRO05.Size = New System.Drawing.Size(133, 25)
        Me.NL_PRO05.TabIndex = 30
        Me.NL_PRO05.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo39.ToolTipText = "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_PRO05, UltraToolTipInfo39)
        '
        'NL_FAN06
        '
        Me.NL_FAN06.iBSMerkmal01 = Nothing
        Me.NL_FAN06.iBSMerkmal02 = Nothing
        Me.NL_FAN06.Location = New System.Drawing.Point(435, 157)
        Me.NL_FAN06.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FAN06.Name = "NL_FAN06"
        Me.NL_FAN06.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FAN06.Size = New System.Drawing.Size(21, 25)
        Me.NL_FAN06.TabIndex = 41
        UltraToolTipInfo40.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibu" &
    "ng berücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FAN06, UltraToolTipInfo40)
        Me.NL_FAN06.UseVisualStyleBackColor = True
        '
        'NL_FRE06
        '
        Me.NL_FRE06.iBSMerkmal01 = Nothing
        Me.NL_FRE06.iBSMerkmal02 = Nothing
        Me.NL_FRE06.Location = New System.Drawing.Point(413, 157)
        Me.NL_FRE06.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FRE06.Name = "NL_FRE06"
        Me.NL_FRE06.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FRE06.Size = New System.Drawing.Size(21, 25)
        Me.NL_FRE06.TabIndex = 40
        UltraToolTipInfo41.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung b" &
    "erücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FRE06, UltraToolTipInfo41)
        Me.NL_FRE06.UseVisualStyleBackColor = True
        '
        'MW06
        '
        Me.MW06.iBSMerkmal01 = Nothing
        Me.MW06.iBSMerkmal02 = Nothing
        Me.MW06.Location = New System.Drawing.Point(392, 157)
        Me.MW06.Margin = New System.Windows.Forms.Padding(4)
        Me.MW06.Name = "MW06"
        Me.MW06.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MW06.Size = New System.Drawing.Size(21, 25)
        Me.MW06.TabIndex = 39
        UltraToolTipInfo42.ToolTipText = "Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer"
        Me.UTOOLTIP.SetUltraToolTip(Me.MW06, UltraToolTipInfo42)
        Me.MW06.UseVisualStyleBackColor = True
        '
        'NL_ZWI06
        '
        Me.NL_ZWI06.iBSMerkmal01 = Nothing
        Me.NL_ZWI06.iBSMerkmal02 = Nothing
        Me.NL_ZWI06.Location = New System.Drawing.Point(371, 157)
        Me.NL_ZWI06.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_ZWI06.Name = "NL_ZWI06"
        Me.NL_ZWI06.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_ZWI06.Size = New System.Drawing.Size(21, 25)
        Me.NL_ZWI06.TabIndex = 38
        UltraToolTipInfo43.ToolTipText = "Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden" &
    " die weiteren Nachlässe von dieser Zwischensumme ermittelt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_ZWI06, UltraToolTipInfo43)
        Me.NL_ZWI06.UseVisualStyleBackColor = True
        '
        'NL_PRO06
        '
        Me.NL_PRO06.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NL_PRO06.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NL_PRO06.iBSAutoSelect = True
        Me.NL_PRO06.iBSFNr = 0
        Me.NL_PRO06.iBSMerkmal01 = Nothing
        Me.NL_PRO06.iBSMerkmal02 = Nothing
        Me.NL_PRO06.iBSPruefStatus = Nothing
        Me.NL_PRO06.iBSSMOD_ok = False
        Me.NL_PRO06.Location = New System.Drawing.Point(229, 157)
        Me.NL_PRO06.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_PRO06.MaskInput = "-nnn,nnn,nnn.nn"
        Me.NL_PRO06.Name = "NL_PRO06"
        Me.NL_PRO06.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.NL_PRO06.Size = New System.Drawing.Size(133, 25)
        Me.NL_PRO06.TabIndex = 37
        Me.NL_PRO06.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo44.ToolTipText = "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_PRO06, UltraToolTipInfo44)
        '
        'NL_FAN07
        '
        Me.NL_FAN07.iBSMerkmal01 = Nothing
        Me.NL_FAN07.iBSMerkmal02 = Nothing
        Me.NL_FAN07.Location = New System.Drawing.Point(435, 182)
        Me.NL_FAN07.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FAN07.Name = "NL_FAN07"
        Me.NL_FAN07.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FAN07.Size = New System.Drawing.Size(21, 25)
        Me.NL_FAN07.TabIndex = 48
        UltraToolTipInfo45.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibu" &
    "ng berücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FAN07, UltraToolTipInfo45)
        Me.NL_FAN07.UseVisualStyleBackColor = True
        '
        'NL_FRE07
        '
        Me.NL_FRE07.iBSMerkmal01 = Nothing
        Me.NL_FRE07.iBSMerkmal02 = Nothing
        Me.NL_FRE07.Location = New System.Drawing.Point(413, 182)
        Me.NL_FRE07.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FRE07.Name = "NL_FRE07"
        Me.NL_FRE07.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FRE07.Size = New System.Drawing.Size(21, 25)
        Me.NL_FRE07.TabIndex = 47
        UltraToolTipInfo46.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung b" &
    "erücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FRE07, UltraToolTipInfo46)
        Me.NL_FRE07.UseVisualStyleBackColor = True
        '
        'MW07
        '
        Me.MW07.iBSMerkmal01 = Nothing
        Me.MW07.iBSMerkmal02 = Nothing
        Me.MW07.Location = New System.Drawing.Point(392, 182)
        Me.MW07.Margin = New System.Windows.Forms.Padding(4)
        Me.MW07.Name = "MW07"
        Me.MW07.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MW07.Size = New System.Drawing.Size(21, 25)
        Me.MW07.TabIndex = 46
        UltraToolTipInfo47.ToolTipText = "Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer"
        Me.UTOOLTIP.SetUltraToolTip(Me.MW07, UltraToolTipInfo47)
        Me.MW07.UseVisualStyleBackColor = True
        '
        'NL_ZWI07
        '
        Me.NL_ZWI07.iBSMerkmal01 = Nothing
        Me.NL_ZWI07.iBSMerkmal02 = Nothing
        Me.NL_ZWI07.Location = New System.Drawing.Point(371, 182)
        Me.NL_ZWI07.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_ZWI07.Name = "NL_ZWI07"
        Me.NL_ZWI07.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_ZWI07.Size = New System.Drawing.Size(21, 25)
        Me.NL_ZWI07.TabIndex = 45
        UltraToolTipInfo50.ToolTipText = "Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden" &
    " die weiteren Nachlässe von dieser Zwischensumme ermittelt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_ZWI07, UltraToolTipInfo50)
        Me.NL_ZWI07.UseVisualStyleBackColor = True
        '
        'NL_PRO07
        '
        Me.NL_PRO07.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NL_PRO07.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NL_PRO07.iBSAutoSelect = True
        Me.NL_PRO07.iBSFNr = 0
        Me.NL_PRO07.iBSMerkmal01 = Nothing
        Me.NL_PRO07.iBSMerkmal02 = Nothing
        Me.NL_PRO07.iBSPruefStatus = Nothing
        Me.NL_PRO07.iBSSMOD_ok = False
        Me.NL_PRO07.Location = New System.Drawing.Point(229, 182)
        Me.NL_PRO07.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_PRO07.MaskInput = "-nnn,nnn,nnn.nn"
        Me.NL_PRO07.Name = "NL_PRO07"
        Me.NL_PRO07.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.NL_PRO07.Size = New System.Drawing.Size(133, 25)
        Me.NL_PRO07.TabIndex = 44
        Me.NL_PRO07.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo51.ToolTipText = "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_PRO07, UltraToolTipInfo51)
        '
        'NL_FAN08
        '
        Me.NL_FAN08.iBSMerkmal01 = Nothing
        Me.NL_FAN08.iBSMerkmal02 = Nothing
        Me.NL_FAN08.Location = New System.Drawing.Point(435, 207)
        Me.NL_FAN08.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FAN08.Name = "NL_FAN08"
        Me.NL_FAN08.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FAN08.Size = New System.Drawing.Size(21, 25)
        Me.NL_FAN08.TabIndex = 55
        UltraToolTipInfo52.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibu" &
    "ng berücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FAN08, UltraToolTipInfo52)
        Me.NL_FAN08.UseVisualStyleBackColor = True
        '
        'NL_FRE08
        '
        Me.NL_FRE08.iBSMerkmal01 = Nothing
        Me.NL_FRE08.iBSMerkmal02 = Nothing
        Me.NL_FRE08.Location = New System.Drawing.Point(413, 207)
        Me.NL_FRE08.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FRE08.Name = "NL_FRE08"
        Me.NL_FRE08.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FRE08.Size = New System.Drawing.Size(21, 25)
        Me.NL_FRE08.TabIndex = 54
        UltraToolTipInfo53.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung b" &
    "erücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FRE08, UltraToolTipInfo53)
        Me.NL_FRE08.UseVisualStyleBackColor = True
        '
        'MW08
        '
        Me.MW08.iBSMerkmal01 = Nothing
        Me.MW08.iBSMerkmal02 = Nothing
        Me.MW08.Location = New System.Drawing.Point(392, 207)
        Me.MW08.Margin = New System.Windows.Forms.Padding(4)
        Me.MW08.Name = "MW08"
        Me.MW08.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MW08.Size = New System.Drawing.Size(21, 25)
        Me.MW08.TabIndex = 53
        UltraToolTipInfo54.ToolTipText = "Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer"
        Me.UTOOLTIP.SetUltraToolTip(Me.MW08, UltraToolTipInfo54)
        Me.MW08.UseVisualStyleBackColor = True
        '
        'NL_ZWI08
        '
        Me.NL_ZWI08.iBSMerkmal01 = Nothing
        Me.NL_ZWI08.iBSMerkmal02 = Nothing
        Me.NL_ZWI08.Location = New System.Drawing.Point(371, 207)
        Me.NL_ZWI08.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_ZWI08.Name = "NL_ZWI08"
        Me.NL_ZWI08.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_ZWI08.Size = New System.Drawing.Size(21, 25)
        Me.NL_ZWI08.TabIndex = 52
        UltraToolTipInfo55.ToolTipText = "Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden" &
    " die weiteren Nachlässe von dieser Zwischensumme ermittelt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_ZWI08, UltraToolTipInfo55)
        Me.NL_ZWI08.UseVisualStyleBackColor = True
        '
        'NL_PRO08
        '
        Me.NL_PRO08.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NL_PRO08.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NL_PRO08.iBSAutoSelect = True
        Me.NL_PRO08.iBSFNr = 0
        Me.NL_PRO08.iBSMerkmal01 = Nothing
        Me.NL_PRO08.iBSMerkmal02 = Nothing
        Me.NL_PRO08.iBSPruefStatus = Nothing
        Me.NL_PRO08.iBSSMOD_ok = False
        Me.NL_PRO08.Location = New System.Drawing.Point(229, 207)
        Me.NL_PRO08.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_PRO08.MaskInput = "-nnn,nnn,nnn.nn"
        Me.NL_PRO08.Name = "NL_PRO08"
        Me.NL_PRO08.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.NL_PRO08.Size = New System.Drawing.Size(133, 25)
        Me.NL_PRO08.TabIndex = 51
        Me.NL_PRO08.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo56.ToolTipText = "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_PRO08, UltraToolTipInfo56)
        '
        'NL_FAN09
        '
        Me.NL_FAN09.iBSMerkmal01 = Nothing
        Me.NL_FAN09.iBSMerkmal02 = Nothing
        Me.NL_FAN09.Location = New System.Drawing.Point(435, 232)
        Me.NL_FAN09.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FAN09.Name = "NL_FAN09"
        Me.NL_FAN09.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FAN09.Size = New System.Drawing.Size(21, 25)
        Me.NL_FAN09.TabIndex = 62
        UltraToolTipInfo57.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibu" &
    "ng berücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FAN09, UltraToolTipInfo57)
        Me.NL_FAN09.UseVisualStyleBackColor = True
        '
        'NL_FRE09
        '
        Me.NL_FRE09.iBSMerkmal01 = Nothing
        Me.NL_FRE09.iBSMerkmal02 = Nothing
        Me.NL_FRE09.Location = New System.Drawing.Point(413, 232)
        Me.NL_FRE09.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FRE09.Name = "NL_FRE09"
        Me.NL_FRE09.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FRE09.Size = New System.Drawing.Size(21, 25)
        Me.NL_FRE09.TabIndex = 61
        UltraToolTipInfo58.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung b" &
    "erücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FRE09, UltraToolTipInfo58)
        Me.NL_FRE09.UseVisualStyleBackColor = True
        '
        'MW09
        '
        Me.MW09.iBSMerkmal01 = Nothing
        Me.MW09.iBSMerkmal02 = Nothing
        Me.MW09.Location = New System.Drawing.Point(392, 232)
        Me.MW09.Margin = New System.Windows.Forms.Padding(4)
        Me.MW09.Name = "MW09"
        Me.MW09.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MW09.Size = New System.Drawing.Size(21, 25)
        Me.MW09.TabIndex = 60
        UltraToolTipInfo59.ToolTipText = "Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer"
        Me.UTOOLTIP.SetUltraToolTip(Me.MW09, UltraToolTipInfo59)
        Me.MW09.UseVisualStyleBackColor = True
        '
        'NL_ZWI09
        '
        Me.NL_ZWI09.iBSMerkmal01 = Nothing
        Me.NL_ZWI09.iBSMerkmal02 = Nothing
        Me.NL_ZWI09.Location = New System.Drawing.Point(371, 232)
        Me.NL_ZWI09.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_ZWI09.Name = "NL_ZWI09"
        Me.NL_ZWI09.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_ZWI09.Size = New System.Drawing.Size(21, 25)
        Me.NL_ZWI09.TabIndex = 59
        UltraToolTipInfo60.ToolTipText = "Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden" &
    " die weiteren Nachlässe von dieser Zwischensumme ermittelt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_ZWI09, UltraToolTipInfo60)
        Me.NL_ZWI09.UseVisualStyleBackColor = True
        '
        'NL_PRO09
        '
        Me.NL_PRO09.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NL_PRO09.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NL_PRO09.iBSAutoSelect = True
        Me.NL_PRO09.iBSFNr = 0
        Me.NL_PRO09.iBSMerkmal01 = Nothing
        Me.NL_PRO09.iBSMerkmal02 = Nothing
        Me.NL_PRO09.iBSPruefStatus = Nothing
        Me.NL_PRO09.iBSSMOD_ok = False
        Me.NL_PRO09.Location = New System.Drawing.Point(229, 232)
        Me.NL_PRO09.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_PRO09.MaskInput = "-nnn,nnn,nnn.nn"
        Me.NL_PRO09.Name = "NL_PRO09"
        Me.NL_PRO09.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.NL_PRO09.Size = New System.Drawing.Size(133, 25)
        Me.NL_PRO09.TabIndex = 58
        Me.NL_PRO09.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo61.ToolTipText = "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_PRO09, UltraToolTipInfo61)
        '
        'NL_FAN10
        '
        Me.NL_FAN10.iBSMerkmal01 = Nothing
        Me.NL_FAN10.iBSMerkmal02 = Nothing
        Me.NL_FAN10.Location = New System.Drawing.Point(435, 257)
        Me.NL_FAN10.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FAN10.Name = "NL_FAN10"
        Me.NL_FAN10.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FAN10.Size = New System.Drawing.Size(21, 25)
        Me.NL_FAN10.TabIndex = 69
        UltraToolTipInfo62.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird auch bei der Angebotsschreibu" &
    "ng berücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FAN10, UltraToolTipInfo62)
        Me.NL_FAN10.UseVisualStyleBackColor = True
        '
        'NL_FRE10
        '
        Me.NL_FRE10.iBSMerkmal01 = Nothing
        Me.NL_FRE10.iBSMerkmal02 = Nothing
        Me.NL_FRE10.Location = New System.Drawing.Point(413, 257)
        Me.NL_FRE10.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_FRE10.Name = "NL_FRE10"
        Me.NL_FRE10.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_FRE10.Size = New System.Drawing.Size(21, 25)
        Me.NL_FRE10.TabIndex = 68
        UltraToolTipInfo63.ToolTipText = "Aktiviert: Der eventuell eingegebene Nachlass wird bei der Rechnungsschreibung b" &
    "erücksichtigt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_FRE10, UltraToolTipInfo63)
        Me.NL_FRE10.UseVisualStyleBackColor = True
        '
        'MW10
        '
        Me.MW10.iBSMerkmal01 = Nothing
        Me.MW10.iBSMerkmal02 = Nothing
        Me.MW10.Location = New System.Drawing.Point(392, 257)
        Me.MW10.Margin = New System.Windows.Forms.Padding(4)
        Me.MW10.Name = "MW10"
        Me.MW10.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MW10.Size = New System.Drawing.Size(21, 25)
        Me.MW10.TabIndex = 67
        UltraToolTipInfo64.ToolTipText = "Aktiviert: Nach diesem Nachlass erfolgt der Ausweis der Mehrwertsteuer"
        Me.UTOOLTIP.SetUltraToolTip(Me.MW10, UltraToolTipInfo64)
        Me.MW10.UseVisualStyleBackColor = True
        '
        'NL_ZWI10
        '
        Me.NL_ZWI10.iBSMerkmal01 = Nothing
        Me.NL_ZWI10.iBSMerkmal02 = Nothing
        Me.NL_ZWI10.Location = New System.Drawing.Point(371, 257)
        Me.NL_ZWI10.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_ZWI10.Name = "NL_ZWI10"
        Me.NL_ZWI10.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.NL_ZWI10.Size = New System.Drawing.Size(21, 25)
        Me.NL_ZWI10.TabIndex = 66
        UltraToolTipInfo65.ToolTipText = "Aktiviert: Nach diesem Nachlass wird eine Zwischensumme ausgewiesen. Dann werden" &
    " die weiteren Nachlässe von dieser Zwischensumme ermittelt"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_ZWI10, UltraToolTipInfo65)
        Me.NL_ZWI10.UseVisualStyleBackColor = True
        '
        'NL_PRO10
        '
        Me.NL_PRO10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NL_PRO10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NL_PRO10.iBSAutoSelect = True
        Me.NL_PRO10.iBSFNr = 0
        Me.NL_PRO10.iBSMerkmal01 = Nothing
        Me.NL_PRO10.iBSMerkmal02 = Nothing
        Me.NL_PRO10.iBSPruefStatus = Nothing
        Me.NL_PRO10.iBSSMOD_ok = False
        Me.NL_PRO10.Location = New System.Drawing.Point(229, 257)
        Me.NL_PRO10.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_PRO10.MaskInput = "-nnn,nnn,nnn.nn"
        Me.NL_PRO10.Name = "NL_PRO10"
        Me.NL_PRO10.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.NL_PRO10.Size = New System.Drawing.Size(133, 25)
        Me.NL_PRO10.TabIndex = 65
        Me.NL_PRO10.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo66.ToolTipText = "Prozentsatz [...< 100], oder wenn > 100 dann als Betrag in €"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_PRO10, UltraToolTipInfo66)
        '
        'NL_BEZ01
        '
        Me.NL_BEZ01.AutoSize = False
        Me.NL_BEZ01.iBSAutoSelect = True
        Me.NL_BEZ01.iBSFNr = 0
        Me.NL_BEZ01.iBSMerkmal01 = Nothing
        Me.NL_BEZ01.iBSMerkmal02 = Nothing
        Me.NL_BEZ01.iBSPruefStatus = Nothing
        Me.NL_BEZ01.iBSSMOD_ok = False
        Me.NL_BEZ01.Location = New System.Drawing.Point(9, 32)
        Me.NL_BEZ01.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_BEZ01.MaxLength = 40
        Me.NL_BEZ01.Name = "NL_BEZ01"
        Me.NL_BEZ01.Size = New System.Drawing.Size(220, 25)
        Me.NL_BEZ01.TabIndex = 1
        Me.NL_BEZ01.WordWrap = False
        '
        'NL_BEZ04
        '
        Me.NL_BEZ04.AutoSize = False
        Me.NL_BEZ04.iBSAutoSelect = True
        Me.NL_BEZ04.iBSFNr = 0
        Me.NL_BEZ04.iBSMerkmal01 = Nothing
        Me.NL_BEZ04.iBSMerkmal02 = Nothing
        Me.NL_BEZ04.iBSPruefStatus = Nothing
        Me.NL_BEZ04.iBSSMOD_ok = False
        Me.NL_BEZ04.Location = New System.Drawing.Point(9, 107)
        Me.NL_BEZ04.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_BEZ04.MaxLength = 40
        Me.NL_BEZ04.Name = "NL_BEZ04"
        Me.NL_BEZ04.Size = New System.Drawing.Size(220, 25)
        Me.NL_BEZ04.TabIndex = 22
        Me.NL_BEZ04.WordWrap = False
        '
        'NL_BEZ05
        '
        Me.NL_BEZ05.AutoSize = False
        Me.NL_BEZ05.iBSAutoSelect = True
        Me.NL_BEZ05.iBSFNr = 0
        Me.NL_BEZ05.iBSMerkmal01 = Nothing
        Me.NL_BEZ05.iBSMerkmal02 = Nothing
        Me.NL_BEZ05.iBSPruefStatus = Nothing
        Me.NL_BEZ05.iBSSMOD_ok = False
        Me.NL_BEZ05.Location = New System.Drawing.Point(9, 132)
        Me.NL_BEZ05.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_BEZ05.MaxLength = 40
        Me.NL_BEZ05.Name = "NL_BEZ05"
        Me.NL_BEZ05.Size = New System.Drawing.Size(220, 25)
        Me.NL_BEZ05.TabIndex = 29
        Me.NL_BEZ05.WordWrap = False
        '
        'NL_BEZ06
        '
        Me.NL_BEZ06.AutoSize = False
        Me.NL_BEZ06.iBSAutoSelect = True
        Me.NL_BEZ06.iBSFNr = 0
        Me.NL_BEZ06.iBSMerkmal01 = Nothing
        Me.NL_BEZ06.iBSMerkmal02 = Nothing
        Me.NL_BEZ06.iBSPruefStatus = Nothing
        Me.NL_BEZ06.iBSSMOD_ok = False
        Me.NL_BEZ06.Location = New System.Drawing.Point(9, 157)
        Me.NL_BEZ06.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_BEZ06.MaxLength = 40
        Me.NL_BEZ06.Name = "NL_BEZ06"
        Me.NL_BEZ06.Size = New System.Drawing.Size(220, 25)
        Me.NL_BEZ06.TabIndex = 36
        Me.NL_BEZ06.WordWrap = False
        '
        'NL_BEZ07
        '
        Me.NL_BEZ07.AutoSize = False
        Me.NL_BEZ07.iBSAutoSelect = True
        Me.NL_BEZ07.iBSFNr = 0
        Me.NL_BEZ07.iBSMerkmal01 = Nothing
        Me.NL_BEZ07.iBSMerkmal02 = Nothing
        Me.NL_BEZ07.iBSPruefStatus = Nothing
        Me.NL_BEZ07.iBSSMOD_ok = False
        Me.NL_BEZ07.Location = New System.Drawing.Point(9, 182)
        Me.NL_BEZ07.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_BEZ07.MaxLength = 40
        Me.NL_BEZ07.Name = "NL_BEZ07"
        Me.NL_BEZ07.Size = New System.Drawing.Size(220, 25)
        Me.NL_BEZ07.TabIndex = 43
        Me.NL_BEZ07.WordWrap = False
        '
        'NL_BEZ08
        '
        Me.NL_BEZ08.AutoSize = False
        Me.NL_BEZ08.iBSAutoSelect = True
        Me.NL_BEZ08.iBSFNr = 0
        Me.NL_BEZ08.iBSMerkmal01 = Nothing
        Me.NL_BEZ08.iBSMerkmal02 = Nothing
        Me.NL_BEZ08.iBSPruefStatus = Nothing
        Me.NL_BEZ08.iBSSMOD_ok = False
        Me.NL_BEZ08.Location = New System.Drawing.Point(9, 207)
        Me.NL_BEZ08.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_BEZ08.MaxLength = 40
        Me.NL_BEZ08.Name = "NL_BEZ08"
        Me.NL_BEZ08.Size = New System.Drawing.Size(220, 25)
        Me.NL_BEZ08.TabIndex = 50
        Me.NL_BEZ08.WordWrap = False
        '
        'NL_BEZ09
        '
        Appearance50.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NL_BEZ09.Appearance = Appearance50
        Me.NL_BEZ09.AutoSize = False
        Me.NL_BEZ09.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NL_BEZ09.iBSAutoSelect = True
        Me.NL_BEZ09.iBSFNr = 0
        Me.NL_BEZ09.iBSMerkmal01 = Nothing
        Me.NL_BEZ09.iBSMerkmal02 = Nothing
        Me.NL_BEZ09.iBSPruefStatus = Nothing
        Me.NL_BEZ09.iBSSMOD_ok = False
        Me.NL_BEZ09.Location = New System.Drawing.Point(9, 232)
        Me.NL_BEZ09.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_BEZ09.MaxLength = 40
        Me.NL_BEZ09.Name = "NL_BEZ09"
        Me.NL_BEZ09.Size = New System.Drawing.Size(220, 25)
        Me.NL_BEZ09.TabIndex = 57
        UltraToolTipInfo67.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Hinweis:</span> Dieser Nachlass wird vo" &
    "m <span style=""text-decoration:underline;"">Bruttobetrag</span> der Rechnung abg" &
    "ezogen!"
        UltraToolTipInfo67.ToolTipTitle = "Abzug Brutto!"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_BEZ09, UltraToolTipInfo67)
        Me.NL_BEZ09.WordWrap = False
        '
        'NL_BEZ10
        '
        Appearance51.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NL_BEZ10.Appearance = Appearance51
        Me.NL_BEZ10.AutoSize = False
        Me.NL_BEZ10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NL_BEZ10.iBSAutoSelect = True
        Me.NL_BEZ10.iBSFNr = 0
        Me.NL_BEZ10.iBSMerkmal01 = Nothing
        Me.NL_BEZ10.iBSMerkmal02 = Nothing
        Me.NL_BEZ10.iBSPruefStatus = Nothing
        Me.NL_BEZ10.iBSSMOD_ok = False
        Me.NL_BEZ10.Location = New System.Drawing.Point(9, 257)
        Me.NL_BEZ10.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_BEZ10.MaxLength = 40
        Me.NL_BEZ10.Name = "NL_BEZ10"
        Me.NL_BEZ10.Size = New System.Drawing.Size(220, 25)
        Me.NL_BEZ10.TabIndex = 64
        UltraToolTipInfo68.ToolTipTextFormatted = "<span style=""text-decoration:underline;"">Hinweis:</span> Dieser Nachlass wird vo" &
    "m <span style=""text-decoration:underline;"">Bruttobetrag</span> der Rechnung abg" &
    "ezogen!"
        UltraToolTipInfo68.ToolTipTitle = "Abzug Brutto!"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_BEZ10, UltraToolTipInfo68)
        Me.NL_BEZ10.WordWrap = False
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
        Me.START_GE.Location = New System.Drawing.Point(344, 655)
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
        Me.F7.Location = New System.Drawing.Point(816, 357)
        Me.F7.Margin = New System.Windows.Forms.Padding(4)
        Me.F7.Name = "F7"
        Me.F7.Size = New System.Drawing.Size(133, 25)
        Me.F7.TabIndex = 101
        Me.F7.Text = "F7: Abbruch"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.SPLITTER_VER)
        Me.Panel1.Location = New System.Drawing.Point(5, 57)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1082, 293)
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
        Me.SPLITTER_VER.Panel1.Controls.Add(Me.ABANZ)
        '
        'SPLITTER_VER.Panel2
        '
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel9)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_AB02)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FAN10)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FRE10)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.MW10)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_ZWI10)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_PRO10)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FAN09)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FRE09)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.MW09)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_ZWI09)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_PRO09)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FAN08)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FRE08)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.MW08)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_ZWI08)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_PRO08)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FAN07)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FRE07)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.MW07)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_ZWI07)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_PRO07)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FAN06)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FRE06)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.MW06)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_ZWI06)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_PRO06)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FAN05)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FRE05)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.MW05)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_ZWI05)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_PRO05)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FAN04)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FRE04)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.MW04)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_ZWI04)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_PRO04)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FAN03)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FRE03)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.MW03)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_ZWI03)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_PRO03)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FAN02)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FRE02)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.MW02)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_ZWI02)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_PRO02)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel8)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel7)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel6)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel5)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel4)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel3)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FAN01)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_FRE01)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.MW01)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_ZWI01)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel2)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_PRO01)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.AA_10)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.AA_09)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.AA_08)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.AA_07)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.AA_06)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.AA_05)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.AA_04)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.AA_03)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.AA_02)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_BEZ02)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.AA_01)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.IBSLabel1)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_BEZ10)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_BEZ09)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_BEZ08)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_BEZ07)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_BEZ06)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_BEZ05)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_BEZ04)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_BEZ03)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.NL_BEZ01)
        Me.SPLITTER_VER.Panel2.Controls.Add(Me.KUBEZ1_Label)
        Me.SPLITTER_VER.Size = New System.Drawing.Size(1080, 291)
        Me.SPLITTER_VER.SplitterDistance = 305
        Me.SPLITTER_VER.SplitterWidth = 5
        Me.SPLITTER_VER.TabIndex = 288
        Me.SPLITTER_VER.TabStop = False
        '
        'ABANZ
        '
        Me.ABANZ.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.ABANZ.DisplayLayout.Appearance = Appearance26
        Me.ABANZ.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.ABANZ.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance33.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance33.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance33.BorderColor = System.Drawing.SystemColors.Window
        Me.ABANZ.DisplayLayout.GroupByBox.Appearance = Appearance33
        Appearance34.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ABANZ.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance34
        Me.ABANZ.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance35.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance35.BackColor2 = System.Drawing.SystemColors.Control
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance35.ForeColor = System.Drawing.SystemColors.GrayText
        Me.ABANZ.DisplayLayout.GroupByBox.PromptAppearance = Appearance35
        Me.ABANZ.DisplayLayout.MaxColScrollRegions = 1
        Me.ABANZ.DisplayLayout.MaxRowScrollRegions = 1
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ABANZ.DisplayLayout.Override.ActiveCellAppearance = Appearance36
        Appearance27.BackColor = System.Drawing.SystemColors.Highlight
        Appearance27.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.ABANZ.DisplayLayout.Override.ActiveRowAppearance = Appearance27
        Me.ABANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.ABANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Me.ABANZ.DisplayLayout.Override.CardAreaAppearance = Appearance28
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Appearance37.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.ABANZ.DisplayLayout.Override.CellAppearance = Appearance37
        Me.ABANZ.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.ABANZ.DisplayLayout.Override.CellPadding = 0
        Appearance29.BackColor = System.Drawing.SystemColors.Control
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.ABANZ.DisplayLayout.Override.GroupByRowAppearance = Appearance29
        Appearance38.TextHAlignAsString = "Left"
        Me.ABANZ.DisplayLayout.Override.HeaderAppearance = Appearance38
        Me.ABANZ.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.ABANZ.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BorderColor = System.Drawing.Color.Silver
        Me.ABANZ.DisplayLayout.Override.RowAppearance = Appearance39
        Me.ABANZ.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ABANZ.DisplayLayout.Override.TemplateAddRowAppearance = Appearance40
        Me.ABANZ.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.ABANZ.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.ABANZ.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.ABANZ.iBSHilfe_Einsprung = Nothing
        Me.ABANZ.iBSMerkmal01 = Nothing
        Me.ABANZ.iBSMerkmal02 = Nothing
        Me.ABANZ.Location = New System.Drawing.Point(0, 0)
        Me.ABANZ.Margin = New System.Windows.Forms.Padding(4)
        Me.ABANZ.Name = "ABANZ"
        Me.ABANZ.Size = New System.Drawing.Size(304, 282)
        Me.ABANZ.TabIndex = 200
        Me.ABANZ.Text = "IBSuGrid1"
        '
        'NL_AB02
        '
        Me.NL_AB02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NL_AB02.iBSAutoSelect = True
        Me.NL_AB02.iBSFNr = 0
        Me.NL_AB02.iBSMerkmal01 = Nothing
        Me.NL_AB02.iBSMerkmal02 = Nothing
        Me.NL_AB02.iBSPruefStatus = Nothing
        Me.NL_AB02.iBSSMOD_ok = False
        Me.NL_AB02.Location = New System.Drawing.Point(649, 57)
        Me.NL_AB02.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_AB02.MaskInput = "-nnn,nnn,nnn.nn"
        Me.NL_AB02.Name = "NL_AB02"
        Me.NL_AB02.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        Me.NL_AB02.Size = New System.Drawing.Size(110, 25)
        Me.NL_AB02.TabIndex = 15
        Me.NL_AB02.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        UltraToolTipInfo69.ToolTipTextFormatted = "Ab dieser Rechnungssumme wird dieser Nachlass (=2.Nachlass) berücksichtigt❗"
        Me.UTOOLTIP.SetUltraToolTip(Me.NL_AB02, UltraToolTipInfo69)
        '
        'IBSLabel7
        '
        Me.IBSLabel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IBSLabel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IBSLabel7.ForeColor = System.Drawing.Color.Blue
        Me.IBSLabel7.iBSMerkmal01 = Nothing
        Me.IBSLabel7.iBSMerkmal02 = Nothing
        Me.IBSLabel7.Location = New System.Drawing.Point(564, 116)
        Me.IBSLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel7.Name = "IBSLabel7"
        Me.IBSLabel7.Size = New System.Drawing.Size(192, 168)
        Me.IBSLabel7.TabIndex = 332
        Me.IBSLabel7.Text = resources.GetString("IBSLabel7.Text")
        UltraToolTipInfo70.ToolTipTextFormatted = "Steuerung der Ausgabevarianten:"
        Me.UTOOLTIP.SetUltraToolTip(Me.IBSLabel7, UltraToolTipInfo70)
        '
        'NL_BEZ02
        '
        Me.NL_BEZ02.AutoSize = False
        Me.NL_BEZ02.iBSAutoSelect = True
        Me.NL_BEZ02.iBSFNr = 0
        Me.NL_BEZ02.iBSMerkmal01 = Nothing
        Me.NL_BEZ02.iBSMerkmal02 = Nothing
        Me.NL_BEZ02.iBSPruefStatus = Nothing
        Me.NL_BEZ02.iBSSMOD_ok = False
        Me.NL_BEZ02.Location = New System.Drawing.Point(9, 57)
        Me.NL_BEZ02.Margin = New System.Windows.Forms.Padding(4)
        Me.NL_BEZ02.MaxLength = 40
        Me.NL_BEZ02.Name = "NL_BEZ02"
        Me.NL_BEZ02.Size = New System.Drawing.Size(220, 25)
        Me.NL_BEZ02.TabIndex = 8
        Me.NL_BEZ02.WordWrap = False
        '
        'IBSLabel1
        '
        Me.IBSLabel1.iBSMerkmal01 = Nothing
        Me.IBSLabel1.iBSMerkmal02 = Nothing
        Me.IBSLabel1.Location = New System.Drawing.Point(468, 0)
        Me.IBSLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.IBSLabel1.Name = "IBSLabel1"
        Me.IBSLabel1.Size = New System.Drawing.Size(95, 28)
        Me.IBSLabel1.TabIndex = 305
        Me.IBSLabel1.Text = "Abzugsart"
        Me.IBSLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'KABSB111
        '
        Me.UTOOLTIP.ContainingControl = Me
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(1092, 420)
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
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KABSB111"
        Me.ShowInTaskbar = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.[Show]
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KABSB111 - Schlußblatt"
        Me.Controls.SetChildIndex(Me.mnuPGM, 0)
        Me.Controls.SetChildIndex(Me.toolstripPGM, 0)
        Me.Controls.SetChildIndex(Me.START_GE, 0)
        Me.Controls.SetChildIndex(Me.F7, 0)
        Me.Controls.SetChildIndex(Me.F8, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.toolstripPGM.ResumeLayout(False)
        Me.toolstripPGM.PerformLayout()
        Me.mnuPGM.ResumeLayout(False)
        Me.mnuPGM.PerformLayout()
        Me.cmnAnzeige.ResumeLayout(False)
        CType(Me.EP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_BEZ03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AA_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AA_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AA_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AA_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AA_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AA_06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AA_07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AA_08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AA_09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AA_10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_PRO01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_PRO02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_PRO03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_PRO04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_PRO05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_PRO06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_PRO07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_PRO08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_PRO09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_PRO10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_BEZ01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_BEZ04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_BEZ05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_BEZ06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_BEZ07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_BEZ08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_BEZ09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_BEZ10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnm218.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel1.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.ResumeLayout(False)
        Me.SPLITTER_VER.Panel2.PerformLayout()
        CType(Me.SPLITTER_VER, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SPLITTER_VER.ResumeLayout(False)
        CType(Me.ABANZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_AB02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NL_BEZ02, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
