' Handles the OZANZ grid on the KABTP113 form. When a cell leaves edit mode, the edited target
' price is compared with EP_ZIEL of the matching KABPOS row. If it changed, the row is rewritten
' with a new price, marker and GP_KAL, and sum_lv shifts by the difference. The GEST run subtotals
' are then refreshed and GESAMT_B shows the project total read back from the database. The key,
' double-click, sort and resize handlers keep focus on EPZI, reopen the edited position, and
' redirect sorting to dtKABPOS. The flags StartMerker and nichts_machen make handlers return
' early.
Imports System.Windows.Forms
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports System.Data.OleDb
Partial Public Class KABTP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Grid"

#Region "OZANZ"

    ''' <summary>
    ''' Reloads the active row's KABPOS record, saves a changed target price, then recomputes the
    ''' grid run subtotals and the project total, in that order. Each stage returns on failure, so
    ''' later stages run only after a successful save.
    ''' </summary>
    Private Sub OZANZ_AfterExitEditMode(sender As Object, e As EventArgs) Handles OZANZ.AfterExitEditMode

        If StartMerker Then
            Return
        End If

        RTF_TEXT.Enabled = True


        Dim dec_ep_ziel_neu As Decimal
        Dim dec_ep_ziel_alt As Decimal
        Dim ep_kal As Decimal
        dec_ep_ziel_neu = 0.0
        dec_ep_ziel_alt = 0.0
        ep_kal = 0.0

        ' Only EPZI supplies a new value; for any other column dec_ep_ziel_neu stays 0 and goes
        ' into the comparison below as 0.
        Select Case OZANZ.ActiveCell.Column.Key
            Case "EPZI" ' Target price

                Try
                    dec_ep_ziel_neu = iBSDec(OZANZ.ActiveCell.Value)
                Catch miga As Exception
                    dec_ep_ziel_neu = 0.0
                Finally

                End Try
        End Select


        Dim cmd1 As New OdbcCommand
        cmd1.Parameters.Clear()

        Try
            cmd1.Connection = cnnPGMKAIBS

            cmd1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

            cmd1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            ' FIRMA, PROJEKT and OZ select the record; only Rows(0) of the result is used.
            cmd1.Parameters.Add("OZ", OdbcType.Char).Value = OZANZ.ActiveRow.Cells("OZ").Value

            cmd1.CommandType = CommandType.Text

            daKABPOS1.SelectCommand = cmd1
            dtKABPOS1 = New DataTable
            daKABPOS1.Fill(dtKABPOS1)

            ' If there is no row, or EP_ZIEL or EP_KAL cannot be converted, the old price becomes
            ' 0. A missing row then throws at the first write below and ends in the outer Catch.
            Try
                dec_ep_ziel_alt = iBSDec(dtKABPOS1.Rows(0).Item("EP_ZIEL"))
                ep_kal = CDec(dtKABPOS1.Rows(0).Item("EP_KAL"))
            Catch lameng As Exception
                dec_ep_ziel_alt = 0.0
            End Try

            ' An unchanged price means nothing is written and no totals are recalculated.
            If dec_ep_ziel_neu = dec_ep_ziel_alt Then
                cmd1.Dispose()
                Exit Sub
            End If

            ' A price of 0 clears the marker KZ_ZIEL; any other price sets it to "A".
            If dec_ep_ziel_neu = 0.0 Then
                dtKABPOS1.Rows(0).Item("EP_ZIEL") = 0
                dtKABPOS1.Rows(0).Item("KZ_ZIEL") = ""
            Else
                dtKABPOS1.Rows(0).Item("EP_ZIEL") = dec_ep_ziel_neu
                dtKABPOS1.Rows(0).Item("KZ_ZIEL") = "A"
            End If

            ' With tsm_EPF checked, EP_FAK follows the value just stored in EP_ZIEL, including 0.
            If tsm_EPF.Checked = True Then
                dtKABPOS1.Rows(0).Item("EP_FAK") = dtKABPOS1.Rows(0).Item("EP_ZIEL")
            End If

            ' PART is set to the row's POSART before its active row's NEP flag is read on the next
            ' check.
            PART.Value = iBSStr(dtKABPOS1.Rows(0).Item("POSART")).Trim

            Dim gp_kal_alt As Decimal
            Dim gp_kal_neu As Decimal
            Dim lv_menge_wert As Decimal
            gp_kal_alt = 0.0
            gp_kal_neu = 0.0
            lv_menge_wert = 0.0

            ' When NEP is set, GP_KAL is zeroed and sum_lv is left unchanged.
            If iBSBool(PART.ActiveRow.Cells("NEP").Value) Then
                dtKABPOS1.Rows(0).Item("GP_KAL") = 0
                gp_kal_neu = 0.0
            Else
                ' A zero price on either side falls back to EP_KAL for the amount calculations.
                ' EP_ZIEL itself still holds 0.
                If dec_ep_ziel_neu = 0.0 Then dec_ep_ziel_neu = ep_kal
                If dec_ep_ziel_alt = 0.0 Then dec_ep_ziel_alt = ep_kal
                lv_menge_wert = iBSDec(dtKABPOS1.Rows(0).Item("LV_MENGE"))
                ' Example: old 12.50 and new 10.00 with LV_MENGE 3 give 37.50 and 30.00. sum_lv
                ' drops by 7.50 and GEPN shows 30.00.
                gp_kal_alt = Math.Round(dec_ep_ziel_alt * lv_menge_wert, 2, MidpointRounding.AwayFromZero)
                gp_kal_neu = Math.Round(dec_ep_ziel_neu * lv_menge_wert, 2, MidpointRounding.AwayFromZero)
                sum_lv = Math.Round(sum_lv + gp_kal_neu - gp_kal_alt, 2, MidpointRounding.AwayFromZero)
                OZANZ.ActiveRow.Cells("GEPN").Value = gp_kal_neu
                dtKABPOS1.Rows(0).Item("GP_KAL") = gp_kal_neu
            End If

        Catch ex As System.Exception 'Standard = Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            cmd1.Dispose()
            Return
        End Try

        Try
            ' Writes the changed row back through daKABPOS1. On failure the subtotals and the
            ' total are left as they were.
            daKABPOS1.Update(dtKABPOS1)
        Catch ex As System.Exception 'Standard = Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        Finally
            If cmd1 IsNot Nothing Then
                cmd1.Dispose()
            End If
        End Try


        ' Runs only when G_OZST1 is positive. The grid rows are walked in display order, and GEPN
        ' is summed over each run of consecutive rows with the same DRST.
        If G_OZST1 > 0 Then

            Dim Wert_Vergleich As String
            Dim betrag_aktuell As Decimal
            Dim zn_standard As String

            betrag_aktuell = 0.0
            Wert_Vergleich = ""
            zn_standard = "###,###,##0.00"

            ' Example: DRST A, A, B with GEPN 10, 5, 7 gives GEST "10.00", "15.00", "7.00". A
            ' later A row would restart at its own amount.
            For Each row1 As UltraGridRow In OZANZ.Rows

                If Wert_Vergleich = "" Then
                    Wert_Vergleich = row1.Cells("DRST").Value
                    Try
                        betrag_aktuell = CDec(row1.Cells("GEPN").Value)
                    Catch lulatsch As Exception
                        betrag_aktuell = 0.0
                    End Try
                    row1.Cells("GEST").Value = betrag_aktuell.ToString(zn_standard)

                Else
                    If Wert_Vergleich = row1.Cells("DRST").Value Then
                        ' If the addition fails, betrag_aktuell keeps the previous subtotal, and
                        ' that value is written to GEST.
                        Try
                            betrag_aktuell = CDec(betrag_aktuell + row1.Cells("GEPN").Value)
                        Catch lulatsch As Exception

                        End Try
                        row1.Cells("GEST").Value = betrag_aktuell.ToString(zn_standard)
                    Else
                        Wert_Vergleich = row1.Cells("DRST").Value

                        Try
                            betrag_aktuell = CDec(row1.Cells("GEPN").Value)
                        Catch lulatsch As Exception
                            betrag_aktuell = 0.0
                        End Try
                        row1.Cells("GEST").Value = betrag_aktuell.ToString(zn_standard)

                    End If
                End If

            Next

        End If


        ' The total is taken from the database over the whole project rather than from sum_lv, so
        ' it includes the row just saved.
        Dim cmdSum As New OdbcCommand()

        Try
            cmdSum.Connection = cnnPGMKAIBS
            cmdSum.CommandText = "SELECT SUM (GP_KAL) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"

            cmdSum.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdSum.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            cmdSum.CommandType = CommandType.Text

            Dim kab1 As Object
            kab1 = cmdSum.ExecuteScalar()

            GESAMT_B.Value = (iBSDec(kab1).ToString("###,###,###,##0.00") & " €")

        Catch ex As Exception
            Dim objfehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        Finally
            cmdSum.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Arrow and page keys move rows. Left and Right are matched but not marked handled, so the
    ''' grid still processes them. Escape and key code 118 both call L_ENDE.
    ''' </summary>
    Private Sub OZANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles OZANZ.KeyDown


        Select Case e.KeyValue
            Case 38 ' Up arrow
                OZANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case 40 ' Down arrow 
                OZANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                e.Handled = True
            Case 39 ' Right arrow
            Case 37 ' Left arrow
            Case 34 ' Page Down
                OZANZ.PerformAction(UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case 33 ' Page Up
                OZANZ.PerformAction(UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            ' Enter moves one row down and marks the key handled.
            Case 13 ' Enter
                OZANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                If e.Handled = False Then
                    OZANZ.PerformAction(UltraGridAction.AboveRow, True, True)
                    OZANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                End If
                e.Handled = True
            Case 27 ' Escape
                L_ENDE()
            Case 118
                L_ENDE()
            Case Else
                ' Do nothing.
        End Select

        ' After every key, including unhandled ones, the active row's EPZI cell is activated and
        ' edit mode is entered. The IsDisposed and Nothing checks stop this when the grid or an
        ' active row no longer exists.
        Dim neue_zelle As UltraGridRow

        If OZANZ.IsDisposed Then Exit Sub
        neue_zelle = OZANZ.ActiveRow
        If neue_zelle Is Nothing Then Exit Sub

        OZANZ.ActiveCell = neue_zelle.Cells("EPZI")
        OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)


    End Sub

    ''' <summary>
    ''' Places the row's OZ in BAR_Global.VerbindungsOffizier before opening KABPO113 modally. The
    ''' form is disabled meanwhile. Afterwards the list is reloaded and the same OZ is reactivated.
    ''' </summary>
    Private Sub OZANZ_DoubleClickRow(sender As Object, e As DoubleClickRowEventArgs) Handles OZANZ.DoubleClickRow
        BAR_Global.VerbindungsOffizier = OZANZ.ActiveRow.Cells("OZ").Value
        Dim ozzzzz As String

        ozzzzz = BAR_Global.VerbindungsOffizier
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim f As New KABPO113
        f.ShowInTaskbar = False

        Try
            Me.Enabled = False
            f.ShowDialog()

            f.Dispose()

        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' On an exception the Finally still re-enables the form, but the list is not reloaded
            ' and f is not disposed.
            Return

        Finally
            Me.Enabled = True
        End Try
        L_OZ_LIST()

        Me.OZANZ.Focus()
        Dim row As UltraGridRow

        ' Compares each row's OZ with the value saved before the dialog. The matching row's EPZI
        ' cell is activated and scrolled into view, and all other rows are deactivated and
        ' deselected.
        For Each row In OZANZ.Rows
            If iBSStr(row.Cells("OZ").Value) = ozzzzz Then
                row.Cells("EPZI").Activated = True
                OZANZ.ActiveRowScrollRegion.ScrollRowIntoView(OZANZ.ActiveRow)
            Else
                row.Activated = False
                row.Selected = False
            End If
        Next

    End Sub


#End Region
#Region "Verschiedenes"

    ''' <summary>
    ''' Skipped while nichts_machen is set; otherwise the new active row's OZ is passed to L_OZ_ANZ.
    ''' </summary>
    Private Sub OZANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles OZANZ.AfterRowActivate
        If nichts_machen Then Exit Sub
        L_OZ_ANZ(OZANZ.ActiveRow.Cells("OZ").Value)
        iBS_SetStatusText("Ein Doppelklick auf die Positionsnummer aktiviert die Positionsverwaltung mit dieser Position.")
    End Sub


    ''' <summary>
    ''' Only the top band and the first sorted column count. LVME, EPKA and EPZI sort by LVMN, EPKN
    ''' and EPZN; other columns sort by their own upper-cased key. Example: EPZI descending gives
    ''' "EPZN desc".
    ''' </summary>
    Private Sub OZANZ_BeforeSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles OZANZ.BeforeSortChange
        Try
            If e.Band.Index > 0 Then Exit Sub
            Dim grid As UltraGrid = DirectCast(sender, UltraGrid)

            If e.SortedColumns.Count > 0 Then
                Dim spRi As String

                spRi = ""
                If e.SortedColumns(0).Key.ToUpper = "LVME" Then
                    spRi = spRi & "LVMN"
                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                        spRi = spRi & " desc"
                    Else
                        spRi = spRi & " asc"
                    End If
                ElseIf e.SortedColumns(0).Key.ToUpper = "EPKA" Then
                    spRi = spRi & "EPKN"
                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                        spRi = spRi & " desc"
                    Else
                        spRi = spRi & " asc"
                    End If
                ElseIf e.SortedColumns(0).Key.ToUpper = "EPZI" Then
                    spRi = spRi & "EPZN"
                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                        spRi = spRi & " desc"
                    Else
                        spRi = spRi & " asc"
                    End If
                Else
                    spRi = spRi & e.SortedColumns(0).Key.ToUpper
                    If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                        spRi = spRi & " desc"
                    Else
                        spRi = spRi & " asc"
                    End If
                End If

                dtKABPOS.DefaultView.Sort = spRi

                ' Rebinding the grid to the sorted DefaultView makes the data view's order the one
                ' shown.
                grid.DataSource = dtKABPOS.DefaultView
            End If
        Catch ex As Exception
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Stores the active row's height in ozanz_zh, shows it in the status text and calls
    ''' L_OZANZ_FONT. The handler sets nichts_machen and does not clear it, so later resizes and row
    ''' activations return early until it is cleared.
    ''' </summary>
    Private Sub OZANZ_AfterRowResize(sender As Object, e As RowEventArgs) Handles OZANZ.AfterRowResize

        If nichts_machen Then
        Else
            nichts_machen = True
            ozanz_zh = iBSInt(OZANZ.ActiveRow.Height)
            iBS_SetStatusText(ozanz_zh)


            L_OZANZ_FONT()

        End If
    End Sub

#End Region

#End Region

End Class
