' Handles mouse and keyboard events of the BIANZ grid, whose rows carry a bidder's name (NAM) and
' number (INR) along with editable cells such as EP_, PRO and KOM. Activating a cell does one of
' three things: it marks the row (MAR), asks whether to delete the bidder for the Gewerk selected
' in PGANZ (DEL), or puts the cell into edit mode and keeps its value in form fields. Clicks and
' double-clicks toggle row expansion, and a scroll sets nichts_machen so that the next click is
' swallowed once. Leaving the grid and moving rows by key call L_BIANZ_UP first, while the row
' being left is still active.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports GL

Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Runs after a BIANZ cell becomes active and does nothing while StartMerker is set. The first
    ''' Select handles the action columns MAR and DEL and normally leaves. If those steps fail, or
    ''' for any other column, control falls through to the PREIN mode check and then to the
    ''' edit-column Select.
    ''' </summary>
    Private Sub BIANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles BIANZ.AfterCellActivate
        If StartMerker Then
            Exit Sub
        End If
        ' A missing active cell throws here and is caught, so the handler quits instead of failing
        ' later.
        Try
            If BIANZ.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        Finally
        End Try

        ' bieter_bz and bieter_nr are refreshed on every activation, whichever column was hit. A
        ' failure keeps their previous values.
        Try
            bieter_bz = BIANZ.ActiveRow.Cells("NAM").Value
            bieter_nr = BIANZ.ActiveRow.Cells("INR").Value
        Catch ex As Exception

        End Try

        Try
            Select Case BIANZ.ActiveCell.Column.Key
                ' Marking sets MAR and calls L_BIANZ_UEB. The early exit keeps the edit logic
                ' below from running for this column, unless this block threw.
                Case "MAR"
                    Try
                        BIANZ.ActiveRow.Cells("MAR").Value = True
                        L_BIANZ_UEB()
                        Exit Sub
                    Catch ex As Exception
                    End Try

                Case "DEL"
                    Dim bfi As Integer
                    Dim bfi_bz As String = ""
                    Dim gew_nr As String = ""
                    Dim gew_bz As String = ""

                    ' The bidder number comes from INR and the Gewerk from the active row of
                    ' PGANZ, so the delete acts on whatever Gewerk is currently selected there.
                    bfi = iBSInt(BIANZ.ActiveRow.Cells("INR").Value)
                    L_LESE_AD(bfi, bfi_bz, "", "")
                    Try
                        gew_nr = iBSStr(PGANZ.ActiveRow.Cells("PNR").Value)
                        gew_bz = iBSStr(PGANZ.ActiveRow.Cells("BEZ").Value)

                        ' DEL is set only while the dialog is open and is reset right after ASK
                        ' returns, whatever the answer.
                        BIANZ.ActiveRow.Cells("DEL").Value = True

                        ' ASKText collects dialog lines T0 to T5, button captions B0 to B5 and the
                        ' icon BI through PutItemID. DollarStatus is cleared before ASK so that
                        ' the value read afterwards comes from this dialog.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Soll der Bieter [" & CStr(bfi) & "]:")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", bfi_bz)
                        PutItemID(ASKText, "T3", "komplett gelöscht werden?")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "Gewerk: " & gew_nr & " - " & gew_bz)
                        PutItemID(ASKText, "B0", "Abbruch")
                        PutItemID(ASKText, "B1", "OK")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        BIANZ.ActiveRow.Cells("DEL").Value = False
                        ' Status 1 leaves without deleting and status 2 deletes. Any other value
                        ' falls through to the PREIN check and edit logic below.
                        If DollarStatus = 1 Then
                            Exit Sub
                        Else
                            If DollarStatus = 2 Then

                                iBS_SetStatusText("Löschen Bieter aktiv...")
                                Using cmd As New OdbcCommand()
                                    Try

                                        cmd.Connection = cnnPGMKAIBS
                                        cmd.Parameters.Clear()
                                        ' The delete is limited to the current firm and project
                                        ' from BAR_Global plus the Gewerk and bidder number. For
                                        ' example, firm 1, project P1, Gewerk 010 and bidder 4711
                                        ' removes only the KABGOZ rows matching all four.
                                        cmd.CommandText = "DELETE FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ?"
                                        cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                                        cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                                        cmd.Parameters.Add("GEWERK", OdbcType.Char).Value = gew_nr
                                        cmd.Parameters.Add("SUB", OdbcType.Int).Value = bfi
                                        cmd.CommandType = CommandType.Text
                                        cmd.ExecuteNonQuery()
                                    Catch ex As Exception
                                        iBS_SetStatusText("")
                                        Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
                                        Exit Sub
                                    End Try
                                End Using
                                iBS_SetStatusText("")

                                ASKText = ""
                                PutItemID(ASKText, "T0", "Der Bieter '" & bfi_bz & "' wurde gelöscht!")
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
                                ' L_HOLE_BI runs after the confirmation dialog so the grid is
                                ' refilled without the deleted bidder.
                                L_HOLE_BI()
                                Exit Sub
                            End If

                        End If

                    Catch ex As Exception

                    End Try

            End Select
        Catch ex As Exception

        End Try

        ' With tsm_PREIN checked, every activation that reaches here is handed to L_PREIN instead
        ' of the column-specific editing below.
        If tsm_PREIN.Checked = True Then
            L_PREIN()
            Exit Sub
        End If

        ' bieter_nl is cleared on each activation and is set again only when the PRO column is
        ' hit.
        bieter_nl = 0

        Try
            Select Case BIANZ.ActiveCell.Column.Key
                Case "EP_"
                    iBS_SetStatusText("EP")
                    ' Leaving and re-entering edit mode on the same cell restarts the editor on
                    ' it. epakt keeps the cell's value as it was when editing began.
                    Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    BIANZ.ActiveRow.Cells("EP_").Activated = True
                    Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    epakt = iBSDec(BIANZ.ActiveCell.Value)
                Case "PRO"
                    iBS_SetStatusText("Prozentualer Nachlaß des Bieters")
                    Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    BIANZ.ActiveRow.Cells("PRO").Activated = True
                    Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    bieter_nl = iBSDec(BIANZ.ActiveCell.Value)
                Case "KOM"
                    iBS_SetStatusText("Kommentar")
                    Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    BIANZ.ActiveRow.Cells("KOM").Activated = True
                    Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)

                ' Reached only if the earlier MAR block threw before its Exit Sub.
                Case "MAR"
                    Try
                        BIANZ.ActiveRow.Cells("MAR").Value = True
                        L_BIANZ_UEB()
                    Catch ex As Exception
                    End Try
                Case Else
                    Exit Sub
            End Select
        Catch ex As Exception

        End Try



    End Sub
    Private Sub BIANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles BIANZ.AfterRowRegionScroll
        ' Set after a scroll so that the next single or double click is ignored once.
        nichts_machen = True
    End Sub

    ''' <summary>
    ''' Double-clicks in the top 22 pixels of the grid are ignored. Elsewhere the active row's
    ''' expansion is toggled.
    ''' </summary>
    Private Sub BIANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BIANZ.MouseDoubleClick
        If nichts_machen Then
            nichts_machen = False
            Exit Sub
        End If
        If e.Y < 22 Then
            Exit Sub
        Else
            Try
                If BIANZ.ActiveRow.Expanded Then
                    Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                Else
                    Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
                End If
            Catch ex As Exception

            End Try

            Exit Sub
        End If
    End Sub

    Private Sub BIANZ_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BIANZ.MouseClick
        If nichts_machen Then
            nichts_machen = False
            Exit Sub
        End If

        ' mj marks the columns RNG, MAR, NAM, PRO and SUM, where a click toggles row expansion. A
        ' click in any other column sends the user straight into editing the row's EP_ cell.
        Dim mj As Boolean = False

        Try
            Select Case BIANZ.ActiveCell.Column.Key
                Case "RNG"
                    mj = True
                Case "MAR"
                    mj = True
                Case "NAM"
                    mj = True
                Case "PRO"
                    mj = True
                Case "SUM"
                    mj = True

            End Select
        Catch ex As Exception
            ' Without an active cell the key lookup throws and the click is dropped.
            Exit Sub
        End Try

        If mj = False Then
            BIANZ.ActiveRow.Cells("EP_").Activated = True
            Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            Exit Sub
        End If

        Try
            If BIANZ.ActiveRow.Expanded Then
                Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
            Else
                Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
            End If
        Catch ex As Exception

        End Try

        Exit Sub

    End Sub

    ''' <summary>
    ''' Leaving the grid calls L_BIANZ_UP, the same routine used before keyboard row moves.
    ''' </summary>
    Private Sub BIANZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BIANZ.Leave
        L_BIANZ_UP()
    End Sub
    Private Sub BIANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BIANZ.KeyDown
        ' Up, Down, Enter and Tab call L_BIANZ_UP while the old row is still active, then move one
        ' row and reopen EP_ for editing. Setting e.Handled stops the grid's own handling of the
        ' key.
        Select Case e.KeyValue
            Case 38 'Up
                L_BIANZ_UP()
                Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                Try
                    BIANZ.ActiveRow.Cells("EP_").Activated = True
                    Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                Catch ex As Exception

                End Try
            Case 40 'Down
                L_BIANZ_UP()
                Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                Try
                    BIANZ.ActiveRow.Cells("EP_").Activated = True
                    Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                Catch ex As Exception

                End Try
            ' Right, Left, PageDown, PageUp and Home are left to the grid's default behaviour
            ' because e.Handled is not set.
            Case 39 'Right   
            Case 37 'Left
            Case 34 'PageDown
            Case 33 'PageUp
            ' Enter and Tab behave exactly like Down, so input continues in the next row's EP_
            ' cell.
            Case 13 'ENTER
                L_BIANZ_UP()
                Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                Try
                    BIANZ.ActiveRow.Cells("EP_").Activated = True
                    Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                Catch ex As Exception

                End Try
            Case 9 'TAB
                L_BIANZ_UP()
                Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                Try
                    BIANZ.ActiveRow.Cells("EP_").Activated = True
                    Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
                    e.Handled = True
                Catch ex As Exception

                End Try
            ' End only calls L_BIANZ_UP and leaves the key itself to the grid.
            Case 35 'END
                L_BIANZ_UP()
            ' Space toggles MAR, and L_BIANZ_UEB runs only when the mark is switched on, not when
            ' it is cleared. The active cell then moves down one row without opening the editor.
            Case 32 'LEER
                Try

                    If BIANZ.ActiveRow.Cells("MAR").Value = True Then
                        BIANZ.ActiveRow.Cells("MAR").Value = False
                    Else
                        BIANZ.ActiveRow.Cells("MAR").Value = True
                        L_BIANZ_UEB()
                    End If
                    Me.BIANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)

                    e.Handled = True
                Catch ex As Exception

                End Try
            Case 36 'HOME
            Case Else


        End Select
    End Sub
End Class
