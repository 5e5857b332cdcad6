' Saves the company a user signed in to as a FIRMA item inside the DATEN text of a GLPARAM row.
' The row is keyed by company 0, the procedure name with "-BENUTZER" appended, and the user name.
' A data adapter reads the row, the code creates or changes it in memory, and the adapter writes
' it back as an insert or an update.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.Odbc
Imports telleRio.DTA.General
Imports telleRio.Base

Public Module VerwalteGLPARAM


    Public Function SpeichernEinlogFirma(ByVal ue_Verfahren As String,
                                         ByVal ue_Benutzer As String,
                                         ByVal ue_Firma As Integer) As Boolean

        Dim Connection As OdbcConnection = New OdbcConnection()
        Dim Command As OdbcCommand = New OdbcCommand()
        Dim Adapter As OdbcDataAdapter = New OdbcDataAdapter()

        Dim DataTable As DataTable = New DataTable()
        Dim DataRow As DataRow
        Dim H_Datum_Zeit As Date = ZeitMarke()

        Try

            Connection = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Command.Connection = Connection
            Command.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = 0 " &
               "   AND IDENT= ? " &
               "   AND SO_NR= ? "
            Command.CommandType = CommandType.Text
            Command.Parameters.Add("IDENT", OdbcType.Char).Value = CStr(ue_Verfahren & "-BENUTZER")
            Command.Parameters.Add("SO_NR", OdbcType.Char).Value = CStr(ue_Benutzer)
            Adapter.SelectCommand = Command
            ' The command builder derives the insert and update statements from the SELECT. The
            ' adapter opens and closes the connection itself during Fill and Update.
            Dim builder As OdbcCommandBuilder = New OdbcCommandBuilder(Adapter)
            Adapter.InsertCommand = builder.GetInsertCommand(True)
            Adapter.UpdateCommand = builder.GetUpdateCommand(True)
            Adapter.Fill(DataTable)
            ' ----------------------------------------------------------
            If DataTable.Rows.Count = 0 Then
                DataRow = DataTable.NewRow
                DataRow("FIRMA") = 0
                DataRow("IDENT") = CStr(ue_Verfahren & "-BENUTZER")
                DataRow("SO_NR") = CStr(ue_Benutzer)
                DataRow("DAT_ANL") = CDate(H_Datum_Zeit)
                DataRow("USER_ANL") = CStr(ue_Benutzer)
                DataTable.Rows.Add(DataRow)
            Else
                DataRow = DataTable.Rows(0)
            End If
            ' For a new row DATEN is DBNull, whose ToString gives an empty text, so PutItemID
            ' starts from an empty text.
            Dim H_DATEN As String = DataRow.Item("DATEN").ToString()
            ' The company is written with three digits, so 7 becomes "007".
            PutItemID(H_DATEN, "FIRMA", ue_Firma.ToString("000"))
            DataRow("DATEN") = H_DATEN
            DataRow("DAT_AEND") = CDate(H_Datum_Zeit)
            DataRow("USER_AEND") = CStr(ue_Benutzer)
            Adapter.Update(DataTable)

            SpeichernEinlogFirma = True
        Catch x As Exception
            Dim objTrace As New System.Diagnostics.StackTrace
            Dim objEX As New Fehlermeldung(objTrace, x, False, "")
            SpeichernEinlogFirma = False
        Finally
            Command.Dispose()
        End Try
    End Function


End Module
