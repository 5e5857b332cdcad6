' Validates edits in the OZANZ grid and keeps keyboard entry flowing. After a cell leaves edit
' mode, its new value is checked against several conditions, and if it passes, L_RECHNEN is called
' with the column digit, ek_alt, the new value and the row's TLNR value. A rejected edit fills
' ASKText, calls ASK and usually blanks the cell. Key presses move the active cell by row, by page
' or to the start, then put it straight back into edit mode, while Escape calls L_ENDE. Both
' handlers depend on form-level state set outside them: StartMerker, AktiveCelle, ek_alt, ek_neu
' and k1_koa to k9_koa.
Imports System.Windows.Forms
Imports CYLARIA.ENTW.iBS
Imports GL.GLModule
Imports GL.GLModule_Konst
Imports GL.UFModule
Imports System.Math
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports ILM.UlmTypes
Imports BAR.BAR_Formulare

Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs after any OZANZ cell leaves edit mode. The checks run in a fixed order: the StartMerker
    ''' guard, the unchanged-value test, the CB_SUM block, the TANZ count and the per-column
    ''' setting. The first check that fails stops processing, so L_RECHNEN runs only for an edit
    ''' that passes all of them and actually changes the value.
    ''' </summary>
    Private Sub OZANZ_AfterExitEditMode(sender As Object, e As EventArgs) Handles OZANZ.AfterExitEditMode

        ' While StartMerker is True the handler does nothing, so edits made in that state are
        ' never validated or passed to L_RECHNEN.
        If StartMerker = True Then Exit Sub

        ' This runs before any check, so RTF_TEXT is enabled again even when the edit is unchanged
        ' or rejected below.
        RTF_TEXT.Enabled = True

        Try
            ' The trimmed cell text is compared with AktiveCelle, so an edit that leaves the value
            ' the same ends here without a message or recalculation. If the comparison throws, the
            ' exception is ignored and the checks below still run.
            If (iBSStr(OZANZ.ActiveCell.Value).Trim() = AktiveCelle) Then Exit Sub

        Catch ex As Exception

        End Try

        ' While CB_SUM is checked, no value may be entered in the grid.
        If CB_SUM.Checked = True Then
            Try
                ' Only a non-empty entry triggers the message and is then cleared. An empty entry
                ' drops through the Try and continues to the TANZ check.
                If OZANZ.ActiveCell.Value <> "" Then
                    ASKText = ""
                    ' ASKText is rebuilt from empty on each use. Text keys T0 to T5, button keys
                    ' B0 to B5 and BI are always all set, and unused keys get empty strings. The
                    ' same layout recurs in every message block in this handler.
                    Call PutItemID(ASKText, "T0", "Die Anzeige der Gesamtsummen ist noch aktiviert!")
                    Call PutItemID(ASKText, "T1", "Bitte zuerst deaktivieren!")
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
                    Call PutItemID(ASKText, "BI", "W")
                    ' In every message block, DollarStatus is set to 0 immediately before ASK is
                    ' called.
                    DollarStatus = 0
                    ASK()
                    OZANZ.ActiveCell.Value = ""
                    Exit Sub
                End If
            Catch ex As Exception
                ' If the test on the cell value throws, the same message is shown but the cell is
                ' not cleared before leaving.
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Die Anzeige der Gesamtsummen ist noch aktiviert!")
                Call PutItemID(ASKText, "T1", "Bitte zuerst deaktivieren!")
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
                Call PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            End Try
        End If

        ' A row whose TANZ value is above 1 cannot be edited in any column. The typed value is
        ' discarded by blanking the cell.
        If iBSInt(OZANZ.ActiveRow.Cells("TANZ").Value) > 1 Then
            ASKText = ""
            ' The count is shown in the message. For example, a TANZ value of 3 produces "[=3]".
            Call PutItemID(ASKText, "T0", "Keine Änderung möglich, da mehrere TL [=" & CStr(iBSInt(OZANZ.ActiveRow.Cells("TANZ").Value)) & "] vorhanden sind!")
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
            Call PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            OZANZ.ActiveCell.Value = ""
            Exit Sub
        End If


        ' Each column KA01 to KA09 accepts input only when its matching k1_koa to k9_koa field is
        ' non-empty. Columns with other keys skip this check.
        Select Case OZANZ.ActiveCell.Column.Key
            Case "KA01"
                ' For example, typing into KA01 while k1_koa is empty shows the column-1 message
                ' and blanks KA01 in the active row.
                If k1_koa = "" Then
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Keine Eingabe möglich, da keine Kostenart für die Spalte '1' definiert ist.")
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
                    Call PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    OZANZ.ActiveRow.Cells("KA01").Value = ""
                    Exit Sub
                End If
            Case "KA02"
                If k2_koa = "" Then
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Keine Eingabe möglich, da keine Kostenart für die Spalte '2' definiert ist.")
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
                    Call PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    OZANZ.ActiveRow.Cells("KA02").Value = ""
                    Exit Sub
                End If
            Case "KA03"
                If k3_koa = "" Then
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Keine Eingabe möglich, da keine Kostenart für die Spalte '3' definiert ist.")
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
                    Call PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    OZANZ.ActiveRow.Cells("KA03").Value = ""
                    Exit Sub
                End If
            Case "KA04"
                If k4_koa = "" Then
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Keine Eingabe möglich, da keine Kostenart für die Spalte '4' definiert ist.")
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
                    Call PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    OZANZ.ActiveRow.Cells("KA04").Value = ""
                    Exit Sub
                End If
            Case "KA05"
                If k5_koa = "" Then
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Keine Eingabe möglich, da keine Kostenart für die Spalte '5' definiert ist.")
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
                    Call PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    OZANZ.ActiveRow.Cells("KA05").Value = ""
                    Exit Sub
                End If
            Case "KA06"
                If k6_koa = "" Then
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Keine Eingabe möglich, da keine Kostenart für die Spalte '6' definiert ist.")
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
                    Call PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    OZANZ.ActiveRow.Cells("KA06").Value = ""
                    Exit Sub
                End If
            Case "KA07"
                If k7_koa = "" Then
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Keine Eingabe möglich, da keine Kostenart für die Spalte '7' definiert ist.")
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
                    Call PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    OZANZ.ActiveRow.Cells("KA07").Value = ""
                    Exit Sub
                End If
            Case "KA08"
                If k8_koa = "" Then
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Keine Eingabe möglich, da keine Kostenart für die Spalte '8' definiert ist.")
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
                    Call PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    OZANZ.ActiveRow.Cells("KA08").Value = ""
                    Exit Sub
                End If
            Case "KA09"
                If k9_koa = "" Then
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Keine Eingabe möglich, da keine Kostenart für die Spalte '9' definiert ist.")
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
                    Call PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    OZANZ.ActiveRow.Cells("KA09").Value = ""
                    Exit Sub
                End If
        End Select

        Dim I As Integer
        ' The row's TLNR value is read as an integer and passed as the last argument to L_RECHNEN.
        I = iBSInt(OZANZ.ActiveRow.Cells("TLNR").Value)

        ' A value that converts to zero is shown as a blank cell, and ek_neu becomes 0. This means
        ' "0" and an emptied cell are compared with ek_alt in the same way.
        If iBSDec(OZANZ.ActiveCell.Value) = 0 Then
            OZANZ.ActiveCell.Value = ""
            ek_neu = 0
        Else
            ek_neu = iBSDec(OZANZ.ActiveCell.Value)
        End If

        ' The column key is mapped to its digit as a string, "1" to "9", for L_RECHNEN. Every case
        ' exits after this, and a column outside KA01 to KA09 reaches the end without any
        ' recalculation.
        Select Case OZANZ.ActiveCell.Column.Key
            Case "KA01"
                ' L_RECHNEN is called only when the value really changed. For example, entering
                ' 12.5 in KA03 with ek_alt at 10 calls L_RECHNEN("3", 10, 12.5, I), while
                ' re-entering 10 calls nothing.
                If ek_neu <> ek_alt Then
                    Call L_RECHNEN("1", ek_alt, ek_neu, I)
                End If
                Exit Sub
            Case "KA02"
                If ek_neu <> ek_alt Then
                    Call L_RECHNEN("2", ek_alt, ek_neu, I)
                End If
                Exit Sub
            Case "KA03"
                If ek_neu <> ek_alt Then
                    Call L_RECHNEN("3", ek_alt, ek_neu, I)
                End If
                Exit Sub
            Case "KA04"
                If ek_neu <> ek_alt Then
                    Call L_RECHNEN("4", ek_alt, ek_neu, I)
                End If
                Exit Sub
            Case "KA05"
                If ek_neu <> ek_alt Then
                    Call L_RECHNEN("5", ek_alt, ek_neu, I)
                End If
                Exit Sub
            Case "KA06"
                If ek_neu <> ek_alt Then
                    Call L_RECHNEN("6", ek_alt, ek_neu, I)
                End If
                Exit Sub
            Case "KA07"
                If ek_neu <> ek_alt Then
                    Call L_RECHNEN("7", ek_alt, ek_neu, I)
                End If
                Exit Sub
            Case "KA08"
                If ek_neu <> ek_alt Then
                    Call L_RECHNEN("8", ek_alt, ek_neu, I)
                End If
                Exit Sub
            Case "KA09"
                If ek_neu <> ek_alt Then
                    Call L_RECHNEN("9", ek_alt, ek_neu, I)
                End If
                Exit Sub
        End Select


    End Sub

    ''' <summary>
    ''' Gives the grid spreadsheet-style navigation. Each handled key moves the active cell and then
    ''' re-enters edit mode, so the user can type the next value at once. Setting e.Handled stops
    ''' the grid from also applying its own handling of the same key.
    ''' </summary>
    Private Sub OZANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles OZANZ.KeyDown

        Select Case e.KeyValue
            ' Up, Down and Enter move one cell vertically and stay in the same column. Enter
            ' behaves exactly like Down.
            Case Keys.Up
                OZANZ.PerformAction(UltraGridAction.AboveCell, True, True)
                OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Down
                OZANZ.PerformAction(UltraGridAction.BelowCell, True, True)
                OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            ' Right and Left are not marked handled, so the grid's own handling of these keys
            ' applies.
            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown
                ' After paging, the active cell is moved to column KA01 of the new active row,
                ' whatever column was active before.
                OZANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
                OZANZ.ActiveCell = OZANZ.ActiveRow.Cells("KA01")
                OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.PageUp
                ' Paging up also resets the active cell to KA01 of the row reached.
                OZANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
                OZANZ.ActiveCell = OZANZ.ActiveRow.Cells("KA01")
                OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Enter
                OZANZ.PerformAction(UltraGridAction.BelowCell, True, True)
                OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Home
                ' The grid moves to the first row's first cell, and the active cell is then set to
                ' KA01 of that row, so editing restarts in the first KA column even if another
                ' column comes first.
                OZANZ.PerformAction(UltraGridAction.FirstRowFirstCell, True, True)
                OZANZ.ActiveCell = OZANZ.ActiveRow.Cells("KA01")
                OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case Keys.Escape
                ' Escape calls L_ENDE and is marked handled, so the grid does not also process it.
                Call L_ENDE()
                e.Handled = True
            ' Any other key is left entirely to the grid's default handling.
            Case Else

        End Select

    End Sub


End Class
