' Two toolbar handlers of the form edit rows of the DTANZ grid in place and use one shared dialog
' mechanism to talk to the user. Each dialog starts by clearing ASKText. PutItemID then fills the
' text slots T0–T5, the button captions B0–B5 and the icon code BI, and ASK shows the dialog. The
' chosen button comes back in DollarStatus, which the checks here read as 1 for B0 and 2 for B1.
' One handler moves S2 values into S3 for marked rows, and the other replaces a substring in the
' KT or LT text of rows; both end with a dialog giving the number of rows changed.
Imports GL
Imports Infragistics.Win

Partial Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Three guards run in order before any cell changes: the grid must have rows, at least one row
    ''' must be marked in MA, and the user must confirm.
    ''' </summary>
    Private Sub tsb_23_Click(sender As System.Object, e As System.EventArgs) Handles tsb_23.Click
        ' An empty grid always ends the handler. Choosing the second button (DollarStatus 2)
        ' clicks F5 so a file can be loaded, but the move itself must then be started again.
        If DTANZ.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie müssen zuerst eine entsprechende GAEB Datei aufrufen!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Jetzt GAEB Datei aufrufen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            ASK()
            If DollarStatus = 2 Then
                F5.PerformClick()
            End If
            Exit Sub
        End If
        Dim iANZMK As Integer = 0
        Dim M1DTZ As UltraWinGrid.RowEnumerator = DTANZ.Rows.GetEnumerator()
        While M1DTZ.MoveNext()
            Dim M1DTZR As UltraWinGrid.UltraGridRow = CType(M1DTZ.Current, UltraWinGrid.UltraGridRow)
            ' The empty Catch absorbs rows whose MA value cannot be compared with True, for
            ' example DBNull, so those rows count as unmarked.
            Try
                If M1DTZR.Cells("MA").Value = True Then iANZMK = iANZMK + 1
            Catch e1 As Exception
            End Try
        End While
        If iANZMK = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine markierten Positionen gefunden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Jetzt alle markieren")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' Only OK (DollarStatus 1) aborts here. Any other result clicks B_MARK and recounts
            ' with CountMarkedRows, so the confirmation shows the new number.
            If DollarStatus = 1 Then
                Exit Sub
            Else
                B_MARK.PerformClick()
                iANZMK = CountMarkedRows()
            End If
        End If
        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen bei den '" & CStr(iANZMK) & "' markierten Positionen die Werte der Stufe 2 in die Stufe 3 verschoben werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbrechen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ASK()
        ' Anything beyond the first button, which is Abbrechen here, cancels before any cell is
        ' touched.
        If DollarStatus > 1 Then
            Exit Sub
        End If
        ' iANZMK is reused from here on to count changed rows rather than marked ones. A marked
        ' row with a DBNull or empty S2 is skipped. For example, with 5 marked rows of which 2
        ' have an empty S2, the summary reports 3.
        iANZMK = 0
        Dim M2DTZ As UltraWinGrid.RowEnumerator = DTANZ.Rows.GetEnumerator()
        While M2DTZ.MoveNext()
            Dim M2DTZR As UltraWinGrid.UltraGridRow = CType(M2DTZ.Current, UltraWinGrid.UltraGridRow)
            ' The IsDBNull tests come before the comparisons and AndAlso short-circuits, so a
            ' DBNull in MA or S2 is never compared.
            If Not IsDBNull(M2DTZR.Cells("MA").Value) AndAlso M2DTZR.Cells("MA").Value = True AndAlso Not IsDBNull(M2DTZR.Cells("S2").Value) AndAlso M2DTZR.Cells("S2").Value <> "" Then
                ' S3 is overwritten rather than appended to, and S2 is left as an empty string,
                ' which the condition above excludes on a second run.
                M2DTZR.Cells("S3").Value = M2DTZR.Cells("S2").Value
                M2DTZR.Cells("S2").Value = ""
                iANZMK = iANZMK + 1
                ' Refreshing, activating and scrolling inside the loop keep each changed row in
                ' view. Activating the row sets ActiveRow, which the scroll call then uses.
                DTANZ.Refresh()
                M2DTZR.Activated = True
                DTANZ.ActiveRowScrollRegion.ScrollRowIntoView(DTANZ.ActiveRow)
            End If
        End While
        ' The early exit on an empty grid is what lets row 0 be addressed here; this returns the
        ' active row to the top.
        DTANZ.Rows(0).Activated = True
        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden insgesamt '" & CStr(iANZMK) & "' Zeilen geändert.")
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
    End Sub

    ''' <summary>
    ''' Replaces the text in tstb_Q with the text in tstb_Z inside the KT or LT column of each grid
    ''' row, after validating both boxes and asking for confirmation.
    ''' </summary>
    Private Sub tsb_QZ_Click(sender As Object, e As System.EventArgs) Handles tsb_QZ.Click
        ' Validation runs in order: empty source, empty target, then identical strings. Each case
        ' shows a message and moves focus to the box to correct. Because an empty target is
        ' refused, this cannot be used to delete text.
        If tstb_Q.Text = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Quellzeichenkette eingegeben.")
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
            tstb_Q.Focus()
        ElseIf tstb_Z.Text = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Zielzeichenkette eingegeben.")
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
            tstb_Z.Focus()
        ElseIf CStr(tstb_Q.Text) = tstb_Z.Text Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Quellzeichenkette und Zielzeichenkette sind identisch!")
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
            tstb_Z.Focus()
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Zeichenkette '" & CStr(tstb_Q.Text) & "' in die Zeichenkette '" & tstb_Z.Text & "' gewandelt werden?")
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
            ' Abbruch (DollarStatus 2) leaves every row unchanged.
            If DollarStatus > 1 Then
                Exit Sub
            End If
            Dim iANZ As Integer = 0
            ' Each row changes in at most one column. KT is tested first and LT only when KT has
            ' no match, so a row whose KT and LT both contain the source gets only KT rewritten.
            ' With no rows the loop is skipped and 0 is reported.
            For iZeile As Integer = 0 To DTANZ.Rows.Count - 1
                If iBSStr(DTANZ.Rows(iZeile).Cells("KT").Text).Trim.IndexOf(tstb_Q.Text) >= 0 Then
                    iANZ = iANZ + 1
                    ' The stored value is the trimmed text with every match replaced, so the
                    ' cell's leading and trailing blanks are dropped too. iANZ counts rows, not
                    ' occurrences: KT "A-A" with source "A" and target "B" becomes "B-B" and adds
                    ' 1.
                    DTANZ.Rows(iZeile).Cells("KT").Value = iBSStr(DTANZ.Rows(iZeile).Cells("KT").Text).Trim.Replace(tstb_Q.Text, tstb_Z.Text)
                ElseIf iBSStr(DTANZ.Rows(iZeile).Cells("LT").Text).Trim.IndexOf(tstb_Q.Text) >= 0 Then
                    iANZ = iANZ + 1
                    DTANZ.Rows(iZeile).Cells("LT").Value = iBSStr(DTANZ.Rows(iZeile).Cells("LT").Text).Trim.Replace(tstb_Q.Text, tstb_Z.Text)
                End If
            Next
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & CStr(iANZ) & "' Textersetzungen gefunden und durchgeführt.")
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
        End If


    End Sub

End Class
