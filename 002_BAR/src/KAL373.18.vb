' Part of the KAL373 form: keeps the DRANZ grid's group 105 rows and their 320 total rows
' calculated after each edit, steers keyboard movement so editing stays in one column, and looks
' up a label for a position entry. AfterExitEditMode stores the edited column in AktFeld, and
' KeyDown reads it to choose the cell that reopens for editing on the new row. While StartMerker
' is set, no edit triggers a recalculation. L_LESE_PA fills the form-level dtKABPOA through
' daKABPOA, replacing the previous contents.
Imports CYLARIA.ENTW.iBS
Imports iBS
Imports CYLARIA.ENTW.iBS.iBSStd
Imports CYLARIA.ENTW.iBS.Objects
Imports CYLARIA.ENTW.iBS.Common
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub DRANZ_AfterExitEditMode(sender As Object, e As System.EventArgs) Handles DRANZ.AfterExitEditMode
        If StartMerker Then
            Exit Sub
        End If

        ' The untrimmed cell value is compared here, unlike the trimmed comparisons in the loop
        ' below.
        If DRANZ.ActiveRow.Cells("GRU").Value = "105" Then
            'NACH 105 -> nur IST / SOL ist Editierbar! (s. UFRM)
        Else
            Exit Sub
        End If

        Dim Rechen As Boolean = False
        Try
            ' The Try block covers only the column lookup, so a missing ActiveCell just leaves
            ' AktFeld and Rechen unchanged.
            Select Case DRANZ.ActiveCell.Column.Key
                Case "BEZ"
                    AktFeld = "BEZ"
                Case "ME_"
                    AktFeld = "ME_"
                Case "SOL"
                    Rechen = True : AktFeld = "SOL"
                Case "IST"
                    Rechen = True : AktFeld = "IST"
            End Select
        Catch ex As Exception
        End Try
        ' Only SOL or IST edits change amounts, so only they recalculate the whole grid.
        If Rechen Then
            Dim MDISUM As Decimal = 0
            Dim BDISUM As Decimal = 0
            For Taste As Integer = 0 To DRANZ.Rows.Count - 1
                If iBSStr(DRANZ.Rows(Taste).Cells("GRU").Value).Trim = "105" Then
                    ' Each amount is read back from the formatted text written just before it.
                    ' Example: SOL 10, IST 8, EP_ 2.5 gives MDI 2.000, GPS 25.00, GPI 20.00, BDI
                    ' -5.00, and a pink row.
                    DRANZ.Rows(Taste).Cells("MDI").Value = (iBSDec(DRANZ.Rows(Taste).Cells("SOL").Value) - iBSDec(DRANZ.Rows(Taste).Cells("IST").Value)).ToString("###,###,##0.000") ' MDI
                    DRANZ.Rows(Taste).Cells("GPS").Value = Math.Round(iBSDec(DRANZ.Rows(Taste).Cells("SOL").Value) * iBSDec(DRANZ.Rows(Taste).Cells("EP_").Value), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")  ' GPS
                    DRANZ.Rows(Taste).Cells("GPI").Value = Math.Round(iBSDec(DRANZ.Rows(Taste).Cells("IST").Value) * iBSDec(DRANZ.Rows(Taste).Cells("EP_").Value), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")  ' GPI
                    DRANZ.Rows(Taste).Cells("BDI").Value = (iBSDec(DRANZ.Rows(Taste).Cells("GPI").Value) - iBSDec(DRANZ.Rows(Taste).Cells("GPS").Value)).ToString("###,###,##0.00")
                    If iBSDec(DRANZ.Rows(Taste).Cells("IST").Value) < iBSDec(DRANZ.Rows(Taste).Cells("SOL").Value) Then
                        DRANZ.Rows(Taste).Appearance.BackColor = Color.Pink
                    Else
                        DRANZ.Rows(Taste).Appearance.BackColor = Color.White
                    End If
                    ' The sums keep growing from the top of the grid, so each 320 row gets the
                    ' totals of every 105 row above it, not just its own block.
                    MDISUM += iBSDec(DRANZ.Rows(Taste).Cells("GPS").Value)
                    BDISUM += iBSDec(DRANZ.Rows(Taste).Cells("GPI").Value)
                ElseIf iBSStr(DRANZ.Rows(Taste).Cells("GRU").Value).Trim = "320" Then
                    DRANZ.Rows(Taste).Cells("GPS").Value = MDISUM.ToString("###,###,##0.00")
                    DRANZ.Rows(Taste).Cells("GPI").Value = BDISUM.ToString("###,###,##0.00")
                    DRANZ.Rows(Taste).Cells("BDI").Value = (BDISUM - MDISUM).ToString("###,###,##0.00")
                    ' Row 0 is overwritten at every 320 row, so it ends with the totals up to the
                    ' last 320 row.
                    DRANZ.Rows(0).Cells("GPS").Value = MDISUM.ToString("###,###,##0.00")
                    DRANZ.Rows(0).Cells("GPI").Value = BDISUM.ToString("###,###,##0.00")
                    DRANZ.Rows(0).Cells("BDI").Value = (BDISUM - MDISUM).ToString("###,###,##0.00")
                End If
            Next
        End If
    End Sub

    Private Sub DRANZ_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DRANZ.KeyDown
        ' Up, Down, PageUp, PageDown and Enter move between rows and are marked handled. Right,
        ' Left, Escape and F7 do nothing here, but still reach the cell reset below.
        Select Case e.KeyValue
            Case Keys.Up
                DRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Keys.Down
                DRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                e.Handled = True
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
                DRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True
            Case Keys.PageUp
                DRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True
            Case Keys.Enter
                DRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                ' If no other handler has marked the key handled, the extra up and down pair ends
                ' on the same row as the first move.
                If e.Handled = False Then
                    DRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, True, True)
                    DRANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                End If
                e.Handled = True
            Case Keys.Escape
            Case Keys.F7
        End Select
        ' After every key, the cell in the AktFeld column of the active row becomes active and
        ' enters edit mode, so editing stays in one column.
        Dim actRow As Infragistics.Win.UltraWinGrid.UltraGridRow = DRANZ.ActiveRow
        If AktFeld = "IST" Then
            DRANZ.ActiveCell = actRow.Cells("IST")
        ElseIf AktFeld = "SOL" Then
            DRANZ.ActiveCell = actRow.Cells("SOL")
        ElseIf AktFeld = "BEZ" Then
            DRANZ.ActiveCell = actRow.Cells("BEZ")
        ElseIf AktFeld = "ME_" Then
            DRANZ.ActiveCell = actRow.Cells("ME_")
        End If
        DRANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
    End Sub

    ''' <summary>
    ''' _nep is reset first, so every early exit returns an empty label.
    ''' </summary>
    Private Sub L_LESE_PA(_part As String, ByRef _nep As String)
        _nep = ""
        If _part = "" Or iBSStr(_part) = "N" Or iBSInt(_part) = 1 Then Exit Sub
        Dim cmdDB As New Odbc.OdbcCommand
        Try
            cmdDB.Connection = cnnPGMKAIBS
            ' A position matches by its number or by its short code, so _part may be either.
            cmdDB.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
            cmdDB.Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part
            cmdDB.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmdDB
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
            ' No match and any database error both leave _nep empty.
            If dtKABPOA.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try
        ' Only the first returned row is used, and its flags are checked in order: text-only, then
        ' fictive, then NEP. Example: NURTEXT and NEP both set on code "A1" gives "A1 (Text)".
        If iBSBool(dtKABPOA.Rows(0)("NURTEXT")) Then
            _nep = iBSStr(dtKABPOA.Rows(0)("KURZ")).Trim + " (Text)"
        ElseIf iBSBool(dtKABPOA.Rows(0)("FIKTIV")) Then
            _nep = iBSStr(dtKABPOA.Rows(0)("KURZ")).Trim + " (FiPo)"
        ElseIf iBSBool(dtKABPOA.Rows(0)("NEP")) Then
            _nep = iBSStr(dtKABPOA.Rows(0)("KURZ")).Trim + " (NEP)"
        ElseIf iBSStr(dtKABPOA.Rows(0)("KURZ")).Trim <> "N" And iBSStr(dtKABPOA.Rows(0)("KURZ")).Trim <> "" Then
            _nep = iBSStr(dtKABPOA.Rows(0)("KURZ")).Trim
        End If
    End Sub

End Class
