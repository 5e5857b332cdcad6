' Handlers for the OZANZ position grid on the KABSK210 form. Editing the EPZI cell writes a new
' target unit price into the matching KABPOS row, recomputes its total price and the running sums,
' then shows the project total. Key handling keeps the cursor in the EPZI column. A double click
' opens KABPO113 for the position and reloads the list afterwards. A header click sorts the bound
' DataView in code.
Option Explicit On
Imports System.Windows.Forms
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Partial Public Class KABSK210
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Definitionen"

#End Region
#Region "OZANZ_AfterExitEditMode"
  Private Sub OZANZ_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterExitEditMode
    ' StartMerker suppresses all saving while the form is still being filled.
    If StartMerker Then
      Exit Sub
    End If
    RTF_TEXT.Enabled = True
    Dim ep_alt As Decimal = 0
    Dim ep_ziel_alt As Decimal = 0
    Dim ep_kal_alt As Decimal = 0
    ' Only an EPZI edit fills ep_alt; after an edit in any other column it stays 0.
    Select Case OZANZ.ActiveCell.Column.Key
      Case "EPZI"
        Try
          ep_alt = GL.iBSDec(OZANZ.ActiveCell.Value)
        Catch ex As Exception
          ep_alt = 0
        Finally

        End Try
    End Select
    Dim cmdupdate As New Odbc.OdbcCommand
    cmdupdate.Parameters.Clear()
    Try

      cmdupdate.Connection = cnnPGMKAIBS
      ' The row is loaded through daKABPOS1 so that the later daKABPOS1.Update can write the
      ' changed columns back to KABPOS.
      cmdupdate.CommandText = "SELECT * FROM KABPOS WHERE " &
                              "FIRMA = ? AND " &
                              "PROJEKT = ? AND " &
                              "OZ = ?"

      cmdupdate.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
      cmdupdate.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
      cmdupdate.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZANZ.ActiveRow.Cells("OZ").Value
      cmdupdate.CommandType = CommandType.Text
      daKABPOS1.SelectCommand = cmdupdate
      dtKABPOS1 = New DataTable
      daKABPOS1.Fill(dtKABPOS1)
      ' If no row is found or a value does not convert, ep_ziel_alt falls back to 0. ep_kal_alt
      ' keeps whatever was read before the failure.
      Try
        ep_ziel_alt = CDec(dtKABPOS1.Rows(0)("EP_ZIEL"))
        ep_kal_alt = CDec(dtKABPOS1.Rows(0)("EP_KAL"))
      Catch ex As Exception
        ep_ziel_alt = 0
      Finally

      End Try

      ' An unchanged price ends here, so nothing is written and no sums are touched.
      If ep_alt = ep_ziel_alt Then
        cmdupdate.Dispose()
        Exit Sub
      End If

      ' A price of 0 clears the target price and its KZ_ZIEL flag. Any other value is stored and
      ' marked with "A".
      If ep_alt = 0 Then
        dtKABPOS1.Rows(0)("EP_ZIEL") = 0
        dtKABPOS1.Rows(0)("KZ_ZIEL") = ""
      Else
        dtKABPOS1.Rows(0)("EP_ZIEL") = ep_alt
        dtKABPOS1.Rows(0)("KZ_ZIEL") = "A"
      End If
      If tsm_EPF.Checked Then
        dtKABPOS1.Rows(0)("EP_FAK") = dtKABPOS1.Rows(0)("EP_ZIEL")
      End If
      ' Setting PART to the row's POSART makes PART.ActiveRow that position type, whose NEP flag
      ' is read next.
      PART.Value = GL.iBSStr(dtKABPOS1.Rows(0)("POSART")).Trim
      Dim d12_alt As Decimal = 0
      Dim d12 As Decimal = 0
      Dim lv As Decimal = 0
      ' With NEP set, GP_KAL is zeroed and sum_lv is left unchanged.
      If GL.iBSBool(PART.ActiveRow.Cells("NEP").Value) = True Then
        dtKABPOS1.Rows(0)("GP_KAL") = 0
        d12 = 0
      Else
        If ep_alt = 0 Then
          ep_alt = ep_kal_alt
        End If
        lv = GL.iBSDec(dtKABPOS1.Rows(0)("LV_MENGE"))
        ' The old total uses EP_ZIEL, or EP_KAL when EP_ZIEL was 0. Example: EP_KAL 10, EP_ZIEL 0,
        ' new price 12.5, LV_MENGE 3 gives d12_alt 30.00 and d12 37.50, so sum_lv rises by 7.50.
        d12_alt = Math.Round(If(ep_ziel_alt = 0, ep_kal_alt, ep_ziel_alt) * lv, 2, MidpointRounding.AwayFromZero)
        d12 = Math.Round(ep_alt * lv, 2, MidpointRounding.AwayFromZero)
        ' For "%" units both totals are divided after rounding. With the numbers above that gives
        ' 0.30 and 0.375, and sum_lv is rounded to two places again.
        If GL.iBSStr(dtKABPOS1.Rows(0)("DIM")).Trim = "%" Then
          d12_alt = d12_alt / 100
          d12 = d12 / 100
        End If
        sum_lv = Math.Round(sum_lv + d12 - d12_alt, 2, MidpointRounding.AwayFromZero)
        OZANZ.ActiveRow.Cells("GEPN").Value = d12
        dtKABPOS1.Rows(0)("GP_KAL") = d12
      End If

    Catch ex As Exception
      Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
      cmdupdate.Dispose()
      Exit Sub
    Finally

    End Try
    ' Runs only if the block above finished without error. cmdupdate is disposed in Finally
    ' whether or not Update succeeds.
    Try
      daKABPOS1.Update(dtKABPOS1)
    Catch ex As Exception
      Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
      Exit Sub
    Finally
      If cmdupdate Is Nothing Then
      Else
        cmdupdate.Dispose()
      End If
    End Try
    ' Writes a running subtotal of GEPN into GEST for each run of consecutive rows with the same
    ' DRST. Example: DRST A, A, B with GEPN 10, 5, 7 gives 10.00, 15.00, 7.00. A row with an empty
    ' DRST restarts the sum.
    If G_OZST1 > 0 Then
      Dim summe As Decimal = 0
      Dim lvart_alt As String = ""
      For Each ozr As UltraGridRow In OZANZ.Rows
        If lvart_alt = "" Then
          lvart_alt = CStr(ozr.Cells("DRST").Value)
          Try
            summe = CDec(ozr.Cells("GEPN").Value)
          Catch ex As Exception
            summe = 0
          End Try
          ozr.Cells("GEST").Value = summe.ToString("###,###,##0.00")
        Else
          If lvart_alt = ozr.Cells("DRST").Value Then
            Try
              summe += ozr.Cells("GEPN").Value
            Catch ex As Exception

            End Try
            ozr.Cells("GEST").Value = summe.ToString("###,###,##0.00")
          Else
            lvart_alt = CStr(ozr.Cells("DRST").Value)
            Try
              summe = CDec(ozr.Cells("GEPN").Value)
            Catch ex As Exception
              summe = 0
            End Try
            ozr.Cells("GEST").Value = summe.ToString("###,###,##0.00")
          End If
        End If
      Next
    End If
    ' The project total is read after Update, so it already contains the new GP_KAL.
    cmdupdate = New System.Data.Odbc.OdbcCommand
    Try
      cmdupdate.Connection = cnnPGMKAIBS
      cmdupdate.CommandText = "SELECT SUM (GP_KAL) FROM KABPOS WHERE " &
                              "FIRMA = ? AND " &
                              "PROJEKT = ?"
      cmdupdate.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
      cmdupdate.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
      cmdupdate.CommandType = CommandType.Text
      GESAMT_B.Value = GL.iBSDec(cmdupdate.ExecuteScalar()).ToString("###,###,###,##0.00") & " €"
    Catch ex As Exception
      Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
      Exit Sub
    Finally
      cmdupdate.Dispose()
    End Try

  End Sub
