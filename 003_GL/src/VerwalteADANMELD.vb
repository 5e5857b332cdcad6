' Records each program session in the ADANMELD table. A sign-in inserts a row under a new running
' number, an activity call refreshes that row's activity stamp, and a sign-off writes its end date
' and time. Each function opens its own ODBC connection from the shared connection string and
' closes it before returning. The sign-in stores its number in GLDLLVar.ADANMELD_LFDNR, and the
' logbook writer reads that value, so the sign-in has to run before the other two calls and before
' any logbook entry that should carry the session number. Sign-in and sign-off each add a logbook
' entry of their own.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.Odbc
Imports telleRioWindowsControls2

Imports telleRio.DTA.General
Imports telleRio.Base

Public Module VerwalteADANMELD

    ''' <summary>
    ''' Closes the session row with the given number and logs the procedure end. When any step
    ''' throws, it hands the exception to Fehlermeldung together with a stack trace and returns
    ''' False.
    ''' </summary>
    Public Function telleRioAbmeldung(ByVal ue_LFDNR As Long) As Boolean
        Dim Connection As OdbcConnection = Nothing
        Dim Command As OdbcCommand = Nothing

        Dim H_Datum_Zeit As Date = ZeitMarke()

        Try
            Connection = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Connection.Open()
            Command = New OdbcCommand
            Command.Connection = Connection
            ' ODBC binds the ? placeholders by position, so the parameters below must be added in
            ' the same order as the placeholders appear here; the parameter names only serve
            ' lookups.
            Command.CommandText = "UPDATE ADANMELD SET" & _
                                  " END_DATUM = ?, END_ZEIT= ?" & _
                                  " WHERE LFDNR = ?"
            Command.CommandType = CommandType.Text
            Command.Parameters.Clear()
            ' END_DATUM gets only the date part and END_ZEIT gets the full stamp: a stamp of
            ' 14:35:10 stores that day at midnight and that day at 14:35:10.
            Command.Parameters.Add("END_DATUM", OdbcType.DateTime).Value = H_Datum_Zeit.Date
            Command.Parameters.Add("END_ZEIT", OdbcType.DateTime).Value = CDate(H_Datum_Zeit)
            Command.Parameters.Add("LFDNR", OdbcType.Numeric).Value = ue_LFDNR
            ' A number that matches no row updates zero rows without throwing, so the method still
            ' returns True.
            Command.ExecuteNonQuery()

            ' Runs only after the update has succeeded. Its Boolean result is ignored, so a failed
            ' log write does not change the return value.
            VerwalteADLOGBUCH.SchreibeADLOGBUCH("", "VF-ENDE", "Verfahrensende", "")

            telleRioAbmeldung = True
        Catch x As Exception
            Dim objTrace As New System.Diagnostics.StackTrace
            Dim objEX As New Fehlermeldung(objTrace, x, False, "")
            telleRioAbmeldung = False
        Finally
            If Command IsNot Nothing Then
                Command.Dispose()
            End If
            ' Close runs only while the connection is open, but Dispose runs either way, so a
            ' connection that failed to open is released too.
            If Connection IsNot Nothing Then
                If Connection.State = ConnectionState.Open Then
                    Connection.Close()
                End If
                Connection.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets AKTIV_DATUM_ZEIT of the given session row to the current stamp. Unlike the other two
    ''' functions, it does not pass the exception on, so a failure shows only as False.
    ''' </summary>
    Public Function telleRioAktiv(ByVal ue_LFDNR As Long) As Boolean
        Dim Connection As OdbcConnection = Nothing
        Dim Command As OdbcCommand = Nothing

        Dim H_Datum_Zeit As Date = ZeitMarke()

        Try
            Connection = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Connection.Open()
            Command = New OdbcCommand
            Command.Connection = Connection
            Command.CommandText = "UPDATE ADANMELD SET" & _
                                  " AKTIV_DATUM_ZEIT = ?" & _
                                  " WHERE LFDNR = ?"
            Command.CommandType = CommandType.Text
            Command.Parameters.Clear()
            Command.Parameters.Add("AKTIV_DATUM_ZEIT", OdbcType.DateTime).Value = CDate(H_Datum_Zeit)
            Command.Parameters.Add("LFDNR", OdbcType.Numeric).Value = ue_LFDNR
            Command.ExecuteNonQuery()

            telleRioAktiv = True
        Catch x As Exception
            telleRioAktiv = False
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

    ''' <summary>
    ''' Opens a new session and returns the number of the inserted ADANMELD row, or 0 when no row
    ''' was written.
    ''' </summary>
    Public Function telleRioAnmeldung() As Long
        Dim Connection As OdbcConnection = Nothing
        Dim Command As OdbcCommand = Nothing

        Dim H_LFDNR As Long = 0
        Dim H_Datum_Zeit As Date = ZeitMarke()

        Try
            'Vergabe der laufenden Nummer ------------------------------------------------
            Connection = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Connection.Open()
            Command = New OdbcCommand
            Command.Connection = Connection
            ' The next number is the highest existing one plus one: a maximum of 41 gives 42.
            Command.CommandText = "SELECT MAX(LFDNR) FROM ADANMELD"
            Command.CommandType = CommandType.Text
            H_LFDNR = iBSLng(Command.ExecuteScalar()) + 1
            ' A result of 0 means telleRioLng yielded -1. In that case nothing is inserted and
            ' no log entry is written.
            If H_LFDNR = 0 Then
                Return 0
            End If

            'Neue Anmeldung speichern----------------------------------------------------------
            Command.Dispose()
            Command = New OdbcCommand
            Command.Connection = Connection
            ' For procedures BB and FI the activity stamp is also filled at sign-in; other
            ' procedures leave that column out of the insert. U_VERSION is a fixed literal in both
            ' forms and takes no parameter.
            If iBSVariable.GLDLLVar.VERFAHREN = "BB" OrElse iBSVariable.GLDLLVar.VERFAHREN = "FI" Then
                'mit LFDNR zuvor vom SELECT MAX(LFDNR) FROM ADANMELD ermittelt
                Command.CommandText =
                              "INSERT INTO ADANMELD" &
                              " (LFDNR," &
                              " U_VERSION," &
                              " VERFAHREN," &
                              " BENUTZER," &
                              " FIRMA," &
                              " LOGINNAME," &
                              " PCNAME," &
                              " IPNR," &
                              " BEG_DATUM," &
                              " BEG_ZEIT," &
                              " AKTIV_DATUM_ZEIT)" &
                              " VALUES (?, '!', ?, ?, ?, ?, ?, ?, ?, ?, ?)"
            Else
                'mit LFDNR zuvor vom SELECT MAX(LFDNR) FROM ADANMELD ermittelt
                Command.CommandText =
                              "INSERT INTO ADANMELD" &
                              " (LFDNR," &
                              " U_VERSION," &
                              " VERFAHREN," &
                              " BENUTZER," &
                              " FIRMA," &
                              " LOGINNAME," &
                              " PCNAME," &
                              " IPNR," &
                              " BEG_DATUM," &
                              " BEG_ZEIT)" &
                              " VALUES (?, '!', ?, ?, ?, ?, ?, ?, ?, ?)"
            End If
            Command.CommandType = CommandType.Text
            Command.Parameters.Clear()
            Command.Parameters.Add("LFDNR", OdbcType.Numeric).Value = H_LFDNR
            Command.Parameters.Add("VERFAHREN", OdbcType.VarChar).Value = iBSVariable.GLDLLVar.VERFAHREN
            Command.Parameters.Add("BENUTZER", OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Benutzer
            Command.Parameters.Add("FIRMA", OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Firma
            ' Each machine detail is fetched in its own Try, so a failing lookup puts "fehlt" into
            ' that one column instead of aborting the sign-in.
            Try
                Command.Parameters.Add("LOGINNAME", OdbcType.VarChar).Value = System.Windows.Forms.SystemInformation.UserName
            Catch ex As Exception
                Command.Parameters.Add("LOGINNAME", OdbcType.VarChar).Value = "fehlt"
            End Try
            Try
                Command.Parameters.Add("PCNAME", OdbcType.VarChar).Value = System.Windows.Forms.SystemInformation.ComputerName
            Catch ex As Exception
                Command.Parameters.Add("PCNAME", OdbcType.VarChar).Value = "fehlt"
            End Try
            Try
                Dim myIP As String
                ' Takes the first IPv4 address of the host. If there is none, Array.Find returns
                ' Nothing, ToString throws, and the catch below stores "fehlt".
                myIP = Array.Find(System.Net.Dns.GetHostAddresses(My.Computer.Name), Function(a As System.Net.IPAddress) a.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork).ToString
                ' Mid keeps at most 15 characters, which is the length of the longest dotted IPv4
                ' text, 255.255.255.255.
                Command.Parameters.Add("IPNR", OdbcType.VarChar).Value = Mid(myIP, 1, 15)
            Catch ex As Exception
                Command.Parameters.Add("IPNR", OdbcType.VarChar).Value = "fehlt"
            End Try
            Command.Parameters.Add("BEG_DATUM", OdbcType.DateTime).Value = CDate(H_Datum_Zeit.Date)
            Command.Parameters.Add("BEG_ZEIT", OdbcType.DateTime).Value = CDate(H_Datum_Zeit)
            ' Must match the condition used for the insert text, because the extra placeholder
            ' exists only in that variant.
            If iBSVariable.GLDLLVar.VERFAHREN = "BB" OrElse iBSVariable.GLDLLVar.VERFAHREN = "FI" Then
                Command.Parameters.Add("AKTIV_DATUM_ZEIT", OdbcType.DateTime).Value = CDate(H_Datum_Zeit)
            End If
            ' A workstation signing in at the same moment can take the same number between the
            ' SELECT and the INSERT. The duplicate key (native error 1) then moves on to the next
            ' number and the insert is tried again.
            Do
                Try
                    Command.ExecuteNonQuery()
                    Exit Do
                Catch exOdbc As OdbcException When exOdbc.Errors(0).NativeError = 1
                    H_LFDNR = H_LFDNR + 1
                    Command.Parameters("LFDNR").Value = H_LFDNR
                End Try
            Loop
            ' Set before the logbook call, because SchreibeADLOGBUCH copies this value into the
            ' ANMELD_LFDNR of the entry it writes.
            iBSVariable.GLDLLVar.ADANMELD_LFDNR = H_LFDNR
            Dim H_KTEXT As String = "Verfahrenstart"
            ' A version text X gives the short text "Verfahrenstart [X]".
            If iBSVariable.GLDLLVar.VerfahrenVersion <> "" Then
                H_KTEXT = H_KTEXT & " [" & iBSVariable.GLDLLVar.VerfahrenVersion & "]"
            End If
            VerwalteADLOGBUCH.SchreibeADLOGBUCH("", "VF-START", H_KTEXT, "")
            telleRioAnmeldung = iBSVariable.GLDLLVar.ADANMELD_LFDNR
        Catch x As Exception
            Dim objTrace As New System.Diagnostics.StackTrace
            Dim objEX As New Fehlermeldung(objTrace, x, False, "")
            ' The global session number keeps its earlier value here whenever the failure happened
            ' before the insert succeeded.
            telleRioAnmeldung = 0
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
