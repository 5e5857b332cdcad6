' Handles keyboard, cell-activation, sort and column-move events of the DTANZ grid on this form.
' Space flips the MA checkbox of the active row, and Enter leaves edit mode and moves to the next
' cell. AfterCellActivate stores in the form field AE_FELD which of the columns S5 to S1, PO or IX
' is active, and KeyDown reads AE_FELD after every key press to jump back to that column and step
' one cell on. KT and LT cells are shown in TextEditor1 docked over the form, with LT text cut to
' 32,000 characters. Sorting on MA inverts every MA checkbox, and moving an S or Ix column copies
' its width to the related columns unless StartMerker is True.
Imports GL

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub DTANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DTANZ.KeyDown
        Select Case e.KeyValue
            ' Key value 32 is the space bar. It flips MA in the active row and does nothing when
            ' there is no active row.
            Case 32
                If DTANZ.ActiveRow IsNot Nothing Then
                    If DTANZ.ActiveRow.Cells("MA").Value = True Then
                        DTANZ.ActiveRow.Cells("MA").Value = False
                    Else
                        DTANZ.ActiveRow.Cells("MA").Value = True
                    End If
                End If
                ' Leaving edit mode commits the new MA value. Setting Handled stops the grid from
                ' also acting on the space key.
                DTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                e.Handled = True
            ' Key value 13 is Enter.
            Case 13
                DTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode)
                DTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell)
        End Select

        ' This block runs for every key, not only space and Enter. When AE_FELD names one of the
        ' listed columns, that cell of the active row is activated and the grid moves to the next
        ' cell. An empty or unlisted AE_FELD does nothing. If there is no active row, the cell
        ' access throws, and the exception is passed to GL.Fehlermeldung.
        Try
            If AE_FELD = "S5" Then
                DTANZ.ActiveRow.Cells("S5").Activated = True
                DTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell)
            ElseIf AE_FELD = "S4" Then
                DTANZ.ActiveRow.Cells("S4").Activated = True
                DTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell)
            ElseIf AE_FELD = "S3" Then
                DTANZ.ActiveRow.Cells("S3").Activated = True
                DTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell)
            ElseIf AE_FELD = "S2" Then
                DTANZ.ActiveRow.Cells("S2").Activated = True
                DTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell)
            ElseIf AE_FELD = "S1" Then
                DTANZ.ActiveRow.Cells("S1").Activated = True
                DTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell)
            ElseIf AE_FELD = "PO" Then
                DTANZ.ActiveRow.Cells("PO").Activated = True
                DTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell)
            ElseIf AE_FELD = "IX" Then
                DTANZ.ActiveRow.Cells("IX").Activated = True
                DTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell)
            End If
        Catch ex As Exception
            Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub dtANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTANZ.AfterCellActivate
        ' The editor is hidden first, so it stays visible only when the newly activated cell is in
        ' KT or LT.
        TextEditor1.Visible = False

        If DTANZ.ActiveCell Is Nothing Then Exit Sub
        ' AE_FELD is reset so that activating any column outside S5 to S1, PO and IX leaves it
        ' empty, and KeyDown then does nothing for it. This handler only ever enables F3, for the
        ' S columns, and never disables it.
        AE_FELD = ""
        If DTANZ.ActiveRow.Cells("S5").Activated = True Then
            AE_FELD = "S5"
            F3.Enabled = True
        ElseIf DTANZ.ActiveRow.Cells("S4").Activated = True Then
            AE_FELD = "S4"
            F3.Enabled = True
        ElseIf DTANZ.ActiveRow.Cells("S3").Activated = True Then
            AE_FELD = "S3"
            F3.Enabled = True
        ElseIf DTANZ.ActiveRow.Cells("S2").Activated = True Then
            AE_FELD = "S2"
            F3.Enabled = True
        ElseIf DTANZ.ActiveRow.Cells("S1").Activated = True Then
            AE_FELD = "S1"
            F3.Enabled = True
        ElseIf DTANZ.ActiveRow.Cells("PO").Activated = True Then
            AE_FELD = "PO"
        ElseIf DTANZ.ActiveRow.Cells("IX").Activated = True Then
            AE_FELD = "IX"
        End If

        ' A KT cell's full text is copied into the editor, which then fills the form.
        If DTANZ.ActiveRow.Cells("KT").Activated = True Then
            TextEditor1.Text = DTANZ.ActiveCell.Text
            If TextEditor1.Visible = False Then
                TextEditor1.Visible = True
                TextEditor1.Dock = DockStyle.Fill
            End If
        End If

        If DTANZ.ActiveRow.Cells("LT").Activated = True Then
            ' A long LT text is cut before it is shown. ASKText is cleared and then filled through
            ' PutItemID with the entries T0 to T5, B0 to B5 and BI before ASK() is called. For
            ' example, a text of 40,000 characters puts 40,000 into the first message line, and
            ' the editor gets characters 0 to 31,999. Substring is in range because the length is
            ' known to exceed 32,000.
            If DTANZ.ActiveCell.Text.Length > 32000 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Langtext enthält mehr als 32.000 Zeichen (=" & DTANZ.ActiveCell.Text.Length & ")!")
                PutItemID(ASKText, "T1", "Es werden nur die ersten 32.000 Zeichen angezeigt!")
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
                ASK()
                TextEditor1.Text = DTANZ.ActiveCell.Text.Substring(0, 32000)
            Else
                TextEditor1.Text = DTANZ.ActiveCell.Text
            End If
            If TextEditor1.Visible = False Then
                TextEditor1.Visible = True
                TextEditor1.Dock = DockStyle.Fill
            End If
        End If
    End Sub

