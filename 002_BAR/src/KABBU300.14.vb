' Reads the lines of one type-R record for the current firm, year, BKR and number from KABRDA into
' the shared dtKABRDA, in ZEILE order. It then totals the line amounts into the ByRef _sum_0.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports BAR_Global

Imports System.Data.Odbc

Partial Public Class KABBU300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "KABRDA"
#End Region

    Private Sub L_HOLE_EB(ByVal _renr As String, ByVal _jahr As Integer, ByVal _bkr_ As Integer, ByRef _summe As Decimal, ByRef _sum_0 As Decimal)

        Dim cmdKABRDA As OdbcCommand = New OdbcCommand
        Try
            With cmdKABRDA
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABRDA" & _
                               " WHERE" & _
                               " FIRMA = ?" & _
                               " AND TYP = ?" & _
                               " AND JAHR = ?" & _
                               " AND BKR = ?" & _
                               " AND NUMMER = ?" & _
                               " ORDER BY ZEILE ASC"

                .Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                .Parameters.Add("TYP", OdbcType.Char).Value = "R"
                .Parameters.Add("JAHR", OdbcType.Char).Value = _jahr
                .Parameters.Add("BKR", OdbcType.Char).Value = _bkr_
                .Parameters.Add("NUMMER", OdbcType.Char).Value = _renr

                .CommandType = CommandType.Text
                daKABRDA.SelectCommand = cmdKABRDA

                ' A new table is made on each call, so rows from earlier calls are dropped.
                dtKABRDA = New DataTable
                daKABRDA.Fill(dtKABRDA)

                ' Leaving here happens before the reset below, so the caller's _summe and _sum_0
                ' keep their incoming values.
                If dtKABRDA.Rows.Count = 0 Then
                    Exit Sub
                End If
            End With

        Catch ex As Exception
            Dim st1 As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st1, ex, False)
            ' A failed query also leaves both ByRef sums untouched.
            Exit Sub
        Finally
            If cmdKABRDA IsNot Nothing Then
                cmdKABRDA.Dispose()
                cmdKABRDA = Nothing
            End If
        End Try

        _summe = 0
        _sum_0 = 0

        Try
            For i = 0 To dtKABRDA.Rows.Count - 1

                ' Any row whose TEXT contains "!" anywhere is skipped. Trim and ToLower do not
                ' change whether "!" is found.
                If iBSStr(dtKABRDA.Rows(i)("TEXT")).Trim.ToLower.IndexOf("!") >= 0 Then
                    Continue For
                End If

                If iBSInt(dtKABRDA.Rows(i)("UST")) <> 0 Then
                    ' Each line is rounded before it is summed. For example, FAKTOR 2.345 × MENGE
                    ' 3 = 7.035, which rounds to 7.04 with midpoint away from zero.
                    Dim pos As Decimal = Math.Round(iBSDec(dtKABRDA.Rows(i)("FAKTOR")) * iBSDec(dtKABRDA.Rows(i)("MENGE")), 2, MidpointRounding.AwayFromZero)
                    _sum_0 += pos
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

End Class
