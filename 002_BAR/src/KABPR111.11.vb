' Copies the template project's KABULV rows of procedure "M" with NUMMER above 8999 into the
' current project. The shared fields carry the data: the query fills dtKABULV, each row is
' duplicated with PROJEKT set to H_NUMMER.Value, and daKABULV writes it back.
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports System.Data.SqlClient
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.Odbc
Imports GL
Imports FB
Imports Infragistics.Win.UltraWinMaskedEdit

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' =========================================================================
    ''' <summary>
    ''' Anlegen eines Multiprojektes
    ''' </summary>
    ''' <param name="_vorlage">Quellprojekt</param>
    Private Sub L_ANL_ML(ByVal _vorlage As String)
        Dim cmd As OdbcCommand

        cmd = New OdbcCommand()
        Try
            'Liste KABULV ermitteln Zeilen
            cmd.Parameters.Clear()
            cmd.Connection = Me.cnnPGMKAIBS
            ' Only numbers from 9000 upward are copied, in ascending order. An empty result ends
            ' the method with no changes.
            cmd.CommandText = "SELECT * FROM KABULV WHERE FIRMA = ? AND PROJEKT = ? AND VERFAHREN = ? AND NUMMER > ? ORDER BY NUMMER"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = _vorlage
            cmd.Parameters.Add("VERFAHREN", OdbcType.Char).Value = "M"
            cmd.Parameters.Add("NUMMER", OdbcType.Int).Value = 8999
            cmd.CommandType = CommandType.Text
            daKABULV.SelectCommand = cmd

            dtKABULV.Clear()
            dtKABULV = New DataTable
            daKABULV.Fill(dtKABULV)
            If dtKABULV.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim ErrMsg As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        ' The upper bound is read once when the loop starts, so rows appended inside the loop are
        ' not copied again.
        For i As Integer = 0 To dtKABULV.Rows.Count - 1 Step 1
            Dim dr As DataRow = dtKABULV.Rows(i)
            Dim nrow As DataRow = dtKABULV.NewRow
            For Each dc As DataColumn In dtKABULV.Columns
                ' Values are copied column by column because a row cannot be added to its own
                ' table a second time.
                nrow(dc.ColumnName) = dr(dc.ColumnName)
            Next
            Try
                'Daten an eigentliches Projekt anpassen
                nrow("PROJEKT") = H_NUMMER.Value
                dtKABULV.Rows.Add(nrow)

                Try
                    ' Filled rows are unchanged, and Update accepts changes after saving, so each
                    ' call writes only the new row. The first failure stops the remaining copies,
                    ' and earlier copies stay saved.
                    daKABULV.Update(dtKABULV)
                Catch ex As Exception
                    Dim ErrMsg As New Fehlermeldung(New StackTrace, ex, False, "")
                    Exit For
                End Try
            Catch ex As Exception
                Dim ErrMsg As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit For
            Finally

            End Try
        Next i

    End Sub

End Class
