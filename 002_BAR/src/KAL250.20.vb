' Loads the KABKOA rows of the current company and project into dtKABKOA_ALLE and lists those of
' group "A" in the tscb_KA combo.
Option Explicit On
Option Infer Off
Imports GL
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Diagnostics
Imports CYLARIA.ENTW.BAR.D
Imports CYLARIA.ENTW.BAR.D.BAR_Global


Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_HOLE_KA()
        Dim cmdHole As New OdbcCommand
        cmdHole.Parameters.Clear()

        Try
            cmdHole.Connection = cnnPGMKAIBS
            cmdHole.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY GRUPPE ASC, NUMMER ASC"

            ' ODBC binds each "?" by position, so keep these Adds in the same order as the
            ' placeholders in the query.
            cmdHole.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdHole.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            cmdHole.CommandType = CommandType.Text
            daKABKOA_ALLE.SelectCommand = cmdHole

            dtKABKOA_ALLE = New DataTable
            daKABKOA_ALLE.Fill(dtKABKOA_ALLE)
            ' Last row index, so -1 when nothing matches.
            KABKOA_I = dtKABKOA_ALLE.Rows.Count - 1

            Try
                tscb_KA.BackColor = HeaderFarbe
                tscb_KA.Items.Clear()
                ' The blank first item allows an empty choice.
                tscb_KA.Items.Add("")

                For i As Integer = 0 To dtKABKOA_ALLE.Rows.Count - 1
                    If iBSStr(dtKABKOA_ALLE.Rows(i)("GRUPPE")).Trim = "A" Then
                        ' Shown as "NUMMER · BEZ", in the query's NUMMER order.
                        tscb_KA.Items.Add(String.Concat(iBSStr(dtKABKOA_ALLE.Rows(i)("NUMMER")).Trim, " · ", iBSStr(dtKABKOA_ALLE.Rows(i)("BEZ")).Trim))
                    End If
                Next i

            Catch ex As Exception
            End Try

            ' Still runs when filling the combo failed, as the inner Catch swallows that error.
            tscb_KA.Text = ""

        Catch ex As Exception
            ' Query or fill failures go with the stack trace to Fehlermeldung and are not
            ' rethrown.
            Dim st As New StackTrace()
            Dim fehler As New Fehlermeldung(st, ex, False, "")
        Finally
            cmdHole.Dispose()
        End Try
    End Sub
End Class
