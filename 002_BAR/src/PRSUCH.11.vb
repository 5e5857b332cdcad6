' Seven click handlers let the user jump from a reference button to the matching project row in
' the PRANZ grid. Each B_ANZn handler reads a project number from the text of its paired B_REFn
' control. If that text is still the placeholder "Referenzprojekt", the handler only shows a
' one-line notice. Otherwise it walks PRANZ.Rows, compares each row's trimmed NUMMER cell with
' that text, paints the first match with HeaderFarbe and scrolls it into view. If no row matches,
' a second notice names the project. Both notices are built the same way: ASKText is emptied and
' filled key by key with PutItemID, DollarStatus is set to 0, and then ASK is called.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class PRSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Controls"
#End Region

#Region "B_ANZ"
    ''' <summary>
    ''' Handles the first reference button. Its project number comes only from B_REF0.Text, so
    ''' whatever writes that text decides which grid row this click looks for.
    ''' </summary>
    Private Sub B_ANZ0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ANZ0.Click
        ' The placeholder text means no project number has been stored for this slot. In that case
        ' no search runs and only the notice below is shown.
        If B_REF0.Text = "Referenzprojekt" Then
            ' Emptying ASKText first means the dialog is built only from the keys written below,
            ' with nothing left over from an earlier notice.
            ASKText = ""
            ' T0 holds the only message line and T1 to T5 are written as empty strings. Of the
            ' button keys, only B0 gets a caption, so the notice has one line of text and a single
            ' OK button.
            PutItemID(ASKText, "T0", "Dieser Schaltfläche ist noch kein Projekt zugeordnet worden!")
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
            ' DollarStatus is set to 0 right before ASK on every notice path in this file, so the
            ' two notices always start from the same status.
            DollarStatus = 0
            ASK()
        Else
            ' found stays False unless the loop reaches a matching row. The not-found notice after
            ' the Try block depends on it.
            Dim found As Boolean = False
            Try
                For Each rowExport As UltraGridRow In PRANZ.Rows
                    ' Only the cell value is trimmed, not the button text. A NUMMER of " 4711 "
                    ' becomes "4711" and matches button text "4711", but button text "4711 " would
                    ' match no row at all.
                    If iBSStr(rowExport.Cells("NUMMER").Value).Trim = B_REF0.Text Then
                        ' The colour is set on the row itself and nothing in this file resets it.
                        ' Rows found by earlier clicks, on this or another button, therefore stay
                        ' coloured too.
                        rowExport.Appearance.BackColor = HeaderFarbe
                        ' Brings the matched row on screen in the grid's active scroll region, so
                        ' the user can see it even in a long list.
                        PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(rowExport)
                        found = True
                        ' Exit For stops at the first match. If two rows carry the same number,
                        ' only the earliest one in PRANZ.Rows is coloured and shown.
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try

            ' An exception inside the loop is caught and ignored. If it is raised before found is
            ' set, for example while reading the NUMMER cell or while scrolling, this notice still
            ' appears even though the row may already be coloured.
            If found = False Then
                ASKText = ""
                ' The notice quotes the button text as stored, untrimmed, so the user sees exactly
                ' the value that failed to match.
                PutItemID(ASKText, "T0", "Das Projekt '" & B_REF0.Text & "' ist nicht (mehr) vorhanden!")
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
                ' Nothing follows ASK in this handler, so the notice is the last step of an
                ' unsuccessful search.
                ASK()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same flow as B_ANZ0_Click, but is bound to B_ANZ1 and reads its project number
    ''' from B_REF1.Text. The steps, messages and dialog keys are identical in all seven handlers,
    ''' so a change to one has to be repeated in every one of them.
    ''' </summary>
    Private Sub B_ANZ1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ANZ1.Click
        ' The placeholder check here uses B_REF1 only, so each slot is judged separately. One
        ' button can report no project while another still searches.
        If B_REF1.Text = "Referenzprojekt" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Dieser Schaltfläche ist noch kein Projekt zugeordnet worden!")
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
        Else
            Dim found As Boolean = False
            Try
                For Each rowExport As UltraGridRow In PRANZ.Rows
                    ' Compares against B_REF1.Text. Because of the placeholder check above, a
                    ' B_REF1 still holding "Referenzprojekt" never reaches this comparison.
                    If iBSStr(rowExport.Cells("NUMMER").Value).Trim = B_REF1.Text Then
                        rowExport.Appearance.BackColor = HeaderFarbe
                        PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(rowExport)
                        found = True
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try

            ' Reached when the loop finished without a match or ended early through the ignored
            ' exception.
            If found = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Projekt '" & B_REF1.Text & "' ist nicht (mehr) vorhanden!")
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
        End If
    End Sub

    ''' <summary>
    ''' Handler for the third reference button, B_ANZ2, paired with B_REF2. It has the same two
    ''' notices and the same single-match search as the first handler.
    ''' </summary>
    Private Sub B_ANZ2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ANZ2.Click
        If B_REF2.Text = "Referenzprojekt" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Dieser Schaltfläche ist noch kein Projekt zugeordnet worden!")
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
        Else
            Dim found As Boolean = False
            Try
                For Each rowExport As UltraGridRow In PRANZ.Rows
                    ' The comparison is an exact string equality after trimming only the cell. A
                    ' number stored with different spacing or leading zeros in the grid would not
                    ' match B_REF2.Text.
                    If iBSStr(rowExport.Cells("NUMMER").Value).Trim = B_REF2.Text Then
                        rowExport.Appearance.BackColor = HeaderFarbe
                        PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(rowExport)
                        found = True
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try

            ' A project that was removed from the grid since its number was written to B_REF2 ends
            ' up here and triggers the "nicht (mehr) vorhanden" notice.
            If found = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Projekt '" & B_REF2.Text & "' ist nicht (mehr) vorhanden!")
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
        End If
    End Sub

    ''' <summary>
    ''' Handler for B_ANZ3, reading B_REF3. It behaves the same as the handlers above, including how
    ''' it handles the placeholder and a missing row.
    ''' </summary>
    Private Sub B_ANZ3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ANZ3.Click
        If B_REF3.Text = "Referenzprojekt" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Dieser Schaltfläche ist noch kein Projekt zugeordnet worden!")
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
        Else
            Dim found As Boolean = False
            Try
                For Each rowExport As UltraGridRow In PRANZ.Rows
                    ' An empty B_REF3 text would match a row whose trimmed NUMMER is empty,
                    ' because no check for an empty number is made before the loop.
                    If iBSStr(rowExport.Cells("NUMMER").Value).Trim = B_REF3.Text Then
                        rowExport.Appearance.BackColor = HeaderFarbe
                        PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(rowExport)
                        found = True
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try

            ' The same notice keys are rebuilt from scratch here rather than reused from the
            ' placeholder branch, because ASKText is emptied again just above.
            If found = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Projekt '" & B_REF3.Text & "' ist nicht (mehr) vorhanden!")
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
        End If
    End Sub

    ''' <summary>
    ''' Handler for B_ANZ4, reading its number from B_REF4.Text. Only the control pair differs from
    ''' the other handlers.
    ''' </summary>
    Private Sub B_ANZ4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ANZ4.Click
        If B_REF4.Text = "Referenzprojekt" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Dieser Schaltfläche ist noch kein Projekt zugeordnet worden!")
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
        Else
            Dim found As Boolean = False
            Try
                For Each rowExport As UltraGridRow In PRANZ.Rows
                    If iBSStr(rowExport.Cells("NUMMER").Value).Trim = B_REF4.Text Then
                        ' HeaderFarbe is read at click time, so the colour used follows whatever
                        ' value that member holds at the moment the user clicks.
                        rowExport.Appearance.BackColor = HeaderFarbe
                        PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(rowExport)
                        found = True
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try

            ' Shows the not-found notice for B_REF4 with a single OK button, as in every other
            ' handler.
            If found = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Projekt '" & B_REF4.Text & "' ist nicht (mehr) vorhanden!")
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
        End If
    End Sub

    ''' <summary>
    ''' Handler for B_ANZ5, paired with B_REF5. It uses the same scan over PRANZ.Rows and the same
    ''' dialog keys.
    ''' </summary>
    Private Sub B_ANZ5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ANZ5.Click
        If B_REF5.Text = "Referenzprojekt" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Dieser Schaltfläche ist noch kein Projekt zugeordnet worden!")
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
        Else
            Dim found As Boolean = False
            Try
                For Each rowExport As UltraGridRow In PRANZ.Rows
                    ' If PRANZ has no rows, the loop body never runs, found stays False and the
                    ' not-found notice follows.
                    If iBSStr(rowExport.Cells("NUMMER").Value).Trim = B_REF5.Text Then
                        rowExport.Appearance.BackColor = HeaderFarbe
                        PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(rowExport)
                        found = True
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try

            ' The notice text embeds B_REF5.Text directly in the quoted project name.
            If found = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Projekt '" & B_REF5.Text & "' ist nicht (mehr) vorhanden!")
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
        End If
    End Sub

    ''' <summary>
    ''' Handler for the last reference button, B_ANZ6, reading B_REF6. It is the same flow again, so
    ''' the seven handlers together cover slots 0 to 6.
    ''' </summary>
    Private Sub B_ANZ6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ANZ6.Click
        If B_REF6.Text = "Referenzprojekt" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Dieser Schaltfläche ist noch kein Projekt zugeordnet worden!")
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
        Else
            Dim found As Boolean = False
            Try
                For Each rowExport As UltraGridRow In PRANZ.Rows
                    ' The search stops at the first row whose trimmed NUMMER equals B_REF6.Text.
                    ' Later duplicates are neither coloured nor scrolled to.
                    If iBSStr(rowExport.Cells("NUMMER").Value).Trim = B_REF6.Text Then
                        rowExport.Appearance.BackColor = HeaderFarbe
                        PRANZ.ActiveRowScrollRegion.ScrollRowIntoView(rowExport)
                        found = True
                        Exit For
                    End If
                Next
            Catch ex As Exception

            End Try

            ' The not-found notice for the final slot, built exactly like the notices of the other
            ' six buttons.
            If found = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Projekt '" & B_REF6.Text & "' ist nicht (mehr) vorhanden!")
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
        End If
    End Sub
#End Region

End Class
