' Maintains KABGOZ rows keyed by PR_FIRMA, PROJEKT_NR, GEWERK_NR, OZ and SUB, adding and removing
' them. L_MACHE_GP adds one OZ for a single SUB; for SUB 0 it also copies that OZ to every SUB
' above 0 already present under GEWERK_NR. L_LOESCHEN removes the OZ values marked in the GOANZ
' grid and clears their GEWERK in KABPOS. L_LOESCHEN_GEW drops the whole GEWERK_NR from KABGOZ and
' KABAUS, and L_LOESCHEN_BIE drops the rows of one SUB. Each delete first asks for confirmation
' through ASK, reads the answer from DollarStatus, and afterwards reloads grids through the
' L_HOLE_ methods, all over the shared connection cnnPGMKAIBS.
Imports GL

Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Adds a KABGOZ row for _oz and _sub only if that exact key is not there yet; for _sub above 0
    ''' it counts existing keys in sub_da and insert attempts in sub_neu, and for _sub 0 it goes on
    ''' to insert _oz under each distinct SUB above 0 already stored for this GEWERK_NR. An empty
    ''' _oz does nothing.
    ''' </summary>
    Private Sub L_MACHE_GP(ByVal _oz As String, ByVal _sub As Integer)

        ' Markierte Positionen in KABGOZ eintragen!

        ' INSERT ONLY IF NOT EXISTS

        If _oz = "" Then Exit Sub

        '  1. Check ob OZ in KABGOZ schon vorhanden
        '     Sonst: neue Daten INSERT mit OZ
        '            Zähler geloggt hochzählen

        Dim cmdPGM As New System.Data.Odbc.OdbcCommand
        With cmdPGM
            .Parameters.Clear()
        End With
        Try
            With cmdPGM
                .Connection = cnnPGMKAIBS
                ' Under ODBC the ? markers are positional, so the Parameters.Add calls below must
                ' follow the order of the markers; the parameter names play no part in binding.
                .CommandText = "SELECT * FROM KABGOZ WHERE " &
                                "FIRMA = ? AND " &
                                "PROJEKT = ? AND " &
                                "GEWERK = ? AND " &
                                "OZ = ? AND " &
                                "SUB = ?"

                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = GEWERK_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
                .Parameters.Add("SUB", Odbc.OdbcType.Int).Value = _sub

                .CommandType = CommandType.Text
            End With
            daKABGOZ.SelectCommand = cmdPGM

            dtKABGOZ = New DataTable
            ' Besides the existence check, Fill loads the KABGOZ column schema into the fresh
            ' dtKABGOZ even when no row matches, and the NewRow below depends on those columns.
            daKABGOZ.Fill(dtKABGOZ)

            ' Example: _sub 3 with an existing row raises sub_da and leaves; _sub 0 with an
            ' existing row leaves at once, so no copies under other SUB values are made either.
            If dtKABGOZ.Rows.Count > 0 Then
                If _sub > 0 Then
                    sub_da = sub_da + 1
                End If
                Exit Sub
            End If
        Catch ex As Exception
        Finally
            If Not cmdPGM Is Nothing Then
                cmdPGM.Dispose()
            End If
        End Try

        ' An exception in the check above is swallowed, and the insert below is still attempted.
        Dim newDataRowCE As DataRow

        Try
            newDataRowCE = dtKABGOZ.NewRow

            newDataRowCE.Item("FIRMA") = PR_FIRMA
            newDataRowCE.Item("PROJEKT") = PROJEKT_NR
            newDataRowCE.Item("GEWERK") = GEWERK_NR
            newDataRowCE.Item("OZ") = _oz
            newDataRowCE.Item("SUB") = _sub

            dtKABGOZ.Rows.Add(newDataRowCE)

            ' Update writes the added row through daKABGOZ, and after success the adapter accepts
            ' it, so later Update calls in this method do not send it again.
            daKABGOZ.Update(dtKABGOZ)

        Catch ex As Exception
            ' A failed insert is reported through GL.Fehlermeldung and ends the method, so no
            ' copies under other SUB values are made.
            Dim st As System.Diagnostics.StackTrace
            st = New System.Diagnostics.StackTrace()
            Dim fm As GL.Fehlermeldung
            fm = New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            ' Finally also runs after the Exit Sub in the Catch, so sub_neu counts failed inserts
            ' as well as saved ones.
            If _sub > 0 Then
                sub_neu = sub_neu + 1
            End If
        End Try

        ' Only the SUB 0 entry is spread to the other SUB values; a positive _sub ends here.
        If _sub > 0 Then
            Exit Sub
        End If
        With cmdPGM
            .Parameters.Clear()
        End With
        Try
            With cmdPGM
                .Connection = cnnPGMKAIBS
                ' Reads every row above SUB 0 for this PR_FIRMA, PROJEKT_NR and GEWERK_NR, ordered
                ' by SUB so equal values lie next to each other and the loop can skip repeats by
                ' comparing with the previous one.
                .CommandText =
                                "SELECT * FROM KABGOZ WHERE " &
                                                        "FIRMA = ? AND " &
                                                        "PROJEKT = ? AND " &
                                                        "GEWERK = ? AND " &
                                                        "SUB > ? " &
                                                        "ORDER BY SUB"

                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = GEWERK_NR
                .Parameters.Add("SUB", Odbc.OdbcType.Int).Value = 0

                .CommandType = CommandType.Text
            End With
            daKABGOZ.SelectCommand = cmdPGM

            dtKABGOZ.Clear()

            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
            ' With no SUB above 0 stored yet there is nothing to copy to.
            If dtKABGOZ.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
        Finally
            If Not cmdPGM Is Nothing Then
                cmdPGM.Dispose()
            End If
        End Try

        Dim _sub_OLD As Integer
        ' 0 is excluded by the query, so the first row is never skipped.
        _sub_OLD = 0

        Dim lv_Zeile As Integer = 0

        For lv_Zeile = 0 To dtKABGOZ.Rows.Count - 1

            ' Example: SUB values 1, 1, 2, 5, 5 give three inserts, for SUB 1, 2 and 5.
            If _sub_OLD = iBSInt(dtKABGOZ.Rows(lv_Zeile)("SUB")) Then
                Continue For
            End If

            _sub_OLD = iBSInt(dtKABGOZ.Rows(lv_Zeile)("SUB"))

            Try
                ' There is no per-SUB existence check here; the new row joins the fetched rows in
                ' dtKABGOZ, and Update sends only it because Fill left the fetched rows unchanged.
                newDataRowCE = dtKABGOZ.NewRow

                newDataRowCE.Item("FIRMA") = PR_FIRMA
                newDataRowCE.Item("PROJEKT") = PROJEKT_NR
                newDataRowCE.Item("GEWERK") = GEWERK_NR
                newDataRowCE.Item("OZ") = _oz
                newDataRowCE.Item("SUB") = _sub_OLD

                dtKABGOZ.Rows.Add(newDataRowCE)

                daKABGOZ.Update(dtKABGOZ)

            Catch ex As Exception
                ' RejectChanges drops the row that failed to save, so the next Update in the loop
                ' does not try it again; the error is not reported.
                dtKABGOZ.RejectChanges()
            Finally

            End Try

        Next

    End Sub

    ''' <summary>
    ''' Deletes the KABGOZ rows of every GOANZ row that is selected or has MAR set, after
    ''' confirmation, blanks GEWERK in the matching KABPOS rows, then reloads the grids and
    ''' reselects the OZANZ row that was active at the start.
    ''' </summary>
    Private Sub L_LOESCHEN()

        ASKText = ""

        Dim _OZ_MARK As String
        ' Saved before the reloads at the end so the same OZ row can be selected again afterwards.
        _OZ_MARK = OZANZ.ActiveRow.Cells("OZ").Value

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
            For Each cell As Infragistics.Win.UltraWinGrid.UltraGridCell In row.Cells
                If cell.Selected = True Then
                    cell.Selected = False
                End If
            Next
        Next

        Dim _ANZ As Integer
        _ANZ = 0

        ' Selected rows get MAR set here because the delete loop looks only at MAR; for example
        ' two selected rows plus one marked row give _ANZ 3.
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In GOANZ.Rows
            If row.Selected = True Or row.Cells("MAR").Value = True Then
                _ANZ = _ANZ + 1
                row.Cells("MAR").Value = True
            End If
        Next

        If _ANZ = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine markierten Gewerkepositionen zum Löschen gefunden!")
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

            F12.Enabled = False

        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die '" & _ANZ & "' markierten Gewerkepositionen gelöscht werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")

            DollarStatus = 0
            ASK()

            ' Here B0 is OK and B1 is Abbruch, the reverse of the other two delete dialogs. So a
            ' status other than 1 (also the 0 set before ASK) means cancel, and the marks are cleared.
            If DollarStatus <> 1 Then
                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In GOANZ.Rows
                    If row.Selected = True Or row.Cells("MAR").Value = True Then
                        row.Selected = False
                        row.Cells("MAR").Value = False
                    End If
                Next
            Else
                MyBase.iBS_SetStatusText("Löschen der Gewerkepositionen aktiv...")

                ' L_PB_ANZ gets the count here and AUS with 0 after the loop, and UPB.PerformStep
                ' is called once per marked row in between.
                L_PB_ANZ("EIN", _ANZ)

                Dim _OZ As String

                _OZ = ""

                For Each row_M As Infragistics.Win.UltraWinGrid.UltraGridRow In GOANZ.Rows
                    For Each cell As Infragistics.Win.UltraWinGrid.UltraGridCell In row_M.Cells
                        ' The test is on the row, not the cell, and the Exit For after the first
                        ' cell means each marked row is handled exactly once.
                        If row_M.Cells("MAR").Value = True Then

                            Try
                                ' If OZ_ cannot be read, _OZ falls back to an empty string and
                                ' both statements below still run with it.
                                _OZ = row_M.Cells("OZ_").Value
                            Catch ex As Exception
                                _OZ = ""
                            Finally
                            End Try

                            UPB.PerformStep()

                            Dim cmdOLD As New System.Data.Odbc.OdbcCommand
                            Try
                                With cmdOLD
                                    .Connection = cnnPGMKAIBS
                                    .Parameters.Clear()
                                    ' There is no SUB condition, so the SUB 0 row and every copy
                                    ' L_MACHE_GP made for this OZ go together.
                                    .CommandText = "DELETE FROM " &
                                                "KABGOZ " &
                                                "WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND OZ = ?"
                                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                    .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                    .Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = GEWERK_NR
                                    .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _OZ
                                    .CommandType = CommandType.Text
                                    .ExecuteNonQuery()
                                End With

                            Catch ex As Exception
                                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                            Finally
                                If Not cmdOLD Is Nothing Then
                                    cmdOLD.Dispose()
                                End If
                            End Try

                            Dim cmdOLD2 As New System.Data.Odbc.OdbcCommand
                            Try
                                With cmdOLD2
                                    .Connection = cnnPGMKAIBS
                                    .Parameters.Clear()
                                    .CommandText = "UPDATE KABPOS SET " &
                                                "GEWERK = ? " &
                                                "WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND OZ = ?"
                                    ' The first GEWERK parameter is the new empty value and the
                                    ' second is the WHERE match; with positional markers only
                                    ' their order tells them apart.
                                    .Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = ""
                                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                    .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                    .Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = GEWERK_NR
                                    .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _OZ
                                    .CommandType = CommandType.Text
                                    .ExecuteNonQuery()
                                End With

                            Catch ex As Exception
                                Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                            Finally
                                If Not cmdOLD2 Is Nothing Then
                                    cmdOLD2.Dispose()
                                End If
                            End Try

                            ' The repaint and Activated toggle show progress row by row only for
                            ' fewer than 50 marked rows, so larger batches skip a repaint per row.
                            If _ANZ < 50 Then
                                Me.Refresh()

                                If row_M.Activated = True Then
                                    row_M.Activated = False
                                Else
                                    row_M.Activated = True
                                End If
                            End If
                            Exit For

                        End If
                    Next
                Next

                ' Every GOANZ row, marked or not, is reset to POANZ_FARBE_H1 with MAR cleared, so
                ' no mark outlives the reload.
                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In GOANZ.Rows
                    For Each cell As Infragistics.Win.UltraWinGrid.UltraGridCell In row.Cells
                        cell.Selected = False
                        row.Activated = False
                        row.Appearance.BackColor = POANZ_FARBE_H1
                        If row.Cells("MAR").Value = True Then
                            row.Cells("MAR").Value = False
                        End If
                    Next
                Next

                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                    For Each cell As Infragistics.Win.UltraWinGrid.UltraGridCell In row.Cells
                        If cell.Selected = True Then
                            cell.Selected = False
                        End If
                    Next
                Next

                L_PB_ANZ("AUS", 0)

                ' The reloads come after all deletes so the grids show the new KABGOZ state.
                L_HOLE_PG(GEWERK_NR)
                L_HOLE_GO()
                L_HOLE_OZ()

                ' Reselects the row whose OZ matches _OZ_MARK; if none matches nothing is
                ' selected, and any error here is ignored.
                Try
                    For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                        If row.Cells("OZ").Value = _OZ_MARK Then
                            row.Selected = True
                            row.Activated = True
                            Exit For
                        End If
                    Next

                Catch ex As Exception
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' After confirmation deletes every KABGOZ row of GEWERK_NR in this project, whatever its OZ or
    ''' SUB, and the KABAUS rows whose NUMMER equals GEWERK_NR.
    ''' </summary>
    Private Sub L_LOESCHEN_GEW()

        ASKText = ""

        PutItemID(ASKText, "T0", "Soll das komplette Gewerk:")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "'" & GEWERK_NR & " - " & GEWERK_BZ & "'")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "gelöscht werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbruch")
        PutItemID(ASKText, "B1", "OK")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        DollarStatus = 0
        ASK()

        ' Here B0 is Abbruch and B1 is OK, so only a status of 2 or more goes on; 1 and the 0 set
        ' before ASK both leave without deleting.
        If DollarStatus < 2 Then
            Exit Sub
        End If

        MyBase.iBS_SetStatusText("Löschen des Gewerkes aktiv...")

        ' _fehler collects failures of both deletes; the second delete runs even if the first
        ' failed, and the done message appears only when neither did.
        Dim _fehler As Boolean = False

        Dim cmdOLD0 As New System.Data.Odbc.OdbcCommand
        Try
            With cmdOLD0
                .Connection = cnnPGMKAIBS
                .Parameters.Clear()
                .CommandText = "DELETE FROM " &
                            "KABGOZ " &
                            "WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = GEWERK_NR
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With

        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            _fehler = True
        Finally
            If Not cmdOLD0 Is Nothing Then
                cmdOLD0.Dispose()
            End If
        End Try

        Dim cmdOLD As New System.Data.Odbc.OdbcCommand
        Try
            With cmdOLD
                .Connection = cnnPGMKAIBS
                .Parameters.Clear()
                ' KABAUS is matched on NUMMER, which takes GEWERK_NR.
                .CommandText = "DELETE FROM " &
                            "KABAUS " &
                            "WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = GEWERK_NR
                .CommandType = CommandType.Text

                If .ExecuteNonQuery = 0 Then

                End If


            End With

        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            _fehler = True

        Finally
            If Not cmdOLD Is Nothing Then
                cmdOLD.Dispose()
            End If
        End Try

        If Not _fehler Then
        ASKText = ""
        PutItemID(ASKText, "T0", "Das Gewerk '" & GEWERK_NR & "' wurde gelöscht!")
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
        End If

        ' GOANZ is emptied directly rather than reloaded, and PG and OZ are refreshed whether or
        ' not a delete failed.
        GOANZ.DataSource = Nothing
        L_HOLE_PG(GEWERK_NR)
        L_HOLE_OZ()

    End Sub

    ''' <summary>
    ''' After checking that bieter_nr and bieter_bz are set and asking for confirmation, deletes all
    ''' KABGOZ rows of GEWERK_NR whose SUB equals bieter_nr.
    ''' </summary>
    Private Sub L_LOESCHEN_BIE()

        ASKText = ""

        ' Either a zero bieter_nr or an empty bieter_bz counts as nothing chosen: the message is
        ' shown and nothing is deleted.
        If bieter_nr = 0 Or bieter_bz = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Markieren Sie zum Löschen zuerst einen Bieter!")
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

            Exit Sub
        End If

        ASKText = ""

        PutItemID(ASKText, "T0", "Soll der Bieter:")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "'" & bieter_bz & "' [Identnummer=" & bieter_nr & "]")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "im angezeigten Gewerk '" & GEWERK_NR & "' komplett gelöscht werden?")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbruch")
        PutItemID(ASKText, "B1", "OK")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        DollarStatus = 0
        ASK()

        ' Same button layout as L_LOESCHEN_GEW, with OK on B1, so a status below 2 leaves without
        ' deleting.
        If DollarStatus < 2 Then
            Exit Sub
        End If

        MyBase.iBS_SetStatusText("Löschen Bieter aktiv...")

        Dim _fehler As Boolean = False

        Dim cmdOLD As New System.Data.Odbc.OdbcCommand
        Try
            With cmdOLD
                .Connection = cnnPGMKAIBS
                .Parameters.Clear()
                ' Matching SUB to bieter_nr removes that SUB's rows for every OZ, while the SUB 0
                ' rows stay.
                .CommandText = "DELETE FROM " &
                            "KABGOZ " &
                            "WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = GEWERK_NR
                .Parameters.Add("SUB", Odbc.OdbcType.Int).Value = bieter_nr
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With

        Catch ex As Exception
            Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            _fehler = True

        Finally
            If Not cmdOLD Is Nothing Then
                cmdOLD.Dispose()
            End If
        End Try

        If Not _fehler Then
        ASKText = ""
        PutItemID(ASKText, "T0", "Der Bieter wurde gelöscht!")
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
        End If

        ' L_HOLE_BI runs after success and failure alike.
        L_HOLE_BI()

    End Sub

End Class
