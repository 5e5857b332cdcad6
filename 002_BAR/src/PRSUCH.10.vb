' Lets the user keep up to eight reference projects, one for each of the buttons B_REF2 to B_REF9,
' taken from the active row of the PRANZ grid. Each click handler first checks that the active row
' has a NUMMER. If it does not, the handler builds a one-button message in the shared ASKText
' buffer, shows it through ASK and stops. Only after that check passes does the handler flip its
' own button caption between the placeholder and the project number, and then it calls
' L_SETZE_REF. The handlers share ASKText and DollarStatus, and none of them reads another
' handler's button.
Imports GL.MODUL
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors
Imports GL

Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Report.Text
Imports Infragistics.Documents.Report.Document
Imports Infragistics.Documents.Report.Section
Imports Infragistics.Documents.Report.Table
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Partial Public Class PRSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Main"


    ''' <summary>
    ''' Marks or clears the reference project held by B_REF2. The button caption is the only state:
    ''' the caption "Referenzprojekt" means the slot is empty, and any other caption is the stored
    ''' project number.
    ''' </summary>
    Private Sub B_REF2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_REF2.Click

        ' Every step that can fail while reading the active row sits inside this Try. If ActiveRow
        ' is Nothing, reading its Cells throws, so control goes to the Catch message instead of
        ' the first one.
        Try
            ' An active row with an empty NUMMER stops here with the first message. Because VB
            ' compares against Nothing as the default of the other operand, an empty string or a
            ' numeric 0 in NUMMER also counts as no project.
            If PRANZ.ActiveRow.Cells("NUMMER").Value = Nothing Then
                ' ASKText is emptied first so that only the items written below make up this
                ' dialog. All six text slots and all six button slots are written explicitly, with
                ' OK as the only button.
                ASKText = ""
                PutItemID(ASKText, "T0", "Markieren Sie zuerst ein Projekt!")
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
                ' Leaving here keeps the caption and the reference state as they were.
                DollarStatus = 0
                ASK()
                ' Exit Sub inside the Try leaves the handler without entering the Catch, so
                ' exactly one message is built and shown on this path.
                Exit Sub
            End If
        Catch ex As Exception
            ' ASKText is reset again here because an exception may have been thrown after the
            ' first message was partly built.
            ASKText = ""
            ' This second message spreads its text over T0 and T1, while the empty-number message
            ' puts text only in T0.
            PutItemID(ASKText, "T0", "Momentan ist kein Projekt markiert!")
            PutItemID(ASKText, "T1", "Bitte markieren Sie jetzt ein Projekt!")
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
        End Try

        ' The check above runs before this toggle. So clearing a filled slot also needs a
        ' highlighted project, even though the highlighted row's number is not used when clearing.
        If B_REF2.Text = "Referenzprojekt" Then
            ' The cell value is converted implicitly to the caption string. From now on this slot
            ' no longer reads "Referenzprojekt", so the next click clears it.
            B_REF2.Text = PRANZ.ActiveRow.Cells("NUMMER").Value
        Else
            ' Clearing restores the exact placeholder text. The comparison above depends on this
            ' literal, so both places must change together.
            B_REF2.Text = "Referenzprojekt"
        End If

        ' Runs on both setting and clearing, always after the caption has been updated. It does
        ' not run when either message box was shown.
        L_SETZE_REF()

    End Sub

    ''' <summary>
    ''' Same as B_REF2_Click, applied to the B_REF3 slot.
    ''' </summary>
    Private Sub B_REF3_Click(sender As Object, e As EventArgs) Handles B_REF3.Click
        ' The Try covers only the active-row check and its message. The caption toggle below runs
        ' outside it, so an exception there is not turned into the "no project marked" message.
        Try
            If PRANZ.ActiveRow.Cells("NUMMER").Value = Nothing Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Markieren Sie zuerst ein Projekt!")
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
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Momentan ist kein Projekt markiert!")
            PutItemID(ASKText, "T1", "Bitte markieren Sie jetzt ein Projekt!")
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
        End Try

        If B_REF3.Text = "Referenzprojekt" Then
            ' Worked example: with NUMMER 4711 on the active row and this caption at the
            ' placeholder, the caption becomes "4711". The next click turns it back to
            ' "Referenzprojekt", whatever row is active then.
            B_REF3.Text = PRANZ.ActiveRow.Cells("NUMMER").Value
        Else
            B_REF3.Text = "Referenzprojekt"
        End If

        ' L_SETZE_REF takes no argument, so nothing passed here tells it which of the eight slots
        ' changed.
        L_SETZE_REF()

    End Sub

    ''' <summary>
    ''' Same as B_REF2_Click, applied to the B_REF4 slot.
    ''' </summary>
    Private Sub B_REF4_Click(sender As Object, e As EventArgs) Handles B_REF4.Click
        Try
            If PRANZ.ActiveRow.Cells("NUMMER").Value = Nothing Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Markieren Sie zuerst ein Projekt!")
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
                ' DollarStatus is set to 0 in both message paths of every handler. It is not
                ' touched when the caption changes.
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Momentan ist kein Projekt markiert!")
            PutItemID(ASKText, "T1", "Bitte markieren Sie jetzt ein Projekt!")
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
        End Try

        ' Nothing here checks the other slots, so the same project number can sit in several slots
        ' at once, for example 4711 in both B_REF2 and B_REF4.
        If B_REF4.Text = "Referenzprojekt" Then
            B_REF4.Text = PRANZ.ActiveRow.Cells("NUMMER").Value
        Else
            ' Clearing happens whatever project is highlighted. If B_REF4 shows 4711 and the
            ' active row holds 5230, this click empties the slot, and a second click is needed to
            ' store 5230.
            B_REF4.Text = "Referenzprojekt"
        End If

        L_SETZE_REF()

    End Sub

    ''' <summary>
    ''' Same as B_REF2_Click, applied to the B_REF5 slot.
    ''' </summary>
    Private Sub B_REF5_Click(sender As Object, e As EventArgs) Handles B_REF5.Click
        ' The message texts, the placeholder and the call order match B_REF2_Click word for word.
        ' A change to any of them must therefore be repeated in all eight handlers.
        Try
            If PRANZ.ActiveRow.Cells("NUMMER").Value = Nothing Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Markieren Sie zuerst ein Projekt!")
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
        Catch ex As Exception
            ASKText = ""
            ' T0 and T1 both carry text here, so this dialog shows two lines, still with OK as its
            ' only button.
            PutItemID(ASKText, "T0", "Momentan ist kein Projekt markiert!")
            PutItemID(ASKText, "T1", "Bitte markieren Sie jetzt ein Projekt!")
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
        End Try

        If B_REF5.Text = "Referenzprojekt" Then
            ' If NUMMER holds a number, the caption gets its string form, and text is copied as it
            ' stands. Either way, the caption is the only copy of the stored project kept in this
            ' code.
            B_REF5.Text = PRANZ.ActiveRow.Cells("NUMMER").Value
        Else
            B_REF5.Text = "Referenzprojekt"
        End If

        L_SETZE_REF()

    End Sub

    ''' <summary>
    ''' Same as B_REF2_Click, applied to the B_REF6 slot.
    ''' </summary>
    Private Sub B_REF6_Click(sender As Object, e As EventArgs) Handles B_REF6.Click
        ' The check must stay ahead of the toggle. Moving the toggle above it would let an empty
        ' number, or one from a missing row, be written into the caption before any message
        ' appears.
        Try
            If PRANZ.ActiveRow.Cells("NUMMER").Value = Nothing Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Markieren Sie zuerst ein Projekt!")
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
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Momentan ist kein Projekt markiert!")
            PutItemID(ASKText, "T1", "Bitte markieren Sie jetzt ein Projekt!")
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
        End Try

        ' The test is an exact string comparison with the placeholder. A caption with added spaces
        ' or other extra characters counts as a stored project and is cleared by this click.
        If B_REF6.Text = "Referenzprojekt" Then
            B_REF6.Text = PRANZ.ActiveRow.Cells("NUMMER").Value
        Else
            B_REF6.Text = "Referenzprojekt"
        End If

        L_SETZE_REF()

    End Sub

    ''' <summary>
    ''' Same as B_REF2_Click, applied to the B_REF7 slot.
    ''' </summary>
    Private Sub B_REF7_Click(sender As Object, e As EventArgs) Handles B_REF7.Click
        Try
            ' The same NUMMER check guards every slot, so each handler does nothing to its caption
            ' while the highlighted row has no number.
            If PRANZ.ActiveRow.Cells("NUMMER").Value = Nothing Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Markieren Sie zuerst ein Projekt!")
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
        Catch ex As Exception
            ASKText = ""
            ' Any exception inside the Try leads to this same text, not only a missing selection.
            PutItemID(ASKText, "T0", "Momentan ist kein Projekt markiert!")
            PutItemID(ASKText, "T1", "Bitte markieren Sie jetzt ein Projekt!")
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
        End Try

        If B_REF7.Text = "Referenzprojekt" Then
            ' The stored value is whatever the grid cell holds at click time. Later edits to that
            ' row's NUMMER do not reach this caption through any code shown here.
            B_REF7.Text = PRANZ.ActiveRow.Cells("NUMMER").Value
        Else
            B_REF7.Text = "Referenzprojekt"
        End If

        ' Each of the eight handlers ends with this same call, so L_SETZE_REF runs once per click
        ' that changes a caption, whichever slot it was.
        L_SETZE_REF()

    End Sub

    ''' <summary>
    ''' Same as B_REF2_Click, applied to the B_REF8 slot.
    ''' </summary>
    Private Sub B_REF8_Click(sender As Object, e As EventArgs) Handles B_REF8.Click
        Try
            If PRANZ.ActiveRow.Cells("NUMMER").Value = Nothing Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Markieren Sie zuerst ein Projekt!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                ' B0 with "OK" is the only button caption set in either dialog. B1 to B5 are
                ' written empty, so no further buttons carry a label.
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
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Momentan ist kein Projekt markiert!")
            PutItemID(ASKText, "T1", "Bitte markieren Sie jetzt ein Projekt!")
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
        End Try

        If B_REF8.Text = "Referenzprojekt" Then
            ' On successive clicks with a numbered row active, a slot alternates between
            ' placeholder, number and placeholder, because each click only inverts the current
            ' caption state.
            B_REF8.Text = PRANZ.ActiveRow.Cells("NUMMER").Value
        Else
            B_REF8.Text = "Referenzprojekt"
        End If

        L_SETZE_REF()

    End Sub

    ''' <summary>
    ''' Same as B_REF2_Click, applied to the B_REF9 slot.
    ''' </summary>
    Private Sub B_REF9_Click(sender As Object, e As EventArgs) Handles B_REF9.Click
        ' This is the last slot, and it behaves like the others. There is no handling for all
        ' eight slots being filled, because each handler writes only its own button.
        Try
            If PRANZ.ActiveRow.Cells("NUMMER").Value = Nothing Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Markieren Sie zuerst ein Projekt!")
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
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Momentan ist kein Projekt markiert!")
            PutItemID(ASKText, "T1", "Bitte markieren Sie jetzt ein Projekt!")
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
        End Try

        If B_REF9.Text = "Referenzprojekt" Then
            ' Worked example: with B_REF2 to B_REF8 filled and this caption at the placeholder, a
            ' click while project 5230 is active fills this slot with "5230". No other slot
            ' changes.
            B_REF9.Text = PRANZ.ActiveRow.Cells("NUMMER").Value
        Else
            B_REF9.Text = "Referenzprojekt"
        End If

        ' As in every handler, this call follows the caption update. Placing it above the If would
        ' run it while B_REF9 still showed its value from before the click.
        L_SETZE_REF()

    End Sub
#End Region

End Class
