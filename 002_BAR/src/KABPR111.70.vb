' Field events and favorite-menu handlers of the KABPR111 form. When BAUHERR2 or BIETER loses
' focus, the typed ident number goes to L_LESE_ADI. That call reports through the shared
' DollarStatus, and on success the first row of dtGLADRES is formatted into the companion field
' PLANUNG or H_BIETER. A not-found number instead shows an ASK message and empties both fields.
' Entering BIETER highlights it, records it in AKT_FELD and can switch ebene from 1 to 2 through
' L_SCHALTEN. Every ASK message is built key by key into ASKText with PutItemID before ASK is
' called, and the eight tsm_SSL menu items either warn that no favorite is set or forward to the
' matching tsb_P toolbar button.
Imports GL

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' BAUHERR2 Leave
    ''' </summary>
    ''' <param name="sender">Objekt that called the handler</param>
    ''' <param name="e">EventArgs</param>
    Private Sub BAUHERR2_Leave(sender As Object, e As EventArgs) Handles BAUHERR2.Leave
        'Feldfarben auf Sollzustand retten und Tastenfeldbeschreibung löschen.
        BAUHERR2.Appearance.ForeColor = FARBE_ANZ_V
        ' Together with the foreground color set above, this returns the field from an entry
        ' highlight of the FARBE_AKT kind, as BIETER_Enter applies it, to the FARBE_ANZ display
        ' colors.
        BAUHERR2.Appearance.BackColor = FARBE_ANZ_H
        ' The empty status text removes the field hint, and Refresh repaints the reset colors at
        ' once, before the lookup and any dialog below run.
        iBS_SetStatusText("")
        Me.Refresh()
        'Bei 0 oder bei dirty: Ausgabefeld löschen
        If iBSInt(BAUHERR2.Value) = 0 Then
            ' Any input that iBSInt turns into 0 counts as no entry, so the field and its PLANUNG
            ' output are both emptied and no address text of an earlier number stays visible.
            BAUHERR2.Value = ""   'Wert                   
            PLANUNG.Value = ""
        Else
            'Es ist eine Identnummer im Maskenfeld -> weitermachen:
            'Lese mit identischer Prozedur  
            'Adressine aus GLADRES, wenn Adressine nicht vorhanden  
            'dann ASK.  Ausgaben weitgehend analog zum Unterformular
            'in iBSADRESO  
            DollarStatus = 0
            ' DollarStatus is set to 0 just before the call, so a leftover value cannot pass as
            ' this lookup's result. The branches below read 0 as found, with the address in row 0
            ' of dtGLADRES, and -1 as not found.
            L_LESE_ADI(iBSInt(BAUHERR2.Value))

            ' A status other than 0 or -1 falls through both branches, leaving BAUHERR2 and
            ' PLANUNG unchanged and showing no message.
            If DollarStatus = 0 Then
                '$1=0: Adresse belegt: Ausgabefeld belegen 

                If iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim = "" Then
                    ' The highest filled name line decides the layout. NAME4 filled gives NAME1 to
                    ' NAME4, and otherwise NAME3 filled gives NAME1 to NAME3. Failing that, NAME2
                    ' filled gives NAME1 and NAME2, and else NAME1 stands alone. Lower names are
                    ' included even when blank.
                    If iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim <> "" Then
                        ' Parts are joined by " · ", but PLZ_STR and ORT only by a space. For
                        ' example, NAME1 "A", NAME2 "B", NAME3 "C", STR "S 1", PLZ_STR "10" and
                        ' ORT "X" give "A · B · C · S 1 · 10 X".
                        PLANUNG.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                    Else
                        If iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim <> "" Then
                            PLANUNG.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                        Else
                            ' Reached when NAME2, NAME3 and NAME4 are all blank after Trim, so
                            ' only NAME1 precedes the street.
                            PLANUNG.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                        End If
                    End If
                Else
                    ' NAME4 filled puts all four name lines in, so a blank NAME2 or NAME3 still
                    ' shows as an empty segment between two separators.
                    PLANUNG.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                End If

            Else

                ' Only the not-found status produces a message, and the text quotes the field
                ' value as typed, not the iBSInt result.
                If DollarStatus = -1 Then
                    '$1=-1:  sonstiger Fehler (verm. Eingabefehler)

                    'Feld löschen
                    ASKText = ""
                    ' ASKText was emptied first so no keys of an earlier dialog remain. T0 carries
                    ' the message, B0 is the single button "OK", and every other T and B key is
                    ' set empty.
                    PutItemID(ASKText, "T0", "Keine Identnummer '" & BAUHERR2.Value & "' gefunden!")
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
                    ' BI gets "I" in both not-found messages, while the favorite-menu notices
                    ' below use "!".
                    PutItemID(ASKText, "BI", "I")
                    ' DollarStatus goes back to 0 before ASK, as before every ASK call in this
                    ' file, so the -1 from the lookup is not left in it while the dialog runs.
                    DollarStatus = 0
                    ASK()
                    ' Once ASK returns, both fields are emptied so an unknown number is not kept
                    ' in the form.
                    BAUHERR2.Value = ""
                    PLANUNG.Value = ""

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' BIETER Enter
    ''' </summary>
    ''' <param name="sender">Objekt that called the handler</param>
    ''' <param name="e">EventArgs</param>
    Private Sub BIETER_Enter(sender As Object, e As EventArgs) Handles BIETER.Enter
        ' The first entry into BIETER while ebene is 1 moves the form to ebene 2 and calls
        ' L_SCHALTEN. Later entries at ebene 2 skip both steps.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        'Markierung des aktuellen Feldes vorbereiten:
        AKT_FELD = "BIETER"
        ' ADNR is zeroed on every entry into BIETER, whatever value it held before.
        ADNR = 0
        'Aktuelles Feld mit Sollfarben markieren:
        BIETER.Appearance.ForeColor = FARBE_AKT_V
        BIETER.Appearance.BackColor = FARBE_AKT_H
        ' This hint stays until BIETER_Leave replaces it with an empty status text.
        iBS_SetStatusText("Identnummer des Bieters für dieses Projekt")
        Me.Refresh()
        ' L_GRID_EA runs last, after Refresh has repainted the highlight.
        L_GRID_EA()
    End Sub
    ''' <summary>
    ''' KeyDown; Normale freibelegbare Taste:  Tastendruck auffangen
    ''' </summary>
    ''' <param name="sender">Objekt that called the handler</param>
    ''' <param name="e">EventArgs</param>
    Private Sub BIETER_KeyDown(sender As Object, e As KeyEventArgs) Handles BIETER.KeyDown
        'Tastendruck auffangen:
        Select Case e.KeyValue
            ' Up moves focus to BAUHERR2, while Down and Enter move it to BAUHERR. The other
            ' listed keys have empty cases, and e.Handled is never set, so the control itself
            ' still processes every key.
            Case Keys.Up        'Pfeil hoch:
                BAUHERR2.Focus()
            Case Keys.Down        'Pfeil runter:
                BAUHERR.Focus()
            Case Keys.Right        'Pfeil rechts:
            Case Keys.Left        'Pfeil links:
            Case Keys.PageDown        'Bild vor:
            Case Keys.Home        'Home:
            Case Keys.Tab        'tab:
            Case Keys.Enter        'ENTER:
                BAUHERR.Focus()
            ' This case compares e.KeyValue with the plain number 127 rather than with a Keys
            ' member, and it takes no action.
            Case 127        'Entf:
            Case Keys.End        'Ende:
        End Select
        'Tastenverarbeitung beendet
    End Sub
    ''' <summary>
    ''' BIETER Leave
    ''' </summary>
    ''' <param name="sender">Objekt that called the handler</param>
    ''' <param name="e">EventArgs</param>
    Private Sub BIETER_Leave(sender As Object, e As EventArgs) Handles BIETER.Leave
        'Und anschließend:
        'Felder il aller Regel sofort prüfen und Horizontgrunddaten lesen:
        'Feldfarben auf Sollzustand retten und Tastenfeldbeschreibung löschen.
        BIETER.Appearance.ForeColor = FARBE_ANZ_V
        ' This is the same color reset as in BAUHERR2_Leave, undoing the FARBE_AKT highlight set
        ' in BIETER_Enter.
        BIETER.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()
        'Bei 0 oder bei dirty: Ausgabefeld löschen
        If iBSInt(BIETER.Value) = 0 Then
            ' Zero, or any input iBSInt reads as 0, empties BIETER and its output field H_BIETER.
            BIETER.Value = ""   'Wert                   
            H_BIETER.Value = ""
        Else
            'Es ist eine Identnummer im Maskenfeld -> weitermachen:
            'Lese mit identischer Prozedur  
            'Adressine aus GLADRES, wenn Adressine nicht vorhanden  
            'dann ASK.  Ausgaben weitgehend analog zum Unterformular
            'in iBSADRESO  
            DollarStatus = 0
            ' The lookup and status handling match BAUHERR2_Leave, but the result goes to H_BIETER
            ' instead of PLANUNG.
            L_LESE_ADI(iBSInt(BIETER.Value))

            ' A status other than 0 or -1 leaves BIETER and H_BIETER as they are, without a
            ' message.
            If DollarStatus = 0 Then
                '$1=0: Adresse belegt: Ausgabefeld belegen 

                If iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim = "" Then
                    ' Name lines are selected by the same highest-filled rule as for PLANUNG, with
                    ' lower names included even when blank.
                    If iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim <> "" Then
                        H_BIETER.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                    Else
                        If iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim <> "" Then
                            ' For example, NAME1 "A" and NAME2 "B" with NAME3 and NAME4 blank, STR
                            ' "S 1", PLZ_STR "10" and ORT "X" yield "A · B · S 1 · 10 X".
                            H_BIETER.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                        Else
                            H_BIETER.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                        End If
                    End If
                Else
                    ' All four name lines are shown here because NAME4 is filled.
                    H_BIETER.Value = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME2")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME3")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME4")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("STR")).Trim & " · " & iBSStr(dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & iBSStr(dtGLADRES.Rows(0).Item("ORT")).Trim
                End If

            Else

                If DollarStatus = -1 Then
                    '$1=-1:  sonstiger Fehler (verm. Eingabefehler)

                    'Feld löschen
                    ASKText = ""
                    ' The message quotes BIETER.Value as typed, and only B0 carries a button
                    ' label.
                    PutItemID(ASKText, "T0", "Keine Identnummer '" & BIETER.Value & "' gefunden!")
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
                    PutItemID(ASKText, "BI", "I")
                    ' DollarStatus is cleared before ASK so the -1 from the lookup is not left in
                    ' it.
                    DollarStatus = 0
                    ASK()
                    ' Both fields are emptied after the dialog so no unknown number stays in
                    ' BIETER.
                    BIETER.Value = ""
                    H_BIETER.Value = ""

                End If

            End If
        End If
    End Sub

    Private Sub tsm_SSL_01_Click(sender As Object, e As EventArgs) Handles tsm_SSL_01.Click
        ' The menu caption is compared exactly with its default text "Programm 01". While it
        ' matches, no favorite is set and only a notice appears, and any other caption counts as a
        ' defined favorite.
        If tsm_SSL_01.Text = "Programm 01" Then
            'Hier ist noch kein Programmfavorit (=01) definiert...
            ASKText = ""
            PutItemID(ASKText, "T0", "Hier ist noch kein Programmfavorit (=01) definiert!")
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
            ' BI is "!" in every favorite notice, unlike the "I" of the not-found messages.
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ' Nothing else follows the notice. Only the Else branch calls tsb_P01.PerformClick,
            ' which raises that toolbar button's Click event.
            ASK()
        Else
            'Programm  ausführen: 
            tsb_P01.PerformClick()
        End If
    End Sub

    Private Sub tsm_SSL_02_Click(sender As Object, e As EventArgs) Handles tsm_SSL_02.Click
        ' This is the same check for favorite 02. A caption other than "Programm 02" forwards to
        ' tsb_P02 through PerformClick.
        If tsm_SSL_02.Text = "Programm 02" Then
            'Hier ist noch kein Programmfavorit (=02) definiert...
            ASKText = ""
            PutItemID(ASKText, "T0", "Hier ist noch kein Programmfavorit (=02) definiert!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
        Else
            'Programm  ausführen: 
            tsb_P02.PerformClick()
        End If
    End Sub

    Private Sub tsm_SSL_03_Click(sender As Object, e As EventArgs) Handles tsm_SSL_03.Click
        ' For favorite 03, only the exact default caption "Programm 03" shows the notice, and
        ' anything else clicks tsb_P03.
        If tsm_SSL_03.Text = "Programm 03" Then
            'Hier ist noch kein Programmfavorit (=03) definiert...
            ASKText = ""
            PutItemID(ASKText, "T0", "Hier ist noch kein Programmfavorit (=03) definiert!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
        Else
            'Programm  ausführen: 
            tsb_P03.PerformClick()
        End If
    End Sub

    Private Sub tsm_SSL_04_Click(sender As Object, e As EventArgs) Handles tsm_SSL_04.Click
        ' For favorite 04, the exact caption "Programm 04" means unset, and otherwise tsb_P04 is
        ' clicked.
        If tsm_SSL_04.Text = "Programm 04" Then
            'Hier ist noch kein Programmfavorit (=04) definiert...
            ASKText = ""
            PutItemID(ASKText, "T0", "Hier ist noch kein Programmfavorit (=04) definiert!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
        Else
            'Programm  ausführen: 
            tsb_P04.PerformClick()
        End If
    End Sub

    Private Sub tsm_SSL_05_Click(sender As Object, e As EventArgs) Handles tsm_SSL_05.Click
        ' For favorite 05, the exact caption "Programm 05" shows the notice, and any other caption
        ' forwards to tsb_P05.
        If tsm_SSL_05.Text = "Programm 05" Then
            'Hier ist noch kein Programmfavorit (=05) definiert...
            ASKText = ""
            PutItemID(ASKText, "T0", "Hier ist noch kein Programmfavorit (=05) definiert!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
        Else
            'Programm  ausführen: 
            tsb_P05.PerformClick()
        End If
    End Sub

    Private Sub tsm_SSL_06_Click(sender As Object, e As EventArgs) Handles tsm_SSL_06.Click
        ' For favorite 06, the exact caption "Programm 06" means unset, and otherwise tsb_P06 is
        ' clicked.
        If tsm_SSL_06.Text = "Programm 06" Then
            'Hier ist noch kein Programmfavorit (=06) definiert...
            ASKText = ""
            PutItemID(ASKText, "T0", "Hier ist noch kein Programmfavorit (=06) definiert!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
        Else
            'Programm  ausführen: 
            tsb_P06.PerformClick()
        End If
    End Sub

    Private Sub tsm_SSL_07_Click(sender As Object, e As EventArgs) Handles tsm_SSL_07.Click
        ' For favorite 07, the exact caption "Programm 07" shows the notice, and any other caption
        ' forwards to tsb_P07.
        If tsm_SSL_07.Text = "Programm 07" Then
            'Hier ist noch kein Programmfavorit (=07) definiert...
            ASKText = ""
            PutItemID(ASKText, "T0", "Hier ist noch kein Programmfavorit (=07) definiert!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
        Else
            'Programm  ausführen: 
            tsb_P07.PerformClick()
        End If
    End Sub

    Private Sub tsm_SSL_08_Click(sender As Object, e As EventArgs) Handles tsm_SSL_08.Click
        ' For favorite 08, the last of the eight handlers, the exact caption "Programm 08" means
        ' unset, and otherwise tsb_P08 is clicked.
        If tsm_SSL_08.Text = "Programm 08" Then
            'Hier ist noch kein Programmfavorit (=08) definiert...
            ASKText = ""
            PutItemID(ASKText, "T0", "Hier ist noch kein Programmfavorit (=08) definiert!")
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
        Else
            'Programm  ausführen: 
            tsb_P08.PerformClick()
        End If
    End Sub

End Class
