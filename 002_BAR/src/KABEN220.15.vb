' Deletes TL rows of the current project and OZ from KABTL together with their cost lines in
' KABEKT, working either on the rows marked in the TLEKT grid or, when none are marked, on the
' single TL shown in TLEIN. Every user question follows one dialog pattern: ASKText is filled by
' PutItemID with text lines T0–T5, button captions B0–B5 and an icon code BI, DollarStatus is set
' to 0, ASK() is shown, and DollarStatus then holds the number of the button pressed, counting B0
' as 1. For marked rows, the optional KABPOV check can also delete variables named in a TL's RAF
' and RAL fields before the TL itself goes. The flags speichern_aktiv and kopieren_aktiv let a
' save or copy run pass through the unmarked branch without its confirmation questions and leave
' before the refresh calls that end an interactive run. All statements use the shared connection
' cnnPGMKAIBS with PR_FIRMA, PROJEKT_NR and OZAktuell as the leading key.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports iBSBAR = BAR.BAR_Global

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Works in two passes over the grid: the first only counts marked rows and picks the dialog,
    ''' and the second, after confirmation, deletes row by row; each dialog in this method sets all
    ''' thirteen keys T0–T5, B0–B5 and BI, passing an empty string for unused lines and buttons.
    ''' </summary>
    Private Sub L_LOE_TL()
        ' ASKText is the dialog buffer that ASK() reads; it is emptied before the first dialog of
        ' this method is built.
        ASKText = ""                                                                                'Löschen TL

        ' i counts the marked rows, and iTL keeps the TNR of the last marked row seen, which is
        ' shown only when exactly one row is marked and so is then that row's own number.
        Dim i As Integer = 0
        Dim iTL As Integer = 0

        ' A row counts as marked when its MAR cell equals True; this first pass changes nothing in
        ' the grid or the database.
        For I_i As Integer = 0 To TLEKT.Rows.Count - 1 Step 1

            If TLEKT.Rows(I_i).Cells("MAR").Value = True Then
                i += 1
                iTL = iBSInt(TLEKT.Rows(I_i).Cells("TNR").Value)
            End If

        Next

        ' The variable check only works on marked rows, so with the option set and nothing marked
        ' the user is told to mark rows. A save or copy run skips this hint and goes on to the
        ' unmarked branch.
        If tsm_KABPOV.Checked = True And i = 0 And speichern_aktiv = False And kopieren_aktiv = False Then '28.05.2019 keine markierten TL, aber Option Variable prüfen aktiv
            PutItemID(ASKText, "T0", "Sie haben keine Teilleistungen zum Löschen markiert,")
            PutItemID(ASKText, "T1", "aber die Option 'Vor dem Löschen (TL) auf Variable prüfen' gesetzt!")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "Bitte jetzt die zu löschenden TL markieren!")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            ' With a single button this dialog only informs, and the method leaves afterwards
            ' whatever is pressed.
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()

            Exit Sub
        End If

        ' At least one marked row selects the marked branch; with none, the TL entered in TLEIN is
        ' handled in the Else branch further down.
        If i > 0 Then
            ' Example: three marked rows give "Sollen die '3' markierten ...", while one marked
            ' row with TNR 12 replaces the text with "Soll die Teilleistung '12' ...".
            Dim x1 As String = "Sollen die '" & i & "' markierten Teilleistungen gelöscht werden?"
            If i = 1 Then
                x1 = "Soll die Teilleistung '" & iTL & "' gelöscht werden?"
            End If
            PutItemID(ASKText, "T0", x1)
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            ' B0 'OK' returns DollarStatus 1 and B1 'Abbruch' returns 2; only 1 goes on to delete.
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then
                ' The rows are counted again while deleting, so the closing message reports the
                ' rows that were deleted.
                i = 0

                ' The three commands are created once, before the loop, and their Parameters are
                ' cleared before each use; cmdKABTL serves first for the SELECT of the variable
                ' check and then for the DELETE of the TL row.
                Dim cmdKABEKT As New Odbc.OdbcCommand
                Dim cmdKABTL As New Odbc.OdbcCommand
                Dim cmdKABPOV As New Odbc.OdbcCommand

                ' The second pass applies the same MAR test in the same row order, so it visits
                ' exactly the rows counted and confirmed above.
                For I_i As Integer = 0 To TLEKT.Rows.Count - 1 Step 1

                    If TLEKT.Rows(I_i).Cells("MAR").Value = True Then
                        i += 1

                        ' The tsm_KABPOV menu item switches the variable check on; without it the
                        ' cost lines and the TL row are deleted without further questions.
                        If tsm_KABPOV.Checked = True Then                                           'Variablen der TL prüfen
                            With cmdKABTL
                                .Parameters.Clear()
                                .Connection = cnnPGMKAIBS
                                ' ODBC binds the ? placeholders by position, so the parameters
                                ' must be added in the order FIRMA, PROJEKT, OZ, NR; the names
                                ' given to Add do not bind them.
                                .CommandText = "SELECT * FROM KABTL WHERE " _
                                & "FIRMA = ?" _
                                & " AND " _
                                & "PROJEKT = ?" _
                                & " AND " _
                                & "OZ = ?" _
                                & " AND " _
                                & "NR = ?"
                                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                                .Parameters.Add("NR", Odbc.OdbcType.Int).Value = TLEKT.Rows(I_i).Cells("TNR").Value
                                .CommandType = CommandType.Text
                            End With
                            daKABTL.SelectCommand = cmdKABTL
                            ' dtKABTL is cleared before Fill so that Rows(0) below is the row just
                            ' read for this TL and not one left over from an earlier one.
                            dtKABTL.Clear()
                            daKABTL.Fill(dtKABTL)

                            ' When no KABTL row is found, neither variable question is asked and
                            ' the deletes below still run for this TL.
                            If dtKABTL.Rows.Count > 0 Then
                                ' Only the first blank-separated token of RAF counts as a variable
                                ' name. Example: RAF "  L1 * 2" trims to "L1 * 2" and splits into
                                ' "L1", "*", "2", so "L1" is checked; RAF "2,50" gives the token
                                ' "2,50", which has no letter and asks nothing.
                                Dim sRAF() As String = iBSStr(dtKABTL.Rows(0)("RAF")).Trim.Split(" "c)

                                ' The two patterns together accept a token holding at least one
                                ' letter A–Z in either case, whatever the Option Compare setting;
                                ' a token made only of digits, signs or nothing is never treated
                                ' as a variable.
                                If sRAF(0) Like "*[A-Z]*" Or sRAF(0) Like "*[a-z]*" Then
                                    PutItemID(ASKText, "T0", "Soll die in der Teilleistung vorhandene Variable '" & sRAF(0) & "' gelöscht werden?")
                                    PutItemID(ASKText, "T1", "")
                                    PutItemID(ASKText, "T2", "")
                                    PutItemID(ASKText, "T3", "")
                                    PutItemID(ASKText, "T4", "")
                                    PutItemID(ASKText, "T5", "")
                                    ' In this dialog B0 is 'Nein' (DollarStatus 1) and B1 is 'Ja'
                                    ' (DollarStatus 2), so only 2 deletes the variable.
                                    PutItemID(ASKText, "B0", "Nein")
                                    PutItemID(ASKText, "B1", "Ja")
                                    PutItemID(ASKText, "B2", "")
                                    PutItemID(ASKText, "B3", "")
                                    PutItemID(ASKText, "B4", "")
                                    PutItemID(ASKText, "B5", "")
                                    PutItemID(ASKText, "BI", "?")
                                    DollarStatus = 0
                                    ASK()
                                    If DollarStatus = 2 Then                                        'Ja
                                        Try
                                            With cmdKABPOV
                                                .Connection = cnnPGMKAIBS
                                                .Parameters.Clear()
                                                ' The WHERE clause has no TL column, so every KABPOV
                                                ' row of this project and OZ whose NUMMER equals the
                                                ' token is removed, not only rows tied to this TL.
                                                .CommandText = "DELETE FROM KABPOV WHERE " _
                                                & "FIRMA = ?" _
                                                & " AND " _
                                                & "PROJEKT = ?" _
                                                & " AND " _
                                                & "OZ = ?" _
                                                & " AND " _
                                                & "NUMMER = ?"
                                                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                                                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = sRAF(0)
                                                .CommandType = CommandType.Text
                                                .ExecuteNonQuery()
                                            End With
                                        Catch ex As Exception
                                            ' A failed variable delete is only reported with a
                                            ' one-button warning; the TL itself is still deleted
                                            ' below.
                                            PutItemID(ASKText, "T0", "Fehler beim Löschen der Variablen '" & sRAF(0) & "'!")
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
                                        Finally
                                            If Not cmdKABPOV Is Nothing Then cmdKABPOV.Dispose()
                                        End Try
                                    End If
                                End If

                                ' RAL is checked on its own, in the same way as RAF, so one TL can
                                ' lead to two variable questions, RAF first and RAL second.
                                Dim sRAL() As String = iBSStr(dtKABTL.Rows(0)("RAL")).Trim.Split(" "c)

                                If sRAL(0) Like "*[A-Z]*" Or sRAL(0) Like "*[a-z]*" Then
                                    PutItemID(ASKText, "T0", "Soll die in der Teilleistung vorhandene Variable '" & sRAL(0) & "' gelöscht werden?")
                                    PutItemID(ASKText, "T1", "")
                                    PutItemID(ASKText, "T2", "")
                                    PutItemID(ASKText, "T3", "")
                                    PutItemID(ASKText, "T4", "")
                                    PutItemID(ASKText, "T5", "")
                                    PutItemID(ASKText, "B0", "Nein")
                                    PutItemID(ASKText, "B1", "Ja")
                                    PutItemID(ASKText, "B2", "")
                                    PutItemID(ASKText, "B3", "")
                                    PutItemID(ASKText, "B4", "")
                                    PutItemID(ASKText, "B5", "")
                                    PutItemID(ASKText, "BI", "?")
                                    DollarStatus = 0
                                    ASK()
                                    If DollarStatus = 2 Then                                        'Ja
                                        Try
                                            With cmdKABPOV
                                                .Connection = cnnPGMKAIBS
                                                .Parameters.Clear()
                                                .CommandText = "DELETE FROM KABPOV WHERE " _
                                                & "FIRMA = ?" _
                                                & " AND " _
                                                & "PROJEKT = ?" _
                                                & " AND " _
                                                & "OZ = ?" _
                                                & " AND " _
                                                & "NUMMER = ?"
                                                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                                                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = sRAL(0)
                                                .CommandType = CommandType.Text
                                                .ExecuteNonQuery()
                                            End With
                                        Catch ex As Exception
                                            PutItemID(ASKText, "T0", "Fehler beim Löschen der Variablen '" & sRAL(0) & "'!")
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
                                        Finally
                                            If Not cmdKABPOV Is Nothing Then cmdKABPOV.Dispose()
                                        End Try
                                    End If
                                End If
                            End If
                        End If

                        ' The cost lines of the TL are deleted before the TL row itself. An error in
                        ' this step is shown, and the TL row is kept.
                        Try
                            With cmdKABEKT
                                .Connection = cnnPGMKAIBS
                                .Parameters.Clear()
                                ' With the parameter 0, NR > 0 removes every cost line of this TL
                                ' numbered above zero; a line with NR 0 or less stays in KABEKT.
                                .CommandText = "DELETE FROM KABEKT WHERE " _
                                & "FIRMA = ?" _
                                & " AND " _
                                & "PROJEKT = ?" _
                                & " AND " _
                                & "OZ = ?" _
                                & " AND " _
                                & "TL = ?" _
                                & " AND " _
                                & "NR > ?"
                                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                                ' The TL column is matched against the row's raw TNR cell, the
                                ' same value that identifies the KABTL row.
                                .Parameters.Add("TL", Odbc.OdbcType.Int).Value = TLEKT.Rows(I_i).Cells("TNR").Value
                                .Parameters.Add("NR", Odbc.OdbcType.Int).Value = 0
                                .CommandType = CommandType.Text
                                .ExecuteNonQuery()
                            End With
                        Catch ex As Exception
                            Dim strace As New StackTrace()                                          'Aktuellen Stack ermitteln
                            Dim fm As New GL.Fehlermeldung(strace, ex, False, "")                   'Instanz generieren und initialisieren
                            ' i was already raised for this row, so it is lowered again to keep
                            ' the closing count to rows actually deleted.
                            i -= 1
                            ' Continue For skips the KABTL delete below, which is what keeps the
                            ' TL row when its cost lines could not be removed.
                            Continue For
                        Finally
                            If Not cmdKABEKT Is Nothing Then cmdKABEKT.Dispose()
                        End Try

                        ' An error here is shown, the row is not counted, and the loop goes on
                        ' with the next marked row.
                        Try
                            With cmdKABTL
                                .Connection = cnnPGMKAIBS
                                .Parameters.Clear()
                                ' Reached only after the cost lines of this TL were deleted, so no
                                ' KABEKT line of it stays behind a removed TL row.
                                .CommandText = "DELETE FROM KABTL WHERE " _
                                & "FIRMA = ?" _
                                & " AND " _
                                & "PROJEKT = ?" _
                                & " AND " _
                                & "OZ = ?" _
                                & " AND " _
                                & "NR = ?"
                                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                                .Parameters.Add("NR", Odbc.OdbcType.Int).Value = TLEKT.Rows(I_i).Cells("TNR").Value
                                .CommandType = CommandType.Text
                                .ExecuteNonQuery()
                            End With
                        Catch ex As Exception
                            Dim strace As New StackTrace()                                          'Aktuellen Stack ermitteln
                            Dim fm As New GL.Fehlermeldung(strace, ex, False, "")                   'Instanz generieren und initialisieren
                            ' At this point the cost lines are already gone while the TL row
                            ' remains; lowering i keeps this row out of the closing count.
                            i -= 1
                        Finally
                            If Not cmdKABTL Is Nothing Then cmdKABTL.Dispose()
                        End Try
                    End If

                Next

                ' Example: four marked rows where one KABEKT delete fails report '3' here, because
                ' that row was subtracted again.
                PutItemID(ASKText, "T0", "Es wurden '" & i & "' Teilleistungen gelöscht!")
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
                DollarStatus = 0
                ASK()

                ' noch_nicht_gespeichert is reset to empty, and the following calls are the same
                ' ones that end an interactive run of the unmarked branch, where the reset comes
                ' just after the NR_ cell is set.
                noch_nicht_gespeichert = ""
                KAS210_TL_NR(OZAktuell, g_oz_std, g_oz_kos, g_oz_ep_)
                KAS210_TL_HNR(OZAktuell, TLAktuell)
                L_EKINI()
                ' TLAktuell, as it stands after KAS210_TL_HNR, is written into the NR_ cell of
                ' TLEIN, so the entry row carries that number before L_SPEICHERN_OZ runs.
                TLEIN.Rows(0).Cells("NR_").Value = TLAktuell
                L_SPEICHERN_OZ()
                L_ANZ_TL()
                L_AUFMIT_TL()
                L_FREIGABE()
            Else
                ' 'Abbruch' or any result other than 1 leaves without deleting anything or
                ' refreshing.
                Exit Sub
            End If
        Else
            ' Reached with no marked rows, which includes save and copy runs with the variable
            ' option set; a TL number of 0 in TLEIN means no TL is active, and this check also
            ' runs in save and copy mode.
            If iBSInt(TLEIN.Rows(0).Cells("NR_").Value) = 0 Then
                PutItemID(ASKText, "T0", "Es ist keine TL aktiv!")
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
                ' Activating the NR_ cell returns the user to entering a TL number.
                TLEIN.Rows(0).Cells("NR_").Activated = True
                Exit Sub
            End If

            Dim iAlle As Boolean = False                                                            'Alle TL löschen
            Dim iNR As Integer = 0                                                                  'Position Nr.

            ' A copy run always deletes every TL of the OZ, with no question asked.
            If kopieren_aktiv = True Then iAlle = True

            ' When reading the active EKEIN row fails, for example because there is none, iNR
            ' falls back to 0, which below means the whole TL rather than one cost line.
            Try : iNR = iBSInt(EKEIN.ActiveRow.Cells("NR_").Value) : Catch ex As Exception : iNR = 0 : End Try

            ' A save run ignores any selected cost line; with iNR 0 and without kopieren_aktiv it
            ' deletes only the whole TL shown in TLEIN.
            If speichern_aktiv = True Then iNR = 0

            ' Questions are asked only in an interactive run, that is, neither saving nor copying.
            If speichern_aktiv = False And kopieren_aktiv = False Then

                ' Blank BEZ and EP_ are taken as a TL that does not exist yet; nothing is deleted
                ' and the user is offered the Ctrl+A selection instead.
                If iBSStr(TLEIN.Rows(0).Cells("BEZ").Value).Trim = "" And iBSStr(TLEIN.Rows(0).Cells("EP_").Value).Trim = "" Then

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Teilleistung '" & iBSInt(TLEIN.Rows(0).Cells("NR_").Value) & "' ist noch nicht vorhanden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Löschen: Mit 'Strg+A' im Anzeigebereich aufsetzen, dann mit den Pfeiltasten die TL auswählen")
                    PutItemID(ASKText, "T3", "und mit 'Enter' die TL zum Löschen aktivieren.")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "'Strg+A' aktivieren")
                    PutItemID(ASKText, "B1", "Abbrechen")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                    ' Only B0 (DollarStatus 1) triggers the tsm_TLANZ menu item; the method leaves
                    ' in both cases.
                    If DollarStatus = 1 Then tsm_TLANZ.PerformClick()
                    Exit Sub
                End If

                ASKText = ""
                PutItemID(ASKText, "T0", "Soll die komplette Teilleistung")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "'" & iBSInt(TLEIN.Rows(0).Cells("NR_").Value) & "' '" & TLEIN.Rows(0).Cells("BEZ").Value & "'")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "gelöscht werden?")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Ja")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "Alle Teilleistungen löschen")
                PutItemID(ASKText, "B3", "Nur den aktuellen EKT Ansatz Nr. '" & iNR & "' löschen.")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                ' The buttons return 1 for 'Ja', 2 for 'Abbruch', 3 for all TL and 4 for the
                ' single EKT line iNR.
                If DollarStatus = 1 Then                                                            'Ja
                    ' 'Ja' deletes the whole TL even when a cost line is selected, by setting iNR
                    ' to 0.
                    iNR = 0
                ElseIf DollarStatus = 2 Then                                                        'Abbruch
                    Exit Sub
                ElseIf DollarStatus = 3 Then                                                        'Alle Teilleistungen löschen
                    iAlle = True
                ElseIf DollarStatus = 4 Then                                                        'Nur den aktuellen EKT Ansatz Nr. löschen
                    ' Without a selected line iNR is 0, which would make the code below delete the
                    ' whole TL, so this choice stops here with a warning.
                    If iNR = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es ist kein EKT zum Löschen aktiviert!")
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
                        ' L_FREIGABE is the same call that ends a completed deletion and runs here
                        ' before leaving.
                        L_FREIGABE()
                        Exit Sub
                    End If
                End If
            End If

            ' Cost lines are deleted first; if this fails the method leaves at once, so the KABTL
            ' rows stay and no refresh runs.
            Dim cmdKABEKT As New Odbc.OdbcCommand
            Try
                With cmdKABEKT
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    If iAlle = True Then
                        .CommandText = "DELETE FROM KABEKT WHERE " _
                        & "FIRMA = ?" _
                        & " AND " _
                        & "PROJEKT = ?" _
                        & " AND " _
                        & "OZ = ?" _
                        & " AND " _
                        & "TL > ?" _
                        & " AND " _
                        & "NR > ?"
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                        .Parameters.Add("TL", Odbc.OdbcType.Int).Value = 0
                        .Parameters.Add("NR", Odbc.OdbcType.Int).Value = 0
                    Else
                        If iNR = 0 Then
                            .CommandText = "DELETE FROM KABEKT WHERE " _
                            & "FIRMA = ?" _
                            & " AND " _
                            & "PROJEKT = ?" _
                            & " AND " _
                            & "OZ = ?" _
                            & " AND " _
                            & "TL = ?" _
                            & " AND " _
                            & "NR > ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                            .Parameters.Add("TL", Odbc.OdbcType.Int).Value = TLEIN.Rows(0).Cells("NR_").Value
                            .Parameters.Add("NR", Odbc.OdbcType.Int).Value = 0
                        Else
                            .CommandText = "DELETE FROM KABEKT WHERE " _
                            & "FIRMA = ?" _
                            & " AND " _
                            & "PROJEKT = ?" _
                            & " AND " _
                            & "OZ = ?" _
                            & " AND " _
                            & "TL = ?" _
                            & " AND " _
                            & "NR = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                            .Parameters.Add("TL", Odbc.OdbcType.Int).Value = TLEIN.Rows(0).Cells("NR_").Value
                            .Parameters.Add("NR", Odbc.OdbcType.Int).Value = iNR
                        End If
                    End If
                    .CommandType = CommandType.Text
                    ' dtKABEKT is emptied together with the delete; this method does not refill
                    ' it.
                    dtKABEKT.Clear()
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                Dim strace As New StackTrace()                                                      'Aktuellen Stack ermitteln
                Dim fm As New GL.Fehlermeldung(strace, ex, False, "")                               'Instanz generieren und initialisieren
                Exit Sub
            Finally
                If Not cmdKABEKT Is Nothing Then cmdKABEKT.Dispose()
            End Try

            ' KABTL rows are removed only when whole TL are meant; deleting a single cost line
            ' (iNR above 0 without iAlle) keeps the TL row.
            If iNR = 0 Or iAlle = True Then                                                         'ganze TL löschen
                Dim cmdKABTL As New Odbc.OdbcCommand
                Try
                    With cmdKABTL
                        .Connection = cnnPGMKAIBS
                        .Parameters.Clear()
                        ' With iAlle every TL of the OZ numbered above 0 is removed, matching the
                        ' scope of the KABEKT delete; otherwise only the TL numbered in TLEIN.
                        If iAlle Then
                            .CommandText = "DELETE FROM KABTL WHERE " _
                            & "FIRMA = ?" _
                            & " AND " _
                            & "PROJEKT = ?" _
                            & " AND " _
                            & "OZ = ?" _
                            & " AND " _
                            & "NR > ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                            .Parameters.Add("NR", Odbc.OdbcType.Int).Value = 0
                        Else
                            .CommandText = "DELETE FROM KABTL WHERE " _
                            & "FIRMA = ?" _
                            & " AND " _
                            & "PROJEKT = ?" _
                            & " AND " _
                            & "OZ = ?" _
                            & " AND " _
                            & "NR = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                            .Parameters.Add("NR", Odbc.OdbcType.Int).Value = TLEIN.Rows(0).Cells("NR_").Value
                        End If
                        .CommandType = CommandType.Text
                        ' dtKABTL is emptied along with the delete, as dtKABEKT was above.
                        dtKABTL.Clear()
                        .ExecuteNonQuery()
                    End With
                Catch ex As Exception
                    Dim strace As New StackTrace()                                                      'Aktuellen Stack ermitteln
                    Dim fm As New Fehlermeldung(strace, ex, False, "")                                  'Instanz generieren und initialisieren
                    Exit Sub
                Finally
                    If Not cmdKABTL Is Nothing Then cmdKABTL.Dispose()
                End Try
            End If

            If speichern_aktiv = True Or kopieren_aktiv = True Then Exit Sub                        'bei Option 'ALLES SPEICHERN' kopieren: alles übernehemen und nicht lesen
            ' An interactive run ends with the same calls as the marked branch, so both ways of
            ' deleting leave the form through the same refresh sequence.
            KAS210_TL_NR(OZAktuell, g_oz_std, g_oz_kos, g_oz_ep_)
            KAS210_TL_HNR(OZAktuell, TLAktuell)
            L_EKINI()
            TLEIN.Rows(0).Cells("NR_").Value = TLAktuell
            noch_nicht_gespeichert = ""
            L_SPEICHERN_OZ()
            L_ANZ_TL()
            L_AUFMIT_TL()
            L_FREIGABE()
        End If

    End Sub

End Class
