' A mouse press other than the left button on the EKEIN grid opens the ASK dialog, which offers to
' delete the selected rows or to copy one row's RAF/FAK or RAL/LEI pair onto every selected row.
' The dialog text goes in through ASKText item IDs and the answer comes back in DollarStatus,
' which is set to 0 before each ASK call and read afterwards. The branches treat 1 as delete, 2 as
' the RAF/FAK copy, 3 as the RAL/LEI copy and 4 as cancel. Both copy paths then call L_RECHNEN.
Option Strict On
Option Explicit On
Imports IW = Infragistics.Win
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub EKEIN_MouseDown(sender As Object, e As MouseEventArgs) Handles EKEIN.MouseDown
        ' While NichtsMachen is True the press is ignored and no dialog appears.
        If NichtsMachen = True Then Exit Sub
        Select Case e.Button
            ' A left press exits, so only the other buttons reach the dialog.
            Case System.Windows.Forms.MouseButtons.Left
                Exit Sub
        End Select

        ' The count goes into the prompt text and stops the handler when no row is selected; with
        ' three selected rows the text reads "Bearbeitung der '3' selektierten EKT Zeilen."
        Dim WieVieleSind = 0
        For Each zeile1 As IW.UltraWinGrid.UltraGridRow In EKEIN.Rows
            If zeile1.Selected = True Then WieVieleSind += 1
        Next
        If WieVieleSind = 0 Then Exit Sub
        Dim RAF = ""
        Dim FAK = 0D
        Dim RAL = ""
        Dim LEI = 0D
        ASKText = ""
        PutItemID(ASKText, "T0", "Bearbeitung der '" & WieVieleSind & "' selektierten EKT Zeilen.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Löschen?")
        PutItemID(ASKText, "B1", "Synchronisieren Faktor?")
        PutItemID(ASKText, "B2", "Synchronisieren Leistung?")
        PutItemID(ASKText, "B3", "Abbruch")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' The reset keeps a value left from an earlier dialog from being read as this answer.
        DollarStatus = 0
        ASK()

        If DollarStatus = 1 Then
            ' The loop runs backwards because deleting a row shifts the indices of later rows, and
            ' a forward loop would skip the row after each deletion; Delete(False) removes the row
            ' without the grid's own confirmation prompt.
            For i1 As Int32 = EKEIN.Rows.Count - 1 To 0 Step -1
                If EKEIN.Rows.Item(i1).Selected Then
                    EKEIN.Rows.Item(i1).Delete(False)
                End If
            Next
        ElseIf DollarStatus = 2 Then
            ' The source is the first selected row, in grid order, whose trimmed RAF is not blank,
            ' and its FAK is taken with it; if selected rows A and C have blank RAF and row B
            ' holds RAF "X" with FAK 1.5, then "X" and 1.5 are used.
            For Each zeile1 As IW.UltraWinGrid.UltraGridRow In EKEIN.Rows
                If zeile1.Selected = True Then
                    If iBSStr(zeile1.Cells("RAF").Value).Trim = "" Then
                    Else
                        RAF = iBSStr(zeile1.Cells("RAF").Value).Trim
                        FAK = iBSDec(zeile1.Cells("FAK").Value)
                        Exit For
                    End If
                End If
            Next
            ' When no selected row has an RAF, the user only gets an OK notice; the selection is
            ' cleared and the handler exits without changing values or calling L_RECHNEN.
            If RAF = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den selektierten EKT Zeilen sind keine Faktoren vorhanden!")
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
                For Each zeile1 As IW.UltraWinGrid.UltraGridRow In EKEIN.Rows
                    If zeile1.Selected = True Then
                        zeile1.Selected = False
                    End If
                Next
                Exit Sub
            End If
            ' Every selected row is overwritten, including the source row and rows whose RAF was
            ' blank.
            For Each zeile1 As IW.UltraWinGrid.UltraGridRow In EKEIN.Rows
                If zeile1.Selected = True Then
                    zeile1.Cells("RAF").Value = RAF
                    zeile1.Cells("FAK").Value = FAK
                End If
            Next
            For Each zeile1 As IW.UltraWinGrid.UltraGridRow In EKEIN.Rows
                If zeile1.Selected = True Then
                    zeile1.Selected = False
                End If
            Next
            ' Recalculation runs only after the copied values are in place.
            L_RECHNEN()
        ElseIf DollarStatus = 3 Then
            ' Same source search as the RAF/FAK branch, here using RAL and LEI.
            For Each zeile1 As IW.UltraWinGrid.UltraGridRow In EKEIN.Rows
                If zeile1.Selected = True Then
                    If iBSStr(zeile1.Cells("RAL").Value).Trim = "" Then
                    Else
                        RAL = iBSStr(zeile1.Cells("RAL").Value).Trim
                        LEI = iBSDec(zeile1.Cells("LEI").Value)
                        Exit For
                    End If
                End If
            Next
            If RAL = "" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den selektierten EKT Zeilen sind keine Leistungen vorhanden!")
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
                For Each zeile1 As IW.UltraWinGrid.UltraGridRow In EKEIN.Rows
                    If zeile1.Selected = True Then
                        zeile1.Selected = False
                    End If
                Next
                Exit Sub
            End If
            For Each zeile1 As IW.UltraWinGrid.UltraGridRow In EKEIN.Rows
                If zeile1.Selected = True Then
                    zeile1.Cells("RAL").Value = RAL
                    zeile1.Cells("LEI").Value = LEI
                End If
            Next
            For Each zeile1 As IW.UltraWinGrid.UltraGridRow In EKEIN.Rows
                If zeile1.Selected = True Then
                    zeile1.Selected = False
                End If
            Next
            L_RECHNEN()
        ElseIf DollarStatus = 4 Then
        End If

        ' Here the selection is cleared after a delete, a cancel, or any other returned status.
        For Each zeile1 As IW.UltraWinGrid.UltraGridRow In EKEIN.Rows
            If zeile1.Selected = True Then
                zeile1.Selected = False
            End If
        Next

    End Sub

End Class