#End Region

#Region "OZANZ_KeyDown"
  Private Sub OZANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown
    ' Key codes: 38/40 are the up/down arrows, 34/33 page down/up, 13 Enter and 27 Escape. The
    ' left and right arrows fall through unhandled.
    Select Case e.KeyValue
      Case 38
        ' Pfeil-Auf
        OZANZ.PerformAction(UltraGridAction.AboveCell, False, False)
        e.Handled = True
      Case 40
        ' Pfeil-Ab
        OZANZ.PerformAction(UltraGridAction.BelowCell, True, True)
        e.Handled = True
      Case 39
        ' Pfeil-Rechts
      Case 37
        ' Pfeil-Links
      Case 34
        ' Seiten-Ab
        OZANZ.PerformAction(UltraGridAction.PageDownCell, False, False)
        e.Handled = True
      Case 33
        ' Seiten-Auf
        OZANZ.PerformAction(UltraGridAction.PageUpCell, False, False)
        e.Handled = True
      ' Enter moves one row down like the down arrow. If e.Handled is still false, it performs an
      ' up-then-down pair as well.
      Case 13
        OZANZ.PerformAction(UltraGridAction.BelowCell, True, True)
        If e.Handled Then
        Else
          OZANZ.PerformAction(UltraGridAction.AboveCell, True, True)
          OZANZ.PerformAction(UltraGridAction.BelowCell, True, True)
        End If
        e.Handled = True
      ' Escape and F7 both call L_ENDE.
      Case 27
        L_ENDE()
      Case Keys.F7
        L_ENDE()

    End Select
    ' After any key, the active row's EPZI cell is activated and put into edit mode, so typing
    ' always goes to the target price.
    Dim row As UltraGridRow = OZANZ.ActiveRow
    If row IsNot Nothing Then
      OZANZ.ActiveCell = row.Cells("EPZI")
      OZANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
    End If

  End Sub