#Region ""
    ''' <summary>
    ''' Only the top band is handled. When the first sorted column's key is MA in any letter case,
    ''' every top-level row has its MA value inverted, so True, False, True becomes False, True,
    ''' False. e.Cancel is not set, so the sort change itself still proceeds.
    ''' </summary>
    Private Sub DTANZ_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles DTANZ.BeforeSortChange
        Try
            If e.Band.Index > 0 Then Exit Sub
            Dim grid As Infragistics.Win.UltraWinGrid.UltraGrid = sender
            If e.SortedColumns.Count > 0 Then
                If e.SortedColumns(0).Key.ToUpper = "MA" Then
                    With DTANZ
                        Dim DTANZrow As Infragistics.Win.UltraWinGrid.UltraGridRow
                        For Each DTANZrow In DTANZ.Rows
                            If DTANZrow.Cells("MA").Value = True Then
                                DTANZrow.Cells("MA").Value = False
                            Else
                                DTANZrow.Cells("MA").Value = True
                            End If
                        Next
                    End With
                End If
            End If
        Catch ex As Exception
            Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
#End Region

#Region ""
    ''' <summary>
    ''' Nothing is done while StartMerker is True.
    ''' </summary>
    Private Sub DTANZ_AfterColPosChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterColPosChangedEventArgs) Handles DTANZ.AfterColPosChanged
        If StartMerker = True Then Exit Sub
        ' The branch is chosen from the caption text of the first moved header, not from its key,
        ' and any caption containing the text counts. The branches are tested in order S5, S4, S3,
        ' S2, S1, Ix, so the first match wins. For example, moving a 60-wide S3 column sets S5,
        ' S4, S2, S1 and IX to 60. PO is never resized here.
        If e.ColumnHeaders.Item(0).Caption.IndexOf("S5") >= 0 Then
            DTANZ.DisplayLayout.Bands(0).Columns("S4").Width = DTANZ.DisplayLayout.Bands(0).Columns("S5").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S3").Width = DTANZ.DisplayLayout.Bands(0).Columns("S5").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S2").Width = DTANZ.DisplayLayout.Bands(0).Columns("S5").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S1").Width = DTANZ.DisplayLayout.Bands(0).Columns("S5").Width
            DTANZ.DisplayLayout.Bands(0).Columns("IX").Width = DTANZ.DisplayLayout.Bands(0).Columns("S5").Width
        ElseIf e.ColumnHeaders.Item(0).Caption.IndexOf("S4") >= 0 Then
            DTANZ.DisplayLayout.Bands(0).Columns("S5").Width = DTANZ.DisplayLayout.Bands(0).Columns("S4").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S3").Width = DTANZ.DisplayLayout.Bands(0).Columns("S4").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S2").Width = DTANZ.DisplayLayout.Bands(0).Columns("S4").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S1").Width = DTANZ.DisplayLayout.Bands(0).Columns("S4").Width
            DTANZ.DisplayLayout.Bands(0).Columns("IX").Width = DTANZ.DisplayLayout.Bands(0).Columns("S4").Width
        ElseIf e.ColumnHeaders.Item(0).Caption.IndexOf("S3") >= 0 Then
            DTANZ.DisplayLayout.Bands(0).Columns("S5").Width = DTANZ.DisplayLayout.Bands(0).Columns("S3").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S4").Width = DTANZ.DisplayLayout.Bands(0).Columns("S3").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S2").Width = DTANZ.DisplayLayout.Bands(0).Columns("S3").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S1").Width = DTANZ.DisplayLayout.Bands(0).Columns("S3").Width
            DTANZ.DisplayLayout.Bands(0).Columns("IX").Width = DTANZ.DisplayLayout.Bands(0).Columns("S3").Width
        ElseIf e.ColumnHeaders.Item(0).Caption.IndexOf("S2") >= 0 Then
            DTANZ.DisplayLayout.Bands(0).Columns("S5").Width = DTANZ.DisplayLayout.Bands(0).Columns("S2").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S4").Width = DTANZ.DisplayLayout.Bands(0).Columns("S2").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S3").Width = DTANZ.DisplayLayout.Bands(0).Columns("S2").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S1").Width = DTANZ.DisplayLayout.Bands(0).Columns("S2").Width
            DTANZ.DisplayLayout.Bands(0).Columns("IX").Width = DTANZ.DisplayLayout.Bands(0).Columns("S2").Width
        ElseIf e.ColumnHeaders.Item(0).Caption.IndexOf("S1") >= 0 Then
            DTANZ.DisplayLayout.Bands(0).Columns("S5").Width = DTANZ.DisplayLayout.Bands(0).Columns("S1").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S4").Width = DTANZ.DisplayLayout.Bands(0).Columns("S1").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S3").Width = DTANZ.DisplayLayout.Bands(0).Columns("S1").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S2").Width = DTANZ.DisplayLayout.Bands(0).Columns("S1").Width
            DTANZ.DisplayLayout.Bands(0).Columns("IX").Width = DTANZ.DisplayLayout.Bands(0).Columns("S1").Width
        ElseIf e.ColumnHeaders.Item(0).Caption.IndexOf("Ix") >= 0 Then
            DTANZ.DisplayLayout.Bands(0).Columns("S5").Width = DTANZ.DisplayLayout.Bands(0).Columns("Ix").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S4").Width = DTANZ.DisplayLayout.Bands(0).Columns("Ix").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S3").Width = DTANZ.DisplayLayout.Bands(0).Columns("Ix").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S2").Width = DTANZ.DisplayLayout.Bands(0).Columns("Ix").Width
            DTANZ.DisplayLayout.Bands(0).Columns("S1").Width = DTANZ.DisplayLayout.Bands(0).Columns("Ix").Width
        End If

    End Sub
#End Region

End Class
