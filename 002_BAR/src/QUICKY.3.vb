' Turns a number typed into the FOLGE field into a follow-up program name and manages that field's
' colors, status text and focus. Entering FOLGE highlights it. Down, Return or Tab call L_FOLGE,
' which flashes F8 and then looks the number up. A match sets FolgeProgramm, stores LetzteVariante
' and calls L_ENDE. An unknown number brings up a warning through ASK and clears the field.
' Leaving FOLGE restores its display colors and moves focus to F8, except for the first Leave
' after StartMerker is set.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Report.Table
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Public Class QUICKY
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Fills FolgeProgramm from the number in FOLGE. Only a listed number reaches LetzteVariante
    ''' and L_ENDE; any other number returns early after the warning.
    ''' </summary>
    Private Sub L_FOLGE()

        ' Refresh repaints F8 in F8Farbe before Sleep blocks the UI thread for 150 ms, and then
        ' F8_FARBE_H is restored. Without the Refresh, the thread would sleep before painting, so
        ' the flash color might never be shown.
        F8.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(150)
        F8.BackColor = F8_FARBE_H

        ' The cases are grouped by topic rather than sorted, and each number appears once, so
        ' their order does not change the result; for example 1113 gives "KABKA111". The digits in
        ' a program name need not match its case number: 380 gives "KABRK300" and 1132 gives
        ' "KABKA215".
        Select Case iBSInt(FOLGE.Value)

            ' Folgeprogramme:
            Case 1 : FolgeProgramm = "KASFT001"      ' Kasse
            Case 2 : FolgeProgramm = "GLADRESSEN"      ' Adressen
            Case 3 : FolgeProgramm = "GLME"      ' Mitarbeiter
            Case 4 : FolgeProgramm = "KASPA004"      ' Artikel
            Case 6 : FolgeProgramm = "KASGW006"      ' Gutscheine
            Case 7 : FolgeProgramm = "KASST007"      ' Arbeitsplaetze
            Case 8 : FolgeProgramm = "KASBK008"      ' Bankkonten
            Case 9 : FolgeProgramm = "KASTX009"      ' Mehrwertsteuern
            Case 10 : FolgeProgramm = "KASKA010"      ' Kundenkarten
            Case 12 : FolgeProgramm = "KASSA012"      ' Saeulen
            Case 15 : FolgeProgramm = "KASKT015"      ' Kassierer
            Case 20 : FolgeProgramm = "KASMA020"      ' Marken
            Case 22 : FolgeProgramm = "KASGE022"      ' Geraete
            Case 24 : FolgeProgramm = "KASLO024"      ' Loehne
            Case 25 : FolgeProgramm = "KASSM025"      ' Spesen
            Case 30 : FolgeProgramm = "KASTL030"      ' Textlistenuebergabe
            Case 80 : FolgeProgramm = "KASFO080"      ' Formulartexte
            Case 111 : FolgeProgramm = "KABPR111"      ' Projekte
                ' Lagerbewegungen
            Case 1111 : FolgeProgramm = "KABOZ111"      ' Offene Zahlungen
            Case 1112 : FolgeProgramm = "KABZG111"      ' Zahlungsvorschlaege
            Case 1113 : FolgeProgramm = "KABKA111"      ' Kassenbuch
            Case 1114 : FolgeProgramm = "KABPA111"      ' Personaleinsatz
            Case 1115 : FolgeProgramm = "KABEA111"      ' Einkaufs- und Auftragserfassung
            Case 1116 : FolgeProgramm = "KABAT111"      ' Arbeitsplatzteile
            Case 1117 : FolgeProgramm = "KABAD111"      'Anzahlungsrechnung mit freier Verteilung
            Case 1118 : FolgeProgramm = "KABSB111"      ' Sachbuchrechnungen
            Case 1119 : FolgeProgramm = "KABKT111"      'Kostenfrei
                ' Finanzbuchhaltung
            Case 113 : FolgeProgramm = "KABPO113"      ' Postenkopie
            Case 1131 : FolgeProgramm = "KABKO113"      ' Kostenbuchung
            Case 1132 : FolgeProgramm = "KABKA215"      ' Kassenbuch allgemein
            Case 1133 : FolgeProgramm = "KABUP113"      ' Umbuchungeskopien
            Case 1134 : FolgeProgramm = "KABGL113"      ' Gutschriftsmaske
            Case 1135 : FolgeProgramm = "KABSA113"      ' Sammelaustellung
            Case 1136 : FolgeProgramm = "KAL113"      ' Buchung1108/1136
                ' Allgemeiner Verkauf
            Case 115 : FolgeProgramm = "KABGO115"      ' Gutscheine ausstellen
            Case 280 : FolgeProgramm = "KAL280"      ' Angebote
            Case 285 : FolgeProgramm = "KAL285"      ' Auftragsbestaetigungen
            Case 210 : FolgeProgramm = "KABSK210"      ' Skontrolle fuer M7
            Case 213 : FolgeProgramm = "KABKK213"      ' Kassentransfer
            Case 215 : FolgeProgramm = "KABTK215"      ' Kassentageslauf
            Case 220 : FolgeProgramm = "KABEN220"      ' Entnahmen
            Case 250 : FolgeProgramm = "KAL250"      ' Lieferscheine
            Case 255 : FolgeProgramm = "KABUR255"      ' Ruecknahmen
            Case 265 : FolgeProgramm = "KAL265"      ' Vertriebsrechnungen
            Case 266 : FolgeProgramm = "KAL266"      ' Gutschriften
            Case 268 : FolgeProgramm = "KAL268"      ' Vertriebsrechnungen aus Projekten
            Case 300 : FolgeProgramm = "KABGM300"      ' Zu-/Abgaenge Anlagegueter
            Case 305 : FolgeProgramm = "KABTM305"      ' Technische Mittel
            Case 310 : FolgeProgramm = "KABME310"      ' Messen, Messener verkauf
            Case 350 : FolgeProgramm = "KAL350"      ' Bestellungen
            Case 370 : FolgeProgramm = "KAL370"      ' Lieferscheine Eingang
            Case 373 : FolgeProgramm = "KAL373"      ' Eingangsrechnungen
            Case 374 : FolgeProgramm = "KAL374"      ' Gutschriften
            Case 380 : FolgeProgramm = "KABRK300"      ' ReKlamationsverwaltung
                ' Diverse Belege
            Case 600 : FolgeProgramm = "KAL600"      ' Frauenarbeit
            Case 601 : FolgeProgramm = "KAL601"      ' Holzeinschlag
            Case 602 : FolgeProgramm = "KAL602"      ' Holzverkauf vom Wald
            Case 603 : FolgeProgramm = "KAL603"      ' Diverse Arbeiten
            Case 604 : FolgeProgramm = "KAL604"      ' SmartPad
            Case 500 : FolgeProgramm = "KABKO500"      ' Bargeldkonvertierung
            Case 510 : FolgeProgramm = "KABNK510"      ' Umtausch fremde Waehrung
            Case 700 : FolgeProgramm = "KABAR700"      ' Auftragsverwaltung
            Case 710 : FolgeProgramm = "KABRA710"      ' Rekapitulation
                ' Aktuelle Listen:
            Case 720 : FolgeProgramm = "KABDT111"      ' Datensichten
            Case 722 : FolgeProgramm = "KABEU111"      ' Englische Udg-Liste
            Case 730 : FolgeProgramm = "KABA8730"      ' ALTE ArtLsitung
            Case 790 : FolgeProgramm = "KABIE790"      ' Importierte Excel Sheets
            Case 795 : FolgeProgramm = "KABUB795"      ' Unbenutzte Artikel
                ' Tankstellen:
            Case 900 : FolgeProgramm = "KADFA900"      ' Farbtest
            Case 920 : FolgeProgramm = "KADGL920"      ' Girocardliste
            Case 995 : FolgeProgramm = "KADPP995"      ' Drucken Pausieren

            Case 999 : FolgeProgramm = "FTP999"
            Case 911 : FolgeProgramm = "GLBENUTZER"      ' Benutzer

            ' Any number without a case of its own lands here, for example 5 or 11.
            Case Else

                ' ASKText is emptied first so that no keys from an earlier dialog are left over.
                ' PutItemID then fills it key by key: T0 holds the message with the entered
                ' number, B0 holds the single "OK" button, and T1–T5 and B1–B5 are set empty.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Variante '" & iBSInt(FOLGE.Value) & "' ist nicht vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                ' DollarStatus is set to 0 just before ASK() shows the dialog built in ASKText.
                DollarStatus = 0
                ASK()

                ' The field is cleared and refocused so the user can type again. Return skips
                ' LetzteVariante and L_ENDE, so a rejected number is never remembered and no
                ' follow-up program runs.
                FOLGE.Value = vbNullString
                FOLGE.Focus()
                Return

        End Select

        ' The raw field value is stored here, not the iBSInt result that was used to choose the
        ' case.
        LetzteVariante = FOLGE.Value
        FOLGE.Focus()
        Call L_ENDE()
    End Sub


    ''' <summary>
    ''' Switches FOLGE to its active colors and shows its hint in the status bar. Refresh makes the
    ''' change visible at once.
    ''' </summary>
    Private Sub FOLGE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FOLGE.Enter
        FOLGE.Appearance.ForeColor = FARBE_AKT_V
        FOLGE.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Folgeprogrammnummer")
        Refresh()
    End Sub

    ''' <summary>
    ''' Down, Return and Tab all confirm the entry through L_FOLGE, and Up only refocuses FOLGE.
    ''' Right, Left, PageDown, Home and End have empty branches, so those keys keep the editor's
    ''' default behaviour.
    ''' </summary>
    Private Sub FOLGE_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FOLGE.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                FOLGE.Focus()

            Case Keys.Down
                L_FOLGE()

            Case Keys.Right
                'Standard-Editor

            Case Keys.Left
                'Standard-Editor

            Case Keys.PageDown

            Case Keys.Home

            Case Keys.Return
                'Standard-Editor
                L_FOLGE()

            Case Keys.Tab
                L_FOLGE()

            Case Keys.End

        End Select

    End Sub

    ''' <summary>
    ''' When StartMerker is set, the first Leave only clears the flag and exits, so colors, status
    ''' text and focus stay as they are. Every later Leave runs the restore steps below.
    ''' </summary>
    Private Sub FOLGE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FOLGE.Leave

        If StartMerker Then
            StartMerker = False
            Exit Sub

        End If

        If iBSInt(FOLGE.Value) = 0 Then
        End If

        ' Swaps the active colors set in FOLGE_Enter back to the display colors FARBE_ANZ_V and
        ' FARBE_ANZ_H, and clears the status text.
        FOLGE.Appearance.ForeColor = FARBE_ANZ_V
        FOLGE.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
        ' Focus always goes to F8 after a normal Leave, whatever key or click moved focus away
        ' from FOLGE.
        F8.Focus()

    End Sub

End Class
