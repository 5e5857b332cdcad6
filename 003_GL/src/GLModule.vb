' Gathers shared helpers around the global settings in GLDLLVar and the central database reached
' over ODBC through GLDLLVar.cnnStrgDBIBS, whose SQL dialect is chosen by GLDLLVar.DBIBS_DBTYP.
' Lese_LOGIN_XML and the password checks fill the connection settings. CreateTables then loads the
' customer codes that the process-license check, the SDS connection and the archive-system
' detection compare against, so it has to run before them. Most settings come from GLEINSTELL and
' GLPARAM rows whose DATEN text holds key=value pairs, read through LX_Wert or GetItemID. License
' numbers are recomputed from character codes and compared with stored ones. Many methods ask
' ZeitMarke for the server clock; most catch every exception, pass it to Fehlermeldung with a
' stack trace and return False, 0 or an empty string.
#Region " Imports "

Imports System.Web

Imports System.Data.Odbc

Imports System.Data.OleDb
Imports System.DirectoryServices.AccountManagement
Imports iBSControls = CYLARIA.ENTW.iBS

#End Region 'Imports

Public Module GLModule

#Region " Ged-Verfahren "

  ''' <summary>
  ''' Callback signature through which a host fills four ByRef outputs for the number passed as
  ''' ue_Firma; the instance is kept in myHole_FIGRP once MenuHole_FIGRP has registered it.
  ''' </summary>
  Public Delegate Sub Hole_FIGRP(ByVal ue_Firma As Integer, ByRef ue_FIGRP_SL_UST As String, ByRef ue_FIGRP_SL_UST_FIRMA As Integer, ByRef ue_FIGRP_ZB As String, ByRef ue_FIGRP_ZB_FIRMA As Integer)
  ''' <summary>
  ''' These delegate types let a host register callbacks for ending and starting a program, testing
  ''' a program name and calling a function by name; the module only stores them.
  ''' </summary>
  Public Delegate Sub PGMEnde(ByVal ue_Programm As String)
  Public Delegate Sub PGMStart(ByVal ue_Liste As ArrayList)
  Public Delegate Function PGMinAssembly(ByVal ue_Programm As String) As Boolean
  Public Delegate Sub RufeFunktion(ByVal ue_Funktion As String)

  ''' <summary>
  ''' Registered callbacks, Nothing until the matching Menu setter has run; invoking one that is
  ''' still Nothing throws, so users of these Friend fields must test for Nothing first.
  ''' </summary>
  Friend myPGMEnde As PGMEnde = Nothing
  Friend myPGMStart As PGMStart = Nothing
  Friend myPGMinAssembly As PGMinAssembly = Nothing
  Friend myRufeFunktion As RufeFunktion = Nothing
  Friend myHole_FIGRP As Hole_FIGRP = Nothing

#End Region 'Ged-Verfahren

#Region " Lizenzierung "

  ''' <summary>
  ''' Validates the process license stored in GLEINSTELL under FIRMA 0, IDENT VERFLIZ, PROGRAMM =
  ''' VERFAHREN and BENUTZER *, and leaves the result in GLDLLVar. LizenzAnzahl keeps the stored
  ''' count only when the stored LIZNR equals VerfLizBerechnen over VERFLIZKuerzel, VERFAHREN, count
  ''' and expiry. On a mismatch, a missing row or any error it becomes 0. LizenzGueltigBis is filled
  ''' but is not compared with today here. VERFLIZKuerzel must already be loaded, which CreateTables
  ''' does.
  ''' </summary>
  Public Function VERFLIZcheck() As Boolean

    Dim cnnDBIBS As OdbcConnection = Nothing
    Dim cmdDBIBS As OdbcCommand = Nothing
    Dim DBIBS_Ergebnis As Object = Nothing

    Dim LIZNR As String = ""

    Try

      'Connection
      Const NC1 As String = "SELECT DATEN FROM GLEINSTELL WHERE FIRMA = 0 " & _
                            "  AND IDENT = 'VERFLIZ' " & _
                            "  AND PROGRAMM = ? " & _
                            "  AND BENUTZER = '*'"

      ' This method opens its own connection, and the Finally block closes it whether or not the
      ' query succeeds.
      cnnDBIBS = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
      cnnDBIBS.Open()

      'GLEINSTELL ermitteln
      cmdDBIBS = New OdbcCommand()
      cmdDBIBS.Connection = cnnDBIBS
      cmdDBIBS.CommandText = NC1
      cmdDBIBS.CommandType = CommandType.Text
      ' ODBC binds the single ? placeholder by position, so the parameter name is only a label.
      cmdDBIBS.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = GLDLLVar.VERFAHREN

      ' ExecuteScalar gives Nothing when no row exists; iBSStr turns that into an empty string, so
      ' every LX_Wert call below falls back to its default.
      DBIBS_Ergebnis = cmdDBIBS.ExecuteScalar

      'LIZENZ-Kontrolle durchführen
      '----------------------------
      Dim ue_InhaltGLEINSTELL As String = iBSStr(DBIBS_Ergebnis)

      ' A missing ANZAHL gives 0, a missing GUELTIG_BIS gives 01.01.1900 and a missing LIZNR an
      ' empty string. An unparsable count becomes 0 through iBSInt, and an unparsable date becomes
      ' Date.MinValue through iBSDate.
      GLDLLVar.LizenzAnzahl = iBSInt(LX_Wert(ue_InhaltGLEINSTELL, "ANZAHL", "0"))
      GLDLLVar.LizenzGueltigBis = iBSDate(LX_Wert(ue_InhaltGLEINSTELL, "GUELTIG_BIS", "01.01.1900"))
      LIZNR = iBSStr(LX_Wert(ue_InhaltGLEINSTELL, "LIZNR", ""))

      'LIZENZ überprüfen
      If VerfLizBerechnen(GLDLLVar.VERFLIZKuerzel, GLDLLVar.VERFAHREN, GLDLLVar.LizenzAnzahl, GLDLLVar.LizenzGueltigBis) <> LIZNR Then
        GLDLLVar.LizenzAnzahl = 0
      End If

    Catch ex As Exception
      ' Any failure, including an unreachable database, is treated like an invalid license.
      GLDLLVar.LizenzAnzahl = 0

    Finally
      If Not (cmdDBIBS Is Nothing) Then
        cmdDBIBS.Dispose()
      End If

      If Not (cnnDBIBS Is Nothing) Then
        If Not (cnnDBIBS.State = ConnectionState.Closed) Then
          cnnDBIBS.Close()
        End If
        cnnDBIBS.Dispose()
      End If

    End Try

  End Function

  ''' <summary>
  ''' Imports process licenses from the encrypted file Import\Lizenz\Verfliz.dat below
  ''' Verfahren_HOME into GLEINSTELL. After decryption, each LF-separated line is split at ¿. Only
  ''' lines with exactly five fields whose first field equals GLDLLVar.VERFLIZKuerzel are used. The
  ''' second field names the process, and the last three become ANZAHL, GUELTIG_BIS and LIZNR in the
  ''' DATEN text that VERFLIZcheck parses. Existing rows are updated and missing ones created. When
  ''' every row was written, the file is renamed so it is not imported twice; a failed write leaves
  ''' it in place for the next run.
  ''' </summary>
  Public Function VERFLIZeinlesen() As Boolean

    '<-------------------------------------------------------->
    '< Einlesen der Verfahrens-LIZENZen                       >
    '<-------------------------------------------------------->

    Dim ueDT As DataTable = Nothing
    Dim ueDR As DataRow = Nothing
    ' The decryptor keeps its result in DecryptedString, which is read right after Entschluesseln.
    Dim oCrypt As New iBSCrypt()

    Dim verflizidat As String = ""
    Dim aumList() As String = Nothing

    Dim iAnzVerf As Integer = 0

    Dim gleinstell_daten As String = ""

    Dim Datei_OK As Boolean = True

    Try

      ' Without the file there is nothing to import, and the method returns without touching the
      ' database.
      If My.Computer.FileSystem.FileExists("" & GLDLLVar.Verfahren_HOME & "\Import\Lizenz\" & "Verfliz.dat") Then

        verflizidat = My.Computer.FileSystem.ReadAllText(GLDLLVar.Verfahren_HOME & "\Import\Lizenz\" & "Verfliz.dat", System.Text.Encoding.Default)

        'Entschlüsseln
        oCrypt.Entschluesseln(True, verflizidat, "VERFLIZ")

        ' From here on, only the decrypted text is processed; the file content itself is not
        ' changed.
        verflizidat = oCrypt.DecryptedString

        'In Zeilen zerlegen
        aumList = verflizidat.Split(CChar(vbLf))

        'Zeilenweise
        For ueLp As Integer = 0 To aumList.Length - 1

          'In Spalten zerlegen
          Dim strArr As String() = aumList(ueLp).Split(CChar("¿"))

          'KUNDENKUERZEL bestimmen
          '-----------------------
          If strArr.Length = 5 AndAlso strArr(0) = GLDLLVar.VERFLIZKuerzel Then

            'Jetzt sind wir in der richtigen Zeile.

            iAnzVerf += 1
            'Suchen, ob das VERFLIZ-VERFAHREN schon existiert
            ueDR = DBZugriff.GetGLEINSTELL_1ROW(0, "VERFLIZ", strArr(1), "*")

            ' The row is requested by FIRMA 0, IDENT VERFLIZ, PROGRAMM = process from the file and
            ' BENUTZER *; a row that is found is updated in place below.
            If Not ueDR Is Nothing Then
              'Diese Zeile gibts schon.
            Else
              'Diese Zeile muss noch angelegt werden.
              'Dafür brauche ich eine Tabelle.
              If ueDT Is Nothing Then
                ' The empty schema table is fetched once and reused, so new rows from several file
                ' lines share one DataTable.
                ueDT = DBZugriff.GET_GLEINSTELL_TabellenSchema()
              End If
              ' The key columns match the lookup above, so a later import finds this row and
              ' updates it instead of adding a second one.
              ueDR = ueDT.NewRow
              ueDR("FIRMA") = 0
              ueDR("IDENT") = "VERFLIZ"
              ueDR("PROGRAMM") = strArr(1)
              ueDR("BENUTZER") = "*"
              ueDT.Rows.Add(ueDR)
            End If

            '... und jetzt updaten
            gleinstell_daten = "ANZAHL=" & strArr(2) & "¿"
            ' Example: for a line K¿GL¿10¿D¿N the DATEN value becomes
            ' ANZAHL=10¿GUELTIG_BIS=D¿LIZNR=N, the layout that LX_Wert splits in VERFLIZcheck.
            gleinstell_daten += "GUELTIG_BIS=" & strArr(3) & "¿"
            gleinstell_daten += "LIZNR=" & strArr(4)
            ueDR("DATEN") = gleinstell_daten
            ' Each row is written on its own. A failure is reported for that process and only
            ' clears Datei_OK, so the remaining lines are still imported.
            If Not DBZugriff.UPDATE_GLEINSTELL_1ROW(ueDR) Then
              MessageBox.Show("Lizenz für das Verfahren " & strArr(1) & " kann nicht geschrieben werden.",
                              "VERFLIZeinlesen",
                              MessageBoxButtons.OK,
                              MessageBoxIcon.Information)
              Datei_OK = False
            End If

          End If
        Next

        If Datei_OK Then
          ' RenameFile takes only the new name, so the file stays in the same folder, named
          ' Verfliz.dat_ followed by the server time from ZeitMarke as year, month, day, hour,
          ' minute and second.
          My.Computer.FileSystem.RenameFile("" & GLDLLVar.Verfahren_HOME & "\Import\Lizenz\" & "Verfliz.dat",
                                            "Verfliz.dat_" & ZeitMarke.ToString("yyyy_MM_dd_HH_mm_ss"))
        End If

      Else

        '-Lizenz-Datei existiert nicht

      End If

    Catch ex As Exception
      ' An error ends the import without renaming the file, so the same file is read again next
      ' time.
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
    End Try

  End Function

#End Region 'Lizenzierung

#Region " Angemeldete Benutzer "

  ''' <summary>
  ''' Counts logged-in users of a process from ADANMELD. Only rows for ue_VERFAHREN are counted:
  ''' begun on today's server date, not ended, and active within the last 15 minutes. Sessions are
  ''' grouped by upper-cased BENUTZER and LOGINNAME, and one group counts once for up to three
  ''' sessions; a fourth session of the same pair opens a new group. The caller's own user, if
  ''' given, is seeded as a group holding one session. Example without seed: pair A/PC1 with four
  ''' sessions and B/PC2 with one gives 3. Returns 0 on error.
  ''' </summary>
  Public Function AnzahlAngemeldeteBenutzer(ByVal ue_VERFAHREN As String,
                                            ByVal ue_BENUTZER As String,
                                            ByVal ue_LoginName As String,
                                            Optional ByVal ue_cnnDBIBS As OdbcConnection = Nothing) As Integer

    Dim cnnDBIBS As OdbcConnection = Nothing
    Dim cmdDBIBS As OdbcCommand = Nothing
    Dim drDBIBS As OdbcDataReader = Nothing
    Dim dtBenutzer As New DataTable
    Dim lokZeitMarke As Date = ZeitMarke()

    Try

      dtBenutzer.Columns.Add("BENUTZER", GetType(String))
      dtBenutzer.Columns.Add("LOGINNAME", GetType(String))
      dtBenutzer.Columns.Add("ANZAHL", GetType(Integer))

      If ue_BENUTZER <> "" Then
        ' The seeded row means the caller counts even without an ADANMELD row, and the caller's
        ' own session increments that row instead of adding another.
        dtBenutzer.Rows.Add(New Object() {ue_BENUTZER.ToUpper, ue_LoginName.ToUpper, 1})
      End If

      cmdDBIBS = New OdbcCommand()
      ' A connection passed in by the caller is used as is and left open; only a connection opened
      ' here is closed in Finally.
      If ue_cnnDBIBS Is Nothing Then
        cnnDBIBS = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
        cnnDBIBS.Open()
        cmdDBIBS.Connection = cnnDBIBS
      Else
        cmdDBIBS.Connection = ue_cnnDBIBS
      End If

      cmdDBIBS.CommandText = "SELECT * FROM ADANMELD WHERE VERFAHREN = ?" & _
                             "   AND BEG_DATUM = ?" & _
                             "   AND END_DATUM IS NULL" & _
                             "   AND AKTIV_DATUM_ZEIT >= ?"
      cmdDBIBS.CommandType = CommandType.Text
      cmdDBIBS.Parameters.Add("VERFAHREN", OdbcType.VarChar).Value = ue_VERFAHREN
      cmdDBIBS.Parameters.Add("BEG_DATUM", OdbcType.DateTime).Value = ZeitMarke.Date
      ' Each ZeitMarke call is a separate server query; the cutoff is server time minus 15
      ' minutes, and BEG_DATUM is compared with the server date only.
      cmdDBIBS.Parameters.Add("AKTIV_DATUM_ZEIT", OdbcType.DateTime).Value = DateAdd(DateInterval.Minute, -15, ZeitMarke())

      drDBIBS = cmdDBIBS.ExecuteReader

      While drDBIBS.Read()
        ' Single quotes are doubled so a name containing ' keeps the RowFilter expression valid;
        ' the ANZAHL < 3 term stops matching a group once it holds three sessions.
        dtBenutzer.DefaultView.RowFilter = "BENUTZER='" & iBSStr(drDBIBS("BENUTZER")).ToUpper.Replace("'", "''") & _
                                           "' AND LOGINNAME='" & iBSStr(drDBIBS("LOGINNAME")).ToUpper.Replace("'", "''") & _
                                           "' AND ANZAHL < 3"
        If dtBenutzer.DefaultView.Count = 0 Then
          dtBenutzer.Rows.Add(New Object() {iBSStr(drDBIBS("BENUTZER")).ToUpper, iBSStr(drDBIBS("LOGINNAME")).ToUpper, 1})
        Else
          ' DefaultView(0) is the first matching group row, and the change through the view lands
          ' directly in the table.
          dtBenutzer.DefaultView(0)("ANZAHL") = iBSInt(dtBenutzer.DefaultView(0)("ANZAHL")) + 1
        End If
      End While

      ' The result is the number of group rows, not the number of sessions.
      Return dtBenutzer.Rows.Count

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return 0

    Finally
      dtBenutzer.Dispose()
      If Not drDBIBS Is Nothing Then
        If Not drDBIBS.IsClosed Then drDBIBS.Close()
        drDBIBS = Nothing
      End If
      If Not cmdDBIBS Is Nothing Then cmdDBIBS.Dispose()
      If Not cnnDBIBS Is Nothing Then
        If Not cnnDBIBS.State = 0 Then cnnDBIBS.Close()
        cnnDBIBS.Dispose()
      End If

    End Try

  End Function

#End Region 'Angemeldete Benutzer

#Region " Datenbank-Optimierung "

  Public Sub Oracle12c_optimizer_parameter_setzen(ByVal Funktion As String,
                                                  ByRef ue_cnn As OdbcConnection,
                                                  ByRef OPTIMIZER_FEATURES_ENABLE As String)

    Try

      Select Case Funktion

        Case "SETZEN"
          If GLDLLVar.DBIBS_DBTYP.ToUpper = "ORACLE" Then
            Dim cmdDBIBS As OdbcCommand = Nothing
            Try
              cmdDBIBS = New OdbcCommand()
              cmdDBIBS.Connection = ue_cnn
              cmdDBIBS.CommandText = "SELECT VALUE FROM V$PARAMETER WHERE NAME = 'optimizer_features_enable'"
              cmdDBIBS.CommandType = CommandType.Text
              OPTIMIZER_FEATURES_ENABLE = iBSStr(cmdDBIBS.ExecuteScalar)
              ' A value of two characters or fewer is kept as read and is neither switched nor
              ' cleared.
              If OPTIMIZER_FEATURES_ENABLE.Length > 2 Then
                If OPTIMIZER_FEATURES_ENABLE.Substring(0, 2) = "12" Then
                  cmdDBIBS.CommandText = "ALTER SESSION SET OPTIMIZER_FEATURES_ENABLE = '11.2.0.3'"
                  cmdDBIBS.CommandType = CommandType.Text
                  cmdDBIBS.ExecuteScalar()
                Else
                  OPTIMIZER_FEATURES_ENABLE = ""
                End If
              End If
            Catch ex As Exception
              Dim ST As New Diagnostics.StackTrace()
              Dim neuException As Exception = ex
              Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
            Finally
              cmdDBIBS.Dispose()
            End Try
          End If

        Case "ZURUECKSETZEN"
          If GLDLLVar.DBIBS_DBTYP.ToUpper = "ORACLE" AndAlso OPTIMIZER_FEATURES_ENABLE <> "" Then
            Dim cmdDBIBS As OdbcCommand = Nothing
            Try
              cmdDBIBS = New OdbcCommand()
              cmdDBIBS.Connection = ue_cnn
              ' The saved value goes into the statement text with single quotes doubled, so it
              ' stays one string literal.
              cmdDBIBS.CommandText = "ALTER SESSION SET OPTIMIZER_FEATURES_ENABLE = '" & OPTIMIZER_FEATURES_ENABLE.Replace("'", "''") & "'"
              cmdDBIBS.CommandType = CommandType.Text
              cmdDBIBS.ExecuteScalar()
            Catch ex As Exception
              Dim ST As New Diagnostics.StackTrace()
              Dim neuException As Exception = ex
              Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
            Finally
              cmdDBIBS.Dispose()
            End Try
          End If

        Case "ANZEIGEN"
          If GLDLLVar.DBIBS_DBTYP.ToUpper = "ORACLE" Then
            Dim cmdDBIBS As OdbcCommand = Nothing
            Try
              cmdDBIBS = New OdbcCommand()
              cmdDBIBS.Connection = ue_cnn
              cmdDBIBS.CommandText = "SELECT VALUE FROM V$PARAMETER WHERE NAME = 'optimizer_features_enable'"
              cmdDBIBS.CommandType = CommandType.Text
              MessageBox.Show("Parameter optimizer_features_enable = " & iBSStr(cmdDBIBS.ExecuteScalar) & "!",
                              "Achtung !",
                              MessageBoxButtons.OK,
                              MessageBoxIcon.Information)
            Catch ex As Exception
              Dim ST As New Diagnostics.StackTrace()
              Dim neuException As Exception = ex
              Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
            Finally
              cmdDBIBS.Dispose()
            End Try
          End If

      End Select

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)

    End Try

  End Sub

  ''' <summary>
  ''' For MSS returns a table hint, for example IX_A gives ' WITH (INDEX(IX_A)) ', which belongs
  ''' directly after the table name in a FROM clause. Other types get an empty string, so the SQL
  ''' stays unchanged. ue_TabellenName is not used.
  ''' </summary>
  Public Function MSSIndexHint(ByVal ue_TabellenName As String, ByVal ue_IndexName As String) As String

    Try

      If GLDLLVar.DBIBS_DBTYP = "MSS" Then
        Return " WITH (INDEX(" & ue_IndexName & ")) "
      End If

      Return ""

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return ""

    End Try

  End Function

  Public Function ORAIndexHint(ByVal ue_TabellenName As String, ByVal ue_IndexName As String) As String

    Try

      If GLDLLVar.DBIBS_DBTYP = "ORACLE" Then
        Return " /*+ index(" & ue_TabellenName & " " & ue_IndexName & ") */ "
      End If

      Return ""

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return ""

    End Try

  End Function

