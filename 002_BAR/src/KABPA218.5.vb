' Partial class code for the KABPA218 form that drives the EKANZ grid: keyboard and mouse
' handling, and committing an edited EKO price. A changed price is pushed to the matching KABEKT
' rows of the current project, and optionally to the KASMAT master record through L_MA_UP. Dialogs
' are built by filling ASKText with PutItemID, resetting DollarStatus to 0 and calling ASK;
' DollarStatus is read afterwards as the answer. The shared fields eko_alt, KaVon, KaBis,
' dtKABEKT_UP and KABPA218_EKT carry state between the grid events and the database steps.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Writes a new cost price into the KASMAT master row matching FIRMA = MA_FIRMA and NUMMER =
    ''' _snr, then confirms with an info dialog; neither ByRef argument is changed.
    ''' </summary>
    Private Sub L_MA_UP(ByRef _snr As String, ByRef _kos As Decimal)

        ' An empty number means there is no master record to update, so nothing is queried or
        ' shown.
        If _snr = "" Then
            Exit Sub
        End If

        Dim cmdA As New Odbc.OdbcCommand

        Try
            With cmdA
                .Connection = cnnPGMKAIBS
                .Parameters.Clear()
                .CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _snr
                .CommandType = System.Data.CommandType.Text
                daKASMAT.SelectCommand = cmdA
                dtKASMAT = New DataTable
                dtKASMAT.Clear()
                daKASMAT.Fill(dtKASMAT)

                ' With no matching master row the sub leaves silently; the Finally block still
                ' disposes the command.
                If dtKASMAT.Rows.Count = 0 Then
                    Exit Sub
                End If
            End With

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim a As New Fehlermeldung(st, ex, False)
        Finally
            cmdA.Dispose()
        End Try

        Try
            ' Only the first returned row gets the price, and KPREIS_VOM is stamped with today's
            ' date through iBSDate.
            dtKASMAT.Rows(0)("KPREIS") = _kos
            dtKASMAT.Rows(0)("KPREIS_VOM") = iBSDate(Date.Now)

            daKASMAT.Update(dtKASMAT)

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim a As New Fehlermeldung(st, ex, False)
            ' A failed write logs the error through Fehlermeldung and skips the success message.
            Exit Sub
        Finally

        End Try
        ' ASKText is cleared and rebuilt: T0 to T5 are the text lines, B0 to B5 the button
        ' captions, and unused entries are set empty.
        ASKText = ""
        PutItemID(ASKText, "T0", "Der Preis wurde in den Artikelstamm übernommen.")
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

        ' DollarStatus is reset before ASK so no answer from an earlier dialog is left in it.
        DollarStatus = 0
        ASK()

    End Sub

    ''' <summary>
    ''' Handles keys in the EKANZ grid: arrows and paging move to another row and reopen the EKO
    ''' cell for editing, Enter commits a price change, and Escape closes via L_ENDE.
    ''' </summary>
    Private Sub EKANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EKANZ.KeyDown

        ' Leaving edit mode first pushes the typed text into the cell, so the Enter branch works
        ' on the edited EKO value.
        EKANZ.PerformAction(UltraGridAction.ExitEditMode)

        Select Case e.KeyValue

            Case Keys.Delete
                ' Delete is left to the grid's own handling.
                e.Handled = False

            Case Keys.Up
                EKANZ.PerformAction(UltraGridAction.AboveRow, True, True)
                EKANZ.ActiveRow.Cells("EKO").Activated = True
                EKANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            Case Keys.Down
                EKANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                EKANZ.ActiveRow.Cells("EKO").Activated = True
                EKANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            Case Keys.Right
                ' Right and Left do not set Handled, so the grid still processes those keys after
                ' the action.
                EKANZ.PerformAction(UltraGridAction.ToggleCellSel)

            Case Keys.Left
                EKANZ.PerformAction(UltraGridAction.ExitEditMode)

            Case Keys.PageDown
                EKANZ.PerformAction(UltraGridAction.BelowRow, False, False)
                EKANZ.ActiveRow.Cells("EKO").Activated = True
                EKANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            Case Keys.PageUp
                EKANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                EKANZ.ActiveRow.Cells("EKO").Activated = True
                EKANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            Case Keys.Enter
                ' The price logic runs only when the grid holds exactly one top-level row;
                ' otherwise Enter only moves on to the next row.
                If EKANZ.Rows.Count = 1 Then
                    'Neueingabe
                    Dim _NUMMER As String = ""

                    ' Only the EKO column has Enter logic. Exit Select below leaves this inner
                    ' Select, so the row navigation after it still runs.
                    Select Case EKANZ.ActiveCell.Column.Key
                        Case "EKO"
                            ' Reformats the typed text with group separators and two decimals in
                            ' the current culture; a typed 1234.5 shows as 1,234.50 under an
                            ' English culture, provided iBSDec reads it as that number.
                            EKANZ.ActiveRow.Cells("EKO").Value = iBSDec(EKANZ.ActiveRow.Cells("EKO").Text).ToString("###,###,##0.00")
                            Dim eko_neu As Decimal = iBSDec(EKANZ.ActiveRow.Cells("EKO").Value)

                            ' An unchanged price writes nothing and falls through to the
                            ' navigation.
                            If eko_neu = eko_alt Then
                            Else

                                ' LL(0) is the trimmed text before the first hyphen of KA_, e.g.
                                ' "4100-Material" gives "4100"; without a hyphen it is the whole
                                ' text.
                                Dim LL() As String = iBSStr(EKANZ.ActiveRow.Cells("KA_").Value).Trim.Split("-")

                                'wenn ja, dann fragen ob alle Eintraege dieser KA sollen angaendert werden
                                Dim cmdA2 As New Odbc.OdbcCommand
                                Try
                                    With cmdA2
                                        .Parameters.Clear()
                                        .Connection = cnnPGMKAIBS
                                        ' Both KA bounds get LL(0), so the query returns the
                                        ' project's rows whose KA equals that value, ordered by
                                        ' NR.
                                        .CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND (KA >= ? AND KA <= ?) ORDER BY NR"
                                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                        .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                        .Parameters.Add("KA", Odbc.OdbcType.Char).Value = iBSStr(LL(0)).Trim
                                        .Parameters.Add("KA", Odbc.OdbcType.Char).Value = iBSStr(LL(0)).Trim
                                        .CommandType = System.Data.CommandType.Text
                                        daKABEKT_UP.SelectCommand = cmdA2
                                        dtKABEKT_UP.Clear()
                                        dtKABEKT_UP = New DataTable
                                        daKABEKT_UP.Fill(dtKABEKT_UP)

                                        ' With no rows found, a warning shows the displayed
                                        ' KaVon/KaBis range and suggests switching the display to
                                        ' this row's cost type.
                                        If dtKABEKT_UP.Rows.Count = 0 Then
                                            ASKText = ""
                                            PutItemID(ASKText, "T0", "Kann die EKT's '" & iBSStr(EKANZ.ActiveRow.Cells("BEZ").Value).Trim & "' nicht lesen!")
                                            PutItemID(ASKText, "T1", "")
                                            PutItemID(ASKText, "T2", "Kostenart Von: " & KaVon)
                                            PutItemID(ASKText, "T3", "Kostenart Bis: " & KaBis)
                                            PutItemID(ASKText, "T4", "")
                                            PutItemID(ASKText, "T5", "Tip: Stellen Sie die Anzeige um auf die entsprechende Kostenart, z.B. '" & iBSStr(EKANZ.ActiveRow.Cells("KA_").Value).Trim & "'")
                                            PutItemID(ASKText, "B0", "OK")
                                            PutItemID(ASKText, "B1", "")
                                            PutItemID(ASKText, "B2", "")
                                            PutItemID(ASKText, "B3", "")
                                            PutItemID(ASKText, "B4", "")
                                            PutItemID(ASKText, "B5", "")
                                            PutItemID(ASKText, "BI", "W")

                                            DollarStatus = 0
                                            ASK()

                                            Exit Select
                                        Else
                                        End If

                                    End With

                                Catch ex As Exception
                                    Dim st As New StackTrace(True)
                                    Dim a As New Fehlermeldung(st, ex, False)
                                    ' A read error is logged and the rest of the update is
                                    ' skipped; Finally still disposes cmdA2.
                                    Exit Select
                                Finally
                                    cmdA2.Dispose()
                                End Try

                                ASKText = ""
                                ' The confirmation shows how many rows were found and the old and
                                ' new prices formatted like the cell.
                                PutItemID(ASKText, "T0", "Sollen die '" & dtKABEKT_UP.Rows.Count & "' gefundenen EKT's jetzt geändert werden?")
                                PutItemID(ASKText, "T1", "")
                                PutItemID(ASKText, "T2", "Alter Preis: " & eko_alt.ToString("###,###,##0.00") & " €")
                                PutItemID(ASKText, "T3", "Neuer Preis: " & eko_neu.ToString("###,###,##0.00") & " €")
                                PutItemID(ASKText, "T4", "")
                                PutItemID(ASKText, "T5", "")
                                PutItemID(ASKText, "B0", "OK")
                                PutItemID(ASKText, "B1", "Abbrechen")
                                PutItemID(ASKText, "B2", "")
                                PutItemID(ASKText, "B3", "")
                                PutItemID(ASKText, "B4", "")
                                PutItemID(ASKText, "B5", "")
                                PutItemID(ASKText, "BI", "?")

                                DollarStatus = 0
                                ASK()

                                ' An answer of DollarStatus = 1 is taken as confirmation; any
                                ' other answer puts the old price back in the cell and stops.
                                If DollarStatus = 1 Then
                                Else
                                    EKANZ.ActiveRow.Cells("EKO").Value = iBSDec(eko_alt).ToString("###,###,##0.00")
                                    Exit Select
                                End If

                                Dim kos_neu As Decimal = iBSDec(EKANZ.ActiveRow.Cells("EKO").Value)
                                Dim snr_neu As String = iBSStr(EKANZ.ActiveRow.Cells("SNR").Value).Trim
                                Dim ii As Integer = 0

                                ' A new price of zero never overwrites entries; the cell shows the
                                ' old price again and nothing is written.
                                If kos_neu = 0 Then
                                    EKANZ.ActiveRow.Cells("EKO").Value = iBSDec(eko_alt).ToString("###,###,##0.00")
                                    Exit Select
                                Else
                                    ' Rows already at the new price are skipped, and only rows
                                    ' whose KA lies in KaVon..KaBis by string comparison are
                                    ' changed. With KOS values 10, 12 and 15 in range and a new
                                    ' price of 12, two rows change and ii ends at 2.
                                    For i = 0 To dtKABEKT_UP.Rows.Count - 1
                                        Dim KOS As Decimal = iBSDec(dtKABEKT_UP.Rows(i)("KOS"))
                                        If KOS = kos_neu Then
                                            Continue For
                                        Else

                                            'nur die angefaste KA updaten
                                            If iBSStr(dtKABEKT_UP.Rows(i)("KA")).Trim >= KaVon And iBSStr(dtKABEKT_UP.Rows(i)("KA")).Trim <= KaBis Then
                                                dtKABEKT_UP.Rows(i)("KOS") = kos_neu
                                                ii = ii + 1
                                            End If
                                        End If
                                    Next
                                End If


                                Try
                                    ' One Update call sends all changed rows; the DataAdapter
                                    ' sends only rows whose state is modified.
                                    daKABEKT_UP.Update(dtKABEKT_UP)

                                Catch ex As Exception
                                    Dim st As New StackTrace(True)
                                    Dim a As New Fehlermeldung(st, ex, False)
                                    Exit Select
                                Finally

                                End Try

                                ' Adds the number of rows read, including rows left unchanged, not
                                ' the count ii.
                                KABPA218_EKT = KABPA218_EKT + dtKABEKT_UP.Rows.Count

                                ASKText = ""
                                ' Reports ii, the number of rows actually changed.
                                PutItemID(ASKText, "T0", "Es wurden '" & ii & "' EKT's geändert!")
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

                                ' With CB_STAMM checked, the new price also goes to the master
                                ' record for this row's SNR; an empty SNR makes L_MA_UP return at
                                ' once.
                                If CB_STAMM.Checked Then
                                    L_MA_UP(snr_neu, kos_neu)
                                End If

                            End If

                    End Select
                End If

                ' After Enter the cursor moves to the next row and reopens EKO for editing. The
                ' empty Catch swallows failures such as there being no active row after the move.
                Try

                    EKANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                    If e.Handled = False Then
                        EKANZ.PerformAction(UltraGridAction.AboveRow, True, True)
                        EKANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                    End If
                    EKANZ.ActiveRow.Cells("EKO").Activated = True
                    EKANZ.PerformAction(UltraGridAction.EnterEditMode)
                    e.Handled = True

                Catch ex As Exception

                End Try

            Case Keys.Escape
                ' Escape closes through L_ENDE and is marked handled.
                L_ENDE()
                e.Handled = True

            ' The keys listed here do nothing, and Handled is left as it came in.
            Case Keys.End
            Case Keys.Home
            Case Keys.ShiftKey
            Case Keys.ControlKey
            Case Keys.Alt
            Case Keys.CapsLock
            Case Keys.Space
            Case Keys.Tab

        End Select

    End Sub

    ''' <summary>
    ''' Double-click checks run in order: edit KOS on an EKT row, else pick an EKT row and close,
    ''' else reopen editing of EKO or BEZ, else a fallback on the row.
    ''' </summary>
    Private Sub EKANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles EKANZ.MouseDoubleClick

        Try
            ' If this check throws, for example because there is no KOS cell, it is ignored and
            ' the next check runs.
            If EKANZ.ActiveRow.Cells("ART").Value = "EKT" And EKANZ.ActiveRow.Cells("KOS").Activated Then
                EKANZ.PerformAction(UltraGridAction.EnterEditMode)
                Exit Sub
            End If
        Catch ex As Exception
        End Try

        Try
            ' Double-clicking any other cell of an EKT row stores its OZ_ value in POSUCH_OZ and
            ' closes the form through L_ENDE.
            If EKANZ.ActiveRow.Cells("ART").Value = "EKT" Then
                POSUCH_OZ = iBSStr(EKANZ.ActiveRow.Cells("OZ_").Value)
                L_ENDE()
                Exit Sub
            End If

        Catch ex As Exception
            ' Any error here, such as there being no active row, ends the handler, so the checks
            ' below run only with an active row.
            Exit Sub
        End Try

        Try
            ' Leaving and re-entering edit mode restarts editing of the activated EKO cell; BEZ
            ' below is handled the same way.
            If EKANZ.ActiveRow.Cells("EKO").Activated = True Then
                EKANZ.PerformAction(UltraGridAction.ExitEditMode)
                EKANZ.PerformAction(UltraGridAction.EnterEditMode)
                Exit Sub
            End If

        Catch ex As Exception
        End Try

        Try
            If EKANZ.ActiveRow.Cells("BEZ").Activated = True Then
                EKANZ.PerformAction(UltraGridAction.ExitEditMode)
                EKANZ.PerformAction(UltraGridAction.EnterEditMode)
                Exit Sub
            End If

        Catch ex As Exception
        End Try

        ' An expanded row only leaves edit mode; a collapsed row toggles cell selection.
        If EKANZ.ActiveRow.Expanded = True Then
            EKANZ.PerformAction(UltraGridAction.ExitEditMode)
        Else
            EKANZ.PerformAction(UltraGridAction.ToggleCellSel)
        End If

    End Sub

    ''' <summary>
    ''' A click on a DRU cell flips the active row's DRU flag; any value other than True becomes
    ''' True.
    ''' </summary>
    Private Sub EKANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles EKANZ.ClickCell
        If e.Cell.Column.Key = "DRU" Then

            If EKANZ.ActiveRow.Cells("DRU").Value = True Then
                EKANZ.ActiveRow.Cells("DRU").Value = False
            Else
                EKANZ.ActiveRow.Cells("DRU").Value = True
            End If
        End If

    End Sub

    Private Sub EKANZ_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles EKANZ.BeforeSortChange
        Try
            ' Only sorting of the top band is looked at; child bands are ignored.
            If e.Band.Index > 0 Then
                Exit Sub
            End If


            Dim SGrid As UltraGrid
            SGrid = CType(sender, UltraGrid)

            If e.SortedColumns.Count > 0 Then
                Dim _NUMMER As String = ""

                ' Clicking to sort on DRU inverts the DRU flag of every top-level row; the event
                ' is not cancelled here.
                If e.SortedColumns(0).Key.ToUpper = "DRU" Then

                    Dim oRow As UltraGridRow
                    For Each oRow In EKANZ.Rows
                        If oRow.Cells("DRU").Value = True Then
                            oRow.Cells("DRU").Value = False
                        Else
                            oRow.Cells("DRU").Value = True
                        End If
                    Next
                Else
                End If
            End If

        Catch ex As Exception
            ' Errors are logged through Fehlermeldung and are not passed on to the grid.
            Dim st As New StackTrace(True)
            Dim a As New Fehlermeldung(st, ex, False)
        End Try

    End Sub

End Class
