' Writes one entry to the ADLOGBUCH logbook table under the next running number and tags it with
' the company, the procedure, the user and the current session number from GLDLLVar. The number
' lookup and the insert share one serializable transaction on a connection opened for this call
' alone. Failures are reported only through a False result.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Data.Odbc
Imports telleRio.Base

Public Module VerwalteADLOGBUCH

    Public Function SchreibeADLOGBUCH(ByVal ue_Programm As String,
                                      ByVal ue_Spezial_Funktion As String,
                                      ByVal ue_KText As String,
                                      ByVal ue_LText As String) As Boolean
        Dim Connection As OdbcConnection = Nothing
        Dim Command As OdbcCommand = Nothing

        Dim H_LFDNR As Long = 0
        Dim Transaction As OdbcTransaction = Nothing

        Try
            'Vergabe der laufenden Nummer ------------------------------------------------
            Connection = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Connection.Open()
            ' Serializable isolation keeps what MAX(LFDNR) read protected until the commit, so a
            ' concurrent writer cannot insert the same number between the read and the insert.
            Transaction = Connection.BeginTransaction(IsolationLevel.Serializable)
            Command = New OdbcCommand
            Command.Connection = Connection
            Command.Transaction = Transaction
            Command.CommandText = "SELECT MAX(LFDNR) FROM ADLOGBUCH"
            Command.CommandType = CommandType.Text
            H_LFDNR = iBSLng(Command.ExecuteScalar()) + 1
            ' When the derived number is not positive, nothing is inserted, yet the transaction is
            ' still committed and the function returns True.
            If H_LFDNR > 0 Then
                Command.Dispose()
                Command = New OdbcCommand
                Command.Connection = Connection
                Command.Transaction = Transaction
                Command.CommandText = "INSERT INTO ADLOGBUCH " & _
                                    "(LFDNR," & _
                                    " FIRMA," & _
                                    " VERFAHREN," & _
                                    " BENUTZER," & _
                                    " PROGRAMM," & _
                                    " DATUM_ZEIT," & _
                                    " ANMELD_LFDNR," & _
                                    " SPEZIAL_FUNKTION," & _
                                    " KTEXT," & _
                                    " LTEXT)" & _
                                    " VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
                Command.CommandType = CommandType.Text
                Command.Parameters.Clear()
                Command.Parameters.Add("LFDNR", OdbcType.Numeric).Value = H_LFDNR
                ' FIRMA is bound as an integer here, whereas the session insert binds it as text.
                Command.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSVariable.GLDLLVar.Firma
                If iBSStr(iBSVariable.GLDLLVar.VERFAHREN) <> "" Then
                    Command.Parameters.Add("VERFAHREN", OdbcType.VarChar).Value = iBSVariable.GLDLLVar.VERFAHREN
                Else
                    Command.Parameters.Add("VERFAHREN", OdbcType.VarChar).Value = DBNull.Value
                End If
                Command.Parameters.Add("BENUTZER", OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Benutzer
                ' Blank or whitespace-only arguments are stored as NULL rather than as empty text.
                ' A Nothing argument makes Trim throw, which ends in the catch and a False result.
                If ue_Programm.Trim <> "" Then
                    Command.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = ue_Programm
                Else
                    Command.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = DBNull.Value
                End If
                Command.Parameters.Add("DATUM_ZEIT", OdbcType.DateTime).Value = CDate(ZeitMarke)
                ' Takes the number stored by the last successful telleRioAnmeldung, which sets it
                ' before writing its own start entry.
                Command.Parameters.Add("ANMELD_LFDNR", OdbcType.Numeric).Value = iBSVariable.GLDLLVar.ADANMELD_LFDNR
                If ue_Spezial_Funktion.Trim <> "" Then
                    ' Texts are cut to 35 and 80 characters, so an 85-character short text keeps
                    ' only its first 80; LTEXT is passed at full length.
                    Command.Parameters.Add("SPEZIAL_FUNKTION", OdbcType.VarChar).Value = Mid(ue_Spezial_Funktion, 1, 35)
                Else
                    Command.Parameters.Add("SPEZIAL_FUNKTION", OdbcType.VarChar).Value = DBNull.Value
                End If
                If ue_KText.Trim <> "" Then
                    Command.Parameters.Add("KTEXT", OdbcType.VarChar).Value = Mid(ue_KText, 1, 80)
                Else
                    Command.Parameters.Add("KTEXT", OdbcType.VarChar).Value = DBNull.Value
                End If
                If ue_LText.Trim <> "" Then
                    Command.Parameters.Add("LTEXT", OdbcType.VarChar).Value = ue_LText
                Else
                    Command.Parameters.Add("LTEXT", OdbcType.VarChar).Value = DBNull.Value
                End If
                Command.ExecuteNonQuery()
            End If
            ' The commit makes the number and the row visible together. If anything throws first,
            ' the transaction is never committed.
            Transaction.Commit()
            SchreibeADLOGBUCH = True
        Catch x As Exception
            SchreibeADLOGBUCH = False
        Finally
            If Command IsNot Nothing Then
                Command.Dispose()
            End If
            If Connection IsNot Nothing Then
                If Connection.State = ConnectionState.Open Then
                    Connection.Close()
                End If
                Connection.Dispose()
            End If
        End Try
    End Function
End Module
