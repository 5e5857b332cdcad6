' Three toolbar handlers shift grid values one level down for the rows whose MA cell is True:
' tsb_21 moves S2 into S1, tsb_32 moves S3 into S2, and tsb_43 moves S4 into S3, each clearing the
' source cell afterwards. Each handler runs the same sequence: require rows in DTANZ, count the
' marked rows, offer B_MARK when none are marked, ask for confirmation, move the values, then
' report how many rows changed. Every dialog is built by resetting the shared ASKText, filling
' keys T0–T5 (text lines), B0–B5 (buttons) and BI (icon) through PutItemID, calling ASK and then
' reading DollarStatus. CountMarkedRows supplies the recount after B_MARK has run.
Imports GL

Partial Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Moves S2 into S1 on marked rows; tsb_32 and tsb_43 repeat this flow, differing only in the
    ''' column pair and the confirmation text.
    ''' </summary>
    Private Sub tsb_21_Click(sender As Object, e As EventArgs) Handles tsb_21.Click
        ' An empty grid means nothing has been loaded yet, so the handler only shows a hint and
        ' never reaches the move loop.
        If DTANZ.Rows.Count = 0 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Sie müssen zuerst eine entsprechende GAEB Datei aufrufen!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "Jetzt GAEB Datei aufrufen")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "!")
            ASK()
            ' Only a status of 2 triggers F5. That branch matches the offer in B1 to load a file,
            ' so any other answer just ends the handler.
            If DollarStatus = 2 Then F5.PerformClick()
        Else
            ' Counts marked rows so the confirmation text can show the number, and so the empty
            ' case can be caught before asking.
            Dim cPos As Integer = 0
            For Each tRow As Infragistics.Win.UltraWinGrid.UltraGridRow In DTANZ.Rows
                ' A row whose MA cell cannot be compared with True makes the comparison throw. The
                ' empty Catch swallows that, so such rows simply count as unmarked instead of
                ' aborting the count.
                Try
                    If tRow.Cells("MA").Value = True Then cPos = cPos + 1
                Catch ex As Exception
                End Try
            Next
            If cPos = 0 Then
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Keine markierten Positionen gefunden!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", "")
                Call PutItemID(ASKText, "T3", "")
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "Jetzt alle markieren")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "I")
                ' Cleared before ASK so the check below reads this dialog's answer and not a
                ' status left over from an earlier dialog.
                DollarStatus = 0
                ASK()
                ' A status of 1 leaves without changes. Any other status falls through to B_MARK.
                If DollarStatus = 1 Then Exit Sub
                B_MARK.PerformClick()
                ' The count is taken again after B_MARK ran, so the confirmation shows the marks
                ' as they stand now. It can still be 0 if that button marked nothing.
                cPos = CountMarkedRows()
            End If
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Sollen bei den '" & CStr(cPos) & "' markierten Positionen die Werte der Stufe 2 in die Stufe 1 verschoben werden?")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "Abbrechen")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "?")
            ' Statuses 0 and 1 go on to the move; anything above 1 cancels. DollarStatus is not
            ' reset before this ASK.
            ASK()
            If DollarStatus > 1 Then Exit Sub
            ' cPos is reused to count rows actually changed, which can be lower than the marked
            ' count shown in the confirmation.
            cPos = 0
            For Each tRow As Infragistics.Win.UltraWinGrid.UltraGridRow In DTANZ.Rows
                ' A row moves only if MA is non-null and True and S2 is non-null and non-empty.
                ' AndAlso stops at the first false test, so the later comparisons never see a
                ' DBNull. Example: 5 marked rows, 2 of them with an empty S2, gives a final count
                ' of 3.
                If Not IsDBNull(tRow.Cells("MA").Value) AndAlso tRow.Cells("MA").Value = True AndAlso Not IsDBNull(tRow.Cells("S2").Value) AndAlso tRow.Cells("S2").Value <> "" Then
                    ' S1 is overwritten, not merged, so any previous S1 content is lost.
                    tRow.Cells("S1").Value = tRow.Cells("S2").Value
                    tRow.Cells("S2").Value = ""
                    cPos = cPos + 1
                    ' Refreshing and activating inside the loop makes the grid scroll to each
                    ' changed row as it is processed, rather than only once at the end.
                    DTANZ.Refresh()
                    tRow.Activated = True
                    DTANZ.ActiveRowScrollRegion.ScrollRowIntoView(DTANZ.ActiveRow)
                End If
            Next
            ' Returns the active row to the top after the loop. Rows(0) exists because this branch
            ' is only reached when the grid has rows.
            DTANZ.Rows(0).Activated = True

            ASKText = ""
            Call PutItemID(ASKText, "T0", "Es wurden insgesamt '" & CStr(cPos) & "' Zeilen geändert.")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I")
            ' A purely informational dialog with a single OK button; the resulting status is not
            ' read afterwards.
            DollarStatus = 0
            ASK()
        End If

    End Sub

    ''' <summary>
    ''' Same flow as tsb_21, but moves S3 into S2 on marked rows with a non-empty S3.
    ''' </summary>
    Private Sub tsb_32_Click(sender As Object, e As EventArgs) Handles tsb_32.Click
        If DTANZ.Rows.Count = 0 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Sie müssen zuerst eine entsprechende GAEB Datei aufrufen!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "Jetzt GAEB Datei aufrufen")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "!")
            ASK()
            ' As in tsb_21, only status 2 from the B1 offer triggers F5.
            If DollarStatus = 2 Then F5.PerformClick()
        Else
            Dim cPos As Integer = 0
            For Each tRow As Infragistics.Win.UltraWinGrid.UltraGridRow In DTANZ.Rows
                Try
                    ' A row whose MA cell cannot be compared with True is skipped by the empty
                    ' Catch.
                    If tRow.Cells("MA").Value = True Then cPos = cPos + 1
                Catch ex As Exception
                End Try
            Next
            If cPos = 0 Then
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Keine markierten Positionen gefunden!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", "")
                Call PutItemID(ASKText, "T3", "")
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "Jetzt alle markieren")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                ' Status 1 exits. Otherwise B_MARK runs and the marks are recounted for the
                ' confirmation text.
                If DollarStatus = 1 Then Exit Sub
                B_MARK.PerformClick()
                cPos = CountMarkedRows()
            End If
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Sollen bei den '" & CStr(cPos) & "' markierten Positionen die Werte der Stufe 3 in die Stufe 2 verschoben werden?")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "Abbrechen")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "?")
            ASK()
            ' Anything above 1 cancels before any cell is touched.
            If DollarStatus > 1 Then Exit Sub
            ' Restarts the count so the final message reports changed rows, not marked rows.
            cPos = 0
            For Each tRow As Infragistics.Win.UltraWinGrid.UltraGridRow In DTANZ.Rows
                ' AndAlso skips the S3 comparison for unmarked rows and null cells.
                If Not IsDBNull(tRow.Cells("MA").Value) AndAlso tRow.Cells("MA").Value = True AndAlso Not IsDBNull(tRow.Cells("S3").Value) AndAlso tRow.Cells("S3").Value <> "" Then
                    ' The existing S2 value is replaced and S3 is emptied, so running the handler
                    ' twice in a row moves nothing the second time unless S3 was refilled in
                    ' between.
                    tRow.Cells("S2").Value = tRow.Cells("S3").Value
                    tRow.Cells("S3").Value = ""
                    cPos = cPos + 1
                    DTANZ.Refresh()
                    tRow.Activated = True
                    DTANZ.ActiveRowScrollRegion.ScrollRowIntoView(DTANZ.ActiveRow)
                End If
            Next
            ' Rows(0) exists because this branch requires a non-empty grid.
            DTANZ.Rows(0).Activated = True

            ASKText = ""
            Call PutItemID(ASKText, "T0", "Es wurden insgesamt '" & CStr(cPos) & "' Zeilen geändert.")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I")
            ' The status of this final notice is not used.
            DollarStatus = 0
            ASK()
        End If
    End Sub
    ''' <summary>
    ''' Same flow as tsb_21 and tsb_32, but moves S4 into S3 on marked rows with a non-empty S4.
    ''' </summary>
    Private Sub tsb_43_Click(sender As Object, e As EventArgs) Handles tsb_43.Click
        If DTANZ.Rows.Count = 0 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Sie müssen zuerst eine entsprechende GAEB Datei aufrufen!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "Jetzt GAEB Datei aufrufen")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "!")
            ASK()
            ' Only status 2 from the B1 offer triggers F5.
            If DollarStatus = 2 Then F5.PerformClick()
        Else
            Dim cPos As Integer = 0
            For Each tRow As Infragistics.Win.UltraWinGrid.UltraGridRow In DTANZ.Rows
                Try
                    ' A row whose MA cell cannot be compared with True is skipped by the empty
                    ' Catch, as in the other handlers.
                    If tRow.Cells("MA").Value = True Then cPos = cPos + 1
                Catch ex As Exception
                End Try
            Next
            If cPos = 0 Then
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Keine markierten Positionen gefunden!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", "")
                Call PutItemID(ASKText, "T3", "")
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "Jetzt alle markieren")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                ' Status 1 exits. Otherwise B_MARK runs and the count is taken again.
                If DollarStatus = 1 Then Exit Sub
                B_MARK.PerformClick()
                cPos = CountMarkedRows()
            End If
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Sollen bei den '" & CStr(cPos) & "' markierten Positionen die Werte der Stufe 4 in die Stufe 3 verschoben werden?")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "Abbrechen")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "?")
            ASK()
            ' Anything above 1 cancels before any cell changes.
            If DollarStatus > 1 Then Exit Sub
            cPos = 0
            For Each tRow As Infragistics.Win.UltraWinGrid.UltraGridRow In DTANZ.Rows
                ' Rows whose S4 is null or empty are skipped, so S3 keeps its value there and the
                ' final count leaves them out.
                If Not IsDBNull(tRow.Cells("MA").Value) AndAlso tRow.Cells("MA").Value = True AndAlso Not IsDBNull(tRow.Cells("S4").Value) AndAlso tRow.Cells("S4").Value <> "" Then
                    ' S3 is overwritten and S4 cleared. Together with tsb_32 and tsb_21, repeated
                    ' clicks can cascade a value from S4 down to S1.
                    tRow.Cells("S3").Value = tRow.Cells("S4").Value
                    tRow.Cells("S4").Value = ""
                    cPos = cPos + 1
                    DTANZ.Refresh()
                    tRow.Activated = True
                    DTANZ.ActiveRowScrollRegion.ScrollRowIntoView(DTANZ.ActiveRow)
                End If
            Next
            ' The grid is non-empty here, so activating Rows(0) cannot fail for lack of rows.
            DTANZ.Rows(0).Activated = True

            ASKText = ""
            Call PutItemID(ASKText, "T0", "Es wurden insgesamt '" & CStr(cPos) & "' Zeilen geändert.")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I")
            ' The answer to this closing notice is not evaluated.
            DollarStatus = 0
            ASK()
        End If
    End Sub

    ''' <summary>
    ''' Returns how many rows have MA equal to True, using the same Try/Catch rule as the handlers'
    ''' inline counts. Rows whose MA comparison throws are not counted, and an empty grid gives 0.
    ''' </summary>
    Private Function CountMarkedRows() As Integer
        Dim n As Integer = 0
        For Each tRow As Infragistics.Win.UltraWinGrid.UltraGridRow In DTANZ.Rows
            Try
                If tRow.Cells("MA").Value = True Then n = n + 1
            Catch ex As Exception
            End Try
        Next
        Return n
    End Function

End Class