#End Region 'Datenbank-Optimierung

#Region " ADS- und SSO-Anmeldung "

  ''' <summary>
  ''' Checks user name and password against the domain of the current Windows session, but only when
  ''' the SYSTEM/ADS-ANMELDUNG license is valid. That license check may show the limited-license
  ''' message. Any failure, including an unreachable domain, returns False without a report.
  ''' </summary>
  Public Function CheckADSAnmeldung(ByVal ue_Benutzer As String, ByVal ue_Passwort As String) As Boolean

    Dim lokContext As PrincipalContext = Nothing

    Try

      If Not LizenzOK("SYSTEM", "ADS-ANMELDUNG", True) Then
        Return False
      End If

      ' Environment.UserDomainName is the domain of the logged-on Windows user, so the credentials
      ' are checked there and not in a configured domain.
      lokContext = New PrincipalContext(ContextType.Domain, Environment.UserDomainName)
      If lokContext.ValidateCredentials(ue_Benutzer, ue_Passwort, ContextOptions.ServerBind) Then
        Return True
      End If

      Return False

    Catch ex As Exception
      Return False

    Finally
      If Not lokContext Is Nothing Then lokContext.Dispose()

    End Try

  End Function

  ''' <summary>
  ''' Unless GLDLLVar.OhneSSO is set or the SYSTEM/SSO-ANMELDUNG license fails, this finds the
  ''' ADUSER row mapped to the Windows user name. It returns that row's BENUTZER and decoded
  ''' PASSWORT through the ByRef arguments. The arguments are only overwritten on success; when
  ''' False is returned they keep the caller's values.
  ''' </summary>
  Public Function CheckSSOAnmeldung(ByRef ue_Benutzer As String, ByRef ue_Passwort As String) As Boolean

    Try

      If GLDLLVar.OhneSSO OrElse Not LizenzOK("SYSTEM", "SSO-ANMELDUNG", True) Then
        Return False
      End If

      Dim drADUSER As DataRow = DBZugriff.GetADUSER_1ROW_ueber_SYSTEM_BENUTZER(Environment.UserName)
      If drADUSER Is Nothing Then
        Return False
      End If

      Dim cryPWD As New telleRioPassWort
      ' Trailing blanks are cut from the stored value before CodeKlar decodes it, and from
      ' BENUTZER below.
      Dim lokPasswort As String = cryPWD.CodeKlar(iBSStr(drADUSER("PASSWORT")).TrimEnd)

      ue_Benutzer = iBSStr(drADUSER("BENUTZER")).TrimEnd
      ue_Passwort = lokPasswort

      Return True

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return False

    End Try

  End Function

#End Region 'ADS- und SSO-Anmeldung

#Region " Druckdateien "

  ''' <summary>
  ''' Computes the NurBenutzer flag for print files. For process BB with ue_BB_NurBAUF set, the
  ''' answer is True without any query. Otherwise the global GLPARAM DRUCK/VOREIN setting
  ''' ANZ_NUR_BENUTZER=T sets the default. The user's ADFAUSER row for VERFAHREN, Benutzer and Firma
  ''' overrides it: USERLEVEL S gives False, X gives True, and any other value keeps the default.
  ''' Any error returns True.
  ''' </summary>
  Public Function CheckDruDatNurBenutzer(Optional ByVal ue_BB_NurBAUF As Boolean = False) As Boolean

    Dim NurBenutzer As Boolean = False
    Dim cnnDBIBS As OdbcConnection = Nothing
    Dim cmdDBIBS As New OdbcCommand()
    Dim drDBIBS As OdbcDataReader = Nothing

    If GLDLLVar.VERFAHREN = "BB" AndAlso ue_BB_NurBAUF Then
      Return True
    Else

      Try

        Dim DBIBS_DataRow As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "DRUCK", "VOREIN")
        ' A missing parameter row or any other value than T leaves the default at False.
        If DBIBS_DataRow IsNot Nothing AndAlso UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ANZ_NUR_BENUTZER") = "T" Then
          NurBenutzer = True
        End If

        cnnDBIBS = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
        cmdDBIBS.Connection = cnnDBIBS
        cmdDBIBS.Connection.Open()

        cmdDBIBS.CommandText = "SELECT * FROM ADFAUSER WHERE VERFAHREN = ?" & _
                               "   AND BENUTZER = ?" & _
                               "   AND FIRMA = ?"
        cmdDBIBS.CommandType = CommandType.Text
        cmdDBIBS.Parameters.Clear()
        cmdDBIBS.Parameters.Add("VERFAHREN", OdbcType.Char).Value = GLDLLVar.VERFAHREN
        cmdDBIBS.Parameters.Add("BENUTZER", OdbcType.Char).Value = GLDLLVar.Benutzer
        cmdDBIBS.Parameters.Add("FIRMA", OdbcType.Int).Value = GLDLLVar.Firma

        drDBIBS = cmdDBIBS.ExecuteReader
        ' Only the first matching ADFAUSER row is read; with no row the GLPARAM default stands.
        If drDBIBS.Read Then
          If drDBIBS("USERLEVEL").ToString = "S" Then
            NurBenutzer = False
          ElseIf drDBIBS("USERLEVEL").ToString = "X" Then
            NurBenutzer = True
          End If
        End If
        drDBIBS.Close()

        cmdDBIBS.Connection.Close()
        cmdDBIBS.Dispose()
        cnnDBIBS.Dispose()

        Return NurBenutzer

      Catch ex As Exception
        Dim ST As New Diagnostics.StackTrace()
        Dim neuException As Exception = ex
        Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
        Return True

      End Try

    End If

  End Function

#End Region 'Druckdateien

