' Handles key presses in the EKEIN grid. Function keys are forwarded as clicks on the buttons of
' the same name, and Shift+Left clicks B_EXPAND. Other keys move the active cell or row and reopen
' the cell editor. PageUp and PageDown choose the target column from the active cell or from
' AufsetzenMit_EKT, Escape calls L_ENDE, and End can write FaktorAktuell or LeistungAktuell into a
' cell. The KeineEvents flag is written by the Shift+Tab, Shift+Up and SNR Down branches.
Imports Infragistics.Win
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub EKEIN_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles EKEIN.KeyDown

        ' Function keys are tested on KeyCode alone, so Shift+F1 also clicks F1. F3, F4 and F9 get
        ' no branch, and e.Handled is not set for any function key.
        If e.KeyCode = Keys.F1 Then
            F1.PerformClick()

        ElseIf e.KeyCode = Keys.F2 Then
            F2.PerformClick()

        ElseIf e.KeyCode = Keys.F5 Then
            F5.PerformClick()

        ElseIf e.KeyCode = Keys.F6 Then
            F6.PerformClick()

        ElseIf e.KeyCode = Keys.F7 Then
            F7.PerformClick()

        ElseIf e.KeyCode = Keys.F8 Then
            F8.PerformClick()

        ElseIf e.KeyCode = Keys.F10 Then
            F10.PerformClick()

        ElseIf e.KeyCode = Keys.F11 Then
            F11.PerformClick()

        ElseIf e.KeyCode = Keys.F12 Then
            F12.PerformClick()

        ElseIf e.KeyCode = Keys.Left And e.Modifiers = Keys.Shift Then
            B_EXPAND.PerformClick()
            Exit Sub

        ElseIf e.KeyCode = Keys.Tab And e.Modifiers = Keys.Shift Then
            ' Shift+Tab steps back one cell in tab order and reopens the editor. KeineEvents ends
            ' False here, unlike the SNR Down branch, which sets it True.
            KeineEvents = False
            EKEIN.PerformAction(UltraWinGrid.UltraGridAction.PrevCellByTab, True, True)       'Tab
            EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
            KeineEvents = False
            e.Handled = True

        ElseIf e.KeyCode = Keys.Up And e.Modifiers = Keys.Shift Then
            ' Shift+Up behaves exactly like Shift+Tab.
            KeineEvents = False
            EKEIN.PerformAction(UltraWinGrid.UltraGridAction.PrevCellByTab, True, True)       'Tab
            EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
            KeineEvents = False
            e.Handled = True

        Else

            ' Any other key is matched on KeyValue, which carries no modifiers, so for example
            ' Ctrl+Up or Shift+Down land in the cases below.
            Select Case e.KeyValue
                Case Keys.Delete
                    ' Delete is explicitly left to the grid.
                    e.Handled = False

                Case Keys.Up 'Pfeil nach oben
                    ' In the ART and KA_ columns Up is left unhandled. In every other column it
                    ' moves back one cell by tab order, like Shift+Tab.
                    Select Case EKEIN.ActiveCell.Column.Key
                        Case "ART"
                            Exit Sub
                        Case "KA_"
                            Exit Sub
                        Case Else
                            EKEIN.PerformAction(UltraWinGrid.UltraGridAction.PrevCellByTab, True, True)       'Tab
                            EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
                            e.Handled = True
                    End Select

                Case Keys.Down 'Pfeil nach unten
                    ' Down is left to the grid in ART and KA_. In SNR it leaves the grid, and in
                    ' other columns it advances one cell by tab order.
                    Select Case EKEIN.ActiveCell.Column.Key
                        Case "ART"
                            Exit Sub
                        Case "KA_"
                            Exit Sub
                        Case "SNR"
                            ' Sets KeineEvents True before focus moves to the first checked box's
                            ' field, tested in the order MA, GE, LO. With none checked, focus
                            ' stays but the key is still swallowed.
                            KeineEvents = True
                            If CB_MA.Checked Then
                                MAANZ.Focus()
                            ElseIf CB_GE.Checked Then
                                GEANZ.Focus()
                            ElseIf CB_LO.Checked Then
                                LOANZ.Focus()
                            End If
                            e.Handled = True
                            Exit Sub
                        Case Else
                            EKEIN.PerformAction(UltraWinGrid.UltraGridAction.NextCellByTab, True, True)       'Tab
                            EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
                            e.Handled = True
                    End Select

                ' Right and Left match but do nothing, so e.Handled stays False and the grid
                ' handles them.
                Case Keys.Right

                Case Keys.Left

                Case Keys.PageDown
                    ' When RAF or RAL is active, PageDown keeps that column. After NextRow the
                    ' same column is reactivated on the new row.
                    If EKEIN.ActiveRow.Cells("RAF").Activated Then
                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.NextRow)
                        EKEIN.ActiveRow.Cells("RAF").Activated = True ' Selektieren der Zelle
                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
                        e.Handled = True
                    ElseIf EKEIN.ActiveRow.Cells("RAL").Activated Then
                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.NextRow)
                        EKEIN.ActiveRow.Cells("RAL").Activated = True ' Selektieren der Zelle
                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
                        e.Handled = True

                    Else
                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.NextRow)

                        ' Otherwise the column comes from AufsetzenMit_EKT: "BEZ" gives BEZ, "KA"
                        ' gives KA_, and any other value, including an empty one, gives ART.
                        If AufsetzenMit_EKT = "BEZ" Then
                            EKEIN.ActiveRow.Cells("BEZ").Activated = True
                        ElseIf AufsetzenMit_EKT = "KA" Then
                            EKEIN.ActiveRow.Cells("KA_").Activated = True
                        Else
                            EKEIN.ActiveRow.Cells("ART").Activated = True
                        End If

                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
                        e.Handled = True
                    End If
                ' PageUp mirrors PageDown, using PrevRow instead of NextRow.
                Case Keys.PageUp
                    If EKEIN.ActiveRow.Cells("RAF").Activated Then
                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.PrevRow)
                        EKEIN.ActiveRow.Cells("RAF").Activated = True ' Selektieren der Zelle
                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
                        e.Handled = True
                    ElseIf EKEIN.ActiveRow.Cells("RAL").Activated Then
                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.PrevRow)
                        EKEIN.ActiveRow.Cells("RAL").Activated = True ' Selektieren der Zelle
                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
                        e.Handled = True
                    Else
                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.PrevRow)
                        If AufsetzenMit_EKT = "BEZ" Then
                            EKEIN.ActiveRow.Cells("BEZ").Activated = True
                        ElseIf AufsetzenMit_EKT = "KA" Then
                            EKEIN.ActiveRow.Cells("KA_").Activated = True
                        Else
                            EKEIN.ActiveRow.Cells("ART").Activated = True
                        End If
                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
                        e.Handled = True

                    End If

                ' Enter and Tab both advance one cell by tab order and reopen the editor. Marking
                ' the key handled keeps the grid from also acting on it.
                Case Keys.Enter
                    EKEIN.PerformAction(UltraWinGrid.UltraGridAction.NextCellByTab, True, True)       'Tab
                    EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
                    e.Handled = True
                Case Keys.Tab
                    EKEIN.PerformAction(UltraWinGrid.UltraGridAction.NextCellByTab, True, True)       'Tab
                    EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
                    e.Handled = True
                Case Keys.Escape
                    ' Escape calls L_ENDE and swallows the key.
                    L_ENDE()
                    e.Handled = True
                Case Keys.End
                    ' End first copies a non-empty FaktorAktuell into an active RAF cell, or a
                    ' non-empty LeistungAktuell into an active RAL cell. In those columns the key
                    ' is then left unhandled, because e.Handled is set only in the ART branch.
                    If EKEIN.ActiveRow.Cells("RAF").Activated And FaktorAktuell <> "" Then EKEIN.ActiveRow.Cells("RAF").Value = FaktorAktuell
                    If EKEIN.ActiveRow.Cells("RAL").Activated And LeistungAktuell <> "" Then EKEIN.ActiveRow.Cells("RAL").Value = LeistungAktuell
                    ' From ART, End moves down row by row and stops at the first row whose KA_ is
                    ' empty, or at the last row, then reactivates ART there. The test runs only after a move, so the
                    ' starting row is skipped even if its KA_ is empty.
                    If EKEIN.ActiveRow.Cells("ART").Activated Then
                        ' SchleifenEnde is never set False, so the loop ends only through one of
                        ' its two Exit While statements.
                        Dim SchleifenEnde As Boolean = True
                        While SchleifenEnde = True
                            Dim VorherigeZeile As UltraWinGrid.UltraGridRow = EKEIN.ActiveRow
                            EKEIN.PerformAction(UltraWinGrid.UltraGridAction.NextRow)
                            ' On the last row NextRow leaves ActiveRow as the same object, and
                            ' this reference test stops the loop there.
                            If EKEIN.ActiveRow Is VorherigeZeile Then
                                Exit While
                            End If
                            If EKEIN.ActiveRow.Cells("KA_").Value = "" Then
                                Exit While
                            End If
                        End While
                        EKEIN.ActiveRow.Cells("ART").Activated = True ' Selektieren der Zelle
                        EKEIN.PerformAction(UltraWinGrid.UltraGridAction.EnterEditMode)
                        e.Handled = True
                    End If
            End Select
        End If
    End Sub

End Class
