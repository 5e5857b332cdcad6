' Handles editing in the EXANZ grid of the KAX285 form. When one of the EP1 to EP5 cells in a row
' whose ART is "P" is left with a changed value, the edit-exit handler reformats and highlights
' it, recomputes that row's matching GP cell, then rebuilds the running totals in "N" rows and the
' difference in the row after each of them. The key handler moves the active cell for Up, Down,
' Enter and Tab, passes over non-"P" rows, and on a "P" row opens the EP column picked by BieNr,
' so the edit-exit handler sees that same column. Both read the form-level values StartMerker,
' EPOrg and BieNr but never assign them.
Imports System.Windows.Forms
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KAX285
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Each of the five cases below does the same work for its own EPn/GPn column pair; only the
    ''' column keys differ.
    ''' </summary>
    Private Sub EXANZ_AfterExitEditMode(sender As Object, e As EventArgs) Handles EXANZ.AfterExitEditMode
        ' Nothing is recalculated while StartMerker is True, so filling the grid in code does not
        ' trigger this logic.
        If Not StartMerker Then
            ' Only rows with ART "P" are editable lines; leaving a cell in any other row kind
            ' returns at once.
            If EXANZ.ActiveRow.Cells("ART").Value <> "P" Then
                Exit Sub
            End If
            ' The key of the cell just left picks which EPn/GPn pair is processed; leaving any
            ' other column does nothing.
            Select Case EXANZ.ActiveCell.Column.Key
                Case "EP1"
                    ' EPOrg is compared with the new value, so leaving the cell without changing
                    ' the amount causes no reformatting or recalculation.
                    If EPOrg <> iBSDec(EXANZ.ActiveRow.Cells("EP1").Value) Then
                        ' The value is parsed with iBSDec and written back as text with group
                        ' separators and two decimals, e.g. 1234.5 becomes "1,234.50" with the
                        ' current culture's separators.
                        EXANZ.ActiveRow.Cells("EP1").Value = iBSDec(EXANZ.ActiveRow.Cells("EP1").Value).ToString("###,###,###,##0.00")
                        ' Bold blue text marks the cell as changed in this session.
                        EXANZ.ActiveRow.Cells("EP1").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        EXANZ.ActiveRow.Cells("EP1").Appearance.ForeColor = Drawing.Color.Blue
                        ' With PA_ empty, GP1 is LVM times EP1. With any other PA_ value, GP1 is
                        ' set to zero.
                        If EXANZ.ActiveRow.Cells("PA_").Value = "" Then
                            ' Rounding is to two places away from zero, e.g. LVM 2.5 × EP1 0.25 =
                            ' 0.625 gives 0.63, where banker's rounding would give 0.62.
                            EXANZ.ActiveRow.Cells("GP1").Value =
                                    Math.Round(iBSDec(EXANZ.ActiveRow.Cells("LVM").Value) *
                                    iBSDec(EXANZ.ActiveRow.Cells("EP1").Value), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        Else
                            ' The zero is written as a literal string rather than formatted
                            ' through ToString.
                            EXANZ.ActiveRow.Cells("GP1").Value = "0,00"
                        End If
                        ' The whole column is rescanned after every change, so the totals always
                        ' reflect the current GP1 values of all "P" rows.
                        Dim gsumme As Decimal = 0
                        For i As Integer = 0 To EXANZ.Rows.Count - 1
                            ' gsumme accumulates every "P" row from the top and is not reset at an
                            ' "N" row, so each later "N" row shows the total of all "P" rows above
                            ' it, not just those since the previous "N".
                            If EXANZ.Rows(i).Cells("ART").Value = "P" Then
                                gsumme += iBSDec(EXANZ.Rows(i).Cells("GP1").Value)
                            End If

                            ' An "N" row receives the running total, and the row right after it
                            ' receives that total minus the GP1 of the row right before the "N"
                            ' row.
                            If EXANZ.Rows(i).Cells("ART").Value = "N" Then
                                EXANZ.Rows(i).Cells("GP1").Value = gsumme.ToString("###,###,##0.00")
                                ' Example: "P" rows with GP1 10.00 and 5.50, then an "N" row: the
                                ' "N" row shows 15.50, and the next row shows 15.50 − 5.50 =
                                ' 10.00.
                                EXANZ.Rows(i + 1).Cells("GP1").Value = (gsumme - iBSDec(EXANZ.Rows(i - 1).Cells("GP1").Value)).ToString("###,###,##0.00")
                                ' A positive difference is shown in red; zero or negative in blue.
                                ' In the example above, 10.00 appears red.
                                If iBSDec(EXANZ.Rows(i + 1).Cells("GP1").Value) > 0 Then
                                    EXANZ.Rows(i + 1).Cells("GP1").Appearance.ForeColor = Drawing.Color.Red
                                Else
                                    EXANZ.Rows(i + 1).Cells("GP1").Appearance.ForeColor = Drawing.Color.Blue
                                End If
                            End If
                        Next
                    End If
                ' Same steps as the EP1 case, using EP2 and GP2.
                Case "EP2"
                    If EPOrg <> iBSDec(EXANZ.ActiveRow.Cells("EP2").Value) Then
                        EXANZ.ActiveRow.Cells("EP2").Value = iBSDec(EXANZ.ActiveRow.Cells("EP2").Value).ToString("###,###,###,##0.00")
                        EXANZ.ActiveRow.Cells("EP2").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        EXANZ.ActiveRow.Cells("EP2").Appearance.ForeColor = Drawing.Color.Blue
                        If EXANZ.ActiveRow.Cells("PA_").Value = "" Then
                            EXANZ.ActiveRow.Cells("GP2").Value =
                                    Math.Round(iBSDec(EXANZ.ActiveRow.Cells("LVM").Value) *
                                    iBSDec(EXANZ.ActiveRow.Cells("EP2").Value), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        Else
                            EXANZ.ActiveRow.Cells("GP2").Value = "0,00"
                        End If
                        Dim gsumme As Decimal = 0
                        For i As Integer = 0 To EXANZ.Rows.Count - 1
                            If EXANZ.Rows(i).Cells("ART").Value = "P" Then
                                gsumme += iBSDec(EXANZ.Rows(i).Cells("GP2").Value)
                            End If

                            If EXANZ.Rows(i).Cells("ART").Value = "N" Then
                                EXANZ.Rows(i).Cells("GP2").Value = gsumme.ToString("###,###,##0.00")
                                EXANZ.Rows(i + 1).Cells("GP2").Value = (gsumme - iBSDec(EXANZ.Rows(i - 1).Cells("GP2").Value)).ToString("###,###,##0.00")
                                If iBSDec(EXANZ.Rows(i + 1).Cells("GP2").Value) > 0 Then
                                    EXANZ.Rows(i + 1).Cells("GP2").Appearance.ForeColor = Drawing.Color.Red
                                Else
                                    EXANZ.Rows(i + 1).Cells("GP2").Appearance.ForeColor = Drawing.Color.Blue
                                End If
                            End If
                        Next
                    End If
                ' Same steps as the EP1 case, using EP3 and GP3.
                Case "EP3"
                    If EPOrg <> iBSDec(EXANZ.ActiveRow.Cells("EP3").Value) Then
                        EXANZ.ActiveRow.Cells("EP3").Value = iBSDec(EXANZ.ActiveRow.Cells("EP3").Value).ToString("###,###,###,##0.00")
                        EXANZ.ActiveRow.Cells("EP3").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        EXANZ.ActiveRow.Cells("EP3").Appearance.ForeColor = Drawing.Color.Blue
                        If EXANZ.ActiveRow.Cells("PA_").Value = "" Then
                            EXANZ.ActiveRow.Cells("GP3").Value =
                                    Math.Round(iBSDec(EXANZ.ActiveRow.Cells("LVM").Value) *
                                    iBSDec(EXANZ.ActiveRow.Cells("EP3").Value), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        Else
                            EXANZ.ActiveRow.Cells("GP3").Value = "0,00"
                        End If
                        Dim gsumme As Decimal = 0
                        For i As Integer = 0 To EXANZ.Rows.Count - 1
                            If EXANZ.Rows(i).Cells("ART").Value = "P" Then
                                gsumme += iBSDec(EXANZ.Rows(i).Cells("GP3").Value)
                            End If

                            If EXANZ.Rows(i).Cells("ART").Value = "N" Then
                                EXANZ.Rows(i).Cells("GP3").Value = gsumme.ToString("###,###,##0.00")
                                EXANZ.Rows(i + 1).Cells("GP3").Value = (gsumme - iBSDec(EXANZ.Rows(i - 1).Cells("GP3").Value)).ToString("###,###,##0.00")
                                If iBSDec(EXANZ.Rows(i + 1).Cells("GP3").Value) > 0 Then
                                    EXANZ.Rows(i + 1).Cells("GP3").Appearance.ForeColor = Drawing.Color.Red
                                Else
                                    EXANZ.Rows(i + 1).Cells("GP3").Appearance.ForeColor = Drawing.Color.Blue
                                End If
                            End If
                        Next
                    End If
                ' Same steps as the EP1 case, using EP4 and GP4.
                Case "EP4"
                    If EPOrg <> iBSDec(EXANZ.ActiveRow.Cells("EP4").Value) Then
                        EXANZ.ActiveRow.Cells("EP4").Value = iBSDec(EXANZ.ActiveRow.Cells("EP4").Value).ToString("###,###,###,##0.00")
                        EXANZ.ActiveRow.Cells("EP4").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        EXANZ.ActiveRow.Cells("EP4").Appearance.ForeColor = Drawing.Color.Blue
                        If EXANZ.ActiveRow.Cells("PA_").Value = "" Then
                            EXANZ.ActiveRow.Cells("GP4").Value =
                                    Math.Round(iBSDec(EXANZ.ActiveRow.Cells("LVM").Value) *
                                    iBSDec(EXANZ.ActiveRow.Cells("EP4").Value), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        Else
                            EXANZ.ActiveRow.Cells("GP4").Value = "0,00"
                        End If
                        Dim gsumme As Decimal = 0
                        For i As Integer = 0 To EXANZ.Rows.Count - 1
                            If EXANZ.Rows(i).Cells("ART").Value = "P" Then
                                gsumme += iBSDec(EXANZ.Rows(i).Cells("GP4").Value)
                            End If

                            If EXANZ.Rows(i).Cells("ART").Value = "N" Then
                                EXANZ.Rows(i).Cells("GP4").Value = gsumme.ToString("###,###,##0.00")
                                EXANZ.Rows(i + 1).Cells("GP4").Value = (gsumme - iBSDec(EXANZ.Rows(i - 1).Cells("GP4").Value)).ToString("###,###,##0.00")
                                If iBSDec(EXANZ.Rows(i + 1).Cells("GP4").Value) > 0 Then
                                    EXANZ.Rows(i + 1).Cells("GP4").Appearance.ForeColor = Drawing.Color.Red
                                Else
                                    EXANZ.Rows(i + 1).Cells("GP4").Appearance.ForeColor = Drawing.Color.Blue
                                End If
                            End If
                        Next
                    End If
                ' Same steps as the EP1 case, using EP5 and GP5.
                Case "EP5"
                    If EPOrg <> iBSDec(EXANZ.ActiveRow.Cells("EP5").Value) Then
                        EXANZ.ActiveRow.Cells("EP5").Value = iBSDec(EXANZ.ActiveRow.Cells("EP5").Value).ToString("###,###,###,##0.00")
                        EXANZ.ActiveRow.Cells("EP5").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        EXANZ.ActiveRow.Cells("EP5").Appearance.ForeColor = Drawing.Color.Blue
                        If EXANZ.ActiveRow.Cells("PA_").Value = "" Then
                            EXANZ.ActiveRow.Cells("GP5").Value =
                                    Math.Round(iBSDec(EXANZ.ActiveRow.Cells("LVM").Value) *
                                    iBSDec(EXANZ.ActiveRow.Cells("EP5").Value), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        Else
                            EXANZ.ActiveRow.Cells("GP5").Value = "0,00"
                        End If
                        Dim gsumme As Decimal = 0
                        For i As Integer = 0 To EXANZ.Rows.Count - 1
                            If EXANZ.Rows(i).Cells("ART").Value = "P" Then
                                gsumme += iBSDec(EXANZ.Rows(i).Cells("GP5").Value)
                            End If

                            If EXANZ.Rows(i).Cells("ART").Value = "N" Then
                                EXANZ.Rows(i).Cells("GP5").Value = gsumme.ToString("###,###,##0.00")
                                EXANZ.Rows(i + 1).Cells("GP5").Value = (gsumme - iBSDec(EXANZ.Rows(i - 1).Cells("GP5").Value)).ToString("###,###,##0.00")
                                If iBSDec(EXANZ.Rows(i + 1).Cells("GP5").Value) > 0 Then
                                    EXANZ.Rows(i + 1).Cells("GP5").Appearance.ForeColor = Drawing.Color.Red
                                Else
                                    EXANZ.Rows(i + 1).Cells("GP5").Appearance.ForeColor = Drawing.Color.Blue
                                End If
                            End If
                        Next
                    End If
            End Select
        End If

    End Sub


    ''' <summary>
    ''' Replaces the grid's default navigation so that movement is row by row, always landing in the
    ''' EP column chosen by BieNr.
    ''' </summary>
    Private Sub EXANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles EXANZ.KeyDown
        ' KeyValue codes are the Windows key codes: 38 Up, 40 Down, 13 Enter, 9 Tab. Enter and Tab
        ' move down like the Down key. Setting Handled stops the grid from also applying its own
        ' move.
        Select Case e.KeyValue
            Case 38
                EXANZ.PerformAction(UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case 40
                EXANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case 13
                EXANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case 9
                EXANZ.PerformAction(UltraGridAction.BelowCell, False, False)
                e.Handled = True
        End Select

        ' This part runs after every key, not only the four above. It works on whichever row is
        ' now active.
        If EXANZ.ActiveRow Is Nothing Then Exit Sub
        ' A non-"P" row is skipped by moving one more cell down. If several non-"P" rows follow
        ' each other, only one is passed per key press.
        If EXANZ.ActiveRow.Cells("ART").Value <> "P" Then
            EXANZ.PerformAction(UltraGridAction.BelowCell, False, False)
        Else
            ' BieNr from 1 to 5 chooses which EP cell is activated and opened for editing. Any
            ' other value leaves the active cell where the move put it, without entering edit
            ' mode.
            If BieNr = 1 Then
                EXANZ.ActiveRow.Cells("EP1").Activated = True
                EXANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
            ElseIf BieNr = 2 Then
                EXANZ.ActiveRow.Cells("EP2").Activated = True
                EXANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
            ElseIf BieNr = 3 Then
                EXANZ.ActiveRow.Cells("EP3").Activated = True
                EXANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
            ElseIf BieNr = 4 Then
                EXANZ.ActiveRow.Cells("EP4").Activated = True
                EXANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
            ElseIf BieNr = 5 Then
                EXANZ.ActiveRow.Cells("EP5").Activated = True
                EXANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns at once when there is no active row. With an active row, the handler ends after the
    ''' check without doing anything else.
    ''' </summary>
    Private Sub EXANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles EXANZ.AfterRowActivate
        If EXANZ.ActiveRow Is Nothing Then Exit Sub

    End Sub
End Class