#Region " Verfahrens-Historie "

  ''' <summary>
  ''' Records that the current process ran in a given version. A GLVERFHIST row with creator and
  ''' server time is inserted only when none exists for VERFAHREN and version, so repeated calls
  ''' leave one row. Every error is swallowed without a report.
  ''' </summary>
  Public Sub SchreibeVerfahrenHistorie(ByVal ue_VerfahrenVersion As String)

    Dim cnnDBIBS As OdbcConnection = Nothing
    Dim cmdDBIBS As OdbcCommand = Nothing
    Dim daDBIBS As OdbcDataAdapter = Nothing
    Dim dtDBIBS As New DataTable

    Try

      cnnDBIBS = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
      cnnDBIBS.Open()

      cmdDBIBS = New OdbcCommand()
      cmdDBIBS.Connection = cnnDBIBS
      cmdDBIBS.CommandText = "SELECT * FROM GLVERFHIST WHERE VERFAHREN = ?" & _
                             "   AND VERSION = ?"
      cmdDBIBS.CommandType = CommandType.Text
      cmdDBIBS.Parameters.Add("VERFAHREN", OdbcType.VarChar).Value = GLDLLVar.VERFAHREN
      cmdDBIBS.Parameters.Add("VERSION", OdbcType.VarChar).Value = ue_VerfahrenVersion

      daDBIBS = New OdbcDataAdapter(cmdDBIBS)
      Dim cbDBIBS As New OdbcCommandBuilder(daDBIBS)
      ' The command builder derives the INSERT from the SELECT; GetInsertCommand(True) names the
      ' parameters after the columns, and Update sends only the row added below.
      daDBIBS.InsertCommand = cbDBIBS.GetInsertCommand(True)
      daDBIBS.Fill(dtDBIBS)

      If dtDBIBS.Rows.Count = 0 Then
        Dim drDBIBS As DataRow = dtDBIBS.NewRow
        drDBIBS("VERFAHREN") = GLDLLVar.VERFAHREN
        drDBIBS("VERSION") = ue_VerfahrenVersion
        drDBIBS("USER_ANL") = GLDLLVar.Benutzer
        drDBIBS("DAT_ANL") = ZeitMarke()
        dtDBIBS.Rows.Add(drDBIBS)
        daDBIBS.Update(dtDBIBS)
      End If

    Catch ex As Exception

    Finally
      dtDBIBS.Dispose()
      If Not daDBIBS Is Nothing Then daDBIBS.Dispose()
      If Not cmdDBIBS Is Nothing Then cmdDBIBS.Dispose()
      If Not cnnDBIBS Is Nothing Then
        If Not cnnDBIBS.State = 0 Then cnnDBIBS.Close()
        cnnDBIBS.Dispose()
      End If

    End Try

  End Sub

#End Region 'Verfahrens-Historie

#Region " Archivsysteme "

  ''' <summary>
  ''' Connects to the SDS interface as configured in GLPARAM IBS_SDS/#. All outputs and related
  ''' GLDLLVar fields are reset first, so with no parameter row the caller gets NEIN, NEIN, handle 0
  ''' and an empty path. IBS_SDS=A enables address matching with its options, IBS_SDS=T only shows a
  ''' not-supported message, and SDS_ARCHIV=T enables the archive. A login is tried when either is
  ''' on, or when the archive system is ELO with ELO_mitSDS; CheckArchivSystemELO sets both of
  ''' those. Returns True unless an exception occurs.
  ''' </summary>
  Public Function SDSAnbindung(ByRef ue_SDSAdresse As String,
                               ByRef ue_SDSArchiv As String,
                               ByRef ue_SDSHandle As Integer,
                               ByRef ue_SDSPfadINI As String) As Boolean

    Dim lokText As String = ""
    Dim lokWert As String = ""
    Dim lokPasswort As String = ""
    Dim mitSDSAdresse As Boolean = False
    Dim mitSDSArchiv As Boolean = False
    Dim lokPfadINI As String = ""

    Try

      ue_SDSAdresse = "NEIN"
      GLDLLVar.SDSJedeAdresse = False
      GLDLLVar.SDS_DebKred2SDS = False
      ue_SDSArchiv = "NEIN"
      ue_SDSHandle = 0
      ue_SDSPfadINI = ""
      GLDLLVar.SDS_ZB_FIRMA = 0
      GLDLLVar.SDS_ZB_DEB = 0
      GLDLLVar.SDS_ZB_KRED = 0

      ' All SDS settings come from this one DATEN text, which is read repeatedly through GetItemID
      ' below.
      Dim DBIBS_DataRow As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "IBS_SDS", "#")
      If DBIBS_DataRow IsNot Nothing Then

        lokWert = ""
        ' The three-argument GetItemID serves as the test and fills lokWert; lokWert is cleared
        ' before each use so an earlier value does not carry over.
        If UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "IBS_SDS", lokWert) Then
          If lokWert = "A" Then
            mitSDSAdresse = True
            If UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_JEDEADRESSE") = "J" Then
              GLDLLVar.SDSJedeAdresse = True
            End If
            If UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_DEBKRED2SDS") = "J" Then
              GLDLLVar.SDS_DebKred2SDS = True
            End If
            ' Missing or non-numeric values become 0 through iBSInt.
            GLDLLVar.SDS_ZB_FIRMA = iBSInt(UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_ZB_FIRMA"))
            GLDLLVar.SDS_ZB_DEB = iBSInt(UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_ZB_DEB"))
            GLDLLVar.SDS_ZB_KRED = iBSInt(UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_ZB_KRED"))
          ElseIf lokWert = "T" Then
            MessageBox.Show("Der Abgleich mit SDS-Adressen (herkömmliche Variante) wird nicht unterstützt. Bitte in den globalen Einstellungen ändern.",
                            "",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
          End If
        End If

        lokWert = ""
        If UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_ARCHIV", lokWert) AndAlso lokWert = "T" Then
          mitSDSArchiv = True
        End If

        ' A login is needed for address matching, for the archive, or for the ELO archive with
        ' SDS, even when neither SDS feature is switched on here.
        If (mitSDSAdresse OrElse mitSDSArchiv) _
           OrElse (GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO AndAlso GLDLLVar.ELO_mitSDS) Then

          Dim drADUSER As DataRow = DBZugriff.GetADUSER_1ROW(GLDLLVar.Benutzer)
          If drADUSER IsNot Nothing Then
            Dim cryPWD As New telleRioPassWort
            ' The SDS password is the user's ADUSER password decoded with CodeKlar; without an
            ' ADUSER row it stays empty.
            lokPasswort = cryPWD.CodeKlar(drADUSER("PASSWORT").ToString.TrimEnd)
          End If

          UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_PFAD_INI", lokPfadINI)

          If Not GLDLLVar.SDS_TestSDSohneSDS Then
            ' Only the first eight characters of the user name are sent, so ABCDEFGHIJ becomes
            ' ABCDEFGH. The handle passed in is 0 after the reset.
            ue_SDSHandle = SDSModule.TELLERIO_SDSLogin(ue_SDSHandle, lokPfadINI, Mid(GLDLLVar.Benutzer, 1, 8), lokPasswort, "I"c, Nothing)
          End If

          ' With SDS_TestSDSohneSDS no login is made and the handle stays 0, but the connection
          ' counts as successful, so the settings below still load.
          If GLDLLVar.SDS_TestSDSohneSDS OrElse ue_SDSHandle > 0 Then

            ' The handle is logged, so a later problem can be matched to this login.
            VerwalteADLOGBUCH.SchreibeADLOGBUCH("SDS-API", "LOGIN", "Handle=" & CStr(ue_SDSHandle), "")

            If mitSDSAdresse Then ue_SDSAdresse = "JA"
            If mitSDSArchiv Then ue_SDSArchiv = "JA"
            ue_SDSPfadINI = lokPfadINI

            ' The build and version queries can fail independently; each falls back to 0 without
            ' stopping the setup.
            Try
              GLDLLVar.SDSBuild = SDSModule.TELLERIO_SDSGetBuild(ue_SDSHandle)
            Catch ex As Exception
              GLDLLVar.SDSBuild = 0
            End Try

            Try
              GLDLLVar.SDSVersion = SDSModule.TELLERIO_SDSGetVersion(ue_SDSHandle)
            Catch ex As Exception
              GLDLLVar.SDSVersion = 0
            End Try

            ' Each keyword falls back to a fixed default when its setting is blank;
            ' SDS_NACHRICHT_KENNWORT has no default and may stay empty.
            GLDLLVar.SDS_RG_KENNWORT = UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_RG_KENNWORT")
            If GLDLLVar.SDS_RG_KENNWORT.Trim = "" Then GLDLLVar.SDS_RG_KENNWORT = "*RECHNUNG"

            GLDLLVar.SDS_ZV_KENNWORT = UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_ZV_KENNWORT")
            If GLDLLVar.SDS_ZV_KENNWORT.Trim = "" Then GLDLLVar.SDS_ZV_KENNWORT = "*IBSZV"

            GLDLLVar.SDS_MAHNUNG_KENNWORT = UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_MAHNUNG_KENNWORT")
            If GLDLLVar.SDS_MAHNUNG_KENNWORT.Trim = "" Then GLDLLVar.SDS_MAHNUNG_KENNWORT = "*IBSMAHNUNG"

            GLDLLVar.SDS_FSB_KENNWORT = UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_FSB_KENNWORT")
            If GLDLLVar.SDS_FSB_KENNWORT.Trim = "" Then GLDLLVar.SDS_FSB_KENNWORT = "*IBSFSB"

            GLDLLVar.SDS_SB_KENNWORT = UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_SB_KENNWORT")
            If GLDLLVar.SDS_SB_KENNWORT.Trim = "" Then GLDLLVar.SDS_SB_KENNWORT = "*IBSSB"

            GLDLLVar.SDS_NACHRICHT_KENNWORT = UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_NACHRICHT_KENNWORT")

            GLDLLVar.SDS_BV_KENNWORT = UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_BV_KENNWORT")
            If GLDLLVar.SDS_BV_KENNWORT.Trim = "" Then GLDLLVar.SDS_BV_KENNWORT = "*BÜRGSCHAFT"

            GLDLLVar.SDS_Passwort = UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_PASSWORT")
            GLDLLVar.SDS_Praefix = UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_PRAEFIX")
            GLDLLVar.SDS_KleinGross = UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "SDS_KLEINGROSS")

          Else

            ' A failed login is reported to the user and logged, but the method still returns
            ' True; the caller learns of the failure only from the FEHLER outputs.
            MessageBox.Show("Die Verbindung zur SDS-API kann nicht hergestellt werden.",
                            "iBS-SDS-Anbindung",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            VerwalteADLOGBUCH.SchreibeADLOGBUCH("", "FEHLER-SDS", "Fehlermeldung", "Die Verbindung zur SDS-API kann nicht hergestellt werden.")
            ' Only the features that were requested are marked FEHLER; the others stay NEIN.
            If mitSDSAdresse Then ue_SDSAdresse = "FEHLER"
            If mitSDSArchiv Then ue_SDSArchiv = "FEHLER"

          End If

        End If

      End If

      ' A working SDS archive overrides any archive system chosen by CheckArchivSystem, so the
      ' override only holds if this runs after it.
      If ue_SDSArchiv = "JA" Then
        GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.SDS
        ' For one customer code, an extra BRIRILIO setting is loaded alongside the SDS archive,
        ' with the same conditions as in CheckArchivSystem.
        If GLDLLVar.KundenKuerzel = "MAG" Then
          DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "BRIRILIO", "#")
          If DBIBS_DataRow IsNot Nothing Then
            If UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "BRIRILIO_DMS") = "JA" _
               AndAlso UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "BRIRILIO_AUFRUF").Trim <> "" Then
              GLDLLVar.BRIRILIO_DMS = True
              GLDLLVar.BRIRILIO_AUFRUF = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "BRIRILIO_AUFRUF").Trim
            End If
          End If
        End If
      End If

      Return True

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return False

    End Try

  End Function

  ''' <summary>
  ''' Detects the configured document archive by reading one GLPARAM row per system in a fixed
  ''' order. When a system's conditions hold, GLDLLVar.Archivsystem is set to it and its own fields
  ''' are filled. Because each match overwrites Archivsystem, the last match in this order wins, and
  ''' the ELO check at the end can override all others. The *_DMS flags are only ever set to True
  ''' here. The BRIRILIO block fills its own fields but leaves Archivsystem alone. An error stops
  ''' the remaining checks.
  ''' </summary>
  Public Sub CheckArchivSystem(Optional ByVal ue_OhneMeldung As Boolean = False)

    Dim cmdDBIBS As OdbcCommand = Nothing
    Dim DBIBS_DataRow As DataRow = Nothing

    Try

      'STARKE
      '------
      DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "STARKE", "#")
      If DBIBS_DataRow IsNot Nothing Then
        ' Requires the flag JA, an existing APLOADER_EXE file on this machine and a non-blank
        ' server name; a missing file alone is enough to skip this system.
        If UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STARKE_DMS") = "JA" _
           AndAlso My.Computer.FileSystem.FileExists(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "APLOADER_EXE").Trim) _
           AndAlso UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "SERVERNAME").Trim <> "" Then
          GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.Starke
          GLDLLVar.STARKE_DMS = True
          GLDLLVar.STARKE_APLOADER_EXE = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "APLOADER_EXE").Trim
          GLDLLVar.STARKE_SERVERNAME = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "SERVERNAME").Trim
          GLDLLVar.STARKE_AUTOARCHIVVERZ = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUTOARCHIVVERZ").Trim
          GLDLLVar.STARKE_AUSZUGMASKE = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSZUGMASKE").Trim
          GLDLLVar.STARKE_NEMGFRGUTMASKE = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "NEMGFRGUTMASKE").Trim
        End If
      End If

      'DOCUWARE
      '--------
      DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "DOCUWARE", "#")
      If DBIBS_DataRow IsNot Nothing Then
        ' Two customer codes need only a non-blank DOCUWARE_AUFRUFEXE. Every other installation
        ' also needs that file to exist and DOCUWARE_PARAMETER1 to be set.
        If GLDLLVar.KundenKuerzel = "RALTEVAN" _
           AndAlso UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOCUWARE_DMS") = "JA" _
           AndAlso UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOCUWARE_AUFRUFEXE").Trim <> "" Then
          GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.DocuWare
          GLDLLVar.DOCUWARE_DMS = True
          GLDLLVar.DOCUWARE_AUFRUFEXE = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOCUWARE_AUFRUFEXE").Trim
        ElseIf GLDLLVar.KundenKuerzel = "VALVORIA" _
           AndAlso UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOCUWARE_DMS") = "JA" _
           AndAlso UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOCUWARE_AUFRUFEXE").Trim <> "" Then
          GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.DocuWare
          GLDLLVar.DOCUWARE_DMS = True
          GLDLLVar.DOCUWARE_AUFRUFEXE = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOCUWARE_AUFRUFEXE").Trim
        ElseIf UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOCUWARE_DMS") = "JA" _
           AndAlso My.Computer.FileSystem.FileExists(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOCUWARE_AUFRUFEXE").Trim) _
           AndAlso UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOCUWARE_PARAMETER1").Trim <> "" Then
          GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.DocuWare
          GLDLLVar.DOCUWARE_DMS = True
          GLDLLVar.DOCUWARE_AUFRUFEXE = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOCUWARE_AUFRUFEXE").Trim
          GLDLLVar.DOCUWARE_PARAMETER1 = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOCUWARE_PARAMETER1").Trim
        End If
      End If

      'WINDREAM
      '--------
      DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "WINDREAM", "#")
      If DBIBS_DataRow IsNot Nothing Then
        ' The configured executable has to exist on this machine, otherwise the system is not
        ' selected.
        If UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "WINDREAM_DMS") = "JA" _
           AndAlso My.Computer.FileSystem.FileExists(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "WINDREAM_AUFRUFEXE").Trim) Then
          GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.windream
          GLDLLVar.WINDREAM_DMS = True
          GLDLLVar.WINDREAM_AUFRUFEXE = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "WINDREAM_AUFRUFEXE").Trim
        End If
      End If

      'ENAIO
      '-----
      DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ENAIO", "#")
      If DBIBS_DataRow IsNot Nothing Then
        If UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ENAIO_DMS") = "JA" _
           AndAlso UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ENAIO_AUFRUF").Trim <> "" Then
          GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.enaio
          GLDLLVar.ENAIO_DMS = True
          GLDLLVar.ENAIO_AUFRUF = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ENAIO_AUFRUF").Trim
        End If
      End If

      'DOKUBIT
      '-------
      DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "DOKUBIT", "#")
      If DBIBS_DataRow IsNot Nothing Then
        ' This system is enabled by its flag alone; its call, parameter and folder settings may be
        ' blank.
        If UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOKUBIT_DMS") = "JA" Then
          GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.DokuBit
          GLDLLVar.DOKUBIT_DMS = True
          GLDLLVar.DOKUBIT_AUFRUF = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOKUBIT_AUFRUF").Trim
          GLDLLVar.DOKUBIT_ParameterER = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOKUBIT_PARAMETERER").Trim
          GLDLLVar.DOKUBIT_ParameterAR = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOKUBIT_PARAMETERAR").Trim
          GLDLLVar.DOKUBIT_VERZEICHNIS = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DOKUBIT_VERZEICHNIS").Trim
        End If
      End If

      'AMAGNO
      '------
      DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "AMAGNO", "#")
      If DBIBS_DataRow IsNot Nothing Then
        If UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AMAGNO_DMS") = "JA" _
           AndAlso UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AMAGNO_AUFRUF").Trim <> "" Then
          GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.AMAGNO
          GLDLLVar.AMAGNO_DMS = True
          GLDLLVar.AMAGNO_AUFRUF = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AMAGNO_AUFRUF").Trim
        End If
      End If

      'BRIRILIO
      '----
      DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "BRIRILIO", "#")
      If DBIBS_DataRow IsNot Nothing Then
        ' Same conditions as for the other systems, but Archivsystem keeps whatever an earlier
        ' block chose.
        If UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "BRIRILIO_DMS") = "JA" _
           AndAlso UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "BRIRILIO_AUFRUF").Trim <> "" Then
          GLDLLVar.BRIRILIO_DMS = True
          GLDLLVar.BRIRILIO_AUFRUF = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "BRIRILIO_AUFRUF").Trim
        End If
      End If

      'PHOENIX
      '-------
      DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "PHOENIX", "#")
      If DBIBS_DataRow IsNot Nothing Then
        ' This system needs its flag and a non-blank PHOENIX_PARAMETER1; PHOENIX_AUFRUF may be
        ' blank.
        If UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "PHOENIX_DMS") = "JA" _
           AndAlso UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "PHOENIX_PARAMETER1").Trim <> "" Then
          GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.PHOENIX
          GLDLLVar.PHOENIX_DMS = True
          GLDLLVar.PHOENIX_AUFRUF = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "PHOENIX_AUFRUF").Trim
          GLDLLVar.PHOENIX_PARAMETER1 = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "PHOENIX_PARAMETER1").Trim
        End If
      End If

      'ELO
      '---
      CheckArchivSystemELO(ue_OhneMeldung)

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)

    End Try

  End Sub

  ''' <summary>
  ''' Reads GLPARAM ELO/#. ELO_DMS PROFESSIONAL or OFFICE selects this archive; any other value
  ''' leaves Archivsystem as it was. The remaining settings load only if Archivsystem is ELO
  ''' afterwards, which an earlier call may also have set. The ARCHIV/ELO license unlocks the
  ''' extended settings, and the ELO/MIT_SDS license sets ELO_mitSDS for SDSAnbindung.
  ''' Customer-specific folder, mask and stamp settings come from the row ELO/KUNDE. EloOpen is then
  ''' called with ue_OhneMeldung.
  ''' </summary>
  Public Sub CheckArchivSystemELO(Optional ByVal ue_OhneMeldung As Boolean = False)

    Try

      Dim DBIBS_DataRow As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ELO", "#")
      If DBIBS_DataRow IsNot Nothing Then

        If UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ELO_DMS") = "PROFESSIONAL" Then
          GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO
          GLDLLVar.ELO_DMS = "ELO.professional"
        ElseIf UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ELO_DMS") = "OFFICE" Then
          GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO
          GLDLLVar.ELO_DMS = "ELO.office"
        End If

        If GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO Then

          If UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ELO_NWBC") = "NEU" Then
            GLDLLVar.ELO_NWBC = True
          Else
            GLDLLVar.ELO_NWBC = False
          End If

          ' The SDS option is checked without a message, while the ARCHIV/ELO check below shows
          ' the limited-license message.
          If LizenzOK("ELO", "MIT_SDS", False) Then
            GLDLLVar.ELO_mitSDS = True
          Else
            GLDLLVar.ELO_mitSDS = False
          End If

          If LizenzOK("ARCHIV", "ELO", True) Then

            GLDLLVar.ELO_Erweitert = True
            GLDLLVar.ELO_IndexserverURL = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ELO_INDEXSERVERURL")
            GLDLLVar.ELO_Benutzer = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ELO_BENUTZER")
            GLDLLVar.ELO_Passwort = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ELO_PASSWORT")

            ' With ELO_RUNAS=JA, the run-as name comes from the user's ADUSER column ELO_RUNAS
            ' when that column exists and is not empty, otherwise from the Windows user name.
            ' Without the flag it is empty.
            If UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ELO_RUNAS") = "JA" Then
              Dim drADUSER As DataRow = DBZugriff.GetADUSER_1ROW(GLDLLVar.Benutzer)
              If drADUSER IsNot Nothing _
                 AndAlso drADUSER.Table.Columns.Contains("ELO_RUNAS") _
                 AndAlso iBSStr(drADUSER("ELO_RUNAS")) <> "" Then
                GLDLLVar.ELO_RunAs = iBSStr(drADUSER("ELO_RUNAS"))
              Else
                GLDLLVar.ELO_RunAs = Environment.UserName
              End If
            Else
              GLDLLVar.ELO_RunAs = ""
            End If

            GLDLLVar.ELO_HTTPrequest = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ELO_HTTPREQUEST")

            GLDLLVar.ELO_RESTlang = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ELO_RESTLANG")
            If GLDLLVar.ELO_RESTlang.Trim = "" Then
              ' A blank language falls back to de.
              GLDLLVar.ELO_RESTlang = "de"
            End If

            ' The setting is in seconds and is stored in milliseconds, for example 30 becomes
            ' 30000; a blank or invalid value gives 0.
            GLDLLVar.ELO_RESTtimeout = iBSInt(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ELO_RESTTIMEOUT")) * 1000

            If UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ELO_PROTOKOLLERWEITERT") = "JA" Then
              GLDLLVar.ELO_ProtokollErweitert = True
            Else
              GLDLLVar.ELO_ProtokollErweitert = False
            End If

          End If

          ' A blank setting falls back to a fixed default name.
          GLDLLVar.ELO_JavaClient = iBSStr(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ELO_JAVACLIENT"))
          If GLDLLVar.ELO_JavaClient = "" Then
            GLDLLVar.ELO_JavaClient = "jniwrapper.elocomserver"
          End If

          GLDLLVar.ELO_DokumentenVerzeichnis = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ELO_DOKUMENTENVERZEICHNIS")
          GLDLLVar.ELO_REGU_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "REGU_ORDNER_ID")
          GLDLLVar.ELO_REGU_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "REGU_MASK_ID")

          'Kundenspezifische Einstellungen
          '-------------------------------
          If GLDLLVar.KundenKuerzel = "SOLDEVEL" Then

            ' Customer-specific values come from the separate row ELO/KUNDE. The variable is
            ' reused, and nothing after these blocks reads the ELO/# row again.
            DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ELO", "KUNDE")
            If DBIBS_DataRow IsNot Nothing Then
              GLDLLVar.ELO_Soldevel_EINRNG_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_ORDNER_ID")
              GLDLLVar.ELO_Soldevel_EINRNG_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_MASK_ID")
              GLDLLVar.ELO_Soldevel_AUSRNG_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSRNG_ORDNER_ID")
              GLDLLVar.ELO_Soldevel_AUSRNG_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSRNG_MASK_ID")
              GLDLLVar.ELO_Soldevel_LAGER_AB_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "LAGER_AB_ORDNER_ID")
              GLDLLVar.ELO_Soldevel_LAGER_AB_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "LAGER_AB_MASK_ID")
              GLDLLVar.ELO_Soldevel_StempelBezahlt = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_BEZAHLT")
              ' Stamp positions are whole numbers; missing or non-numeric values give 0.
              GLDLLVar.ELO_Soldevel_StempelBezahlt_X = iBSInt(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_BEZAHLT_X"))
              GLDLLVar.ELO_Soldevel_StempelBezahlt_Y = iBSInt(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_BEZAHLT_Y"))
              GLDLLVar.ELO_Soldevel_StempelRebuFibu = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_REBUFIBU")
              GLDLLVar.ELO_Soldevel_StempelRebuFibu_X = iBSInt(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_REBUFIBU_X"))
              GLDLLVar.ELO_Soldevel_StempelRebuFibu_Y = iBSInt(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_REBUFIBU_Y"))
            End If

          ElseIf GLDLLVar.KundenKuerzel = "RENTEZO" Then

            DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ELO", "KUNDE")
            If DBIBS_DataRow IsNot Nothing Then
              GLDLLVar.ELO_Rentezo_EINRNG_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_ORDNER_ID")
              GLDLLVar.ELO_Rentezo_EINRNG_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_MASK_ID")
              GLDLLVar.ELO_Rentezo_EINRNG_FeldNameFirma = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_FELDNAMEFIRMA")
              GLDLLVar.ELO_Rentezo_EINRNG_FeldNameBelegNr = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_FELDNAMEBELEGNR")
              GLDLLVar.ELO_Rentezo_AUSRNG_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSRNG_ORDNER_ID")
              GLDLLVar.ELO_Rentezo_AUSRNG_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSRNG_MASK_ID")
              GLDLLVar.ELO_Rentezo_AUSRNG_FeldNameFirma = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSRNG_FELDNAMEFIRMA")
              GLDLLVar.ELO_Rentezo_AUSRNG_FeldNameBelegNr = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSRNG_FELDNAMEBELEGNR")
            End If

          ElseIf GLDLLVar.KundenKuerzel = "TORTATIX" Then

            DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ELO", "KUNDE")
            If DBIBS_DataRow IsNot Nothing Then
              GLDLLVar.ELO_Tortatix_EINRNG_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_ORDNER_ID")
              GLDLLVar.ELO_Tortatix_EINRNG_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_MASK_ID")
              If GLDLLVar.ELO_Tortatix_EINRNG_Mask_Id <> "" Then
                ' When a mask id is set, its name is looked up through DMSELO; an empty result
                ' falls back to a fixed name.
                GLDLLVar.ELO_Tortatix_EINRNG_Mask_Name = DMSELO.ELOErmittleMaskenName(GLDLLVar.ELO_Tortatix_EINRNG_Mask_Id, False)
                If GLDLLVar.ELO_Tortatix_EINRNG_Mask_Name = "" Then
                  GLDLLVar.ELO_Tortatix_EINRNG_Mask_Name = "Rechnung_INV"
                End If
              End If
              GLDLLVar.ELO_Tortatix_AUSRNG_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSRNG_ORDNER_ID")
              GLDLLVar.ELO_Tortatix_AUSRNG_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSRNG_MASK_ID")
              GLDLLVar.ELO_Tortatix_StempelBezahlt = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_BEZAHLT")
              GLDLLVar.ELO_Tortatix_StempelBezahlt_X = iBSInt(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_BEZAHLT_X"))
              GLDLLVar.ELO_Tortatix_StempelBezahlt_Y = iBSInt(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_BEZAHLT_Y"))
            End If

          ElseIf GLDLLVar.KundenKuerzel = "OBLALIA_HL" Then

          ElseIf GLDLLVar.KundenKuerzel = "RENBELIO" Then

            DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ELO", "KUNDE")
            If DBIBS_DataRow IsNot Nothing Then
              GLDLLVar.ELO_Renbelio_EINRNG_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_ORDNER_ID")
              GLDLLVar.ELO_Renbelio_EINRNG_Ordner_Id_gebucht = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_ORDNER_ID_GEBUCHT")
              GLDLLVar.ELO_Renbelio_EINRNG_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_MASK_ID")
              If GLDLLVar.ELO_Renbelio_EINRNG_Mask_Id <> "" Then
                GLDLLVar.ELO_Renbelio_StempelFIRECHBU2FIBUCH = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_FIRECHBU2FIBUCH")
                GLDLLVar.ELO_Renbelio_StempelFIRECHBU2FIBUCH_X = iBSInt(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_FIRECHBU2FIBUCH_X"))
                GLDLLVar.ELO_Kiesae_StempelFIRECHBU2FIBUCH_Y = iBSInt(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_FIRECHBU2FIBUCH_Y"))
              End If
              GLDLLVar.ELO_Renbelio_AUSRNG_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSRNG_ORDNER_ID")
              GLDLLVar.ELO_Renbelio_AUSRNG_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSRNG_MASK_ID")
            End If

          ElseIf GLDLLVar.KundenKuerzel = "MELLAVIO" Then

            DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ELO", "KUNDE")
            If DBIBS_DataRow IsNot Nothing Then
              GLDLLVar.ELO_Mellavio_BAUSTELLE_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "BAUSTELLE_MASK_ID")
              GLDLLVar.ELO_Mellavio_ANGEBOT_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ANGEBOT_ORDNER_ID")
              GLDLLVar.ELO_Mellavio_ANGEBOT_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ANGEBOT_MASK_ID")
              GLDLLVar.ELO_Mellavio_EINRNG_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_ORDNER_ID")
              GLDLLVar.ELO_Mellavio_EINRNG_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_MASK_ID")
              GLDLLVar.ELO_Mellavio_AUSRNG_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSRNG_ORDNER_ID")
              GLDLLVar.ELO_Mellavio_AUSRNG_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSRNG_MASK_ID")
              GLDLLVar.ELO_Mellavio_MAHNUNG_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "MAHNUNG_ORDNER_ID")
              GLDLLVar.ELO_Mellavio_MAHNUNG_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "MAHNUNG_MASK_ID")
            End If

          ElseIf GLDLLVar.KundenKuerzel = "OAT" Then

            DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ELO", "KUNDE")
            If DBIBS_DataRow IsNot Nothing Then
              GLDLLVar.ELO_OAT_EINRNG_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_ORDNER_ID")
              GLDLLVar.ELO_OAT_EINRNG_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_MASK_ID")
              GLDLLVar.ELO_OAT_AUSRNG_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSRNG_ORDNER_ID")
              GLDLLVar.ELO_OAT_AUSRNG_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "AUSRNG_MASK_ID")
              GLDLLVar.ELO_OAT_ANGEBOT_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ANGEBOT_ORDNER_ID")
              GLDLLVar.ELO_OAT_ANGEBOT_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "ANGEBOT_MASK_ID")
              ' The value is enclosed in ! on both sides, so A!B becomes !A!B! and an empty
              ' setting becomes !!.
              GLDLLVar.ELO_OAT_SonderBenutzerLoesen = "!" & UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "SONDERBENUTZERLOESEN") & "!"
            End If

          ElseIf GLDLLVar.KundenKuerzel = "EDV-PRIVITO" Then

            DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ELO", "KUNDE")
            If DBIBS_DataRow IsNot Nothing Then
              GLDLLVar.ELO_Privito_DEB_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DEB_ORDNER_ID")
              GLDLLVar.ELO_Privito_KRED_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "KRED_ORDNER_ID")
              GLDLLVar.ELO_Privito_SAMMEL_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "SAMMEL_ORDNER_ID")
              GLDLLVar.ELO_Privito_Feld_DKSuche = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "FELD_DKSUCHE")
              GLDLLVar.ELO_Privito_TGA_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "TGA_MASK_ID")
              GLDLLVar.ELO_Privito_SW_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "SW_MASK_ID")
              GLDLLVar.ELO_Privito_VerzeichnisER = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "VERZEICHNISER")
              GLDLLVar.ELO_Privito_StempelBezahlt = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_BEZAHLT")
              GLDLLVar.ELO_Privito_StempelBezahlt_X = iBSInt(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_BEZAHLT_X"))
              GLDLLVar.ELO_Privito_StempelBezahlt_Y = iBSInt(UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "STEMPEL_BEZAHLT_Y"))
            End If

          ElseIf GLDLLVar.KundenKuerzel = "VELRENIX" Then

            DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ELO", "KUNDE")
            If DBIBS_DataRow IsNot Nothing Then
              GLDLLVar.ELO_VelreNix_EINRNG_Ordner_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_ORDNER_ID")
              GLDLLVar.ELO_VelreNix_EINRNG_Mask_Id = UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "EINRNG_MASK_ID")
            End If

          End If

          ' EloOpen runs whenever ELO is the archive system, with or without the extended license.
          DMSELO.EloOpen(ue_OhneMeldung)

        End If

      End If

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)

    End Try

  End Sub

#End Region 'Archivsysteme

#Region " Fernwartung "

  ''' <summary>
  ''' Provides the program FastClient.exe. If a copy exists in the Tools folder beside the dotnet
  ''' part of Verfahren_HOME, the version file on the SFTP server is compared with the local file
  ''' version. When they differ and the user agrees, a new copy is downloaded; otherwise the local
  ''' copy is started and True returned. Without a local copy, or after agreement, the program is
  ''' downloaded to the temp folder and copied into Tools, with copy errors ignored. It is started
  ''' when ue_SofortStarten is set. Returns False if a transfer fails or an error occurs.
  ''' </summary>
  Public Function Download_Moorhuhn(ByVal ue_SofortStarten As Boolean) As Boolean

    Dim sftpSession As WinSCP.Session = Nothing
    Dim sftpOptions As WinSCP.SessionOptions = Nothing
    Dim transferErgebnis As WinSCP.TransferOperationResult = Nothing
    Dim lokExe As String = "FastClient.exe"
    Dim lokVersionsDatei As String = "FastClient.VER"
    Dim lokVersion As String = ""
    Dim lokKopieren As Boolean = True

    Try

      sftpOptions = New WinSCP.SessionOptions()
      sftpOptions.Protocol = WinSCP.Protocol.Sftp
      sftpOptions.HostName = "support-download.example"
      sftpOptions.PortNumber = 22
      sftpOptions.UserName = "<SFTP_USER>"
      sftpOptions.Password = "<SFTP_PASSWORD>"
      sftpOptions.FtpSecure = WinSCP.FtpSecure.None
      sftpOptions.SshHostKeyFingerprint = "<SSH_HOST_KEY_FINGERPRINT>"

      ' Example: C:\App\DotNet\GL has dotnet at position 8, ignoring case, so Mid keeps 8+5 = 13
      ' characters, C:\App\DotNet, and the tool path becomes C:\App\DotNet\Tools\FastClient.exe.
      Dim lokPos As Integer = InStr(GLDLLVar.Verfahren_HOME.ToLower, "dotnet")
      Dim lokTempExe As String

      If Not (lokPos < 1) Then
        Dim lokToolsExe As String = Mid(GLDLLVar.Verfahren_HOME, 1, lokPos + 5) & "\Tools\" & lokExe
        If My.Computer.FileSystem.FileExists(lokToolsExe) Then

          sftpSession = New WinSCP.Session()
          sftpSession.Open(sftpOptions)

          Dim lokTempVersion As String = My.Computer.FileSystem.GetTempFileName()
          ' The version file is fetched into a fresh temp file and deleted after reading; a failed
          ' transfer returns False, and Finally closes the session.
          transferErgebnis = sftpSession.GetFiles(lokVersionsDatei, lokTempVersion, False, Nothing)
          If transferErgebnis.IsSuccess Then
            lokVersion = My.Computer.FileSystem.ReadAllText(lokTempVersion, System.Text.Encoding.Default)
            My.Computer.FileSystem.DeleteFile(lokTempVersion)
          Else
            Return False
          End If

          ' The session is closed before the question to the user; setting it to Nothing keeps
          ' Finally from closing it a second time.
          sftpSession.Close()
          sftpSession.Dispose()
          sftpSession = Nothing

          ' The local copy is started unless all three hold: a non-blank server version, a
          ' difference from the local FileVersion, and Yes from the user.
          If Not (lokVersion.Trim <> "" _
                  AndAlso lokVersion <> FileVersionInfo.GetVersionInfo(lokToolsExe).FileVersion _
                  AndAlso MessageBox.Show("Es gibt eine andere Version der Fernwartung (" & lokVersion & "). Soll sie geladen werden?",
                                          "Fernwartung",
                                          MessageBoxButtons.YesNo,
                                          MessageBoxIcon.Question) = DialogResult.Yes) Then
            Process.Start(lokToolsExe)
            Return True
          End If

        End If
      End If

      ' A copy left in the temp folder from an earlier call is removed before the download.
      lokTempExe = System.IO.Path.GetTempPath() & "\" & lokExe
      If My.Computer.FileSystem.FileExists(lokTempExe) Then
        My.Computer.FileSystem.DeleteFile(lokTempExe)
      End If

      sftpSession = New WinSCP.Session()
      sftpSession.Open(sftpOptions)

      transferErgebnis = sftpSession.GetFiles(lokExe, lokTempExe, False, Nothing)
      If Not transferErgebnis.IsSuccess Then
        Return False
      End If

      ' lokKopieren is always True here; the copy into Tools, creating the folder if needed, is
      ' best effort, and its errors are ignored.
      Try
        If lokKopieren Then
          Dim lokZielExe As String = Mid(GLDLLVar.Verfahren_HOME, 1, lokPos + 5) & "\Tools\" & lokExe
          If Not My.Computer.FileSystem.DirectoryExists(System.IO.Path.GetDirectoryName(lokZielExe)) Then
            My.Computer.FileSystem.CreateDirectory(System.IO.Path.GetDirectoryName(lokZielExe))
          End If
          My.Computer.FileSystem.CopyFile(lokTempExe, lokZielExe, True)
        End If
      Catch ex As Exception
      End Try

      If ue_SofortStarten Then
        ' The temp copy is started, not the one in Tools.
        Process.Start(lokTempExe)
      End If

      Return True

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return False

    Finally
      ' Finally releases the session on every exit path, including the early False returns.
      If sftpOptions IsNot Nothing Then sftpOptions = Nothing
      If sftpSession IsNot Nothing Then
        sftpSession.Close()
        sftpSession.Dispose()
      End If

    End Try

  End Function

  ''' <summary>
  ''' Returns the file version of FastClient.exe in the same Tools folder that Download_Moorhuhn
  ''' uses, or an empty string when Verfahren_HOME has no dotnet part or the file is missing.
  ''' </summary>
  Public Function Version_Moorhuhn() As String

    Dim lokExe As String = "FastClient.exe"

    Try

      Dim lokPos As Integer = InStr(GLDLLVar.Verfahren_HOME.ToLower, "dotnet")
      If Not (lokPos < 1) Then
        Dim lokToolsExe As String = Mid(GLDLLVar.Verfahren_HOME, 1, lokPos + 5) & "\Tools\" & lokExe
        If My.Computer.FileSystem.FileExists(lokToolsExe) Then
          Dim lokVersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(lokToolsExe)
          Return lokVersionInfo.FileVersion
        End If
      End If

      Return ""

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return ""

    End Try

  End Function

#End Region 'Fernwartung

#Region " Externe Aufrufe "

  ''' <summary>
  ''' Opens an address or file through the shell; any failure returns False without a report.
  ''' </summary>
  Public Function Rufe_Internet(ByVal ue_Adresse As String) As Boolean

    Try
      Process.Start(ue_Adresse)
      Return True

    Catch ex As Exception
      Return False

    End Try

  End Function

  ''' <summary>
  ''' Opens a map search for a postal address in the browser. Non-blank parts are joined with + in
  ''' the order street, postal code, place, country, each with trailing blanks cut. For example
  ''' Hauptstr. 1, 12345, Berlin and an empty country give Hauptstr. 1+12345+Berlin before URL
  ''' encoding. Encoding uses the system default code page.
  ''' </summary>
  Public Function Rufe_Karte(ByVal ue_Strasse As String, ByVal ue_PLZ As String, ByVal ue_Ort As String, ByVal ue_Land As String) As Boolean

    Dim lokProzess As Process = Nothing
    Dim lokAdresse As String = ""

    Try

      lokProzess = New Process()

      If ue_Strasse.Trim <> "" Then
        lokAdresse += ue_Strasse.TrimEnd
      End If
      If ue_PLZ.Trim <> "" Then
        If lokAdresse <> "" Then lokAdresse += "+"
        lokAdresse += ue_PLZ.TrimEnd
      End If
      If ue_Ort.Trim <> "" Then
        If lokAdresse <> "" Then lokAdresse += "+"
        lokAdresse += ue_Ort.TrimEnd
      End If
      If ue_Land.Trim <> "" Then
        If lokAdresse <> "" Then lokAdresse += "+"
        lokAdresse += ue_Land.TrimEnd
      End If

      lokAdresse = HttpUtility.UrlEncode(lokAdresse, System.Text.Encoding.Default)

      lokProzess.StartInfo.FileName = "http://maps.google.de/?&ie=iso&hl=de&q=" & lokAdresse
      ' Mono 6.8's shell execution throws for a web address (Win32Exception): under Mono it goes to xdg-open.
      If Type.GetType("Mono.Runtime") IsNot Nothing Then
        lokProzess.StartInfo.Arguments = lokProzess.StartInfo.FileName
        lokProzess.StartInfo.FileName = "xdg-open"
      End If
      ' Errors are reported, and the Process object is disposed in Finally; disposing it does not
      ' end the started browser.
      lokProzess.Start()

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)

    Finally
      If lokProzess IsNot Nothing Then lokProzess.Dispose()

    End Try

  End Function

  ''' <summary>
  ''' Opens a map search for coordinates. ToString follows the current culture, so a decimal comma
  ''' is replaced by a point: 52,52 and 13,405 give 52.52, 13.405.
  ''' </summary>
  Public Function Rufe_Karte(ByVal ue_latitude As Double, ByVal ue_longitude As Double) As Boolean

    Dim lokProzess As Process = Nothing
    Dim lokAdresse As String = ""

    Try

      lokProzess = New Process()

      lokAdresse = ue_latitude.ToString.Replace(",", ".") & ", " & ue_longitude.ToString.Replace(",", ".")
      lokAdresse = HttpUtility.UrlEncode(lokAdresse, System.Text.Encoding.Default)

      lokProzess.StartInfo.FileName = "http://maps.google.de/?&ie=iso&hl=de&q=" & lokAdresse
      ' Mono 6.8's shell execution throws for a web address (Win32Exception): under Mono it goes to xdg-open.
      If Type.GetType("Mono.Runtime") IsNot Nothing Then
        lokProzess.StartInfo.Arguments = lokProzess.StartInfo.FileName
        lokProzess.StartInfo.FileName = "xdg-open"
      End If
      lokProzess.Start()

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)

    Finally
      If lokProzess IsNot Nothing Then lokProzess.Dispose()

    End Try

  End Function

  Public Function Rufe_MailTo(ByVal ue_MailAdresse As String, ByVal ue_Betreff As String, ByVal ue_Text As String) As Boolean

    Try

      Dim lokMailTo As String = "mailto:" & ue_MailAdresse.Trim
      If ue_Betreff.Trim <> "" Then
        lokMailTo = lokMailTo & "?subject=" & ue_Betreff.Trim
      End If
      If ue_Text.Trim <> "" Then
        lokMailTo = lokMailTo & If(lokMailTo.Contains("?"), "&", "?") & "body=" & ue_Text.Trim
      End If

      Process.Start(lokMailTo)
      Return True

    Catch ex As Exception
      Return False

    End Try

  End Function

  ''' <summary>
  ''' Tests the address against a fixed pattern, ignoring case; any exception, for example from a
  ''' Nothing address, returns False.
  ''' </summary>
  Public Function Pruefe_Email(ByVal ue_MailAdresse As String) As Boolean

    Try

      Dim lokMuster As String = "^(?("")("".+?(?<!\\)""@)|(([0-9a-z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-z][-\w]*[0-9a-z]*\.)+[a-z0-9][\-a-z0-9]{0,22}[a-z0-9]))$"

      If System.Text.RegularExpressions.Regex.IsMatch(ue_MailAdresse, lokMuster, System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
        Return True
      End If

      Return False

    Catch ex As Exception
      Return False

    End Try

  End Function

  ''' <summary>
  ''' Inserts a blank after every fourth character but not after the last. For example
  ''' DE89370400440532013000 becomes DE89 3704 0044 0532 0130 00. The input is taken as is, so
  ''' blanks already in it count as characters; on error it is returned unchanged.
  ''' </summary>
  Public Function IBANformat(ByVal ue_IBAN As String) As String

    Dim lokIBAN As String = ""

    Try

      For lokPos As Integer = 1 To ue_IBAN.Length
        lokIBAN += Mid(ue_IBAN, lokPos, 1)
        If lokPos = ue_IBAN.Length Then
          Continue For
        End If
        If lokPos Mod 4 = 0 Then
          lokIBAN += " "
        End If
      Next

      Return lokIBAN

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return ue_IBAN

    End Try

  End Function

  ''' <summary>
  ''' Writes the text in the system default encoding to a new .TXT file in the temp folder, reusing
  ''' the base name of a file from GetTempFileName. The file is then opened with the program
  ''' associated with .TXT. Returns False on any failure.
  ''' </summary>
  Public Function Text2Editor(ByVal ue_Text As String) As Boolean

    Dim lokWriter As System.IO.StreamWriter = Nothing

    Try

      Dim lokDatei As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & System.IO.Path.GetFileNameWithoutExtension(My.Computer.FileSystem.GetTempFileName()) & ".TXT"

      lokWriter = New System.IO.StreamWriter(lokDatei, False, System.Text.Encoding.Default)
      lokWriter.Write(ue_Text)
      ' The writer is closed before the shell opens the file, so its content is already written
      ' out; the Dispose in Finally then finds nothing left to release.
      lokWriter.Close()
      lokWriter.Dispose()

      Process.Start(lokDatei)

      Return True

    Catch ex As Exception
      Return False

    Finally
      If lokWriter IsNot Nothing Then lokWriter.Dispose()

    End Try

  End Function

#End Region 'Externe Aufrufe

#Region " Lizenz-Berechnung "

  ''' <summary>
  ''' Computes a license number as a decimal string from customer code, program, function and expiry
  ''' date. For each of the four texts, with the expiry as dd.MM.yyyy, the character codes minus 1
  ''' are summed. The four sums are multiplied together and by the highest character code found in
  ''' any of them. Example: AB sums to 64+65 = 129 and GL to 70+75 = 145. The result depends on
  ''' exact spelling and case, and an empty text sums to 0, which makes the whole number 0.
  ''' </summary>
  Friend Function LizenzBerechnen(ByVal ue_KundenKuerzel As String, ByVal ue_Programm As String, ByVal ue_Funktion As String, ByVal ue_GueltigBis As Date) As String

    'Weiterentwickelte Verschlüsselung

    Dim lngWerteKu As Decimal = 0
    Dim lngWertePr As Decimal = 0
    Dim lngWerteFu As Decimal = 0
    Dim lngWerteAn As Decimal = 0
    Dim intWertezusatz As Integer = 0
    Dim stranzahl As String

    For intWpos As Integer = 1 To ue_KundenKuerzel.Length             '--> ASC-Werte addieren
      lngWerteKu += Asc(Mid(ue_KundenKuerzel, intWpos, 1)) - 1
      If Asc(Mid(ue_KundenKuerzel, intWpos, 1)) > intWertezusatz Then
        intWertezusatz = Asc(Mid(ue_KundenKuerzel, intWpos, 1))  '--> HÖCHSTEN ASC-Wert für Endmultiplikation
      End If
    Next
    For intWpos As Integer = 1 To ue_Programm.Length             '--> ASC-Werte addieren
      lngWertePr += Asc(Mid(ue_Programm, intWpos, 1)) - 1
      If Asc(Mid(ue_Programm, intWpos, 1)) > intWertezusatz Then
        intWertezusatz = Asc(Mid(ue_Programm, intWpos, 1))  '--> HÖCHSTEN ASC-Wert für Endmultiplikation
      End If
    Next
    For intWpos As Integer = 1 To ue_Funktion.Length             '--> ASC-Werte addieren
      lngWerteFu += Asc(Mid(ue_Funktion, intWpos, 1)) - 1
      If Asc(Mid(ue_Funktion, intWpos, 1)) > intWertezusatz Then
        intWertezusatz = Asc(Mid(ue_Funktion, intWpos, 1))  '--> HÖCHSTEN ASC-Wert für Endmultiplikation
      End If
    Next
    stranzahl = ue_GueltigBis.ToString("dd.MM.yyyy")
    For intWpos As Integer = 1 To stranzahl.Length             '--> ASC-Werte addieren
      lngWerteAn += Asc(Mid(stranzahl, intWpos, 1)) - 1
      If Asc(Mid(stranzahl, intWpos, 1)) > intWertezusatz Then
        intWertezusatz = Asc(Mid(stranzahl, intWpos, 1))  '--> HÖCHSTEN ASC-Wert für Endmultiplikation
      End If
    Next

    ' Decimal holds the product exactly, where a Long could overflow for longer texts.
    Return (((lngWerteKu * lngWertePr * lngWerteFu * lngWerteAn) * intWertezusatz).ToString)

  End Function

  ''' <summary>
  ''' Overload without a trial period: ue_Monate 0 means no trial license is offered.
  ''' </summary>
  Public Function LizenzOK(ByVal ue_Programm As String, ByVal ue_Funktion As String, Optional ByVal ue_MitMeldungBeiTestlizenz As Boolean = True) As Boolean

    Return LizenzOK(ue_Programm, ue_Funktion, 0, ue_MitMeldungBeiTestlizenz)

  End Function

  ''' <summary>
  ''' Checks the GLLIZENZ row for program and function, both trimmed and upper-cased for the query.
  ''' The customer code comes from GLEINSTELL KUNDENKUERZEL; without it the check fails, unless
  ''' ue_Monate &gt; 0. In that case TEST-LIZENZ is used, and if no row exists the user is offered a
  ''' license for ue_Monate months, which is inserted on Yes. A row passes when its GUELTIGBIS is
  ''' not before today and its LIZENZNR matches LizenzBerechnen for the customer code or for
  ''' TEST-LIZENZ. Errors return False.
  ''' </summary>
  Public Function LizenzOK(ByVal ue_Programm As String, ByVal ue_Funktion As String, ByVal ue_Monate As Integer, Optional ByVal ue_MitMeldungBeiTestlizenz As Boolean = True) As Boolean

    'Testoption(für DMS-Demo auf dem Referenz-PC):
    'Bei JEDER Funktioneaufforderung wird automatisch für 12 Monate verlängert.
    'Dh. die Funktion wird mit "True" zurückgegeben (auch wenn diese nicht im LIZENZ-Pool steht)
    'Wird gesteuert über "ue_Monate > 0"
    '----------------------------------------------------------------------------------------------

#Region " Connection "

    Dim DBIBS_connection As OdbcConnection = Nothing
    Dim DBIBS_Command As OdbcCommand = Nothing
    Dim DBIBS_DataReader As OdbcDataReader = Nothing

#End Region 'Connection

#Region " Dataadapter "

    Dim DBIBS_DataAdapter As New OdbcDataAdapter
    Dim DBIBS_DataTable As New DataTable

#End Region 'Dataadapter

    Dim KUNDENKUERZEL As String = ""

    Dim ZugelassenBis As Date = Nothing
    Dim LizenzNummer As String = ""

    Try

      DBIBS_connection = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
      DBIBS_connection.Open()

      'Hole KUNDENKUERZEL (aus DB-IBS/GLEINSTELL)
      '------------------------------------------
      DBIBS_Command = New OdbcCommand()
      DBIBS_Command.Connection = DBIBS_connection
      DBIBS_Command.CommandText = "SELECT DATEN FROM GLEINSTELL WHERE FIRMA = 0 " & _
        "  AND IDENT = 'KUNDENKUERZEL' " & _
        "  AND PROGRAMM = '*' " & _
        "  AND BENUTZER = '*'"
      DBIBS_Command.CommandType = CommandType.Text

      DBIBS_DataReader = DBIBS_Command.ExecuteReader

      If Not DBIBS_DataReader.Read Then
        If ue_Monate > 0 Then
          KUNDENKUERZEL = "TEST-LIZENZ"
        Else
          Return False
        End If
      Else
        ' A blank DATEN value counts like a missing row.
        If DBIBS_DataReader("DATEN").ToString.Trim = "" Then
          If ue_Monate > 0 Then
            KUNDENKUERZEL = "TEST-LIZENZ"
          Else
            Return False
          End If
        Else
          ' The code is used untrimmed, and LizenzBerechnen includes every character, trailing
          ' blanks too.
          KUNDENKUERZEL = DBIBS_DataReader("DATEN").ToString
        End If
      End If
      DBIBS_DataReader.Close()

      'Lizenz ermitteln
      '----------------
      DBIBS_Command = New OdbcCommand()
      DBIBS_Command.Connection = DBIBS_connection
      DBIBS_Command.CommandText = "SELECT * FROM GLLIZENZ WHERE PROGRAMM = ?" &
                                  "   AND FUNKTION = ?"
      DBIBS_Command.Parameters.Clear()
      DBIBS_Command.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = ue_Programm.Trim.ToUpper
      DBIBS_Command.Parameters.Add("FUNKTION", OdbcType.VarChar).Value = ue_Funktion.Trim.ToUpper

      DBIBS_DataAdapter.SelectCommand = DBIBS_Command

      ' The insert command is only prepared when a trial license may be written.
      If ue_Monate > 0 Then
        Dim DBIBS_CommandBuilder As OdbcCommandBuilder = New OdbcCommandBuilder(DBIBS_DataAdapter)
        DBIBS_DataAdapter.InsertCommand = DBIBS_CommandBuilder.GetInsertCommand(True)
      End If

      DBIBS_DataAdapter.Fill(DBIBS_DataTable)

      If DBIBS_DataTable.Rows.Count = 0 AndAlso ue_Monate > 0 Then
        ' Example: ue_Monate 12 gives validity up to the same day twelve months after today's
        ' server date.
        Dim neu_GueltigBis As Date = DateAdd(DateInterval.Month, ue_Monate, ZeitMarke.Date)
        If MessageBox.Show("Das Programm / die Funktion < " & ue_Programm.Trim.ToUpper & "><" & ue_Funktion.Trim.ToUpper & "> ist lizenz-geschützt." _
                           & vbNewLine & vbNewLine _
                           & "Wenn Sie mit 'Ja' bestätigen, bekommen Sie eine begrenzte Lizenz bis zum" & vbNewLine & vbNewLine _
                           & neu_GueltigBis.ToString("dd.MM.yyyy") & vbNewLine & vbNewLine _
                           & "Danach können Sie das Programm nicht mehr nutzen und müssen eine Verlängerung bei EDV Valnolio beantragen.",
                           "Lizenz",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question,
                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
          Dim DBIBS_Row As DataRow = DBIBS_DataTable.NewRow
          DBIBS_Row.Item("PROGRAMM") = ue_Programm
          DBIBS_Row.Item("FUNKTION") = ue_Funktion
          DBIBS_Row.Item("GUELTIGBIS") = neu_GueltigBis
          ' LIZENZNR is computed from the arguments as passed and the same expiry, so the check
          ' below accepts the new row at once.
          DBIBS_Row.Item("LIZENZNR") = LizenzBerechnen(KUNDENKUERZEL, ue_Programm, ue_Funktion, neu_GueltigBis)
          DBIBS_DataTable.Rows.Add(DBIBS_Row)
          DBIBS_DataAdapter.Update(DBIBS_DataTable)
        End If
      End If

      ' Only the first row is checked; a row whose GUELTIGBIS is before today's server date fails.
      If (DBIBS_DataTable.Rows.Count = 0) OrElse (CDate(DBIBS_DataTable.Rows(0).Item("GUELTIGBIS")) < ZeitMarke.Date) Then
        Return False
      Else
        ZugelassenBis = CDate(DBIBS_DataTable.Rows(0).Item("GUELTIGBIS"))
        LizenzNummer = DBIBS_DataTable.Rows(0).Item("LIZENZNR").ToString
        ' The number is recomputed from the raw arguments, so a row only passes when the caller
        ' spells program and function exactly as when the number was made.
        If LizenzNummer = LizenzBerechnen(KUNDENKUERZEL, ue_Programm, ue_Funktion, ZugelassenBis) _
           OrElse LizenzNummer = LizenzBerechnen("TEST-LIZENZ", ue_Programm, ue_Funktion, ZugelassenBis) Then
          ' The notice appears only for a limited license, one whose expiry lies between
          ' Date.MinValue and the far-future cutoff in the code.
          If ue_MitMeldungBeiTestlizenz _
             AndAlso (ZugelassenBis > DateTime.MinValue) _
             AndAlso (ZugelassenBis < CDate("31.12.2099")) Then
            MessageBox.Show("Das Programm / die Funktion < " & ue_Programm.Trim.ToUpper & "><" & ue_Funktion.Trim.ToUpper & "> ist lizenz-geschützt." _
                            & vbNewLine & vbNewLine _
                            & "Sie haben eine beschränkte Lizenz bis zum " & ZugelassenBis.ToString("dd.MM.yyyy") & ".",
                            "Lizenz",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
          End If
          Return True
        Else
          Return False
        End If
      End If

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)


    Finally
      ' Finally closes reader, adapter, command and connection on every path, including the early
      ' False returns.
      If Not DBIBS_DataReader Is Nothing Then
        If Not DBIBS_DataReader.IsClosed Then DBIBS_DataReader.Close()
      End If
      If Not DBIBS_DataAdapter Is Nothing Then DBIBS_DataAdapter.Dispose()
      If Not DBIBS_Command Is Nothing Then DBIBS_Command.Dispose()
      If Not DBIBS_connection Is Nothing Then
        If Not DBIBS_connection.State = 0 Then DBIBS_connection.Close()
        DBIBS_connection.Dispose()
      End If
    End Try

  End Function

  ''' <summary>
  ''' Computes the process license number that VERFLIZcheck compares, in the same way as
  ''' LizenzBerechnen but with the count in place of the function. The count is written with five
  ''' digits, and each digit's character code is multiplied by its position before 1 is subtracted.
  ''' Example: 5 gives 00005 and 47+95+143+191+264 = 740. A count above 99999 gives more digits and
  ''' so more terms.
  ''' </summary>
  Friend Function VerfLizBerechnen(ByVal ue_KundenKuerzel As String, ByVal ue_Verfahren As String, ByVal ue_Anzahl As Integer, ByVal ue_GueltigBis As Date) As String

    'vben-Verschlüsselung

    Dim lngWerteKu As Decimal = 0
    Dim lngWertePr As Decimal = 0
    Dim lngWerteFu As Decimal = 0
    Dim lngWerteAn As Decimal = 0
    Dim intWertezusatz As Integer = 0
    Dim stranzahl, strgueltigBis As String

    For intWpos As Integer = 1 To ue_KundenKuerzel.Length             '--> ASC-Werte addieren
      lngWerteKu += Asc(Mid(ue_KundenKuerzel, intWpos, 1)) - 1
      If Asc(Mid(ue_KundenKuerzel, intWpos, 1)) > intWertezusatz Then
        intWertezusatz = Asc(Mid(ue_KundenKuerzel, intWpos, 1))  '--> HÖCHSTEN ASC-Wert für Endmultiplikation
      End If
    Next
    For intWpos As Integer = 1 To ue_Verfahren.Length             '--> ASC-Werte addieren
      lngWertePr += Asc(Mid(ue_Verfahren, intWpos, 1)) - 1
      If Asc(Mid(ue_Verfahren, intWpos, 1)) > intWertezusatz Then
        intWertezusatz = Asc(Mid(ue_Verfahren, intWpos, 1))  '--> HÖCHSTEN ASC-Wert für Endmultiplikation
      End If
    Next

    stranzahl = ue_Anzahl.ToString("00000")
    For intWpos As Integer = 1 To stranzahl.Length             '--> ASC-Werte addieren
      lngWerteFu += Asc(Mid(stranzahl, intWpos, 1)) * intWpos - 1
      If Asc(Mid(stranzahl, intWpos, 1)) > intWertezusatz Then
        intWertezusatz = Asc(Mid(stranzahl, intWpos, 1))  '--> HÖCHSTEN ASC-Wert für Endmultiplikation
      End If
    Next
    strgueltigBis = ue_GueltigBis.ToString("dd.MM.yyyy")
    For intWpos As Integer = 1 To strgueltigBis.Length             '--> ASC-Werte addieren
      lngWerteAn += Asc(Mid(strgueltigBis, intWpos, 1)) - 1
      If Asc(Mid(strgueltigBis, intWpos, 1)) > intWertezusatz Then
        intWertezusatz = Asc(Mid(strgueltigBis, intWpos, 1))  '--> HÖCHSTEN ASC-Wert für Endmultiplikation
      End If
    Next

    Return (((lngWerteKu * lngWertePr * lngWerteFu * lngWerteAn) * intWertezusatz).ToString)

  End Function

#End Region 'Lizenz-Berechnung

#Region " Assembly "

  ''' <summary>
  ''' Resolves a type named GL. plus the upper-cased program name, so abc gives GL.ABC. Type.GetType
  ''' with a name lacking an assembly searches only the calling assembly and mscorlib, and returns
  ''' Nothing when no such type exists.
  ''' </summary>
  Public Function ProgrammAusGLModule(ByVal ue_PROGRAMM As String) As Type

    Dim lokProgName As String = "GL." & UCase(ue_PROGRAMM)
    Return Type.GetType(lokProgName)

  End Function

#End Region 'Assembly

#Region " Befehle "

  ''' <summary>
  ''' The Menu setters register the host's callbacks in the module fields; a later call replaces the
  ''' earlier callback.
  ''' </summary>
  Public Sub MenuPGMEnde(ByVal ue_PGMEnde As PGMEnde)
    myPGMEnde = ue_PGMEnde
  End Sub

  Public Sub MenuPGMStart(ByVal ue_PGMStart As PGMStart)
    myPGMStart = ue_PGMStart
  End Sub

  Public Function MenuPGMinAssembly(ByVal ue_PGMinAssembly As PGMinAssembly) As Boolean
    myPGMinAssembly = ue_PGMinAssembly
  End Function


  Public Sub MenuRufeFunktion(ByVal ue_RufeFunktion As RufeFunktion)
    myRufeFunktion = ue_RufeFunktion
  End Sub

  Public Sub MenuHole_FIGRP(ByVal ue_Hole_FIGRP As Hole_FIGRP)
    myHole_FIGRP = ue_Hole_FIGRP
  End Sub

#End Region 'Befehle

#Region " Pfade List&Label "

  ''' <summary>
  ''' Only the existence of the folder is tested, not its content; without it the result is False,
  ''' with a message unless ue_Silent is set.
  ''' </summary>
  Public Function CheckPfadLLDLL(ByVal ue_LL_DLLPfad As String, Optional ByVal ue_Silent As Boolean = False) As Boolean

    Try

      If Not My.Computer.FileSystem.DirectoryExists(ue_LL_DLLPfad) Then
        If Not ue_Silent Then
          MessageBox.Show("ACHTUNG: Das Verzeichnis mit den List&Label-DLLs (" & ue_LL_DLLPfad & ") existiert nicht. " & _
                          "Es können deshalb keine Druckausgaben erfolgen." & vbNewLine & vbNewLine & _
                          "Bitte wenden Sie sich an den Administrator.",
                          "List&Label",
                          MessageBoxButtons.OK,
                          MessageBoxIcon.Error)
        End If
        Return False
      End If

      Return True

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return False

    End Try

  End Function

  ''' <summary>
  ''' Warns, under the caller's caption, when the print folder for the current company is missing,
  ''' for example Firma 7 gives PfadDruckDir\FA007. It also warns when the current process already
  ''' has a print list number above 9000 in DRKOPF. Both checks only warn and change nothing.
  ''' </summary>
  Public Sub CheckDruck(ByVal ue_MessageBoxCaption As String)

#Region " Connection "

    Dim DBIBS_connection As OdbcConnection = Nothing
    Dim DBIBS_Command As OdbcCommand = Nothing

#End Region 'Connection

    Try

      If Not My.Computer.FileSystem.DirectoryExists(GLDLLVar.PfadDruckDir & "\FA" & GLDLLVar.Firma.ToString("000")) Then
        MessageBox.Show("Das Druckverzeichnis" & vbNewLine & vbNewLine _
                        & GLDLLVar.PfadDruckDir & "\FA" & GLDLLVar.Firma.ToString("000") & vbNewLine & vbNewLine _
                        & "ist nicht vorhanden. Bitte wenden Sie sich an den Administrator.",
                        ue_MessageBoxCaption,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
      End If

      DBIBS_Command = New OdbcCommand()
      DBIBS_connection = New OdbcConnection(GLDLLVar.cnnStrgDBIBS)
      DBIBS_connection.Open()

      DBIBS_Command.Connection = DBIBS_connection
      DBIBS_Command.CommandText = "SELECT COUNT(*) FROM DRKOPF WHERE FIRMA = ?" & _
                                  "   AND VERFAHREN = ?" & _
                                  "   AND SPNR > 9000"
      DBIBS_Command.CommandType = CommandType.Text
      ' The parameters are bound by position, in the order of the ? placeholders.
      DBIBS_Command.Parameters.Add("FIRMA", OdbcType.Int).Value = GLDLLVar.Firma
      DBIBS_Command.Parameters.Add("VERFAHREN", OdbcType.Char).Value = GLDLLVar.VERFAHREN

      If iBSInt(DBIBS_Command.ExecuteScalar) > 0 Then
        MessageBox.Show("ACHTUNG: Die höchste Drucklisten-Nr. ist größer als 9000." & vbLf & vbLf & _
                        "Bitte löschen oder komprimieren Sie die Drucklisten, da Sie sonst bald keine Drucklisten mehr erzeugen können.",
                        ue_MessageBoxCaption,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
      End If

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)


    Finally
      If Not DBIBS_Command Is Nothing Then DBIBS_Command.Dispose()
      If Not DBIBS_connection Is Nothing Then
        If Not DBIBS_connection.State = 0 Then DBIBS_connection.Close()
        DBIBS_connection.Dispose()
      End If

    End Try

  End Sub

#End Region 'Pfade List&Label

#Region " Datentype-conversion "

  ''' <summary>
  ''' Reads a flag column. On MSS the value is converted with CBool; on other databases T gives
  ''' True, F gives False, and DBNull or any other text gives ue_Default.
  ''' </summary>
  Public Function DBIstTF(ByVal ue_Wert As Object, ByVal ue_Default As Boolean) As Boolean

    'Cast-Operator boolean
    'Wert aus der Datenbank(DB/IBS) auf "EDV-like" - "T"-"TRUE" - "F"-"FALSE"

    If GLDLLVar.DBIBS_DBTYP = "MSS" Then
      Return CBool(ue_Wert)

    Else
      If ue_Wert Is DBNull.Value Then
        Return ue_Default
      ElseIf CStr(ue_Wert) = "T" Then
        Return True
      ElseIf CStr(ue_Wert) = "F" Then
        Return False
      Else
        Return ue_Default
      End If

    End If

  End Function

  ''' <summary>
  ''' Inverse of DBIstTF: MSS gets the Boolean itself, other databases T or F.
  ''' </summary>
  Public Function DBMacheTF(ByVal ue_TF As Boolean) As Object

    'Cast-Operator boolean
    'Wert zurück in die Datenbank(DB/IBS)
    'wenn "TRUE" dann 'T'
    'wenn "FALSE" dann 'F'

    If GLDLLVar.DBIBS_DBTYP = "MSS" Then
      Return ue_TF

    Else
      If ue_TF Then
        Return "T"
      Else
        Return "F"
      End If

    End If

  End Function

  ''' <summary>
  ''' Does not depend on the database type. Nothing, DBNull and F give False, and T gives True.
  ''' Other text is parsed as True or False regardless of case, and everything else, such as 1 or J,
  ''' gives False.
  ''' </summary>
  Public Function iBSBool(ByVal pObject As Object) As Boolean

    If pObject Is DBNull.Value OrElse pObject Is Nothing OrElse pObject.ToString = "F" Then
      Return False

    ElseIf pObject.ToString = "T" Then
      Return True

    Else
      Dim result As Boolean
      If Boolean.TryParse(pObject.ToString, result) Then Return result
      Return False
    End If

  End Function

  ''' <summary>
  ''' Parses the text form with the current culture; Nothing, DBNull or unparsable text gives New
  ''' Date, that is Date.MinValue.
  ''' </summary>
  Public Function iBSDate(ByVal pObject As Object) As Date

    If pObject Is DBNull.Value OrElse pObject Is Nothing Then
      Return New Date

    Else
      Dim result As Date
      If Date.TryParse(pObject.ToString, result) Then Return result
      Return New Date
    End If

  End Function

  ''' <summary>
  ''' The text must parse with the current culture; the value returned is CDbl of the original
  ''' object, not the parsed result. Nothing, DBNull or unparsable text gives 0.
  ''' </summary>
  Public Function iBSDbl(ByVal pObject As Object) As Double

    If pObject Is DBNull.Value OrElse pObject Is Nothing Then
      Return 0
    Else
      Dim result As Double
      If Double.TryParse(pObject.ToString, result) Then Return CDbl(pObject)
      Return 0
    End If

  End Function

  ''' <summary>
  ''' Same rule as iBSDbl for Decimal: parse check on the text, then CDec of the original object,
  ''' and 0 otherwise.
  ''' </summary>
  Public Function iBSDec(ByVal pObject As Object) As Decimal

    If pObject Is DBNull.Value OrElse pObject Is Nothing Then
      Return 0
    Else
      Dim result As Decimal
      If Decimal.TryParse(pObject.ToString, result) Then Return CDec(pObject)
      Return 0
    End If

  End Function

  ''' <summary>
  ''' Only whole numbers from 0 to 255 parse; 256, -1 or 1.5 give 0.
  ''' </summary>
  Public Function iBSByte(ByVal pObject As Object) As Byte

    If pObject Is DBNull.Value OrElse pObject Is Nothing Then
      Return 0
    Else
      Dim result As Byte
      If Byte.TryParse(pObject.ToString, result) Then Return result
      Return 0
    End If

  End Function

  ''' <summary>
  ''' Whole numbers only: 12.5, a value beyond the Int32 range, Nothing or DBNull all give 0.
  ''' </summary>
  Public Function iBSInt(ByVal pObject As Object) As Integer

    If pObject Is DBNull.Value OrElse pObject Is Nothing Then
      Return 0
    Else
      Dim result As Int32
      If Int32.TryParse(pObject.ToString, result) Then Return result
      Return 0
    End If

  End Function

  ''' <summary>
  ''' Same rule as iBSInt for 64-bit values.
  ''' </summary>
  Public Function iBSLng(ByVal pObject As Object) As Long

    If pObject Is DBNull.Value OrElse pObject Is Nothing Then
      Return 0
    Else
      Dim result As Int64
      If Int64.TryParse(pObject.ToString, result) Then Return result
      Return 0
    End If

  End Function

  ''' <summary>
  ''' Turns Nothing and DBNull into an empty string, so callers can compare and trim without testing
  ''' for null.
  ''' </summary>
  Public Function iBSStr(ByVal pObject As Object) As String

    If pObject Is DBNull.Value OrElse pObject Is Nothing Then
      Return ""
    Else
      Return pObject.ToString
    End If

  End Function

  ''' <summary>
  ''' Val reads the leading number with a point as decimal separator and stops at the first other
  ''' character, so 12abc gives 12 and 3,5 gives 3.
  ''' </summary>
  Public Function iBSVal(ByVal pObject As Object) As Double

    If pObject Is DBNull.Value OrElse pObject Is Nothing Then
      Return 0
    Else
      Return Val(pObject)
    End If

  End Function

  ''' <summary>
  ''' Same mapping as DBMacheTF.
  ''' </summary>
  Public Function iBSDBBool(ByVal pBool As Boolean) As Object

    If GLDLLVar.DBIBS_DBTYP = "MSS" Then
      Return pBool

    Else
      If pBool Then
        Return "T"
      Else
        Return "F"
      End If

    End If

  End Function

  ''' <summary>
  ''' Writing counterpart of iBSDate: New Date, with Ticks 0, is stored as NULL, and reading NULL
  ''' back through iBSDate gives New Date again.
  ''' </summary>
  Public Function iBSDBDate(ByVal pDate As Date) As Object
    If pDate.Ticks = 0 Then
      Return DBNull.Value
    Else
      Return pDate
    End If
  End Function

  ''' <summary>
  ''' This and the following iBSDB writers store 0 as NULL, mirroring the readers that turn NULL
  ''' into 0, so a stored 0 and a stored NULL cannot be told apart.
  ''' </summary>
  Public Function iBSDBDbl(ByVal pDouble As Double) As Object
    If pDouble = 0 Then
      Return DBNull.Value
    Else
      Return pDouble
    End If
  End Function

  Public Function iBSDBDec(ByVal pDecimal As Decimal) As Object
    If pDecimal = 0 Then
      Return DBNull.Value
    Else
      Return pDecimal
    End If
  End Function

  Public Function iBSDBByte(ByVal pByte As Byte) As Object
    If pByte = 0 Then
      Return DBNull.Value
    Else
      Return pByte
    End If
  End Function

  Public Function iBSDBInt(ByVal pInteger As Integer) As Object
    If pInteger = 0 Then
      Return DBNull.Value
    Else
      Return pInteger
    End If
  End Function

  Public Function iBSDBLng(ByVal pLong As Long) As Object
    If pLong = 0 Then
      Return DBNull.Value
    Else
      Return pLong
    End If
  End Function

  ''' <summary>
  ''' Nothing and the empty string are stored as NULL; a string of blanks is kept as it is.
  ''' </summary>
  Public Function iBSDBStr(ByVal pString As String) As Object

    If pString Is DBNull.Value Then
      Return DBNull.Value
    ElseIf pString Is Nothing Then
      Return DBNull.Value
    ElseIf pString = "" Then
      Return DBNull.Value
    Else
      Return pString
    End If

  End Function

#End Region 'Datentype-conversion

#Region " Verfahrens-ini "

  ''' <summary>
  ''' Loads process-wide options from GLPARAM. SONST/# switches messages and the company short-name
  ''' flag. DRATENEX/# supplies interface, control value, user and decrypted password, and all four
  ''' are cleared when that row is missing. The SONST flags are only ever set to True here.
  ''' </summary>
  Public Sub Init_Verfahren()

    Try

      'MITMITTEILUNGEN
      '---------------
      Dim DBIBS_DataRow As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "SONST", "#")
      If Not DBIBS_DataRow Is Nothing Then
        If UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "MITMITTEILUNGEN") = "JA" Then
          GLDLLVar.MitMitteilungen = True
          ' Der Menübaum startet den Timer; jeder Tick prüft auf neue Mitteilungen.
          If GLDLLVar.MitteilungsTimer Is Nothing Then
            ' The timer is created only once, at 60000 ms, that is one minute, so repeated calls
            ' add no second Tick handler; it is not started here.
            GLDLLVar.MitteilungsTimer = New Timer With {.Interval = 60000}
            AddHandler GLDLLVar.MitteilungsTimer.Tick, AddressOf timerMitteilung_Tick
          End If
        End If
        If UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "GLFIRMA_KBEZ") = "JA" Then
          GLDLLVar.GLFIRMA_KBEZ1 = True
        End If
      End If


      'DRATENEX
      '-----
      DBIBS_DataRow = DBZugriff.GetGLPARAM_1ROW(0, "DRATENEX", "#")
      If Not DBIBS_DataRow Is Nothing Then

        GLDLLVar.dratenex_Interface = UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "DRATENEX_INTERFACE")
        GLDLLVar.dratenex_kontrool = UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "DRATENEX_KONTROOL")
        GLDLLVar.dratenex_User = UFModule.GetItemID(DBIBS_DataRow("DATEN").ToString, "DRATENEX_USER")

        Dim iBSCrypt As New iBSCrypt
        ' The stored password is passed through iBSCrypt.Entschluesseln, and only its
        ' DecryptedString is kept.
        iBSCrypt.Entschluesseln(True, UFModule.GetItemID(iBSStr(DBIBS_DataRow("DATEN")), "DRATENEX_PASSWORD"), "dratenex")
        GLDLLVar.dratenex_Password = iBSCrypt.DecryptedString

      Else

        GLDLLVar.dratenex_Interface = ""
        GLDLLVar.dratenex_kontrool = ""
        GLDLLVar.dratenex_User = ""
        GLDLLVar.dratenex_Password = ""

      End If


    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)

    End Try

  End Sub

#End Region 'Verfahrens-ini

#Region " Passwort-Überprüfung "

  ''' <summary>
  ''' Finds the working form of a database password read from the login XML. The value is first
  ''' decoded with CodeKlar and tried; if that connects, ue_PWD becomes the decoded password.
  ''' Otherwise the value is tried as plain text. If that connects, the XML field is rewritten with
  ''' the encoded form, so the next start takes the first path. A missing field returns False
  ''' without writing, and a missing file still returns True. When neither form connects, a message
  ''' appears only for DBPWD and False is returned.
  ''' </summary>
  Public Function CheckPWD(ByVal ue_XML_Datei As String,
                           ByVal ue_FeldName As String,
                           ByVal ue_DSN As String,
                           ByVal ue_USER As String,
                           ByRef ue_PWD As String) As Boolean

    'Überprüfung, ob das entschlüsselte PASSWORT aus der LOGIN-XML gültig oder ungültig ist
    '--> Das Verbindens-PASSWORT darf auf keinen Fall verschlüsselt in der LOGIN.XML hinterlegt sein !!!!!

    'OLD: Überprüfung, ob das PASSWORT aus der LOGIN.XML verschlüsselt ist
    'Wenn 'Nein', dann wird das 'Original'-PASSWORT gemerkt
    'Wird jetzt zu einem normalen PASSWORT-Feld mit 'Klartext in der LOGIN-XML' umgeändert '
    'und neu geschrieben (verschlüsselt).
    'Bitte an alle Kollegen weitergeben.

    '//////////////////////////////////////////////////////////////////////////////////////////////////////////

#Region " Datenset "

    Dim cryPWD As New telleRioPassWort

#End Region 'Datenset

    Try
      Dim ueDSN As String = ue_DSN
      Dim ueUSER As String = ue_USER
      Dim uePWD As String = cryPWD.CodeKlar(ue_PWD)

      'zuerst Passwort-Check (mit Verschlüsselung)
      If CheckPWD_Open(ueDSN, ueUSER, uePWD) Then
        ue_PWD = cryPWD.CodeKlar(ue_PWD)
        Return True
      Else
        If CheckPWD_Open(ue_DSN, ue_USER, ue_PWD) Then
          If My.Computer.FileSystem.FileExists(ue_XML_Datei) Then
            Dim myDS As New DataSet()
            myDS.ReadXml(ue_XML_Datei)
            If myDS.Tables(0).Columns.Contains(ue_FeldName) Then
              ' Only the first row of the first table is changed, and WriteXml writes the whole
              ' DataSet back to the same file.
              myDS.Tables(0).Rows(0).Item(ue_FeldName) = cryPWD.PWD(ue_PWD)
              myDS.WriteXml(ue_XML_Datei)
            Else
              Exit Function
            End If
          End If
          Return True
        Else
          If ue_FeldName = "DBPWD" Then
            MessageBox.Show("Das Passwort " & ue_FeldName & " der LOGIN.XML ist nicht korrekt." & vbLf & "Bitte überprüfen Sie das Passwort." & _
                            vbLf & "Läuft die Datenbank oder ist der Zugang gesperrt?",
                            "CheckPWD",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
          End If
        End If
      End If
    Catch ex As Exception
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Test login: builds an ODBC connection string from user, DSN and password, then opens and
  ''' closes it; any failure returns False. ue_PWD is ByRef but is not changed.
  ''' </summary>
  Private Function CheckPWD_Open(ByVal ue_DSN As String,
                                 ByVal ue_USER As String,
                                 ByRef ue_PWD As String) As Boolean

    Dim ueConnectionString As String = "uid=" & ue_USER & ";dsn=" & ue_DSN & ";pwd=" & ue_PWD
    Dim ueConnection As New OdbcConnection(ueConnectionString)

    Try
      ueConnection.Open()
      ueConnection.Close()
      Return True

    Catch ex As Exception
      Return False

    Finally
      ueConnection.Dispose()

    End Try

  End Function

#End Region 'Passwort-Überprüfung

#Region " Sonder-Passwort-Überprüfung "

  ''' <summary>
  ''' Like CheckPWD, but for a named table in another XML file and in the opposite order. The
  ''' password is first tried as plain text and, if it connects, written encoded into the PWD column
  ''' of the table's first row. Any exception in that part, including while writing the XML,
  ''' replaces ue_PWD with its CodeKlar-decoded form and tries again. An error in the second attempt
  ''' is not caught and leaves this method. ue_MSS_DATABASE adds a Database entry to the connection
  ''' string.
  ''' </summary>
  Public Sub CheckPWDSonder(ByVal ue_XML_Datei As String,
                            ByVal ue_TaellenName As String,
                            ByVal ue_DSN As String,
                            ByVal ue_USER As String,
                            ByRef ue_PWD As String,
                            Optional ByVal ue_MSS_DATABASE As String = "")

    'Überprüfung, ob das PASSWORT aus der XML-Datei verschlüsselt ist
    'Wenn 'Nein', dann wird das 'Original'-PASSWORT gemerkt 
    'Wird jetzt zu einem normalen PASSWORT-Feld mit 'Klartext in der XML-Datei' umgeändert
    'und neu geschrieben (verschlüsselt). 
    'Informationstext an alle Kollegen weitergeben. 
    '----------------------------------------------------- 

    '//////////////////////////////////////////////////////////////////////////////////////////////////////////
    Dim DBIBS_connection As OdbcConnection = Nothing
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////

    Dim cryPWD As New telleRioPassWort

    Dim lokConnectionString As String = "uid=" & ue_USER & ";dsn=" & ue_DSN & ";pwd=" & ue_PWD
    If ue_MSS_DATABASE <> "" Then lokConnectionString += ";Database=" & ue_MSS_DATABASE

    DBIBS_connection = New OdbcConnection(lokConnectionString)

    Try
      DBIBS_connection.Open()
      DBIBS_connection.Close()


      If My.Computer.FileSystem.FileExists(ue_XML_Datei) Then
        Dim myDS As New DataSet()
        myDS.ReadXml(ue_XML_Datei)
        If myDS.Tables.Contains(ue_TaellenName) Then
          myDS.Tables(ue_TaellenName).Rows(0)("PWD") = cryPWD.PWD(ue_PWD)
          myDS.WriteXml(ue_XML_Datei)
        Else
          Exit Sub
        End If
      End If


    Catch ex As Exception
      ue_PWD = cryPWD.CodeKlar(ue_PWD)
      If Not DBIBS_connection Is Nothing Then DBIBS_connection.Dispose()

      lokConnectionString = "uid=" & ue_USER & ";dsn=" & ue_DSN & ";pwd=" & ue_PWD
      If ue_MSS_DATABASE <> "" Then lokConnectionString += ";Database=" & ue_MSS_DATABASE

      DBIBS_connection = New OdbcConnection(lokConnectionString)
      DBIBS_connection.Open()
      DBIBS_connection.Close()

    Finally
      ' Runs after both paths; the connection disposed in Catch has already been replaced by the
      ' second one.
      If DBIBS_connection.State <> 0 Then DBIBS_connection.Close()
      DBIBS_connection.Dispose()

    End Try

  End Sub

#End Region 'Sonder-Passwort-Überprüfung

#Region " LOGIN-XML "

  ''' <summary>
  ''' Reads the login XML whose path is ue_arguments(1). A streaming pass remembers the last element
  ''' name and assigns each following text node by that name, ignoring case, to a ByRef output or a
  ''' GLDLLVar field. Unknown names are ignored, and a repeated element overwrites the earlier
  ''' value. A second pass loads the file as a DataSet and copies the tables UFDATEN and LOGIN_EINST
  ''' into ue_dsiBS. LOESCHEN=JA deletes the file afterwards. Empty logging settings then get
  ''' defaults and cnnStrgLOGA is built. Returns False on error.
  ''' </summary>
  Public Function Lese_LOGIN_XML(ByVal ue_arguments As String(),
                                 ByRef ue_PROGRAMM As String,
                                 ByRef ue_DBIBS_DSN As String,
                                 ByRef ue_DBIBS_USER As String,
                                 ByRef ue_DBIBS_PWD As String,
                                 ByRef ue_DBIBS_DBTYP As String,
                                 ByRef ue_GEIBS_DSN As String,
                                 ByRef ue_GEIBS_USER As String,
                                 ByRef ue_GEIBS_PWD As String,
                                 ByRef ue_FIRMA As Integer,
                                 ByRef ue_BENUTZER As String,
                                 ByRef ue_dsiBS As DataSet) As Boolean

    '<-------------------------------------------------------->
    '< Einlesen der Pointer-XML-Datei + der USER-XML-Datei    >
    '< FPNET_IBS.XML + FPNET_USER.XML                         >
    '<-------------------------------------------------------->

    Dim strmr As System.IO.StreamReader = Nothing
    Dim xmltx As Xml.XmlTextReader = Nothing
    Dim pointerxml As String
    Dim NodeName As String = ""
    Dim Loeschen As String = ""

    Try
      ' With fewer than two arguments, the index access throws and the method returns False.
      pointerxml = ue_arguments(1)
      strmr = New System.IO.StreamReader(pointerxml, System.Text.Encoding.UTF8)
      xmltx = New Xml.XmlTextReader(strmr)
      ' With XmlResolver set to Nothing, the reader resolves no external entities or DTDs.
      xmltx.XmlResolver = Nothing

      While xmltx.Read()
        Select Case xmltx.NodeType
          Case Xml.XmlNodeType.Element
            NodeName = xmltx.Name
          ' Whitespace between elements is a separate node type, so it never overwrites a value.
          Case Xml.XmlNodeType.Text
            Select Case NodeName.ToUpper
              Case "PROGRAMM"
                ue_PROGRAMM = xmltx.Value
              Case "DBDSN"
                ue_DBIBS_DSN = xmltx.Value
              Case "DBUSER"
                ue_DBIBS_USER = xmltx.Value
              Case "DBPWD"
                ue_DBIBS_PWD = xmltx.Value
              Case "DBTYP"
                ue_DBIBS_DBTYP = xmltx.Value

              Case "DB_CS"
                GLDLLVar.DBIBS_CS = iBSStr(xmltx.Value)

              Case "DBIBS_MSS_DATABASE"
                GLDLLVar.DBIBS_MSS_DATABASE = xmltx.Value

              Case "GEDSN"
                ue_GEIBS_DSN = xmltx.Value
              Case "GEUSER"
                ue_GEIBS_USER = xmltx.Value
              Case "GEPWD"
                ue_GEIBS_PWD = xmltx.Value

              Case "GE_CS"
                GLDLLVar.GEIBS_CS = iBSStr(xmltx.Value)

              Case "FIRMA"
                ' A non-numeric FIRMA becomes 0 through iBSInt instead of ending the read.
                ue_FIRMA = iBSInt(xmltx.Value)
              Case "BENUTZER"
                ue_BENUTZER = xmltx.Value
              Case "LOESCHEN"
                Loeschen = xmltx.Value

                'Logging
                '-------
              Case "LOGADSN"
                GLDLLVar.LOGA_DSN = xmltx.Value
              Case "LOGAUSER"
                GLDLLVar.LOGA_USER = xmltx.Value
              Case "LOGAPWD"
                GLDLLVar.LOGA_PWD = xmltx.Value

              Case "LOGA_MSS_DATABASE"
                GLDLLVar.LOGA_MSS_DATABASE = xmltx.Value

                'Kabeleigenanteile
                '-----------------
              Case "KADSN"
                GLDLLVar.KAIBS_DSN = xmltx.Value
              Case "KAUSER"
                GLDLLVar.KAIBS_USER = xmltx.Value
              Case "KAPWD"
                GLDLLVar.KAIBS_PWD = xmltx.Value

                'DMS-NEMG
                '--------
              Case "NEMGDSN"
                GLDLLVar.NEMG_DSN = xmltx.Value
              Case "NEMGUSER"
                GLDLLVar.NEMG_USER = xmltx.Value
              Case "NEMGPWD"
                GLDLLVar.NEMG_PWD = xmltx.Value

            End Select
        End Select
      End While
      xmltx.Close()
      xmltx = Nothing

      'Datenset füllen
      '---------------
      Dim ueDSiBS As New DataSet
      ' A file that does not load as a DataSet leaves ueDSiBS empty; the values from the first
      ' pass still apply.
      Try
        ueDSiBS.ReadXml(pointerxml)
      Catch ex As Exception
      End Try

      If ueDSiBS.Tables.Contains("UFDATEN") Then
        ' Copy is needed because a DataTable can belong to only one DataSet; Tables.Add throws if
        ' ue_dsiBS already has a table of that name, which makes the method return False.
        Dim ueDT = ueDSiBS.Tables("UFDATEN").Copy
        ue_dsiBS.Tables.Add(ueDT)
      End If

      If ueDSiBS.Tables.Contains("LOGIN_EINST") Then
        Dim ueDT = ueDSiBS.Tables("LOGIN_EINST").Copy
        ue_dsiBS.Tables.Add(ueDT)
      End If

      If Loeschen = "JA" Then
        ' The file is deleted only after both reads are done.
        System.IO.File.Delete(pointerxml)
      End If

      'Logging
      '-------
      If GLDLLVar.LOGA_DSN.Trim = "" Then
        ' Empty logging settings fall back: the DSN to the main database DSN, and user and
        ' password to built-in values.
        GLDLLVar.LOGA_DSN = ue_DBIBS_DSN
      End If
      If GLDLLVar.LOGA_USER = "" Then
        GLDLLVar.LOGA_USER = "L2001"
      End If
      If GLDLLVar.LOGA_PWD = "" Then
        GLDLLVar.LOGA_PWD = "<LOGA_PASSWORD>"
      End If

      GLDLLVar.cnnStrgLOGA = "uid=" & GLDLLVar.LOGA_USER & ";dsn=" & GLDLLVar.LOGA_DSN & ";pwd=" & GLDLLVar.LOGA_PWD

      Return True

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return False

    End Try

  End Function

  ''' <summary>
  ''' Variant for a named process: the elements ue_Verfahren plus DSN, USER and PWD fill the process
  ''' outputs, so KA gives KADSN, KAUSER and KAPWD. The fixed names are tested first, so a process
  ''' named DB never reaches its own cases. FIRMA uses CInt here, so a non-numeric value throws and
  ''' the method returns False. No GLDLLVar fields or logging defaults are set.
  ''' </summary>
  Public Function Lese_LOGIN_XML(ByVal ue_arguments As String(),
                                 ByVal ue_Verfahren As String,
                                 ByRef ue_PROGRAMM As String,
                                 ByRef ue_DBIBS_DSN As String,
                                 ByRef ue_DBIBS_USER As String,
                                 ByRef ue_DBIBS_PWD As String,
                                 ByRef ue_DBIBS_DBTYP As String,
                                 ByRef ue_Verfahren_DSN As String,
                                 ByRef ue_Verfahren_USER As String,
                                 ByRef ue_Verfahren_PWD As String,
                                 ByRef ue_FIRMA As Integer,
                                 ByRef ue_BENUTZER As String,
                                 ByRef ue_dsiBS As DataSet) As Boolean

    '<-------------------------------------------------------->
    '< Einlesen der Pointer-XML-Datei + der USER-XML-Datei    >
    '< FPNET_IBS.XML + FPNET_USER.XML                         >
    '<-------------------------------------------------------->

    Dim strmr As System.IO.StreamReader = Nothing
    Dim xmltx As Xml.XmlTextReader = Nothing
    Dim pointerxml As String
    Dim NodeName As String = ""
    Dim Loeschen As String = ""

    Try
      pointerxml = ue_arguments(1)
      strmr = New System.IO.StreamReader(pointerxml, System.Text.Encoding.UTF8)
      xmltx = New Xml.XmlTextReader(strmr)
      xmltx.XmlResolver = Nothing

      While xmltx.Read()
        Select Case xmltx.NodeType
          Case Xml.XmlNodeType.Element
            NodeName = xmltx.Name
          Case Xml.XmlNodeType.Text
            Select Case NodeName.ToUpper
              Case "PROGRAMM"
                ue_PROGRAMM = xmltx.Value
              Case "DBDSN"
                ue_DBIBS_DSN = xmltx.Value
              Case "DBUSER"
                ue_DBIBS_USER = xmltx.Value
              Case "DBPWD"
                ue_DBIBS_PWD = xmltx.Value
              Case "DBTYP"
                ue_DBIBS_DBTYP = xmltx.Value
              Case ue_Verfahren.Trim.ToUpper & "DSN"
                ue_Verfahren_DSN = xmltx.Value
              Case ue_Verfahren.Trim.ToUpper & "USER"
                ue_Verfahren_USER = xmltx.Value
              Case ue_Verfahren.Trim.ToUpper & "PWD"
                ue_Verfahren_PWD = xmltx.Value
              Case "FIRMA"
                ue_FIRMA = CInt(xmltx.Value)
              Case "BENUTZER"
                ue_BENUTZER = xmltx.Value
              Case "LOESCHEN"
                Loeschen = xmltx.Value
            End Select
        End Select
      End While
      xmltx.Close()
      xmltx = Nothing

      'Datenset füllen
      '---------------
      Dim ueDSiBS As New DataSet
      Try
        ueDSiBS.ReadXml(pointerxml)
      Catch ex As Exception
      End Try

      If ueDSiBS.Tables.Contains("UFDATEN") Then
        Dim ueDT = ueDSiBS.Tables("UFDATEN").Copy
        ue_dsiBS.Tables.Add(ueDT)
      End If

      If ueDSiBS.Tables.Contains("LOGIN_EINST") Then
        Dim ueDT = ueDSiBS.Tables("LOGIN_EINST").Copy
        ue_dsiBS.Tables.Add(ueDT)
      End If

      If Loeschen = "JA" Then
        System.IO.File.Delete(pointerxml)
      End If

      Return True

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)

      Return False

    End Try

  End Function

#End Region 'LOGIN-XML

#Region " GL-Tabellen "

  ''' <summary>
  ''' Adds columns that newer code needs, then loads the customer codes. The two ALTER TABLE
  ''' statements follow the dialect of DBIBS_DBTYP, and their errors, such as a column that already
  ''' exists, are swallowed, so this can run at every start. POS gets no statement. An unknown type
  ''' shows a message and ends before the codes are read. KundenKuerzel and VERFLIZKuerzel come from
  ''' GLEINSTELL with trailing blanks cut; VERFLIZcheck, VERFLIZeinlesen, SDSAnbindung and the
  ''' archive checks read them.
  ''' </summary>
  Public Sub CreateTables()

#Region " Command-Text "

    Dim DBIBS_Command As New OdbcCommand()
    Dim CommandText As String = ""

#End Region 'Command-Text

    Try

      Dim DBIBS_connection As New OdbcConnection(GLDLLVar.cnnStrgDBIBS)

      DBIBS_Command.Connection = DBIBS_connection
      DBIBS_Command.Connection.Open()

      'VERFAHREN entsperren (bei Beendigung)
      '-------------------------------------
      If GLDLLVar.DBIBS_DBTYP = "MSS" Then
        CommandText = "ALTER TABLE ADFAUSER ADD MENNAME_DOTNET VARCHAR(8)"
      ElseIf GLDLLVar.DBIBS_DBTYP = "POS" Then
      ElseIf GLDLLVar.DBIBS_DBTYP = "ORACLE" Then
        CommandText = "ALTER TABLE ADFAUSER ADD MENNAME_DOTNET VARCHAR2(8)"
      Else
        MessageBox.Show("Unbekannter Datenbanktyp. [" & GLDLLVar.DBIBS_DBTYP & "]",
                        "CreateTables",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
        Exit Sub
      End If

      DBIBS_Command.CommandText = CommandText
      DBIBS_Command.CommandType = CommandType.Text

      Try
        ' Each ALTER runs in its own Try, so a failure on the first column does not skip the
        ' second.
        DBIBS_Command.ExecuteNonQuery()
      Catch ex As Exception
      End Try


      'ANMELD-AKTIV_DATUM_ZEIT
      'Session über 1 Tag hinweg unterstützen
      '---------------------------------------
      If GLDLLVar.DBIBS_DBTYP = "MSS" Then
        CommandText = "ALTER TABLE ADANMELD ADD AKTIV_DATUM_ZEIT DATETIME"
      ElseIf GLDLLVar.DBIBS_DBTYP = "POS" Then
      ElseIf GLDLLVar.DBIBS_DBTYP = "ORACLE" Then
        CommandText = "ALTER TABLE ADANMELD ADD AKTIV_DATUM_ZEIT DATE"
      Else
        MessageBox.Show("Unbekannter Datenbanktyp. [" & GLDLLVar.DBIBS_DBTYP & "]",
                        "CreateTables",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
        Exit Sub
      End If

      DBIBS_Command.CommandText = CommandText
      DBIBS_Command.CommandType = CommandType.Text

      Try
        DBIBS_Command.ExecuteNonQuery()
      Catch ex As Exception
      End Try


      ' Each code is read in its own Try; a missing row gives an empty code rather than an error.
      Try
        DBIBS_Command.CommandText = "SELECT DATEN FROM GLEINSTELL WHERE FIRMA = 0 " & _
                                    "  AND IDENT = 'KUNDENKUERZEL' " & _
                                    "  AND PROGRAMM = '*' " & _
                                    "  AND BENUTZER = '*'"
        DBIBS_Command.CommandType = CommandType.Text
        GLDLLVar.KundenKuerzel = iBSStr(DBIBS_Command.ExecuteScalar).TrimEnd
      Catch ex As Exception
      End Try

      Try
        DBIBS_Command.CommandText = "SELECT DATEN FROM GLEINSTELL WHERE FIRMA = 0 " & _
                                    "  AND IDENT = 'VERFLIZKUERZEL' " & _
                                    "  AND PROGRAMM = '*' " & _
                                    "  AND BENUTZER = '*'"
        DBIBS_Command.CommandType = CommandType.Text
        GLDLLVar.VERFLIZKuerzel = iBSStr(DBIBS_Command.ExecuteScalar).TrimEnd
      Catch ex As Exception
      End Try


    Catch ex As Exception
    Finally
      ' Closes the connection on every path, including the Exit Sub for an unknown database type.
      DBIBS_Command.Connection.Close()

    End Try


  End Sub

  ''' <summary>
  ''' Example: for DATEN ANZAHL=10¿GUELTIG_BIS=D¿LIZNR=N and key ANZAHL, the text from ANZAHL=
  ''' onward is taken, then everything after its first =, cut before the next ¿, giving 10. For
  ''' LIZNR no ¿ follows, so the rest, N, is returned. A missing key returns ue_Default.
  ''' </summary>
  Public Function LX_Wert(ByVal ue_Daten As String,
                          ByVal ue_IDPart As String,
                          ByVal ue_Default As String) As String

    'Werte aus der LX-Kette (DATEN im GLEINSTELL-Record) lösen
    'z.B. FELDX=XXX¿GUELTIG_BIS=04.04.2019¿LIZENZ=JJJJ

    Dim ueMemWert As String = ue_Daten
    Dim ueRestWert As String = ""

    LX_Wert = ue_Default
    If InStr(ueMemWert, ue_IDPart & "=") > 0 Then
      ueRestWert = Mid(ueMemWert, InStr(ueMemWert, ue_IDPart & "="))
      ueRestWert = Mid(ueRestWert, InStr(ueRestWert, "=") + 1)
      If InStr(ueRestWert, "¿") > 0 Then
        LX_Wert = Mid(ueRestWert, 1, InStr(ueRestWert, "¿") - 1)
      Else
        LX_Wert = ueRestWert
      End If
    End If

  End Function


  ''' <summary>
  ''' For POS the builder quotes identifiers with double quotes; other types keep the driver's
  ''' defaults.
  ''' </summary>
  Friend Sub MacheCommandbuilder(ByRef ue_CommandBuilder As OdbcCommandBuilder)

    Try

      If GLDLLVar.DBIBS_DBTYP = "POS" Then
        ue_CommandBuilder.QuotePrefix = """"
        ue_CommandBuilder.QuoteSuffix = """"
      End If

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)

    End Try

  End Sub

#End Region

#Region " Datumsanzeigen und Datumsrechnungen "

  ''' <summary>
  ''' Builds the text 01.month.year and parses it with CDate, so any day in March gives 01.3.year.
  ''' This relies on a culture that reads the day first; a failure returns Date.MinValue.
  ''' </summary>
  Public Function MonatErsterTag(ByVal ue_Datum As Date) As Date

    Try

      Return CDate("01." & ue_Datum.Month.ToString & "." & ue_Datum.Year.ToString).Date

    Catch ex As Exception
      Return DateTime.MinValue

    End Try

  End Function

  ''' <summary>
  ''' Same approach using the month's length: a February in a leap year gives 29.2.year.
  ''' </summary>
  Public Function MonatLetzterTag(ByVal ue_Datum As Date) As Date

    Try

      Return CDate(Date.DaysInMonth(ue_Datum.Year, ue_Datum.Month).ToString & "." & ue_Datum.Month.ToString & "." & ue_Datum.Year.ToString).Date

    Catch ex As Exception
      Return DateTime.MinValue

    End Try

  End Function

  ''' <summary>
  ''' Joins the date part of ue_Datum with the time of day of ue_Zeit, so a date with 14:30:00 gives
  ''' that date at 14:30:00. Date.MinValue counts as missing: without a time the date at midnight is
  ''' returned, and without a date, MinValue. The round trip through text relies on the current
  ''' culture reading dd.MM.yyyy.
  ''' </summary>
  Public Function ConcatDatumZeit(ByVal ue_Datum As Date, ByVal ue_Zeit As Date) As Date

    If ue_Datum <> DateTime.MinValue AndAlso ue_Zeit <> DateTime.MinValue Then
      ConcatDatumZeit = CDate(ue_Datum.ToString("dd.MM.yyyy") & " " &
                              CStr(CDate(ue_Zeit.ToString("HH:mm:ss"))))
    ElseIf ue_Datum <> DateTime.MinValue Then
      Return ue_Datum.Date
    Else
      Return DateTime.MinValue
    End If
  End Function

  ''' <summary>
  ''' Returns the database server's current time, using the SQL for MSS or POS and, for any other
  ''' type, the Oracle form. Each call opens and closes its own connection. Any error is swallowed
  ''' and leaves the default Date, Date.MinValue, so callers that use the result as today then get
  ''' year 1.
  ''' </summary>
  Public Function ZeitMarke() As Date

    Dim DBIBS_DateTime As DateTime
    Dim myDBIBS_connection As New OdbcConnection
    Dim MyDBIBS_OdbcCommand As New OdbcCommand

    Try
      myDBIBS_connection.ConnectionString = GLDLLVar.cnnStrgDBIBS
      MyDBIBS_OdbcCommand.Connection = myDBIBS_connection
      MyDBIBS_OdbcCommand.Connection.Open()


      If GLDLLVar.DBIBS_DBTYP = "MSS" Then
        MyDBIBS_OdbcCommand.CommandText = "SELECT GETDATE()"
      ElseIf GLDLLVar.DBIBS_DBTYP = "POS" Then
        MyDBIBS_OdbcCommand.CommandText = "SELECT CURRENT_TIMESTAMP"
      Else
        MyDBIBS_OdbcCommand.CommandText = "SELECT SYSDATE FROM DUAL"
      End If
      MyDBIBS_OdbcCommand.CommandType = CommandType.Text
      MyDBIBS_OdbcCommand.Parameters.Clear()

      Dim MyDBIBS_DataReader As OdbcDataReader
      MyDBIBS_DataReader = MyDBIBS_OdbcCommand.ExecuteReader
      While MyDBIBS_DataReader.Read()
        DBIBS_DateTime = CDate(MyDBIBS_DataReader.Item(0))
      End While
      MyDBIBS_DataReader.Close()

    Catch ex As Exception
    Finally
      MyDBIBS_OdbcCommand.Connection.Close()

    End Try

    Return DBIBS_DateTime

  End Function

#End Region 'Datumsanzeigen und -rechnungen

#Region " HardCopy-Bildschirm "

  ''' <summary>
  ''' Saves a screenshot of the primary screen as a .PNG in the temp folder and opens it with the
  ''' associated program. The temp file from GetTempFileName is deleted and only its base name
  ''' reused. The bitmap is 50 pixels wider and higher than the working area, which excludes the
  ''' taskbar, and copying starts at the screen origin. ue_Me only supplies the Graphics whose
  ''' resolution the bitmap takes.
  ''' </summary>
  Public Sub HardCopy(ByVal ue_Me As Form)

    Try
      Dim fileName As String = My.Computer.FileSystem.GetTempFileName()
      System.IO.File.Delete(fileName)
      fileName = System.IO.Path.GetDirectoryName(fileName) & "\" & System.IO.Path.GetFileNameWithoutExtension(fileName) & ".PNG"

      Dim g As Graphics = ue_Me.CreateGraphics()

      Dim sz As Size = New Drawing.Size(Screen.PrimaryScreen.WorkingArea.Width + 50, Screen.PrimaryScreen.WorkingArea.Height + 50)
      Dim bm As Bitmap = New Bitmap((Screen.PrimaryScreen.WorkingArea.Width + 50), (Screen.PrimaryScreen.WorkingArea.Height + 50), g)
      Dim mygraphics As Graphics = Graphics.FromImage(bm)
      mygraphics.CopyFromScreen(0, 0, 0, 0, sz)
      bm.Save(fileName)
      mygraphics.Dispose()
      g.Dispose()
      bm.Dispose()

      Dim psi As New ProcessStartInfo()
      ' ErrorDialog makes the shell show its own error dialog if no program can open the file.
      psi.ErrorDialog = True
      psi.FileName = fileName
      psi.UseShellExecute = True
      System.Diagnostics.Process.Start(psi)

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)

    End Try

  End Sub

