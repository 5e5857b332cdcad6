' Reads and writes rows of an ODBC database whose connection string is
' iBSVariable.GLDLLVar.cnnStrgDBIBS, covering users, companies, accounts, addresses, settings and
' parameters. Each function builds its own connection, command and adapter, binds its arguments to
' positional "?" markers, fills a DataTable or reads a scalar, and disposes everything in Finally,
' so calls share no state and can run in any order. List functions return the filled table, which
' may be empty. The _1ROW functions return a row only when exactly one record matches. Most
' failures are reported through Fehlermeldung and come back as Nothing, False or 0.
' GetFIPERS_KTO_VERBUND and the GLEINSTELL pair do more than a single lookup.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Windows.Forms.ListView

Public Module DBZugriff

#Region "Öffentliche Methoden"
    ''' <summary>
    ''' Adds a Boolean parameter in the form the database type expects: a Bit when DBIBS_DBTYP is
    ''' "MSS", otherwise a one-character "T" or "F". ODBC binds by position, so the caller must make
    ''' this call at the point in its Add sequence that matches the marker's place in the SQL. An
    ''' exception is reported and swallowed, so the caller carries on with no parameter added for
    ''' this field.
    ''' </summary>
    Public Sub MacheCmdParameterBool(ByRef ue_cmd As OdbcCommand, _
                                     ByVal ue_FeldName As String, _
                                     ByVal ue_TrueFalse As Boolean)
        Try
            ' DBIBS_DBTYP is read on every call, so a change of database type applies to the next
            ' parameter built.
            If iBSVariable.GLDLLVar.DBIBS_DBTYP = "MSS" Then
                ue_cmd.Parameters.Add(ue_FeldName, OdbcType.Bit).Value = ue_TrueFalse
            Else
                ' Example: True on a non-"MSS" database binds "T", False binds "F"; on "MSS" the
                ' same True is bound as Bit 1.
                If ue_TrueFalse Then
                    ue_cmd.Parameters.Add(ue_FeldName, OdbcType.Char).Value = "T"
                Else
                    ue_cmd.Parameters.Add(ue_FeldName, OdbcType.Char).Value = "F"
                End If
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        End Try
    End Sub
#End Region


#Region "Falltunnel"


    ''' <summary>
    ''' Lists the users assigned to one VERFAHREN and company in ADFAUSER, each with NAME from
    ''' ADUSER. The LEFT OUTER JOIN keeps users without an ADUSER record, whose NAME is then DBNull.
    ''' No match gives an empty table; an error is reported and gives Nothing.
    ''' </summary>
    Public Function BenutzerAusADFAUSER(ByVal ue_VERFAHREN As String, _
                                        ByVal ue_FIRMA As Integer) As DataTable
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT ADFAUSER.BENUTZER, " & _
                                        "ADUSER.NAME " & _
                                   "FROM ADFAUSER " & _
                                        "LEFT OUTER JOIN ADUSER ON ADFAUSER.BENUTZER = ADUSER.BENUTZER " & _
                                   "WHERE ADFAUSER.VERFAHREN = ? " & _
                                   "  AND ADFAUSER.FIRMA = ?"
            ' The ODBC provider fills "?" markers by position, not by name, so these Add calls
            ' must stay in the WHERE clause's order: VERFAHREN, then FIRMA.
            Kommando.Parameters.Clear()
            Kommando.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = ue_VERFAHREN
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA

            ' Fill opens the closed connection itself and closes it again when done, so no
            ' explicit Open is needed here.
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            Return Tabelle
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Lists the companies a user may use within one VERFAHREN, with KBEZ and BEZ1 from GLFIRMA. A
    ''' company number missing from GLFIRMA still appears, with DBNull names. It follows the same
    ''' return rules as BenutzerAusADFAUSER.
    ''' </summary>
    Public Function FirmenAusADFAUSER(ByVal ue_VERFAHREN As String, _
                                   ByVal ue_BENUTZER As String) As DataTable
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT ADFAUSER.FIRMA, " & _
                                        "GLFIRMA.KBEZ, " & _
                                        "GLFIRMA.BEZ1 " & _
                                   "FROM ADFAUSER " & _
                                        "LEFT OUTER JOIN GLFIRMA ON ADFAUSER.FIRMA = GLFIRMA.FIRMA " & _
                                   "WHERE ADFAUSER.VERFAHREN = ? " & _
                                   "  AND ADFAUSER.BENUTZER = ?"
            Kommando.Parameters.Clear()
            Kommando.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = ue_VERFAHREN
            Kommando.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = ue_BENUTZER

            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            Return Tabelle
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Reads the complete ADFAUSER entry for one VERFAHREN, user and company. A row comes back only
    ''' if exactly one matches; none, several or an error all give Nothing, so a caller cannot tell
    ''' a missing entry from a failed query.
    ''' </summary>
    Public Function GetADFAUSER_1ROW(ByVal ue_VERFAHREN As String, _
                                  ByVal ue_BENUTZER As String, _
                                  ByVal ue_FIRMA As Integer) As DataRow
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT * " & _
                                   "FROM ADFAUSER " & _
                                   "WHERE VERFAHREN = ? " & _
                                   "  AND BENUTZER = ? " & _
                                   "  AND FIRMA = ?"
            Kommando.CommandType = CommandType.Text
            Kommando.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = ue_VERFAHREN
            Kommando.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = ue_BENUTZER
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA

            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            ' The returned row still belongs to Tabelle through DataRow.Table. That table is not
            ' disposed, so the row stays usable after Finally runs.
            If Tabelle.Rows.Count = 1 Then
                Return Tabelle.Rows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Loads every ADUSER row without a filter. An empty table means there are no users; Nothing
    ''' means an error that was reported.
    ''' </summary>
    Public Function GetADUSER() As DataTable
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT * FROM ADUSER"
            Kommando.CommandType = CommandType.Text
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            Return Tabelle
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Looks up one ADUSER by BENUTZER under the exactly-one-row rule shared by the _1ROW
    ''' functions.
    ''' </summary>
    Public Function GetADUSER_1ROW(ByVal ue_BENUTZER As String) As DataRow
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung

            Kommando.CommandText = "SELECT * " & _
                                   "FROM ADUSER " & _
                                   "WHERE BENUTZER = ?"
            Kommando.CommandType = CommandType.Text
            Kommando.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = ue_BENUTZER

            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            If Tabelle.Rows.Count = 1 Then
                Return Tabelle.Rows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Finds the ADUSER whose SYSTEM_BENUTZER equals the given name, bound as VarChar. If two users
    ''' share a SYSTEM_BENUTZER, the count check fails and Nothing comes back, exactly as for no
    ''' match.
    ''' </summary>
    Public Function GetADUSER_1ROW_ueber_SYSTEM_BENUTZER(ByVal ue_BENUTZER As String) As DataRow
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT * " & _
                                   "FROM ADUSER " & _
                                   "WHERE SYSTEM_BENUTZER = ?"
            Kommando.CommandType = CommandType.Text
            Kommando.Parameters.Add("SYSTEM_BENUTZER", OdbcType.VarChar).Value = ue_BENUTZER

            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            If Tabelle.Rows.Count = 1 Then
                Return Tabelle.Rows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Reads one BBKSTK record by company and KST. It adds BAUF_TEXT, the TEXT of the BBTEXTE entry
    ''' in group 3 whose NR equals BBKSTK.BAUF for the same company. The LEFT OUTER JOIN leaves
    ''' BAUF_TEXT DBNull when no such text exists. More than one matching text yields several rows
    ''' and therefore Nothing.
    ''' </summary>
    Public Function GetBBKSTK_1ROW(ByVal ue_FIRMA As Integer, ByVal ue_KST As Long) As DataRow
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT BBKSTK.*, BBT_BAUF.TEXT AS BAUF_TEXT " & _
                "FROM BBKSTK " & _
                    "LEFT OUTER JOIN BBTEXTE BBT_BAUF ON BBT_BAUF.FIRMA = BBKSTK.FIRMA AND BBT_BAUF.GRP = 3 AND BBT_BAUF.NR = BBKSTK.BAUF " & _
                "WHERE BBKSTK.FIRMA = ? " & _
                "  AND BBKSTK.KST = ?"

            Kommando.Parameters.Clear()
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Char).Value = ue_FIRMA
            Kommando.Parameters.Add("KST", Odbc.OdbcType.Numeric).Value = ue_KST
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            ' Tabelle is created before Try and never reassigned, so the Nothing test always
            ' passes and the row count alone decides.
            If Not Tabelle Is Nothing AndAlso Tabelle.Rows.Count = 1 Then
                Return Tabelle.Rows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Combines one FIPERS account with its GLADRES address, joined through IDENT_ADRESSE. From
    ''' FIPERW it adds the right-trimmed TEXT2 as FIPERW_IBAN and FIN_NR as FIPERW_STEUER_NR. Both
    ''' joins are outer, so a missing address or FIPERW record gives DBNull columns rather than no
    ''' row. Several FIPERW rows for the account multiply the result, and the function then returns
    ''' Nothing.
    ''' </summary>
    Public Function GetFIPERS_GLADRES_1ROW(ByVal ue_FIRMA As Integer, _
                                           ByVal ue_KTOA As String, _
                                           ByVal ue_KTO As Long) As DataRow
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT FIPERS.*, " & _
                                        "GLADRES.*, " & _
                                        "RTRIM(FIPERW.TEXT2) AS FIPERW_IBAN, " & _
                                        "FIPERW.FIN_NR AS FIPERW_STEUER_NR " & _
                                   "FROM FIPERS " & _
                                        "LEFT OUTER JOIN GLADRES ON FIPERS.IDENT_ADRESSE = GLADRES.IDENT " & _
                                        "LEFT OUTER JOIN FIPERW ON FIPERS.FIRMA = FIPERW.FIRMA AND FIPERS.KTOA = FIPERW.KTOA AND FIPERS.KTO = FIPERW.KTO " & _
                                   "WHERE FIPERS.FIRMA = ? " & _
                                   "  AND FIPERS.KTOA = ? " & _
                                   "  AND FIPERS.KTO = ?"

            ' Values bind to the three markers in Add order: company, KTOA, then KTO.
            Kommando.Parameters.Clear()
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Char).Value = ue_FIRMA
            Kommando.Parameters.Add("KTOA", Odbc.OdbcType.Char).Value = ue_KTOA
            Kommando.Parameters.Add("KST", Odbc.OdbcType.Numeric).Value = ue_KTO
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            If Not Tabelle Is Nothing AndAlso Tabelle.Rows.Count = 1 Then
                Return Tabelle.Rows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Follows an account's link to a connected company. It reads FIRMA_VERBUND and KTO_VERBUND
    ''' from the FIPERS record and mirrors KTOA between the D and K sides. It then checks that
    ''' exactly one FIPERS record exists for the linked company, mirrored KTOA and linked KTO. Only
    ''' then are the three ByRef arguments overwritten with the linked values and True returned; in
    ''' every False case they keep their input values.
    ''' </summary>
    Public Function GetFIPERS_KTO_VERBUND(ByRef ue_FIRMA As Integer,
                                           ByRef ue_KTOA As String,
                                           ByRef ue_KTO As Long) As Boolean

        Dim cmd As New Odbc.OdbcCommand
        Dim vbd As Odbc.OdbcConnection = Nothing
        Try


            vbd = New Odbc.OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            cmd.Connection = vbd
            cmd.CommandText = "SELECT FIRMA_VERBUND,KTO_VERBUND " &
                              "FROM FIPERS " &
                               "WHERE FIRMA = ? AND KTOA = ? AND KTO = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GLModule.iBSInt(ue_FIRMA)
            cmd.Parameters.Add("KTOA", Odbc.OdbcType.Char).Value = GLModule.iBSStr(ue_KTOA)
            cmd.Parameters.Add("KTO", Odbc.OdbcType.Numeric).Value = GLModule.iBSLng(ue_KTO)
            cmd.CommandType = CommandType.Text
            Dim dt As New DataTable
            Dim lAdapter As New Odbc.OdbcDataAdapter
            lAdapter.SelectCommand = cmd
            ' Fill returns the number of rows added. Zero means the account itself is not in
            ' FIPERS, so there is no link to follow.
            If GLModule.iBSInt(lAdapter.Fill(dt)) = 0 Then
                Return False
            End If
            'ACHTUNG: Hier wird der KTOA des gegenüberliegenden Buchungssatzes gebraucht:
            Dim strKtoARechnungsbuchung As String = GLModule.iBSStr(ue_KTOA).Trim.ToUpper()
            ' "D" becomes "K", "DA" becomes "KA", and the reverse. Any other value falls through
            ' and stays as the trimmed, upper-cased input, so " d " maps to "K" while "S" stays
            ' "S".
            Select Case GLModule.iBSStr(ue_KTOA).Trim.ToUpper()
                Case "D"
                    strKtoARechnungsbuchung = "K"
                Case "DA"
                    strKtoARechnungsbuchung = "KA"
                Case "K"
                    strKtoARechnungsbuchung = "D"
                Case "KA"
                    strKtoARechnungsbuchung = "DA"
            End Select
            ' If more than one FIPERS row matches the key, only the first row's link is used.
            Dim drVERBUND As DataRow = dt.Rows(0)
            ' The command is reused, so the first query's three parameters must be removed.
            ' Otherwise six values would be bound to the count query's three markers.
            cmd.Parameters.Clear()
            ' Fill opened and closed the connection on its own, but ExecuteScalar needs an open
            ' connection, so it is opened here. Disposing it in Finally also closes it.
            If (vbd.State <> ConnectionState.Open) Then vbd.Open()
            cmd.Connection = vbd

            cmd.CommandText = "SELECT count(*) FROM FIPERS WHERE FIRMA = ? AND KTOA = ? AND KTO = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = GLModule.iBSInt(drVERBUND("FIRMA_VERBUND"))
            cmd.Parameters.Add("KTOA", OdbcType.Char).Value = strKtoARechnungsbuchung
            cmd.Parameters.Add("KTO", OdbcType.Numeric).Value = GLModule.iBSLng(drVERBUND("KTO_VERBUND"))
            cmd.CommandType = CommandType.Text
            If GLModule.iBSInt(cmd.ExecuteScalar()) = 1 Then 'Also gibt es die Buchungssatzposition auch auf der verbundenen Firma
                ' Example: for account (1, "D", 10000) whose FIPERS row holds FIRMA_VERBUND 2 and
                ' KTO_VERBUND 70000, the result is True with the arguments set to 2, "K" and
                ' 70000, provided FIPERS has exactly one row (2, "K", 70000).
                ue_FIRMA = GLModule.iBSInt(drVERBUND("FIRMA_VERBUND"))
                ue_KTOA = strKtoARechnungsbuchung
                ue_KTO = GLModule.iBSLng(drVERBUND("KTO_VERBUND"))
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Every exception is reported with a Fehlermeldung and ends here as False.
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return False
        Finally
            ' cmd is created at its declaration and so is never Nothing here. vbd is Nothing only
            ' if constructing the connection failed.
            If Not cmd Is Nothing Then cmd.Dispose()


            If Not vbd Is Nothing Then
                vbd.Dispose()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Returns the IDENT_ADRESSE of one FIPERS record, the key GetGLADRES_1ROW expects. The
    ''' ByRef arguments are only read, never changed. Any exception is reported with a
    ''' Fehlermeldung and returns 0.
    ''' </summary>
    Public Function GetFIPERS_IDENT_ADRESSE(ByRef ue_FIRMA As Integer,
                                           ByRef ue_KTOA As String,
                                           ByRef ue_KTO As Long) As Long
        Dim vbd As Odbc.OdbcConnection = Nothing
        Dim cmd As Odbc.OdbcCommand = Nothing

        Try
            vbd = New Odbc.OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            cmd = New Odbc.OdbcCommand
            cmd.Connection = vbd

            ' Unlike Fill, ExecuteScalar does not open the connection itself, so it is opened
            ' explicitly before the query runs.
            vbd.Open()

            cmd = New Odbc.OdbcCommand
            cmd.Connection = vbd

            cmd.CommandText = "SELECT IDENT_ADRESSE " &
                              "FROM FIPERS " &
                              "WHERE FIRMA = ?  " &
                              "  AND KTOA = ?  " &
                              "  AND KTO = ?"
            cmd.CommandType = CommandType.Text

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_FIRMA
            cmd.Parameters.Add("KTOA", OdbcType.VarChar).Value = ue_KTOA
            cmd.Parameters.Add("KTO", OdbcType.Numeric).Value = ue_KTO
            ' ExecuteScalar returns the first column of the first row. When no FIPERS row matches
            ' it returns Nothing, and that is what iBSLng receives.
            Return iBSLng(cmd.ExecuteScalar())

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return 0
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
            If Not vbd Is Nothing Then
                ' Close is called only when the connection is not already closed, for example when
                ' Open succeeded but the query failed.
                If vbd.State <> ConnectionState.Closed Then vbd.Close()
                vbd.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing both when the company has no entries and on error, never an empty table.
    ''' Errors are reported.
    ''' </summary>
    Public Function GetFIEINMAL_FIRECHBU(ByVal ue_FIRMA As Integer) As DataTable
        Dim vcmd As New Odbc.OdbcCommand

        Dim lvbd As OdbcConnection = Nothing
        Try

            lvbd = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            ' The connection is opened before Fill. Fill leaves a connection that it did not open
            ' in the open state, so the connection is closed only by Dispose in Finally.
            If lvbd.State <> 1 Then lvbd.Open()
            vcmd.Connection = lvbd


            vcmd.CommandText = "SELECT * FROM FIEINMAL_FIRECHBU WHERE FIRMA = ? "
            vcmd.Parameters.Add("FIRMA", OdbcType.Int).Value = GLModule.iBSInt(ue_FIRMA)
            vcmd.CommandType = CommandType.Text
            Dim dt As New DataTable
            Dim lAdapter As New Odbc.OdbcDataAdapter
            lAdapter.SelectCommand = vcmd
            ' Callers must test for Nothing before reading Rows, because an empty result and a
            ' reported error look the same.
            If GLModule.iBSInt(lAdapter.Fill(dt)) = 0 Then
                Return Nothing
            End If
            Return dt

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not vcmd Is Nothing Then vcmd.Dispose()
            If Not lvbd Is Nothing Then lvbd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Same contract as GetFIEINMAL_FIRECHBU, narrowed to one ART: Nothing for no rows and for
    ''' errors alike; errors are reported.
    ''' </summary>
    Public Function GetFIEINMAL_FIRECHBU_ART(ByVal ue_FIRMA As Integer, ByVal ue_ART As String) As DataTable
        Dim vcmd As New Odbc.OdbcCommand

        Dim lvbd As OdbcConnection = Nothing
        Try

            lvbd = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            ' As in GetFIEINMAL_FIRECHBU, the connection is opened here and stays open until
            ' Dispose in Finally.
            If lvbd.State <> 1 Then lvbd.Open()
            vcmd.Connection = lvbd

            vcmd.CommandText = "SELECT * FROM FIEINMAL_FIRECHBU " &
                       " WHERE FIRMA = ? " &
                       " AND ART = ? "
            vcmd.Parameters.Add("FIRMA", OdbcType.Int).Value = GLModule.iBSInt(ue_FIRMA)
            vcmd.Parameters.Add("ART", OdbcType.VarChar).Value = GLModule.iBSStr(ue_ART)

            vcmd.CommandType = CommandType.Text

            Dim dt As New DataTable
            Dim lAdapter As New Odbc.OdbcDataAdapter
            lAdapter.SelectCommand = vcmd

            If GLModule.iBSInt(lAdapter.Fill(dt)) = 0 Then
                Return Nothing
            End If

            Return dt

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not vcmd Is Nothing Then vcmd.Dispose()
            If Not lvbd Is Nothing Then lvbd.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Returns the first KEY_FIRECHBU for a company, ART and KEY_FIEINMAL. Zero or negative
    ''' keys and any exception all come back as 0, so 0 means "no usable key"; an exception is
    ''' reported.
    ''' </summary>
    Public Function GetFIEINMAL_FIRECHBU_KEY_FIRECHBU(ByVal ue_FIRMA As Integer, ByVal ue_ART As String, ByVal ue_KEY_FIEINMAL As Long) As Long
        Dim vcmd As New Odbc.OdbcCommand

        Dim lvbd As OdbcConnection = Nothing
        Try

            lvbd = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            If lvbd.State <> 1 Then lvbd.Open()
            vcmd.Connection = lvbd

            ' ORDER BY LFDNR decides which key ExecuteScalar returns when several rows match: the
            ' one with the lowest LFDNR, so LFDNR 1 wins over LFDNR 2. Keys of the other matching
            ' rows are discarded.
            vcmd.CommandText = "SELECT KEY_FIRECHBU FROM FIEINMAL_FIRECHBU " &
                               " WHERE FIRMA = ? " &
                               " AND ART = ? " &
                               " AND KEY_FIEINMAL = ? " &
                               " ORDER BY LFDNR"
            vcmd.Parameters.Add("FIRMA", OdbcType.Numeric).Value = GLModule.iBSInt(ue_FIRMA)
            vcmd.Parameters.Add("ART", OdbcType.VarChar).Value = GLModule.iBSStr(ue_ART)
            vcmd.Parameters.Add("KEY_FIEINMAL", OdbcType.Numeric).Value = GLModule.iBSLng(ue_KEY_FIEINMAL)
            vcmd.CommandType = CommandType.Text

            ' When no row matches, ExecuteScalar returns Nothing, and that goes through iBSLng
            ' before the sign test.
            Dim lKEY_FIRECHBU As Long = GLModule.iBSLng(vcmd.ExecuteScalar())
            If lKEY_FIRECHBU > 0 Then
                Return lKEY_FIRECHBU
            Else
                Return 0
            End If

        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return 0
        Finally
            If Not vcmd Is Nothing Then vcmd.Dispose()
            If Not lvbd Is Nothing Then lvbd.Dispose()
        End Try

    End Function


    ''' <summary>
    ''' Reads one FISACH account by company and KTO under the exactly-one-row rule. The two Add
    ''' calls fill the FIRMA and KTO markers in that order.
    ''' </summary>
    Public Function GetFISACH_1ROW(ByVal ue_FIRMA As Integer, _
                                ByVal ue_KTO As Long) As DataRow
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT * " & _
                                   "FROM FISACH " & _
                                   "WHERE FIRMA = ? " & _
                                   "  AND KTO = ?"

            Kommando.Parameters.Clear()
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Char).Value = ue_FIRMA
            Kommando.Parameters.Add("KST", Odbc.OdbcType.Numeric).Value = ue_KTO
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            If Not Tabelle Is Nothing AndAlso Tabelle.Rows.Count = 1 Then
                Return Tabelle.Rows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Reads one GLADRES address by IDENT, the key that GetFIPERS_IDENT_ADRESSE returns. Callers
    ''' chaining the two should treat a returned 0 as no address before calling this function.
    ''' </summary>
    Public Function GetGLADRES_1ROW(ByVal ue_IDENT As Long) As DataRow
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            Kommando.CommandType = CommandType.Text
            Kommando.Parameters.Add("IDENT", Odbc.OdbcType.Numeric).Value = ue_IDENT
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            If Tabelle.Rows.Count = 1 Then
                Return Tabelle.Rows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Reads one GLADAP row by IDENT and LFDNR and adds GLADRES_NAME1, the right-trimmed NAME1 of
    ''' the address with the same IDENT. Without a matching GLADRES row the LEFT JOIN leaves that
    ''' column DBNull.
    ''' </summary>
    Public Function GetGLADAP_1ROW(ByVal ue_IDENT As Long, _
                                   ByVal ue_LFDNR As Integer) As DataRow
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung

            Kommando.CommandText = "SELECT GLADAP.*, " & _
                                        "RTRIM(GLADRES.NAME1) AS GLADRES_NAME1 " & _
                                   "FROM GLADAP " & _
                                        "LEFT JOIN GLADRES ON GLADRES.IDENT = GLADAP.IDENT " & _
                                   "WHERE  GLADAP.IDENT = ? " & _
                                   "  AND  GLADAP.LFDNR = ?"
            Kommando.CommandType = CommandType.Text
            Kommando.Parameters.Add("IDENT", Odbc.OdbcType.Numeric).Value = ue_IDENT
            Kommando.Parameters.Add("LFDNR", Odbc.OdbcType.Int).Value = ue_LFDNR
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            If Tabelle.Rows.Count = 1 Then
                Return Tabelle.Rows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Returns all GLBANKVERB rows for one IDENT, possibly none. The string argument is bound as
    ''' Numeric; if that conversion fails, the error is handled in the Catch like any other.
    ''' </summary>
    Public Function GetGLBANKVERB(ByVal ue_IDENT As String) As DataTable
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT * FROM GLBANKVERB WHERE IDENT = ?"
            Kommando.CommandType = CommandType.Text
            Kommando.Parameters.Add("IDENT", Odbc.OdbcType.Numeric).Value = ue_IDENT
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            Return Tabelle
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Reads one GLBELA row by BELA. The SQL fixes FIRMA to the literal 0 and binds only BELA, so
    ''' ue_FIRMA does not affect which row is found.
    ''' </summary>
    Public Function GetGLBELA_1ROW(ByVal ue_FIRMA As Integer, _
                                   ByVal ue_BELA As Integer) As DataRow
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung

            Kommando.CommandText = "SELECT * " & _
                                   "FROM GLBELA " & _
                                   "WHERE FIRMA = 0 " & _
                                   "  AND BELA = ?"

            Kommando.Parameters.Add("BELA", Odbc.OdbcType.Int).Value = ue_BELA
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            If Not Tabelle Is Nothing AndAlso Tabelle.Rows.Count = 1 Then
                Return Tabelle.Rows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Reads the single GLEINSTELL row for company, IDENT, PROGRAMM and user; the four values bind
    ''' to the markers in that order. A missing setting comes back as Nothing. A new row can then be
    ''' built on the table from GET_GLEINSTELL_TabellenSchema and saved through
    ''' UPDATE_GLEINSTELL_1ROW.
    ''' </summary>
    Public Function GetGLEINSTELL_1ROW(ByVal ue_FIRMA As Integer, _
                                        ByVal ue_IDENT As String, _
                                        ByVal ue_PROGRAMM As String, _
                                        ByVal ue_BENUTZER As String) As DataRow
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT * FROM GLEINSTELL " & _
                                   "WHERE FIRMA = ? " & _
                                   "  AND IDENT = ? " & _
                                   "  AND PROGRAMM = ? " & _
                                   "  AND BENUTZER = ?"
            Kommando.Parameters.Clear()
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Char).Value = ue_FIRMA
            Kommando.Parameters.Add("IDENT", Odbc.OdbcType.VarChar).Value = ue_IDENT
            Kommando.Parameters.Add("PROGRAMM", Odbc.OdbcType.VarChar).Value = ue_PROGRAMM
            Kommando.Parameters.Add("BENUTZER", Odbc.OdbcType.VarChar).Value = ue_BENUTZER
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            If Not Tabelle Is Nothing AndAlso Tabelle.Rows.Count = 1 Then
                Return Tabelle.Rows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Loads GLEINSTELL with the filter FIRMA = -1 to obtain the table's column layout. Where no
    ''' row has that company number, the result has all columns and no rows. Unlike most functions
    ''' here, an exception is not reported; it only returns Nothing.
    ''' </summary>
    Public Function GET_GLEINSTELL_TabellenSchema() As DataTable
        ' The connection is created outside Try, so a failure while constructing it propagates to
        ' the caller instead of being caught.
        Dim Verbindung As New Odbc.OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT * FROM GLEINSTELL WHERE FIRMA = -1"
            Kommando.CommandType = CommandType.Text
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            Return Tabelle
        Catch ex As Exception
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then
                ' Fill closes a connection it opened itself, so State is normally Closed by now.
                ' The check keeps Close from running on an already closed connection.
                If Verbindung.State = ConnectionState.Open Then Verbindung.Close()
                Verbindung.Dispose()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Writes the row's table back to GLEINSTELL: an Added row gets a generated INSERT, a Modified
    ''' row a generated UPDATE. Any other row state returns True without touching the database.
    ''' Errors return False and are not reported.
    ''' </summary>
    Public Function UPDATE_GLEINSTELL_1ROW(ByVal ue_drGLEINSTELL As DataRow) As Boolean
        Dim Verbindung As New Odbc.OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Try
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            ' OdbcCommandBuilder derives the INSERT and UPDATE from the columns and key
            ' information of this SELECT. The generated UPDATE therefore needs GLEINSTELL to
            ' expose a primary key; otherwise GetUpdateCommand throws and the result is False.
            Kommando.CommandText = "SELECT * FROM GLEINSTELL WHERE FIRMA = -1"
            Kommando.CommandType = CommandType.Text
            Adapter = New OdbcDataAdapter(Kommando)
            Dim cmdbd As New OdbcCommandBuilder(Adapter)
            If ue_drGLEINSTELL.RowState = DataRowState.Added Then
                ' Passing True makes the builder name the generated parameters after the columns.
                Adapter.InsertCommand = cmdbd.GetInsertCommand(True)
            ElseIf ue_drGLEINSTELL.RowState = DataRowState.Modified Then
                Adapter.UpdateCommand = cmdbd.GetUpdateCommand(True)
            Else
                Return True
            End If
            ' Update processes every changed row of the whole table, not only ue_drGLEINSTELL, and
            ' only the command for this row's state has been set. Another pending row in a
            ' different state therefore makes Update throw, which returns False. After a
            ' successful Update the adapter accepts the changes, so the rows become Unchanged and
            ' a repeated call writes nothing.
            Adapter.Update(ue_drGLEINSTELL.Table)
            Return True
        Catch ex As Exception
            Return False
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then
                If Verbindung.State = ConnectionState.Open Then Verbindung.Close()
                Verbindung.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Loads every GLFIRMA row. An empty table means no companies; Nothing means an error that was
    ''' reported.
    ''' </summary>
    Public Function GetGLFIRMA() As DataTable
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT * FROM GLFIRMA"
            Kommando.CommandType = CommandType.Text
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            Return Tabelle
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Reads one GLFIRMA record by company number under the exactly-one-row rule.
    ''' </summary>
    Public Function GetGLFIRMA_1ROW(ByVal ue_FIRMA As Integer) As DataRow
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
            Kommando.CommandType = CommandType.Text
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            If Tabelle.Rows.Count = 1 Then
                Return Tabelle.Rows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Returns all GLFW_CODE rows for one company, possibly none; Nothing only on a reported error.
    ''' </summary>
    Public Function GetGLFW_CODE(ByVal ue_FIRMA As Integer) As DataTable
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT * FROM GLFW_CODE WHERE FIRMA = ?"
            Kommando.CommandType = CommandType.Text
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            Return Tabelle
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Reads one GLFW_CODE row by company and FW_CODE, binding both as Int in that order.
    ''' </summary>
    Public Function GetGLFW_CODE_1ROW(ByVal ue_FIRMA As Integer, _
                                         ByVal ue_FW_CODE As Integer) As DataRow
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung

            Kommando.CommandText = "SELECT * " & _
                                 "FROM GLFW_CODE " & _
                                 "WHERE FIRMA = ? " & _
                                 "  AND FW_CODE = ?"

            Kommando.CommandType = CommandType.Text
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA
            Kommando.Parameters.Add("FW_CODE", Odbc.OdbcType.Int).Value = ue_FW_CODE
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            If Tabelle.Rows.Count = 1 Then
                Return Tabelle.Rows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Returns every GLPARAM row for a company and IDENT, across all SO_NR values. GetGLPARAM_1ROW
    ''' narrows the same query to a single SO_NR.
    ''' </summary>
    Public Function GetGLPARAM(ByVal ue_FIRMA As Integer, _
                                 ByVal ue_IDENT As String) As DataTable
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = ? " & _
                                   "  AND IDENT = ?"
            Kommando.CommandType = CommandType.Text
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA
            Kommando.Parameters.Add("IDENT", Odbc.OdbcType.Char).Value = ue_IDENT
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            Return Tabelle
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Reads one GLPARAM row by company, IDENT and SO_NR. Several rows for the same three values
    ''' give Nothing, the same result as none.
    ''' </summary>
    Public Function GetGLPARAM_1ROW(ByVal ue_FIRMA As Integer, _
                         ByVal ue_IDENT As String, _
                         ByVal ue_SO_NR As String) As DataRow
        Dim Verbindung As OdbcConnection = Nothing
        Dim Kommando As OdbcCommand = Nothing
        Dim Adapter As OdbcDataAdapter = Nothing
        Dim Tabelle As New DataTable
        Try
            Verbindung = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            Kommando = New OdbcCommand
            Kommando.Connection = Verbindung
            Kommando.CommandText = "SELECT * FROM GLPARAM " & _
                                   "WHERE FIRMA = ? " & _
                                   "  AND IDENT = ? " & _
                                   "  AND SO_NR = ?"
            Kommando.CommandType = CommandType.Text
            Kommando.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ue_FIRMA
            Kommando.Parameters.Add("IDENT", Odbc.OdbcType.Char).Value = ue_IDENT
            Kommando.Parameters.Add("SO_NR", Odbc.OdbcType.Char).Value = ue_SO_NR
            Adapter = New OdbcDataAdapter(Kommando)
            Adapter.Fill(Tabelle)
            If Tabelle.Rows.Count = 1 Then
                Return Tabelle.Rows(0)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Dim nErr As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Return Nothing
        Finally
            If Not Adapter Is Nothing Then Adapter.Dispose()
            If Not Kommando Is Nothing Then Kommando.Dispose()
            If Not Verbindung Is Nothing Then Verbindung.Dispose()
        End Try
    End Function

#End Region

End Module
