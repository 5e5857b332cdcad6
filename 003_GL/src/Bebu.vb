' Looks up and creates cost centers in the BBKSTK table over an ODBC connection built from
' iBSVariable.GLDLLVar.cnnStrgDBIBS. The caller passes a structure ByRef that holds both the input
' keys and the results. BebuKostenstelleDaten reads the cost center's BAUF value with its text and
' e-mail. For one customer abbreviation it then replaces those contact details with user data from
' BBPARAM and ADUSER. BebuKostenstelleAnlegen validates its input, checks a license and inserts a
' new row with fixed defaults, but only when the key does not exist yet. Each function opens and
' closes its own connection, returns a Boolean and puts any error text into a field of the
' structure.
Imports System.Windows.Forms
Imports combit.ListLabel27
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports GL.User
Imports GL.GLSetupTools
Imports System.Net.Mail
Imports GL.GLSetupTools.sevDTA
Imports telleRioWindowsControls2
Imports Infragistics.Win.UltraWinToolTip

Public Module Bebu


    ''' <summary>
    ''' The caller sets Firma and Kostenstelle. BebuKostenstelleDaten fills the other fields, and
    ''' FehlerHinweis receives the reason when it returns False.
    ''' </summary>
    Public Structure structKostenstelleDaten

        Dim Firma As Integer
        Dim Kostenstelle As Long
        Dim KostenstelleVorhanden As Boolean
        Dim Bauleiter As String
        Dim BauleiterName As String
        Dim BauleiterEmail As String
        Dim BauleiterTelefon As String
        Dim BauleiterTelefax As String
        Dim FehlerHinweis As String

        ''' <summary>
        ''' Firma and Kostenstelle are left untouched, because the lookup that follows reads them as
        ''' its key.
        ''' </summary>
        Sub Init()
            KostenstelleVorhanden = False
            BauleiterName = ""
            BauleiterEmail = ""
            BauleiterTelefon = ""
            BauleiterTelefax = ""
        End Sub

    End Structure


    ''' <summary>
    ''' liefert Meta-Daten zu einer Kostenstelle
    ''' </summary>
    ''' <param name="ue_KostenstellenDaten">Meta-Daten zurückgebenen KST</param>
    ''' <returns>True bei Erfolg, ansonsten false</returns>
    Public Function BebuKostenstelleDaten(ByRef ue_KostenstellenDaten As structKostenstelleDaten) As Boolean

        ' The locals start as Nothing so the Finally block can tell which objects were actually
        ' created before a failure.
        Dim cnnLaDBIBS As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim cmdReader As OdbcDataReader = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim dt As New DataTable

        Try

            ' Resets the found flag, name, e-mail, phone and fax before any query, so a reused
            ' structure does not report old values.
            ue_KostenstellenDaten.Init()

            cnnLaDBIBS = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            cnnLaDBIBS.Open()

            cmd = New OdbcCommand
            cmd.Connection = cnnLaDBIBS

            ' The LEFT OUTER JOIN keeps the cost center even when no text of group 3 exists for
            ' its BAUF. Name and e-mail are then read from DBNull through telleRioStr.
            cmd.CommandText = "SELECT BBKSTK.BAUF, " _
                             & "RTRIM(BBT_BAUF.TEXT) AS XBAUF_TEXT, " _
                             & "BBT_BAUF.EMAIL AS XBAUF_EMAIL " _
                             & "FROM BBKSTK " _
                             & "LEFT OUTER JOIN BBTEXTE BBT_BAUF ON BBT_BAUF.FIRMA = BBKSTK.FIRMA " _
                             & "AND BBT_BAUF.GRP = 3 " _
                             & "AND BBT_BAUF.NR = BBKSTK.BAUF " _
                             & "WHERE BBKSTK.FIRMA = ? " _
                             & "  AND BBKSTK.KST = ?"
            cmd.CommandType = CommandType.Text
            ' ODBC binds the ? markers by position, so FIRMA must be added before KST to match the
            ' order in the WHERE clause.
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_KostenstellenDaten.Firma
            cmd.Parameters.Add("KST", OdbcType.Numeric).Value = ue_KostenstellenDaten.Kostenstelle

            da = New OdbcDataAdapter(cmd)
            da.Fill(dt)

            ' Zero rows means the cost center does not exist. Two or more rows for the same key
            ' are treated the same way, so a result is only accepted when it is unique.
            If dt.Rows.Count <> 1 Then
                ue_KostenstellenDaten.KostenstelleVorhanden = False
                ue_KostenstellenDaten.FehlerHinweis = "Kostenstelle fehlt"
                Return False
            End If

            ue_KostenstellenDaten.KostenstelleVorhanden = True

            ' BAUF is end-trimmed so it can equal the trimmed BAUFNR value compared in the second
            ' query. For example, a padded "12  " becomes "12".
            ue_KostenstellenDaten.Bauleiter = iBSStr(dt.Rows(0)("BAUF")).TrimEnd
            ue_KostenstellenDaten.BauleiterName = iBSStr(dt.Rows(0)("XBAUF_TEXT"))
            ue_KostenstellenDaten.BauleiterEmail = iBSStr(dt.Rows(0)("XBAUF_EMAIL"))

            ' The first query's objects are released here. The cmd variable is then reused for the
            ' second command, so the Finally block disposes only the most recent one.
            dt.Dispose()
            da.Dispose()
            cmd.Dispose()

            ' The contact override runs only when KundenKuerzel equals this exact value. Otherwise
            ' the name and e-mail from the text table stand, and phone and fax stay empty.
            If iBSVariable.GLDLLVar.KundenKuerzel = "TELVOMEX+DALMEVIA" Then

                cmd = New OdbcCommand
                cmd.Connection = cnnLaDBIBS

                ' This query returns per-user VORGABEN/BEBUSPEZ parameter rows and excludes the
                ' '*' entry. The LEFT JOIN still returns users that have no ADUSER record, with
                ' null contact columns.
                cmd.CommandText = "SELECT BBPARAM.DATEN, " _
                                 & "RTRIM(ADUSER.NAME) AS ADUSER_NAME, " _
                                 & "ADUSER.BEARBEITER_EMAIL, " _
                                 & "ADUSER.BEARBEITER_TELEFON, " _
                                 & "ADUSER.BEARBEITER_FAX " _
                                 & "FROM BBPARAM " _
                                 & "LEFT JOIN ADUSER ON RTRIM(ADUSER.BENUTZER) = RTRIM(BBPARAM.BENUTZER) " _
                                 & "WHERE BBPARAM.FIRMA = ? " _
                                 & "  AND BBPARAM.IDENT = 'VORGABEN' " _
                                 & "  AND BBPARAM.SO_NR = 'BEBUSPEZ' " _
                                 & "  AND BBPARAM.BENUTZER <> '*'"
                cmd.CommandType = CommandType.Text
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_KostenstellenDaten.Firma

                cmdReader = cmd.ExecuteReader
                While cmdReader.Read

                    ' Rows without an e-mail address are skipped, so a user without contact data
                    ' can never replace the values from the first query.
                    If iBSStr(cmdReader("BEARBEITER_EMAIL")).Trim = "" Then Continue While

                    ' GetItemID is applied to the DATEN text with the key BAUFNR. If that user's
                    ' trimmed value equals Bauleiter, for example "12" = "12", the user's name,
                    ' e-mail, phone and fax are taken.
                    Dim xKST = GetItemID(iBSStr(cmdReader("DATEN")), "BAUFNR").Trim
                    If xKST <> "" Then
                        If xKST = ue_KostenstellenDaten.Bauleiter Then
                            ue_KostenstellenDaten.BauleiterName = iBSStr(cmdReader("ADUSER_NAME"))
                            ue_KostenstellenDaten.BauleiterEmail = iBSStr(cmdReader("BEARBEITER_EMAIL"))
                            ue_KostenstellenDaten.BauleiterTelefon = iBSStr(cmdReader("BEARBEITER_TELEFON"))
                            ue_KostenstellenDaten.BauleiterTelefax = iBSStr(cmdReader("BEARBEITER_FAX"))
                            ' The first matching row wins. The query has no ORDER BY, so when
                            ' several users carry the same BAUFNR, which one is used depends on
                            ' the database's row order.
                            Exit While
                        End If
                    End If

                End While

            End If

            ' Success does not depend on a match in the second query. Without one, name and e-mail
            ' come from the text table alone.
            Return True

        Catch ex As Exception
            ' KostenstelleVorhanden may already be True here if the failure happened after the
            ' first query succeeded.
            ue_KostenstellenDaten.FehlerHinweis = ex.Message
            Return False
        Finally
            If Not dt Is Nothing Then dt.Dispose()
            If Not cmdReader Is Nothing Then cmdReader = Nothing
            If Not da Is Nothing Then da.Dispose()
            If Not cmd Is Nothing Then cmd.Dispose()
            ' The connection is closed only when it is still open, and is disposed in either case.
            If Not cnnLaDBIBS Is Nothing Then
                If Not cnnLaDBIBS.State = ConnectionState.Closed Then cnnLaDBIBS.Close()
                cnnLaDBIBS.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' The caller fills Firma, Kostenstelle and Bezeichnung3. FText is cleared on entry and holds
    ''' the reason whenever the function returns False.
    ''' </summary>
    Public Structure structKostenstelleAnlegen
        Dim Firma As Integer
        Dim Kostenstelle As Long
        Dim Bezeichnung3 As String
        Dim FText As String
    End Structure

    ''' <summary>
    ''' legt eine neue Kostenstelle an
    ''' </summary>
    ''' <param name="ue_KostenstelleAnlegen">anzulegende KST</param>
    ''' <returns>True bei Erfolg, ansonsten false</returns>
    Public Function BebuKostenstelleAnlegen(ByRef ue_KostenstelleAnlegen As structKostenstelleAnlegen) As Boolean

        Dim cnnLaDBIBS As OdbcConnection = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        ' The timestamp is taken once, so DAT_ANL and DAT_AEND receive the identical value.
        Dim myNow = ZeitMarke()

        Try

            ue_KostenstelleAnlegen.FText = ""

            ' All range checks run before any database work. For example, Firma 0 or 1000 is
            ' rejected and 1 to 999 is accepted.
            If ue_KostenstelleAnlegen.Firma < 1 OrElse ue_KostenstelleAnlegen.Firma > 999 Then
                ue_KostenstelleAnlegen.FText = "Keine oder falsche Firmen-Nummer [" + ue_KostenstelleAnlegen.Firma.ToString + "]"
                Return False
            End If

            ' Cost center numbers may have up to ten digits, from 1 to 9999999999.
            If ue_KostenstelleAnlegen.Kostenstelle < 1L OrElse ue_KostenstelleAnlegen.Kostenstelle > 9999999999L Then
                ue_KostenstelleAnlegen.FText = "Keine oder falsche Kostenstellen-Nummer [" + ue_KostenstelleAnlegen.Kostenstelle.ToString + "]"
                Return False
            End If

            ' If Bezeichnung3 is Nothing, Trim throws a NullReferenceException. The Catch block
            ' turns it into the FText message.
            If ue_KostenstelleAnlegen.Bezeichnung3.Trim = "" Then
                ue_KostenstelleAnlegen.FText = "Bezeichnung3 ist leer"
                Return False
            End If

            If Not LizenzOK("BEBU", "KOSTENSTELLE_ANLEGEN", True) Then
                ue_KostenstelleAnlegen.FText = "Lizenz fehlt"
                Return False
            End If

            cnnLaDBIBS = New OdbcConnection(iBSVariable.GLDLLVar.cnnStrgDBIBS)
            cnnLaDBIBS.Open()

            cmd = New OdbcCommand
            cmd.Connection = cnnLaDBIBS

            ' The SELECT serves two purposes. It tells whether the key already exists, and it
            ' gives the command builder and the DataTable the full column schema of BBKSTK.
            cmd.CommandText = "SELECT * FROM BBKSTK WHERE BBKSTK.FIRMA = ? " _
                             & "  AND BBKSTK.KST = ?"
            cmd.CommandType = CommandType.Text
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = ue_KostenstelleAnlegen.Firma
            cmd.Parameters.Add("KST", OdbcType.Numeric).Value = ue_KostenstelleAnlegen.Kostenstelle

            da = New OdbcDataAdapter(cmd)
            Dim cb = New OdbcCommandBuilder(da)
            ' Passing True makes the generated insert use the column names as parameter names.
            da.InsertCommand = cb.GetInsertCommand(True)
            da.Fill(dt)

            If dt.Rows.Count > 0 Then
                ue_KostenstelleAnlegen.FText = "Kostenstelle ist vorhanden"
                Return False
            End If

            Dim NewKST As DataRow = dt.NewRow
            NewKST.Item("FIRMA") = ue_KostenstelleAnlegen.Firma
            NewKST.Item("KST") = ue_KostenstelleAnlegen.Kostenstelle
            NewKST.Item("GLIED") = 1
            ' Mid keeps at most the first 35 characters. A 40-character text is stored as its
            ' first 35 characters.
            NewKST.Item("TEXT3") = Mid(ue_KostenstelleAnlegen.Bezeichnung3, 1, 35)
            NewKST.Item("KST_ART") = 0
            NewKST.Item("GGRU") = 0
            NewKST.Item("PREIS_NR") = 0
            ' Flag columns are written through iBSDBBool rather than as plain Boolean values.
            NewKST.Item("KZ_GER_EPOS") = iBSDBBool(False)
            NewKST.Item("KZ_BUCSP") = iBSDBBool(False)
            NewKST.Item("KZ_LOESCH") = iBSDBBool(False)
            NewKST.Item("KZ_LOESCH") = iBSDBBool(False)
            NewKST.Item("KZ_LIS_VVJ") = iBSDBBool(False)
            NewKST.Item("KZ_LIS_KST") = iBSDBBool(True)
            NewKST.Item("KZ_LIS_BAB") = iBSDBBool(True)
            NewKST.Item("GER_HAUPT") = 0
            NewKST.Item("GER_NUTZJ") = 0
            NewKST.Item("GER_VHM") = 0
            NewKST.Item("GER_VHM_STD") = 0
            NewKST.Item("GER_WERT") = 0
            NewKST.Item("GER_AFA") = 0
            NewKST.Item("GER_VARAFA") = 0
            NewKST.Item("VERDI_FALSCH") = iBSDBBool(False)
            NewKST.Item("KZ_VERDI") = iBSDBBool(False)
            NewKST.Item("SDS_CONTROLLING") = "J"
            NewKST.Item("OBJEKT_NR_FA000") = 0
            NewKST.Item("OBJEKT_NR_FAXXX") = 0
            ' Both the creating user and the changing user are set to the current user from
            ' GLDLLVar.
            NewKST.Item("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
            NewKST.Item("DAT_ANL") = myNow
            NewKST.Item("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
            NewKST.Item("DAT_AEND") = myNow

            dt.Rows.Add(NewKST)

            ' Update sends the single added row through the generated InsertCommand.
            da.Update(dt)

            Return True

        Catch ex As Exception
            ' A Fehlermeldung is built from the current stack trace and the exception before the
            ' message is copied into FText.
            Dim myST As Diagnostics.StackTrace = New Diagnostics.StackTrace
            Dim myFehler As Fehlermeldung = New Fehlermeldung(myST, ex, False, "")
            ue_KostenstelleAnlegen.FText = ex.Message
            Return False
        Finally
            ' dt needs no Nothing check because it is created with its declaration.
            dt.Dispose()
            If Not da Is Nothing Then da.Dispose()
            If Not cmd Is Nothing Then cmd.Dispose()
            If Not cnnLaDBIBS Is Nothing Then
                If Not cnnLaDBIBS.State = ConnectionState.Closed Then cnnLaDBIBS.Close()
                cnnLaDBIBS.Dispose()
            End If
        End Try

    End Function

End Module