#End Region 'HardCopy

  ''' <summary>
  ''' Rounds half away from zero: the value is scaled by 10^Stellen, 0.5 is added, or subtracted for
  ''' negatives, and the integer part is kept before scaling back. Example: 2.345 with 2 gives 234.5
  ''' + 0.5 = 235, so 2.35; -2.345 gives -235, so -2.35. CDec first turns the double into a Decimal
  ''' with at most 15 significant digits, so a product such as 234.49999999999997 becomes 234.5 and
  ''' rounds up. Errors such as an overflow in CDec return 0.
  ''' </summary>
  Public Function kRound(ByVal Wert As Double, ByVal Stellen As Integer) As Double

    Try

      If Wert < 0 Then
        Return (CDbl(Fix(CDec(Wert * 10 ^ Stellen - 0.5))) / (10 ^ Stellen))

      Else
        Return CDbl(Int(CDec(Wert * 10 ^ Stellen + 0.5))) / (10 ^ Stellen)

      End If

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return 0.0
    End Try

  End Function

#Region " selConcat "

  ''' <summary>
  ''' Builds a SELECT expression that concatenates the given columns in the dialect of DBIBS_DBTYP,
  ''' with names upper-cased, and adds AS alias when ue_Zielfeld is not Nothing. Oracle, also used
  ''' for an empty type, joins with ||. POS casts each column to TEXT and joins with ||, and MSS
  ''' converts each to VARCHAR and joins with +. Example for Oracle: a and b with alias x give ' A
  ''' || B AS X '. An empty list or an unknown type returns an empty string.
  ''' </summary>
  Public Function selConcat(ByVal ue_Quellfeld As String(),
                            ByVal ue_Zielfeld As String) As String

    Try

      If ue_Quellfeld.Length = 0 Then
        Return ""
      End If

      Dim lokConcatString As String = " "

      'ORACLE
      If GLDLLVar.DBIBS_DBTYP = "ORACLE" OrElse GLDLLVar.DBIBS_DBTYP = "" Then
        For x As Integer = 0 To ue_Quellfeld.Length - 1
          lokConcatString += ue_Quellfeld(x).ToUpper
          If x < ue_Quellfeld.Length - 1 Then
            lokConcatString += " || "
          End If
        Next

        'POS
      ElseIf GLDLLVar.DBIBS_DBTYP = "POS" Then
        For x As Integer = 0 To ue_Quellfeld.Length - 1
          lokConcatString += " CAST(" & ue_Quellfeld(x).ToUpper & " AS TEXT) "
          If x < ue_Quellfeld.Length - 1 Then
            lokConcatString += " || "
          End If
        Next

        'MSSQL
      ElseIf GLDLLVar.DBIBS_DBTYP = "MSS" Then
        For x As Integer = 0 To ue_Quellfeld.Length - 1
          lokConcatString += " CONVERT(VARCHAR," & ue_Quellfeld(x).ToUpper & ") "
          If x < ue_Quellfeld.Length - 1 Then
            lokConcatString += " + "
          End If
        Next

      Else
        Return ""

      End If

      If ue_Zielfeld Is Nothing Then

        ' The trailing blank lets the caller append the next SQL token directly.
        Return lokConcatString & " "

      Else

        Return lokConcatString & " AS " & ue_Zielfeld.ToUpper & " "

      End If

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return ""

    End Try

  End Function