#End Region

#Region "OZANZ_DoubleClickRow"
  Private Sub OZANZ_DoubleClickRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles OZANZ.DoubleClickRow

    Dim ozst As String
    ' The position number goes into VerbindungsOffizier before KABPO113 opens. It is also kept in
    ' ozst to find the row again once the list is reloaded.
    VerbindungsOffizier = CStr(OZANZ.ActiveRow.Cells("OZ").Value)
    ozst = VerbindungsOffizier
    Cursor.Current = Cursors.WaitCursor

    Dim N_MDI As New KABPO113
    N_MDI.ShowInTaskbar = False

    '----------------------------------------------------
    Try
      ' MDI-Child (N_MDI) anzeigen
      MyBase.Enabled = False
      N_MDI.ShowDialog()
      N_MDI.Dispose()
    Catch ex As Exception
      ' Fehlermeldung eintragen
      Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
      ' Form verlassen wg. Fehler
      Exit Sub
    Finally
      MyBase.Enabled = True
    End Try
    ' L_OZ_LIST rebuilds the grid rows, so the previous active row is lost. The loop re-activates
    ' EPZI in the row whose OZ matches and deactivates and deselects all other rows.
    L_OZ_LIST()
    OZANZ.Focus()
    Dim rrow As UltraGridRow
    For Each rrow In OZANZ.Rows
      If GL.iBSStr(rrow.Cells("OZ").Value) = ozst Then
        rrow.Cells("EPZI").Activated = True
        OZANZ.ActiveRowScrollRegion.ScrollRowIntoView(OZANZ.ActiveRow)

      Else
        rrow.Activated = False
        rrow.Selected = False
      End If
    Next
  End Sub
#End Region
#Region "AfterRowResize"
  Private Sub OZANZ_AfterRowResize(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles OZANZ.AfterRowResize
    ' nichts_machen is set before L_OZANZ_FONT and is not reset here. Any row-resize or
    ' row-activate events raised afterwards therefore skip their work.
    If nichts_machen Then
    Else
      nichts_machen = True
      ' The new height of the active row is kept in ozanz_zh and shown in the status bar.
      ozanz_zh = GL.iBSInt(OZANZ.ActiveRow.Height)
      iBS_SetStatusText(CStr(ozanz_zh))
      L_OZANZ_FONT()
    End If

  End Sub
#End Region


#Region "AfterRowActivate"
  Private Sub OZANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterRowActivate
    If nichts_machen Then
    Else
      ' Activating a row shows that position's details via L_OZ_ANZ, unless nichts_machen is set.
      L_OZ_ANZ(OZANZ.ActiveRow.Cells("OZ").Value)
      iBS_SetStatusText("Ein Doppelklick auf die Positionsnummer aktiviert die Positionsverwaltung mit dieser Position.")
    End If

  End Sub

#End Region

#Region "OZANZ_BeforeSortChange"
  Private Sub OZANZ_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles OZANZ.BeforeSortChange
    Try
      ' Only the top band is sorted here. Child bands keep the grid's own sorting.
      If e.Band.Index > 0 Then
        Exit Sub
      End If
      Dim ug As UltraGrid = CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid)

      ' Only the first sorted column counts. LVME, EPKA and EPZI are sorted through LVMN, EPKN and
      ' EPZN; any other key is used uppercased. Example: EPZI descending gives "EPZN desc".
      If e.SortedColumns.Count > 0 Then
        Dim sort As String = ""
        If e.SortedColumns(0).Key.ToUpper = "LVME" Then
          sort = sort & "LVMN"
          If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
            sort = sort & " desc"
          Else
            sort = sort & " asc"
          End If
        Else
          If e.SortedColumns(0).Key.ToUpper = "EPKA" Then
            sort = sort & "EPKN"
            If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
              sort = sort & " desc"
            Else
              sort = sort & " asc"
            End If
          Else
            If e.SortedColumns(0).Key.ToUpper = "EPZI" Then
              sort = sort & "EPZN"
              If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                sort = sort & " desc"
              Else
                sort = sort & " asc"
              End If
            Else
              sort = sort & e.SortedColumns(0).Key.ToUpper
              If e.SortedColumns(0).SortIndicator = SortIndicator.Descending Then
                sort = sort & " desc"
              Else
                sort = sort & " asc"
              End If
            End If
          End If
        End If
        ' The grid is re-bound to the sorted DefaultView so that the new order shows.
        dtKABPOS.DefaultView.Sort = sort
        ug.DataSource = dtKABPOS.DefaultView
      End If
    Catch ex As Exception
      Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
    Finally

    End Try

  End Sub

#End Region

End Class
