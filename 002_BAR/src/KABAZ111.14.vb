' Lists invoices of the current firm for a date range when the menu item is clicked. A modal
' dialog first collects the range, then an ODBC query on KABPRA fetches the rows. Each row is
' reformatted into a string-only table bound to UMANZ, ending with a total row. The shared fields
' DollarStatus, DatumVon and DatumBis carry the dialog's outcome into the query, and the menu
' checks tsm_GEBUCHT and tsm_UNULL narrow the result. Every caught exception is reported through
' Fehlermeldung and ends the handler early.
Option Explicit On
Imports GL

Partial Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_UM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_UM.Click

        Dim F_F As New ASKDAT
        F_F.ShowInTaskbar = False

        ' The form stays disabled while ASKDAT is shown; Finally re-enables it even when the
        ' dialog throws and the handler exits.
        Try
            Me.Enabled = False
            F_F.AutoScroll = True
            F_F.ShowInTaskbar = False
            F_F.ShowDialog()
            F_F.Dispose()
        Catch ex As Exception
            Dim MyST As StackTrace = New StackTrace
            Dim z As Fehlermeldung = New Fehlermeldung(MyST, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' A negative DollarStatus after the dialog ends the handler before any query; it is reset
        ' to 0 before leaving.
        If DollarStatus < 0 Then
            DollarStatus = 0
            Exit Sub
        End If

        ' Unbinding first means a failed or empty query leaves no earlier list showing.
        UMANZ.DataSource = Nothing

        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            If tsm_GEBUCHT.Checked Then

                cmd.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND RVOM >= ? AND RVOM <= ? AND KZ_STORNO = ? ORDER BY BNR ASC"

            Else

                cmd.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND RVOM >= ? AND RVOM <= ? ORDER BY BNR ASC"

            End If
            ' ODBC binds "?" markers by position, so these Adds must follow the marker order in
            ' the SQL, which also makes the repeated name RVOM harmless. The first date is the
            ' inclusive lower bound and the second the inclusive upper bound.
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("RVOM", Odbc.OdbcType.DateTime).Value = DatumVon
            cmd.Parameters.Add("RVOM", Odbc.OdbcType.DateTime).Value = DatumBis
            ' Only the booked variant has a fourth marker, so its parameter is added under the
            ' same check as the SQL text.
            If tsm_GEBUCHT.Checked Then
                cmd.Parameters.Add("KZ_STORNO", Odbc.OdbcType.Char).Value = "B"
            End If
            cmd.CommandType = CommandType.Text
            daUM.SelectCommand = cmd
            dtUM = New DataTable
            daUM.Fill(dtUM)
            anz_az = dtUM.Rows.Count
            ' With no rows, an info box with a single OK button is shown, the grid is hidden, and
            ' DollarStatus is left at -1.
            If dtUM.Rows.Count = 0 Then
                If tsm_GEBUCHT.Checked Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine gebuchten Rechnungen im angegebenen Zeitraum vorhanden!")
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
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Umsätze im angegebenen Zeitraum vorhanden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Zeitraum: Von '" & DatumVon & "' Bis '" & DatumBis & "'.")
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
                UMANZ.Hide()
                DollarStatus = -1
                Exit Sub
            End If
        Catch ex As Exception
            Dim MyST As StackTrace = New StackTrace
            Dim z As Fehlermeldung = New Fehlermeldung(MyST, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        ' Every column is a string, so amounts and dates reach the grid already formatted.
        dtUMA = New DataTable
        dtUMA.Columns.Add("BENR", GetType(System.String))
        dtUMA.Columns.Add("RSUM", GetType(System.String))
        dtUMA.Columns.Add("RVOM", GetType(System.String))
        dtUMA.Columns.Add("PRNR", GetType(System.String))
        dtUMA.Columns.Add("PRBE", GetType(System.String))
        dtUMA.Columns.Add("ABEZ", GetType(System.String))
        dtUMA.Columns.Add("KONR", GetType(System.String))

        Dim PRNr_OR As String = ""
        Dim PRNR As String = ""
        Dim PRBez As String = ""
        Dim BENr As String = ""
        Dim RSUM_D As Decimal = 0
        Dim RSUM_S As String = ""
        Dim RVON As String = ""
        Dim KONR As String = ""

        Try
            For n As Integer = 0 To dtUM.Rows.Count - 1
                ' With tsm_UNULL checked, rows whose RSUM_E is zero are neither listed nor summed.
                If tsm_UNULL.Checked = True And iBSDec(dtUM.Rows(n).Item("RSUM_E")) = 0 Then
                    Continue For
                End If
                BENr = iBSStr(dtUM.Rows(n).Item("BNR")).Trim
                ' The pattern groups thousands and keeps two decimals, using the current culture's
                ' symbols; for example, 1234.5 gives 1,234.50 with English separators.
                RSUM_S = iBSDec(dtUM.Rows(n).Item("RSUM_E")).ToString("###,###,##0.00")
                RVON = iBSDate(dtUM.Rows(n).Item("RVOM"))
                PRNR = iBSStr(dtUM.Rows(n).Item("PROJEKT")).Trim
                L_LESE_PR(PRNR, PRNr_OR, PRBez, KONR)
                RSUM_D = RSUM_D + iBSDec(dtUM.Rows(n).Item("RSUM_E"))
                ' Values fill columns in order, so PRNr_OR lands in ABEZ and PRBez in PRBE.
                dtUMA.Rows.Add(BENr, RSUM_S, RVON, PRNR, PRBez, PRNr_OR, KONR)
            Next n
        Catch ex As Exception
            Dim MyST As StackTrace = New StackTrace
            Dim z As Fehlermeldung = New Fehlermeldung(MyST, ex, False, "")
            Exit Sub
        Finally
        End Try

        ' The total row gives six values for seven columns, leaving KONR unset; for example,
        ' listed sums 100 and 23.45 give 123.45.
        dtUMA.Rows.Add("***Summe", RSUM_D.ToString("###,###,##0.00"), "", "", "", "")

        UMANZ.DataSource = dtUMA

    End Sub
End Class
