' Loads the current project's positions from the KABPOS table into the OZANZ grid and lets the
' user mark them. L_HOLE_OZ queries the rows and splits each OZ through KAS113_LSHIFT into the
' BAR_Global OZ fields. It then adds display columns holding formatted and numeric values and
' binds the table to the grid. BAR_Global.DollarStatus ends at -1 when the project has no rows.
' The grid handlers work on the MARK column of that bound table: a click, the space key or a click
' on the MARK header flips marks. Activating a row copies its texts into the KURZ and LANG fields
' and the status bar.
Imports GL

Partial Public Class KABGO115
  Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " L_HOLE_OZ  Daten(OZ's) aus Datenbank holen "
  Private Sub L_HOLE_OZ()

    ' Reset to 0 first, so a caller sees -1 only when the empty-project branch below has run.
    BAR_Global.DollarStatus = 0
    ' The grid is bound again only after all rows are prepared, so after a failed or empty load it
    ' stays empty.
    OZANZ.DataSource = Nothing

    iBS_SetStatusText("Einlesen Positionen (Datenbankzugriff) aktiv...")
    Me.Refresh()
    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

    Dim cmdKABPOS As New System.Data.Odbc.OdbcCommand
    cmdKABPOS.Parameters.Clear()

    Try
      With cmdKABPOS

        .Connection = cnnPGMKAIBS


        ' With the menu item checked, every row after the fixed OZ bound is read; otherwise rows
        ' with KZ_STUFE true are dropped, while false and NULL are kept. ODBC parameters are
        ' positional, so the Add order must match the question marks.
        If tsm_STUFEN.Checked = True Then
          .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
          .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
          .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
          .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
        Else
          .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND (KZ_STUFE = ? OR KZ_STUFE IS NULL) ORDER BY OZ"
          .Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
          .Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
          .Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
          MacheCmdParameterBool(cmdKABPOS, "KZ_STUFE", False)
        End If

        .CommandType = System.Data.CommandType.Text
      End With

      ' KABPOS lesen und Daten(OZ's) aufbereiten
      '-----------------------------------------
      daKABPOS.SelectCommand = cmdKABPOS
      dtKABPOS = New System.Data.DataTable
      daKABPOS.Fill(dtKABPOS)

      ' An empty result shows a one-button notice built from PutItemID keys and then leaves
      ' DollarStatus at -1; the Finally still disposes the command.
      If dtKABPOS.Rows.Count = 0 Then
        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Keine Positionen im Projekt vorhanden!")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", "")
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "")
        PutItemID(BAR_Global.ASKText, "T5", "")
        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        PutItemID(BAR_Global.ASKText, "BI", "F")
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()
        BAR_Global.DollarStatus = -1
        Exit Sub
      End If

      ANZ_OZ.Value = dtKABPOS.Rows.Count

      iBS_SetStatusText("Aufbereiten der Positionen aktiv...")
      Me.Refresh()
      ' Starts the progress bar sized to the row count; it is switched off again after the Try.
      L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

      ' The display columns are added to the filled table itself, so each row carries both the raw
      ' KABPOS fields and the prepared values; the ...N columns keep Decimal numbers beside their
      ' formatted string twins.
      dtKABPOS.Columns.Add("MARK", GetType(Boolean))
      dtKABPOS.Columns.Add("OZ__", GetType(String))
      dtKABPOS.Columns.Add("DROZ", GetType(String))
      dtKABPOS.Columns.Add("LVME", GetType(String))
      dtKABPOS.Columns.Add("DIMA", GetType(String))
      dtKABPOS.Columns.Add("KURZ", GetType(String))
      dtKABPOS.Columns.Add("LTEX", GetType(String))
      dtKABPOS.Columns.Add("PART", GetType(String))
      dtKABPOS.Columns.Add("EPKA", GetType(String))
      dtKABPOS.Columns.Add("EPZI", GetType(String))
      dtKABPOS.Columns.Add("EPFA", GetType(String))
      dtKABPOS.Columns.Add("GEPA", GetType(String))
      dtKABPOS.Columns.Add("GEWA", GetType(String))
      dtKABPOS.Columns.Add("GEPN", GetType(Decimal))
      dtKABPOS.Columns.Add("LVMN", GetType(Decimal))
      dtKABPOS.Columns.Add("EPKN", GetType(Decimal))
      dtKABPOS.Columns.Add("EPZN", GetType(Decimal))

      Dim Rest As Integer = 0
      Dim LVMI As Decimal = 0
      Dim EPKI As Decimal = 0
      Dim EPZI As Decimal = 0
      Dim EPFI As Decimal = 0
      Dim GEWI As Decimal = 0
      Dim POSART As String = ""
      Dim GEWTXT As String = ""
      Dim dvPART As New System.Data.DataView(BAR_Global.dtKABPOA)

      For Ix As Integer = 0 To dtKABPOS.Rows.Count - 1

        ' The step interval grows with table size: under 50 rows Rest is always 0, so the bar
        ' steps on every row after the first; with 750 rows it steps at Ix 100, 200 … 700, seven
        ' times.
        If dtKABPOS.Rows.Count < 50 Then
          Rest = 0
        ElseIf dtKABPOS.Rows.Count < 100 Then
          Rest = Ix Mod 10
        ElseIf dtKABPOS.Rows.Count < 500 Then
          Rest = Ix Mod 50
        ElseIf dtKABPOS.Rows.Count < 1000 Then
          Rest = Ix Mod 100
        ElseIf dtKABPOS.Rows.Count < 2000 Then
          Rest = Ix Mod 200
        ElseIf dtKABPOS.Rows.Count < 3000 Then
          Rest = Ix Mod 300
        ElseIf dtKABPOS.Rows.Count < 4000 Then
          Rest = Ix Mod 400
        ElseIf dtKABPOS.Rows.Count < 5000 Then
          Rest = Ix Mod 500
        Else
          Rest = Ix Mod 1000
        End If

        If Rest = 0 And Ix > 0 Then
          UPB.PerformStep()
          iBS_SetStatusText("Aufbereiten der Positionen ['" & Ix & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
          Me.Refresh()
        End If

        ' Fills the BAR_Global OZ fields from this row's OZ; G_POS and G_DROZ are read from them
        ' below. An exception here is not caught per row and ends the whole load in the outer
        ' Catch, leaving the grid unbound.
        KAS113.KAS113_LSHIFT(dtKABPOS.Rows(Ix).Item("OZ"), BAR_Global.G_OZST5, BAR_Global.G_OZST4, _
                       BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, _
                       BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5, _
                       BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, _
                       BAR_Global.G_POS, BAR_Global.G_IND, BAR_Global.G_DROZ)

        With dtKABPOS.Rows(Ix)

          ' An empty G_POS marks a row without a position part. Such rows get only mark, OZ, DROZ
          ' and short text, and LVME stays unset, which the grid handlers use to tell them apart.
          If BAR_Global.G_POS = "" Then
            .Item("MARK") = False
            .Item("DROZ") = BAR_Global.G_DROZ
            .Item("OZ__") = dtKABPOS.Rows(Ix).Item("OZ")
            .Item("KURZ") = iBSStr(dtKABPOS.Rows(Ix).Item("TEXT")).Trim

          Else
            LVMI = iBSDec(dtKABPOS.Rows(Ix).Item("LV_MENGE"))
            EPKI = iBSDec(dtKABPOS.Rows(Ix).Item("EP_KAL"))
            EPZI = iBSDec(dtKABPOS.Rows(Ix).Item("EP_ZIEL"))
            EPFI = iBSDec(dtKABPOS.Rows(Ix).Item("EP_FAK"))

            POSART = iBSStr(dtKABPOS.Rows(Ix).Item("POSART")).Trim
            ' GEWA later takes whatever GEWTXT holds after this call with the row's OZ.
            L_LESE_PG(dtKABPOS.Rows(Ix).Item("OZ"), GEWTXT)

            .Item("MARK") = False
            .Item("OZ__") = dtKABPOS.Rows(Ix).Item("OZ")
            .Item("DROZ") = BAR_Global.G_DROZ
            .Item("KURZ") = iBSStr(dtKABPOS.Rows(Ix).Item("TEXT")).Trim
            .Item("LTEX") = iBSStr(dtKABPOS.Rows(Ix).Item("LANG")).Trim

            ' Each amount goes in twice: a culture-formatted string for display and the raw number
            ' for calculation. With a German culture, 1234.5 shows as 1.234,500.
            .Item("LVME") = iBSDbl(dtKABPOS.Rows(Ix).Item("LV_MENGE")).ToString("###,###,##0.000")
            .Item("LVMN") = iBSDbl(dtKABPOS.Rows(Ix).Item("LV_MENGE"))
            .Item("DIMA") = iBSStr(dtKABPOS.Rows(Ix).Item("DIM")).Trim
            .Item("GEWA") = GEWTXT

            .Item("EPKA") = iBSDec(dtKABPOS.Rows(Ix).Item("EP_KAL")).ToString("###,###,##0.00")
            .Item("EPKN") = iBSDec(dtKABPOS.Rows(Ix).Item("EP_KAL"))
            .Item("EPZI") = iBSDec(dtKABPOS.Rows(Ix).Item("EP_ZIEL")).ToString("###,###,##0.00")
            .Item("EPZN") = iBSDec(dtKABPOS.Rows(Ix).Item("EP_ZIEL"))
            .Item("EPFA") = EPFI.ToString("###,###,##0.00")

            ' Failures here are swallowed per row. If PART has no active row, the PART column
            ' stays unset; if POSART has no KEY in dtKABPOA, dvPART.Item(0) throws, GEPA stays
            ' empty and the EPZI blanking below is skipped.
            Try
              PART.Value = iBSStr(dtKABPOS.Rows(Ix).Item("POSART")).Trim
              .Item("PART") = PART.ActiveRow.Cells("BEZEICHNUNG").Value

              ' POSART is reused: it first holds the row's key, then the NEP value of the matching
              ' dtKABPOA row.
              dvPART.RowFilter = "KEY = '" & POSART & "'"
              Dim drvPART As System.Data.DataRowView = dvPART.Item(0)
              POSART = iBSStr(drvPART.Item("NEP")).Trim

              ' NEP "T" rows get no total. Otherwise GEPA is EP_ZIEL times LV_MENGE rounded to
              ' cents away from zero, e.g. 10.01 × 2.5 = 25.025 gives 25.03, not the banker's
              ' 25.02.
              If POSART = "T" Then
                GEWI = 0
              Else
                .Item("GEPA") = System.Math.Round(EPZI * LVMI, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                .Item("GEPN") = System.Math.Round(EPZI * LVMI, 2, MidpointRounding.AwayFromZero)
              End If
              ' A zero target price blanks both the price text and its total text, while EPZN and
              ' GEPN keep their numbers.
              If EPZI = 0 Then
                .Item("EPZI") = ""
                .Item("GEPA") = ""
              End If
            Catch ex As Exception
            End Try

          End If
        End With
      Next



      OZANZ.DataSource = dtKABPOS

      iBS_SetStatusText("Fertig")
      Me.Refresh()
      OZANZ.Focus()
    Catch ex As Exception
      Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
    Finally
      If (Not (cmdKABPOS Is Nothing)) Then
        cmdKABPOS.Dispose()
      End If
    End Try

    ' Runs after a successful load and after caught errors, but not after the Exit Sub of the
    ' empty case.
    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
    L_PB_ANZ("AUS", 0)
  End Sub
#End Region

  Private Sub OZANZ_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.GotFocus
    iBS_SetStatusText("Wählen Sie die Positionen")
    Me.Refresh()
  End Sub

  Private Sub OZANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles OZANZ.ClickCell
    ' Clicks are ignored while StartMerker is set.
    If StartMerker = True Then
      Exit Sub
    End If

    If OZANZ.ActiveRow Is Nothing Then
      Exit Sub
    End If

    ' Rows without LVME text are the heading rows from L_HOLE_OZ and cannot be marked.
    If iBSStr(OZANZ.ActiveRow.Cells("LVME").Value).Trim = "" Then
      Exit Sub
    End If

    ' ActiveCell can be Nothing; the resulting exception is treated like a click outside MARK.
    Try
      If OZANZ.ActiveCell.Column.Key <> "MARK" Then
        Exit Sub
      End If
    Catch ex As Exception
      Exit Sub
    End Try

    If OZANZ.ActiveRow.Cells("MARK").Value = True Then
      OZANZ.ActiveRow.Cells("MARK").Value = False
    Else
      OZANZ.ActiveRow.Cells("MARK").Value = True
    End If

  End Sub

  Private Sub OZANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles OZANZ.AfterRowActivate
    Dim PUFF As String
    Try
      ' Copies the raw TEXT and LANG fields, not the trimmed KURZ and LTEX columns.
      KURZ.Value = OZANZ.ActiveRow.Cells("TEXT").Value
      LANG.Value = OZANZ.ActiveRow.Cells("LANG").Value
    Catch ex As Exception
      Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
      Exit Sub
    Finally
    End Try
    If KURZ.Value <> "" Then
      PUFF = KURZ.Value
      ' Line breaks become spaces so the short text fits the one-line status bar.
      PUFF = PUFF.Replace(Chr(13) & Chr(10), " ")
      iBS_SetStatusText(PUFF)
    End If
  End Sub

  Private Sub OZANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OZANZ.KeyDown

    Select Case e.KeyValue
      ' Enter moves to the cell below and is marked handled, so the grid does nothing else with
      ' it.
      Case 13
        OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
        e.Handled = True

      ' End leaves e.Handled False, so the grid's own handling applies.
      Case 35  'End

      ' On a heading row, Space only moves down and focuses the next row's MARK cell. On a
      ' position row it toggles MARK when that cell is active and then moves down the same way, so
      ' repeated presses walk down the column.
      Case 32  'Space
        If iBSStr(OZANZ.ActiveRow.Cells("LVME").Value).Trim = "" Then
          OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
          OZANZ.ActiveRow.Cells("MARK").Activate()
          e.Handled = True
          Exit Select
        End If

        Try
          ' Outside the MARK column, Space is left to the grid.
          If OZANZ.ActiveCell.Column.Key <> "MARK" Then
            Exit Select
          End If
        Catch ex As Exception
          Exit Select
        End Try


        If OZANZ.ActiveRow.Cells("MARK").Value = True Then
          OZANZ.ActiveRow.Cells("MARK").Value = False
        Else
          OZANZ.ActiveRow.Cells("MARK").Value = True
        End If
        OZANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
        OZANZ.ActiveRow.Cells("MARK").Activate()
        e.Handled = True

      Case Else

    End Select

  End Sub

  Private Sub OZANZ_BeforeSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles OZANZ.BeforeSortChange
    Try
      ' Only the top band is handled.
      If e.Band.Index > 0 Then
        Exit Sub
      End If

      Dim g As Infragistics.Win.UltraWinGrid.UltraGrid = CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
      If e.SortedColumns.Count > 0 Then
        Dim PUFF$ = ""

        ' Clicking the MARK header inverts every row's mark, heading rows included; the sort
        ' change itself is not cancelled here.
        If e.SortedColumns(0).Key.ToUpper = "MARK" Then
          Dim r As Infragistics.Win.UltraWinGrid.UltraGridRow
          For Each r In OZANZ.Rows
            If r.Cells("MARK").Value = True Then
              r.Cells("MARK").Value = False
            Else
              r.Cells("MARK").Value = True
            End If
          Next
        End If
      End If
    Catch ex As Exception
      Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex)
    End Try
  End Sub

End Class
