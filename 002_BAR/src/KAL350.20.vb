' Builds the "list of sheet totals" section of a print dataset from the rows of dtBLASU. It first
' calls L_GR999, then adds three kinds of rows to LLDRUCK's POSITION table: a header row (group
' 650), one row per sheet (group 652) and a total row (group 659). For each sheet, the text comes
' from a KABMEK query by company, project and sheet number.
Imports GL

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_BLASU()
        ' With no sheet rows, nothing is added, not even the header or the total row.
        If dtBLASU.Rows.Count = 0 Then Return
        Dim dv As DataView
        L_GR999()
        dv = New DataView(dtBLASU)
        ' Sheets are listed in ascending BNR order, whatever order dtBLASU holds them in.
        dv.Sort = "BNR ASC"
        Dim zl As DataRow = LLDRUCK.Tables("POSITION").NewRow()
        zl("Verbindung") = Verbindung
        zl("Verteiler") = verteiler_nr
        zl("GRUPPE") = "650"
        zl.Item("OZ") = ""
        zl("KURZTEXT") = "Liste der Blattsummen"
        LLDRUCK.Tables("POSITION").Rows.Add(zl)
        Dim FakSum As Decimal = 0
        Dim StdSum As Decimal = 0
        For i As Integer = 0 To dv.Count - 1
            Dim k As DataRow = dv.Item(i).Row
            zl = LLDRUCK.Tables("POSITION").NewRow()
            zl("Verbindung") = Verbindung
            zl("Verteiler") = verteiler_nr
            zl("GRUPPE") = "652"
            zl.Item("OZ") = iBSStr(k("BNR")).Trim
            Dim cmd As New System.Data.Odbc.OdbcCommand
            cmd.Parameters.Clear()
            Try

                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KABMEK WHERE " _
                    & "FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                cmd.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(k("BNR")).Trim
                cmd.CommandType = CommandType.Text
                daKABMEK.SelectCommand = cmd
                ' A fresh table for each sheet keeps an earlier sheet's text from being reused
                ' when this query returns no rows.
                dtKABMEK = New DataTable
                dtKABMEK.Clear()
                daKABMEK.Fill(dtKABMEK)
            Catch ex As Exception
                Dim Fehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                If Not cmd Is Nothing Then cmd.Dispose()
            End Try
            Try
                ' The first matching row's TEXT_01 is used. With no matching row, indexing throws
                ' and the placeholder "????" is shown.
                zl("KURZTEXT") = iBSStr(dtKABMEK.Rows(0).Item("TEXT_01")).Trim
            Catch ex As Exception
                zl("KURZTEXT") = "????"
            End Try
            ' The format shows at least "0.00" for zero and groups thousands, e.g. 1234567.5
            ' becomes "1,234,567.50" under en-US separators.
            zl.Item("GP") = iBSDec(k("FAK")).ToString("###,###,##0.00")
            zl.Item("STD") = iBSDec(k("STD")).ToString("###,###,##0.00")
            LLDRUCK.Tables("POSITION").Rows.Add(zl)
            ' The totals add the unrounded decimals, so they can differ from the sum of the
            ' displayed two-place values.
            FakSum += iBSDec(k("FAK"))
            StdSum += iBSDec(k("STD"))
        Next
        zl = LLDRUCK.Tables("POSITION").NewRow()
        zl("Verbindung") = Verbindung
        zl("Verteiler") = verteiler_nr
        zl("GRUPPE") = "659"
        zl.Item("OZ") = ""
        zl("KURZTEXT") = "Summe der Blattsummen"
        zl.Item("GP") = FakSum.ToString("###,###,##0.00")
        zl.Item("STD") = StdSum.ToString("###,###,##0.00")
        LLDRUCK.Tables("POSITION").Rows.Add(zl)
    End Sub

End Class