#End Region 'selConcat

#Region " Pfade "

  ''' <summary>
  ''' Replaces the placeholders #VERFAHREN_HOME#, with the process code in place of VERFAHREN, and
  ''' #IBS_HOME# with the configured folders; paths without # come back unchanged. Each replacement
  ''' upper-cases the path first and uses VERFAHREN as stored, so only an upper-case VERFAHREN
  ''' matches. Example without IBS_HOME: VERFAHREN GL, Verfahren_HOME C:\App and #GL_HOME#\Druck
  ''' give C:\App\DRUCK. Errors return the input.
  ''' </summary>
  Public Function ErsetzeHOMEinPfad(ByVal ue_Pfad As String) As String

    Try

      If Not ue_Pfad.Contains("#") Then
        Return ue_Pfad
      End If

      Dim lokPfad As String = ue_Pfad
      If GLDLLVar.Verfahren_HOME.Trim <> "" Then
        lokPfad = lokPfad.ToUpper.Replace("#" & GLDLLVar.VERFAHREN & "_HOME#", GLDLLVar.Verfahren_HOME)
      End If
      If GLDLLVar.IBS_HOME IsNot Nothing AndAlso GLDLLVar.IBS_HOME.Trim <> "" Then
        lokPfad = lokPfad.ToUpper.Replace("#IBS_HOME#", GLDLLVar.IBS_HOME)
      End If

      Return lokPfad

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return ue_Pfad

    End Try

  End Function

#End Region 'Pfade


#Region " iBSControls "

  ''' <summary>
  ''' Walks the controls of ue_Container and clears text, values or check state. It recurses into
  ''' every control that is not one of the listed types. Controls flagged iBSSuchFeld are enabled
  ''' and get a background colour. Plain TextBoxes are cleared but never recoloured, and labels are
  ''' skipped. When ue_Farbe is the standard window colour, the Appearance-based controls get
  ''' Nothing, which for a Color is Color.Empty. iBSTextBox and iBSComboBox always get ue_Farbe
  ''' itself. An error shows the name of the control being handled.
  ''' </summary>
  Public Sub Farbe_ModAllg(ByVal ue_Container As Windows.Forms.Control, ByVal ue_Farbe As System.Drawing.Color)

    Dim objcontrol As Windows.Forms.Control
    Dim controlname As String = ""
    Dim ueStandardFarbe As Color = Color.FromKnownColor(KnownColor.Window)

    Try

      Dim ueFarbe As Color

      If ue_Farbe = ueStandardFarbe Then
        ueFarbe = Nothing
      Else
        ueFarbe = ue_Farbe
      End If

      For Each objcontrol In ue_Container.Controls

        controlname = objcontrol.Name

        If TypeOf objcontrol Is Windows.Forms.Label Then

        ElseIf TypeOf objcontrol Is Windows.Forms.TextBox Then

          Dim cntl As Windows.Forms.TextBox = DirectCast(objcontrol, Windows.Forms.TextBox)
          cntl.Text = ""

        ElseIf TypeOf objcontrol Is iBSControls.iBSTextBox Then

          Dim cntl As iBSControls.iBSTextBox = DirectCast(objcontrol, iBSControls.iBSTextBox)
          cntl.Text = ""
          If cntl.iBSSuchFeld Then
            cntl.Enabled = True
            cntl.BackColor = ue_Farbe
          End If

        ElseIf TypeOf objcontrol Is iBSControls.iBSComboBox Then

          Dim cntl As iBSControls.iBSComboBox = DirectCast(objcontrol, iBSControls.iBSComboBox)
          cntl.Text = ""
          If cntl.iBSSuchFeld Then
            cntl.Enabled = True
            cntl.BackColor = ue_Farbe
          End If


          'iBSInfra
          '--------

        ElseIf TypeOf objcontrol Is iBSControls.iBSuMaskedEdit Then

          Dim cntl As iBSControls.iBSuMaskedEdit = DirectCast(objcontrol, iBSControls.iBSuMaskedEdit)
          cntl.Text = ""
          If cntl.iBSSuchFeld Then
            cntl.Enabled = True
            cntl.Appearance.BackColor = ueFarbe
          End If


        ElseIf TypeOf objcontrol Is iBSControls.iBSuNumericEditor Then

          Dim cntl As iBSControls.iBSuNumericEditor = DirectCast(objcontrol, iBSControls.iBSuNumericEditor)
          ' Only nullable editors are emptied; a non-nullable one keeps its value.
          If cntl.Nullable Then cntl.Value = Nothing
          If cntl.iBSSuchFeld Then
            cntl.Enabled = True
            cntl.Appearance.BackColor = ueFarbe
          End If


        ElseIf TypeOf objcontrol Is iBSControls.iBSuDateTimeEditor Then

          Dim cntl As iBSControls.iBSuDateTimeEditor = DirectCast(objcontrol, iBSControls.iBSuDateTimeEditor)
          If cntl.Nullable Then cntl.Value = Nothing
          If cntl.iBSSuchFeld Then
            cntl.Enabled = True
            cntl.Appearance.BackColor = ueFarbe
          End If

        ElseIf TypeOf objcontrol Is iBSControls.iBSuTextEditor Then

          Dim cntl As iBSControls.iBSuTextEditor = DirectCast(objcontrol, iBSControls.iBSuTextEditor)
          cntl.Text = ""
          If cntl.iBSSuchFeld Then
            cntl.Enabled = True
            cntl.Appearance.BackColor = ueFarbe
          End If

        ElseIf TypeOf objcontrol Is iBSControls.iBSuCheckEditor Then

          Dim cntl As iBSControls.iBSuCheckEditor = DirectCast(objcontrol, iBSControls.iBSuCheckEditor)
          cntl.Checked = False
          If cntl.iBSSuchFeld Then
            cntl.Enabled = True
            cntl.Appearance.BackColor = ueFarbe
          End If

        ElseIf TypeOf objcontrol Is iBSControls.iBSuCombo Then

          Dim cntl As iBSControls.iBSuCombo = DirectCast(objcontrol, iBSControls.iBSuCombo)
          cntl.Value = ""
          If cntl.iBSSuchFeld Then
            cntl.Enabled = True
            cntl.Appearance.BackColor = ueFarbe
          End If

        ElseIf TypeOf objcontrol Is iBSControls.iBSuComboEditor Then

          Dim cntl As iBSControls.iBSuComboEditor = DirectCast(objcontrol, iBSControls.iBSuComboEditor)
          cntl.Value = ""
          If cntl.iBSSuchFeld Then
            cntl.Enabled = True
            cntl.Appearance.BackColor = ueFarbe
          End If

        ElseIf TypeOf objcontrol Is iBSControls.iBSuOptionSet Then

          Dim cntl As iBSControls.iBSuOptionSet = DirectCast(objcontrol, iBSControls.iBSuOptionSet)
          cntl.Value = Nothing
          If cntl.iBSSuchFeld Then
            cntl.Enabled = True
            cntl.Appearance.BackColor = ueFarbe
          End If

        Else
          ' Any other control is treated as a container, so panels and group boxes are cleared
          ' too; a control without children yields an empty loop.
          Farbe_ModAllg(objcontrol, ue_Farbe)
        End If
      Next

    Catch ex As Exception
      ' controlname holds the last control reached, so the message names the one that failed.
      MessageBox.Show("Name des Controls: " & controlname & ". ]" & ex.Message & "]", "Farbe_ModAllg", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Try

  End Sub

#End Region 'iBSControls

#Region " DataTable-Funktionen "

  ''' <summary>
  ''' Wenn die Zelle einen leeren String beinhaltet, wird er mit vbNull-DBNull ausgetauscht
  ''' </summary>
  Public Function iBS_SetEmptyStringsToNull(ByRef _dr As DataRow) As Boolean

    Try

      ' Deleted rows are skipped, since reading their current values throws. Every String column
      ' holding an empty text is set to DBNull; other column types and strings of blanks stay as
      ' they are.
      If (_dr.RowState And DataRowState.Deleted) > 0 Then
        Return True
      End If

      For Each col As DataColumn In _dr.Table.Columns
        If col.DataType Is GetType(String) Then
          If Not _dr(col.ColumnName) Is DBNull.Value Then
            If _dr(col.ColumnName).ToString = "" Then
              _dr(col.ColumnName) = DBNull.Value
            End If
          End If
        End If
      Next

      Return True

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return False
    End Try

  End Function

  ''' <summary>
  ''' In einer DataTable: Wenn in der Zelle ein leerer String steht, wird er mit vbNull-DBNull ausgetauscht 
  ''' </summary>
  Public Function iBS_SetEmptyStringsToNull(ByRef _dt As DataTable) As Boolean

    Try

      ' Nothing counts as success, and the loop stops at the first row that fails.
      If _dt Is Nothing Then
        Return True
      End If

      For Each dr As DataRow In _dt.Rows
        If Not iBS_SetEmptyStringsToNull(dr) Then
          Return False
        End If
      Next

      Return True

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
      Return False
    End Try

  End Function

#End Region 'DataTable-Funktionen

#Region " Initialisierungsfunktionen für Controls "

  Public Sub iBS_Init_uneBeleg(ByRef _uneBELEG As iBSControls.iBSuNumericEditor)

    Try

      ' With ErwBelegnummer the editor takes up to 15 digits as Double, because 999999999999999
      ' exceeds the Integer range yet fits exactly in a Double. Otherwise it takes six digits as
      ' Integer.
      If GLDLLVar.ErwBelegnummer Then
        _uneBELEG.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
        _uneBELEG.MaxValue = 999999999999999
        _uneBELEG.MaskInput = "nnnnnnnnnnnnnnn"
        _uneBELEG.FormatString = "0"
      Else
        _uneBELEG.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Integer
        _uneBELEG.MaxValue = 999999
        _uneBELEG.MaskInput = "nnnnnn"
      End If

    Catch ex As Exception
      Dim ST As New Diagnostics.StackTrace()
      Dim neuException As Exception = ex
      Dim FehlerMeldung As New Fehlermeldung(ST, neuException)
    End Try

  End Sub

#End Region 'Initialisierungsfunktionen für Controls

  ''' <summary>
  ''' Writes the start of a screen (iBSSchriftstart, the time) into the variable protocol, the
  ''' section [iBSVarProtokoll] of iBSVarProtokoll.ini in the temp folder.
  ''' </summary>
  Public Sub iBSVarProtokollWriteINI()
    ' Each call overwrites the whole file; the s format writes the local time as year-month-day,
    ' T, then hour:minute:second.
    IO.File.WriteAllText(IO.Path.Combine(IO.Path.GetTempPath(), "iBSVarProtokoll.ini"),
                         "[iBSVarProtokoll]" & vbCrLf & "iBSSchriftstart=" & Now.ToString("s") & vbCrLf)
  End Sub

End Module
