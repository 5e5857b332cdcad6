' Moves and copies the entries listed in MEANZ into another position or sheet of the same project,
' and loads the reference project's positions into OZANZ. F8 first checks the target sheet's lock
' flag in KABMEK and then rejects a heading as the target or an empty MEANZ. It then marks every
' row and asks, through the shared ASKText/ASK/DollarStatus dialog, whether to copy, move to the
' target position or move to the target sheet. Moves update KABMED directly and notify the owning
' KABME310; copying is handed to L_ME_F8. L_RL_TREE reads the reference project's level widths
' from KABPRO and picks a tree loader by the deepest level in use, or falls back to the flat
' L_RL_LIST. All database access goes through the shared connection cnnPGMKAIBS.
Imports System.Data.Odbc
Imports System.Windows
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' F8 Button um das Kopieren der Positionen auszuführen.
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click
        ' This command serves only the lock check on the target sheet; every later database step
        ' builds its own command object.
        Dim odbcXCMD As New OdbcCommand
        odbcXCMD.Parameters.Clear()
        Dim intAnz As Integer
        Dim strFrage As String

        ' Option zum Kopieren wurde ausgewählt. Jetzt wird der Erlaubnischek durchgeführt.
        Try
            ' Reads the KABMEK record for the company, project and trimmed target sheet. If no
            ' record exists the check passes; otherwise only the first row's ERL_KZ flag decides
            ' whether copying is refused.
            odbcXCMD.Connection = cnnPGMKAIBS
            odbcXCMD.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
            odbcXCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            odbcXCMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            odbcXCMD.Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(BLATT_NEU.Text).Trim
            odbcXCMD.CommandType = CommandType.Text
            daKABMEK.SelectCommand = odbcXCMD
            ' A fresh DataTable is assigned to the shared dtKABMEK on each click, so rows from an
            ' earlier check cannot affect this one.
            dtKABMEK = New DataTable
            dtKABMEK.Clear()
            daKABMEK.Fill(dtKABMEK)

            If dtKABMEK.Rows.Count > 0 Then
                If iBSBool(dtKABMEK.Rows(0)("ERL_KZ")) = True Then
                    ASKText = ""
                    ' The dialog text is rebuilt from empty. Only T0 and B0 carry text here,
                    ' giving a single-button notice. The message quotes the untrimmed text box,
                    ' while the query used the trimmed value.
                    PutItemID(ASKText, "T0", "Kopieren nicht möglich, da das Zielblatt '" & BLATT_NEU.Text & "' gesperrt ist!")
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
                    ' DollarStatus is zeroed before ASK so that the value read afterwards comes
                    ' from this dialog alone.
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' Database errors are reported through Fehlermeldung and end the click, so no copy or
            ' move starts. The Finally block still disposes the command, because it also runs on
            ' Exit Sub.
            Dim FEHLERHND As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If odbcXCMD IsNot Nothing Then odbcXCMD.Dispose()
        End Try

        ' Jetzt erfolgt die Position der Zielposition im KABEX310 Fenster. 30.11.2012
        ' Daher muss die Zieladresse hier um eine Stelle nach 'OBEN' aktualisiert werden.

        KAS113_LSHIFT(POSITION_REF, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        ' Erkennen, ob die Zielposition eine STufenüberschrift ist.
        If G_POS = "" Then
            ' Ja!
            ASKText = ""
            ' The KAS113_LSHIFT call above splits POSITION_REF into the G_ fields. An empty G_POS
            ' means the target is a level heading rather than a position, so only a notice is
            ' shown and nothing is copied.
            PutItemID(ASKText, "T0", "Achtung: Die eingestellte Zielposition ist eine Stufenüberschrift!")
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
            DollarStatus = 0
            ASK()
        Else
            ' Nein, gehe weiter.

            ' Jetzt die Abbruchbedingungen prüfen.

            ' a) Vorhandene Ansätze zum Kopieren.

            Dim rowXRW As UltraGridRow
            Dim xrwEnum As RowEnumerator

            ' intAnz counts the rows in MEANZ's Rows collection by walking the enumerator. The
            ' count is used both for the empty check and in the question text.
            intAnz = 0
            xrwEnum = MEANZ.Rows.GetEnumerator
            Do While xrwEnum.MoveNext
                rowXRW = CType(xrwEnum.Current, Global.Infragistics.Win.UltraWinGrid.UltraGridRow)
                intAnz = intAnz + 1
            Loop

            strFrage = ""

            ' With no rows there is nothing to act on, so the click ends after the notice and F8's
            ' color is never changed.
            If intAnz = 0 Then
                ' Abbruch, da es nichts zu kopieren gibt.
                ASKText = ""
                PutItemID(ASKText, "T0", "Es gibt nichts zu kopieren!")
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
                DollarStatus = 0
                ASK()
            Else
                ' Anfrage :
                '   a) Kopieren
                '   b) Verschieben

                ' Von 'Alle auswählen'
                Dim xrwKAB As UltraGridRow
                Dim xrwEnumKAB As RowEnumerator

                ' Sets the MAR cell of every row to True, the same as "select all". Every listed
                ' entry is therefore marked before the question is asked and before L_ME_F8 runs.
                xrwEnumKAB = MEANZ.Rows.GetEnumerator
                Do While xrwEnumKAB.MoveNext
                    xrwKAB = CType(xrwEnumKAB.Current, Global.Infragistics.Win.UltraWinGrid.UltraGridRow)
                    xrwKAB.Cells("MAR").Value = True
                Loop

                ' The button is recolored, repainted and held for 100 ms as visible feedback.
                ' F8_FARBE_H restores the color on the paths that complete or fail inside a move.
                F8.BackColor = F8Farbe
                Refresh()
                System.Threading.Thread.Sleep(100)

                ' Positionsübertragung von KABRL70Q in KABRB70Q 02.12.2012
                If PROJEKT_NR = PROJEKT_REF Then

                    ' The copy/move question is asked only when the reference project equals the
                    ' current project. For any other reference project the code skips straight to
                    ' L_ME_F8, which means a plain copy. The shift is repeated so that G_DROZ is
                    ' current for the button caption.
                    KAS113_LSHIFT(POSITION_REF, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    ASKText = ""
                    ' The question shows the row count and the target address, for example "Sollen
                    ' alle '12' Ansätze kopiert ...". Four buttons are offered: copy, move to
                    ' position G_DROZ, move to sheet BLATT_NEU, and cancel.
                    PutItemID(ASKText, "T0", "Sollen alle '" & intAnz & "' Ansätze kopiert [Ab Zieladresse=" & ADRESSE_NEU.Text & "] oder verschoben werden?")
                    PutItemID(ASKText, "T1", "[Beim Verschieben sind die Quellansätze in dieser Position oder diesem Blatt anschließend nicht mehr vorhanden!]")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "Achtung: Hiermit werden 'ALLE' Ansätze der Quellposition verschoben!!!")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Kopieren")
                    PutItemID(ASKText, "B1", "In Zielposition '" & G_DROZ & "' verschieben")
                    PutItemID(ASKText, "B2", "In Zielblattnummer '" & BLATT_NEU.Text & "' verschieben")
                    PutItemID(ASKText, "B3", "Abbruch")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")

                    ' The branches below treat status 2 as the move-to-position button, 3 as
                    ' move-to-sheet and 4 as cancel. Any other value, including the copy choice,
                    ' falls through to L_ME_F8.
                    DollarStatus = 0
                    ASK()

                    ' Move to position: every KABMED row of this project whose OZ equals the
                    ' active OZANZ row's OZ is rewritten to POSITION_REF. This covers all such
                    ' rows, not only those shown in MEANZ, as the warning in T3 says.
                    If DollarStatus = 2 Then
                        ' Die Ansätze werden in die Zielposition verschoben.

                        Dim odbcCMD_KABEX310 As New OdbcCommand
                        Try
                            odbcCMD_KABEX310.Connection = cnnPGMKAIBS
                            odbcCMD_KABEX310.Parameters.Clear()
                            odbcCMD_KABEX310.CommandText = "UPDATE KABMED SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            ' ODBC binds "?" placeholders by position, not by name. The two
                            ' parameters both named "OZ" are therefore safe, but the order of the
                            ' Add calls must follow the SET-then-WHERE order of the SQL.
                            odbcCMD_KABEX310.Parameters.Add("OZ", OdbcType.Char).Value = POSITION_REF
                            odbcCMD_KABEX310.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            odbcCMD_KABEX310.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                            ' If OZANZ has no active row, ActiveRow is Nothing. The resulting
                            ' exception is caught below, reported, and the click ends with F8's
                            ' color restored.
                            odbcCMD_KABEX310.Parameters.Add("OZ", OdbcType.Char).Value = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
                            odbcCMD_KABEX310.CommandType = CommandType.Text
                            odbcCMD_KABEX310.ExecuteNonQuery()
                        Catch ex As Exception
                            Dim FEHLERHND As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                            F8.BackColor = F8_FARBE_H
                            Exit Sub
                        Finally
                            If odbcCMD_KABEX310 IsNot Nothing Then odbcCMD_KABEX310.Dispose()
                        End Try

                        F8.BackColor = F8_FARBE_H

                        ' Ermöglichen im KABME310 die Anzahl anzuzeigen ...
                        ' 07.11.2012
                        ' Dialogform -> Owner
                        Try
                            ' Me.Owner is cast to KABME310 so that it can refresh its count. Any
                            ' exception here, such as a missing owner or an owner of another type,
                            ' is ignored, so the completed move still stands.
                            CType(Me.Owner, KABME310).L_KABEX310_ANZ()
                        Catch ex As Exception

                        Finally

                        End Try
                        ' When the menu item tsm_NFE is checked, F2 is clicked programmatically so
                        ' that its handler runs again right after the move.
                        If tsm_NFE.Checked = True Then
                            ' Neuer Aufruf, die Funktion einschalten ....
                            F2.PerformClick()
                        End If

                        ' Leaving here keeps L_ME_F8 from running, so a move is never followed by
                        ' a copy of the same entries.
                        Exit Sub

                    Else
                        If DollarStatus = 3 Then

                            ' Variante : In die Zielblattnummer verschieben.

                            If BLATT_NEU.Text = "" Then
                                ' Moving to a sheet needs a sheet number. With an empty box the
                                ' user is told so, focus returns to BLATT_NEU, and nothing is
                                ' changed.
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Sie haben keine Zielblattnummer eingegeben!")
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
                                DollarStatus = 0
                                ASK()
                                BLATT_NEU.Focus()
                                Exit Sub
                            Else
                                ' Richtig befüllt :
                                Dim xrwMED As UltraGridRow
                                Dim xrwEnumMED As RowEnumerator

                                ' Move to sheet: unlike the position move, this updates only the
                                ' rows listed in MEANZ, one UPDATE per row keyed by its ADR cell.
                                xrwEnumMED = MEANZ.Rows.GetEnumerator

                                Do While xrwEnumMED.MoveNext
                                    xrwMED = CType(xrwEnumMED.Current, Global.Infragistics.Win.UltraWinGrid.UltraGridRow)

                                    Dim odbcCMD As New OdbcCommand
                                    Try
                                        odbcCMD.Connection = cnnPGMKAIBS
                                        odbcCMD.Parameters.Clear()
                                        ' Hinweis : Mit 'ADR=Adresse' KEY wird nur der gewählte Datensatz bearbeitet 30.11.2012
                                        odbcCMD.CommandText = "UPDATE KABMED SET BLATT = ? WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                                        odbcCMD.Parameters.Add("BLATT", OdbcType.Char).Value = BLATT_NEU.Text
                                        odbcCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                        odbcCMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                                        ' The ADR cell value is passed to the Char parameter as
                                        ' the grid holds it. Placeholder order again matters:
                                        ' BLATT first, then FIRMA, PROJEKT and ADRESSE.
                                        odbcCMD.Parameters.Add("ADRESSE", OdbcType.Char).Value = xrwMED.Cells("ADR").Value
                                        odbcCMD.CommandType = CommandType.Text
                                        odbcCMD.ExecuteNonQuery()
                                    Catch ex As Exception
                                        Dim FEHLERHND As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                                        ' A failing row stops the loop. Rows updated before it
                                        ' keep the new sheet because each UPDATE runs on its own,
                                        ' and the owner refresh and F2 restart below still run.
                                        Exit Do
                                    Finally
                                        If odbcCMD IsNot Nothing Then odbcCMD.Dispose()
                                    End Try
                                Loop

                                F8.BackColor = F8_FARBE_H

                                ' Ermöglichen im KABME310 die Anzahl anzuzeigen ...
                                ' 07.11.2012
                                ' Dialogform -> Owner
                                Try
                                    CType(Me.Owner, KABME310).L_KABEX310_ANZ()
                                Catch ex As Exception

                                Finally

                                End Try

                                If tsm_NFE.Checked = True Then
                                    ' Neuer Aufruf, die Funktion einschalten ....
                                    F2.PerformClick()
                                End If

                                Exit Sub
                            End If

                        Else
                            ' The cancel button ends the click without copying or moving anything.
                            If DollarStatus = 4 Then
                                Exit Sub
                            End If
                        End If
                    End If
                End If
                ' Ausgabe von 'Ankündigung Anzahl der Sätze', Aktion [DOLLAR[$]] Status
                L_ME_F8()

                ' Reached after the copy choice, after an unrecognised status, or when the
                ' reference project differs from the current one. L_ME_F8 has already run at this
                ' point, and the optional F2 restart and the color reset follow it.
                If tsm_NFE.Checked = True Then
                    ' Neuer Aufruf, die Funktion einschalten ....
                    F2.PerformClick()
                End If

                F8.BackColor = F8_FARBE_H

            End If
        End If
    End Sub

    ' F7 Button: Abbruch ohne Kopieren, Fenster schließen
    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
        ' Shows the same press feedback as F8. DollarStatus -1 then tells the caller of this
        ' dialog that the copy was cancelled before the form closes.
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)

        ' Kein Kopieren durchführen -> Abbruch Call
        DollarStatus = -1

        ' Fenster schließen
        Close()
        F7.BackColor = F7_FARBE_H
    End Sub

    ' Menügesteuerte Einleseroutinen
    Private Sub L_RL_LIST()
        ' Without a reference project the current project serves as its own reference; L_RL_TREE
        ' applies the same fallback.
        If PROJEKT_REF = "" Then PROJEKT_REF = PROJEKT_NR

        ' The wait cursor is restored to the arrow in the Finally block, so an error does not
        ' leave it spinning.
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim odbcXCMD As New OdbcCommand
        Dim intZaehler As Integer
        ' Einlesen des Positionskatalogs der Referenzpositionen 08.11.2012
        Dim strREF As String

        odbcXCMD.Parameters.Clear()

        Try
            ' OZANZ is detached from its old table before the query, so the grid never shows a
            ' half-filled dtKABPOS.
            OZANZ.DataSource = Nothing
            odbcXCMD.Connection = cnnPGMKAIBS
            ' Loads only non-heading positions (KZ_STUFE false) whose OZ sorts above the fixed
            ' literal, in OZ order. OZ is compared as a string, so the padding and colons in the
            ' literal take part in the comparison.
            odbcXCMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ"
            odbcXCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            odbcXCMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF
            odbcXCMD.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
            ' MacheCmdParameterBool must be called after the OZ parameter, because the
            ' placeholders bind in the order the parameters are added.
            MacheCmdParameterBool(odbcXCMD, "KZ_STUFE", False)
            odbcXCMD.CommandType = CommandType.Text
            daKABPOS.SelectCommand = odbcXCMD
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' DROZ, KURZ and PRNR are added after Fill because they do not come from KABPOS. The
            ' loop below fills them for every row before the table is bound.
            dtKABPOS.Columns.Add("DROZ", GetType(String))
            dtKABPOS.Columns.Add("KURZ", GetType(String))
            dtKABPOS.Columns.Add("PRNR", GetType(String))

            intZaehler = 0

            ' The step interval for the progress bar grows with the row count. For example, 250
            ' rows use i Mod 50, so the bar steps at i = 50, 100, 150 and 200. Below 50 rows
            ' intZaehler is always 0, so every row after the first steps the bar.
            For i As Integer = 0 To dtKABPOS.Rows.Count - 1
                If dtKABPOS.Rows.Count < 50 Then
                    intZaehler = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then
                    intZaehler = i Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    intZaehler = i Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    intZaehler = i Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    intZaehler = i Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    intZaehler = i Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    intZaehler = i Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    intZaehler = i Mod 500
                Else
                    intZaehler = i Mod 1000
                End If
                If intZaehler = 0 And i > 0 Then
                    ' Jetzt den ProgressBAr starten
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Refresh()
                End If

                With dtKABPOS.Rows(i)
                    strREF = iBSStr(dtKABPOS.Rows(i)("OZ"))

                    ' Converts the stored OZ into its left-shifted display form REF_DROZ using the
                    ' REF_OZST width fields. This method does not read those widths itself; they
                    ' hold whatever L_RL_TREE last loaded from KABPRO.
                    KAS113_LSHIFT_REF(strREF, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                    ' Jetzt das linksverschobene OZ Feld in DROZ schreiben 30.11.2012

                    .Item("DROZ") = REF_DROZ

                    ' Jetzt Bezeichnungen auffüllen ...

                    .Item("KURZ") = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim
                    ' KURZ and PRNR are trimmed copies of the TEXT and PROJEKT columns, giving the
                    ' grid padding-free display values.
                    .Item("PRNR") = iBSStr(dtKABPOS.Rows(i)("PROJEKT")).Trim
                End With
            Next

            ' P_TRE is cleared to record list mode. After any call of this method, including the
            ' fallback from L_RL_TREE, the next L_RL_TREE call goes straight to the list.
            P_TRE = False

            ' Binding the DefaultView rather than the table lets the grid sort and filter through
            ' the view.
            OZANZ.DataSource = dtKABPOS.DefaultView

            OZANZ.Focus()
        Catch ex As Exception
            Dim FEHLERHND As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' On error the method returns before the final L_PB_ANZ("AUS", 0), although the
            ' Finally block still disposes the command and resets the cursor.
            Return
        Finally
            If odbcXCMD IsNot Nothing Then odbcXCMD.Dispose()
            Windows.Forms.Cursor.Current = Cursors.Arrow
        End Try

        ' Fertig, Statusausgabe 14.12.2013

        L_PB_ANZ("AUS", 0)

    End Sub   'L_RL***

    ''' <summary>
    ''' Chooses how the reference project's positions are loaded. In list mode (P_TRE false) it
    ''' delegates to L_RL_LIST. Otherwise it reads the project's OZ level widths, loads all
    ''' positions into dtKABPOS and hands them to the tree loader that matches the deepest level in
    ''' use.
    ''' </summary>
    Private Sub L_RL_TREE()
        ' Lesen der Daten aus KABPOS

        iBS_SetStatusText("Einlesen Referenzpositionen aktiv...")
        Refresh()

        ' MEANZ is emptied first, so even the early exit for the literal reference value
        ' "PROZUF_NR" leaves that grid blank.
        MEANZ.DataSource = Nothing


        ' Abbruch :
        If PROJEKT_REF = "PROZUF_NR" Then Exit Sub

        If PROJEKT_REF = "" Then PROJEKT_REF = PROJEKT_NR

        ' Abwicklung
        If P_TRE = False Then

            ' List mode: L_RL_LIST runs its own query and progress handling, so nothing else in
            ' this method runs.
            L_RL_LIST()

        Else

            Dim odbcXCMD_OZANZ As New OdbcCommand

            Try
                odbcXCMD_OZANZ.Connection = cnnPGMKAIBS
                odbcXCMD_OZANZ.Parameters.Clear()
                ' The KABPRO record of the reference project supplies the number of characters per
                ' OZ level, which both the tree loaders and KAS113_LSHIFT_REF rely on.
                odbcXCMD_OZANZ.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                odbcXCMD_OZANZ.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                odbcXCMD_OZANZ.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_REF
                odbcXCMD_OZANZ.CommandType = CommandType.Text
                daKABPRO.SelectCommand = odbcXCMD_OZANZ
                dtKABPRO = New DataTable
                daKABPRO.Fill(dtKABPRO)

                ' An unknown reference project stops loading after an error notice, and the REF_
                ' widths keep their earlier values.
                If dtKABPRO.Rows.Count = 0 Then
                    ' Referenzprojekt nicht vorhanden, Fehlermeldung
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das Referenzprojekt " & PROJEKT_REF & " ist nicht vorhanden!")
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
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If

                ' OK, ab hier hohl ich die Anzahl der Stellen 05.11.2012
                ' Alle, alle Stellen anzeigen 23:35 22.11.2012

                REF_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
                ' Each width is read from the first KABPRO row. A zero width marks a level the
                ' project does not use, which drives the choice of loader further down.
                REF_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
                REF_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
                REF_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
                REF_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
                REF_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
                REF_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

            Catch ex As Exception
                ' After an error here execution continues rather than returning, so the positions
                ' are still loaded using the previous REF_ widths.
                Dim FEHLERHND As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Finally
                If odbcXCMD_OZANZ IsNot Nothing Then odbcXCMD_OZANZ.Dispose()
            End Try

            ' Reset der Anzahl der Ansätze 13.12.2013
            OZANZ.DataSource = Nothing
            ' Einlesen der Positionen in sortierter Anzahl.

            Dim odbcXCMD_KABPROZUF As New OdbcCommand
            odbcXCMD_KABPROZUF.Connection = cnnPGMKAIBS
            odbcXCMD_KABPROZUF.Parameters.Clear()

            Try
                ' Unlike L_RL_LIST, this query has no KZ_STUFE filter, so level headings are
                ' loaded too and the tree loaders can build the hierarchy from them.
                odbcXCMD_KABPROZUF.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                odbcXCMD_KABPROZUF.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                odbcXCMD_KABPROZUF.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_REF


                odbcXCMD_KABPROZUF.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                odbcXCMD_KABPROZUF.CommandType = CommandType.Text
                daKABPOS.SelectCommand = odbcXCMD_KABPROZUF
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

            Catch ex As Exception
                Dim FEHLERHND As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                ' A failed position query ends the method before the progress display is started.
                Return
            Finally
                If odbcXCMD_KABPROZUF IsNot Nothing Then odbcXCMD_KABPROZUF.Dispose()
            End Try

            ' The progress display is started with the number of loaded positions before the tree
            ' loader runs, and switched off with "AUS" after it returns.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
            ' Nach Erkennen der Anzahl der Stellen kann auch durch die Tabelle 'läufst' entschieden werden.
            ' Status : 13.12.2013 

            If REF_OZST5 > 0 Then
                ' The deepest level with a nonzero width picks the loader. For example, widths S5
                ' = 0, S4 = 0 and S3 = 2 call L_RL_TREE3. With no level width at all, L_RL_LIST
                ' loads a flat list and sets P_TRE to False.
                L_RL_TREE5()
            Else
                If REF_OZST4 > 0 Then
                    L_RL_TREE4()
                Else
                    If REF_OZST3 > 0 Then
                        L_RL_TREE3()
                    Else
                        If REF_OZST2 > 0 Then
                            L_RL_TREE2()
                        Else
                            If REF_OZST1 > 0 Then
                                L_RL_TREE1()
                            Else
                                L_RL_LIST()
                            End If
                        End If
                    End If
                End If
            End If
            ' This closes the progress display for every tree loader and also for the L_RL_LIST
            ' fallback, which has already issued its own "AUS" call.
            L_PB_ANZ("AUS", 0)
        End If
    End Sub   'L_RL***

End Class
