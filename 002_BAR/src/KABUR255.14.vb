Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports iBSWindowsControls2
Imports GL

Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_SETZE_MT()
        Dim commandKAVOR As OdbcCommand
        commandKAVOR = New OdbcCommand()
        commandKAVOR.Parameters.Clear()

        Try
            '=== KAVOR lesen oder erstellen ===
            'cnnPGMKAIBS ist der Name der Connection zu KAIBS
            'daKAVOR ist der OdbcDataAdapter, der mit cnnPGMKAIBS geöffnet ist und Daten aus der Tabelle KAVOR holt
            'dtKAVOR ist die DataTable, welche die KAVOR-Informationen liefert

            commandKAVOR.Connection = cnnPGMKAIBS
            commandKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' ODBC binds the ? placeholders by position, not by name, so these two parameters must
            ' stay in the same order as in the WHERE clause.
            commandKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            commandKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "WELROVIA"

            commandKAVOR.CommandType = CommandType.Text  'Ist eigentlich der default-Typ
            daKAVOR.SelectCommand = commandKAVOR

            ' Fill appends to the existing rows, so without Clear, Rows(0) could still be a row
            ' loaded by an earlier call.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            ' Die Insert-, Update-, und Deletebefehle werden mit einem OdbcCommandBuilder generiert.
            Dim commandBuilderKAVOR As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            ' The builder derives these commands from the SelectCommand set above, so that command
            ' has to be assigned first.
            daKAVOR.InsertCommand = commandBuilderKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = commandBuilderKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = commandBuilderKAVOR.GetDeleteCommand(True)

            Dim drvor As String = ""
            If dtKAVOR.Rows.Count = 0 Then dtKAVOR.Rows.Add(dtKAVOR.NewRow())
            'Feldwert übertragen
            If Not IsDBNull(dtKAVOR.Rows(0).Item("DRVOR")) Then drvor = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)

                PutItemID(drvor, "LB_Variable", tst_Variable.Text)

                .Item("DRVOR") = drvor
                .Item("PROGRAMM") = Name
                .Item("BENUTZER") = "WELROVIA"

            End With

            ' Fill leaves the rows Unchanged, so only the row edited above is sent back.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim F As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not commandKAVOR Is Nothing Then commandKAVOR.Dispose()
        End Try
    End Sub

End Class
