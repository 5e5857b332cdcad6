' Runs a set of selectable consistency checks over the address table GLADRES and collects every
' finding as a row in the hint table dtHinweise, which the grid ugHinweise displays. Pressing OK
' (or F8) clears the hints and runs each ticked check in a fixed order. Each check runs its own
' queries on the shared ODBC connection that Load opens and FormClosing closes, appends one row
' per finding, and writes a summary into its link label. Clicking a label filters the grid to that
' check's findings by matching the label's Tag against the ART column. btnAnzeigen then copies the
' address numbers of the visible rows into Rueck_dtIDENT for the caller and closes the dialog with
' OK.
Partial Public Class GLADRESSENPRUEFEN
    ''' <summary>
    ''' Single connection shared by all check routines; it is opened in Load before any check can
    ''' run and closed in FormClosing, so the checks assume it is already open.
    ''' </summary>
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Result handed back to the caller: one IDENT per visible grid row with an address number,
    ''' filled only by btnAnzeigen_Click. The same address appears once per hint, so duplicates are
    ''' possible.
    ''' </summary>
    Public Rueck_dtIDENT As New DataTable
    ''' <summary>
    ''' Hint table bound to ugHinweise; ART names the check that produced a row, and IDENT is DBNull
    ''' for group findings that do not belong to an address.
    ''' </summary>
    Dim dtHinweise As New DataTable
    ''' <summary>
    ''' Starts True and is set False only at the very end of Load, so it marks whether
    ''' initialisation has finished.
    ''' </summary>
    Dim KeineEvents As Boolean = True

#Region " Funktions-Tasten gedrückt "
    ''' <summary>
    ''' Keyboard shortcuts for the dialog: F1 opens help for this form, F7 or Escape act like the
    ''' end button, and F8 acts like OK. Any other key goes to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        '--------------------------
        If keyData = Keys.F1 Then
            Dim [global] As New telleRioGlobal
            [global].HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            Me.btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            ' Focus moves to btnOK before the click so the control that had focus is left (and
            ' runs its leave handling) before the checks start.
            btnOK.Focus()
            Me.btnOK.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
#End Region

    ''' <summary>
    ''' Builds the table schemas and resets the result labels. Called once from Load; a second call
    ''' would fail because the columns already exist, and that exception would only be reported
    ''' through Fehlermeldung.
    ''' </summary>
    Private Sub InitPGM()
        '=================
        Try
            ' The schemas are defined in code because dtHinweise is filled row by row rather than
            ' from a query; the grid binding comes after the columns exist, so InitializeLayout
            ' sees IDENT and TEXT.
            Rueck_dtIDENT.Columns.Add("IDENT", GetType(System.Int64))
            dtHinweise.Columns.Add("ART", GetType(System.String))
            dtHinweise.Columns.Add("IDENT", GetType(System.Int64))
            dtHinweise.Columns.Add("TEXT", GetType(System.String))
            ugHinweise.DataSource = dtHinweise

            ' Result labels start empty; each check later writes "fehlerfrei", an error count,
            ' "Zugriffs-Fehler" or an orange "nothing configured" notice.
            Me.ulnkSTATUS.Text = ""
            '
            Me.ulnkLKZ.Text = ""
            Me.ulnkKZ_LAND.Text = ""
            Me.ulnkFW_CODE.Text = ""
            Me.ulnkSPR.Text = ""
            '
            Me.ulnkGRUPPE.Text = ""
            '
            Me.ulnkEmail.Text = ""
            Me.ulnkSDS.Text = ""

            ' The SDS check box and its label are made visible only when both conditions hold.
            ' PruefenSDS repeats the build comparison for each row.
            If iBSVariable.GLDLLVar.SDSBuild >= 20121024 AndAlso iBSVariable.GLDLLVar.SDSAdresse = "JA" Then
                Me.uchkSDS.Visible = True
                Me.ulnkSDS.Visible = True
            End If

        Catch ex As Exception
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Validates the two e-mail columns of every address that has at least one of them set. A value
    ''' that is blank after trimming counts as correct; non-blank values go through Pruefe_Email.
    ''' One hint is written per address, even when both addresses fail.
    ''' </summary>
    Private Sub PruefenEmail()
        Dim cmd As Odbc.OdbcCommand = Nothing
        Dim da As Odbc.OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim xFehlerAnzahl As Integer = 0
        Dim xFehlerSDS As Boolean = False
        Dim xFehlerSDS2 As Boolean = False

        Try
            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            ' The IS NOT NULL filter only narrows the rows. Blank but non-null strings still come
            ' back and are handled as "no address" in the loop.
            cmd.CommandText = "SELECT IDENT, E_MAIL1, INTERN_EMAIL FROM GLADRES " _
                            + "WHERE E_MAIL1 IS NOT NULL " _
                            + "   OR INTERN_EMAIL IS NOT NULL " _
                            + "ORDER BY IDENT ASC"
            cmd.CommandType = CommandType.Text
            da = New Odbc.OdbcDataAdapter(cmd)
            da.Fill(dt)
            cmd.Dispose()

            For Each dbrow As DataRow In dt.Rows
                ' Example: E_MAIL1 = "x@" fails Pruefe_Email and INTERN_EMAIL is blank, so
                ' xFehlerSDS = True and xFehlerSDS2 = False; the row produces one hint and the
                ' count rises by 1.
                If iBSStr(dbrow("E_MAIL1")).Trim <> "" Then
                    xFehlerSDS = Not Pruefe_Email(iBSStr(dbrow("E_MAIL1")).Trim)
                Else
                    xFehlerSDS = False
                End If
                '
                If iBSStr(dbrow("INTERN_EMAIL")).Trim <> "" Then
                    xFehlerSDS2 = Not Pruefe_Email(iBSStr(dbrow("INTERN_EMAIL")).Trim)
                Else
                    xFehlerSDS2 = False
                End If
                ' The count therefore counts addresses, not invalid fields: an address where both
                ' e-mails fail still adds 1.
                If xFehlerSDS OrElse xFehlerSDS2 Then
                    xFehlerAnzahl += 1
                    Dim drnew As DataRow = dtHinweise.NewRow
                    drnew("ART") = "EMAIL"
                    drnew("IDENT") = iBSLng(dbrow("IDENT"))
                    drnew("TEXT") = "Email-Adresse falsch"
                    dtHinweise.Rows.Add(drnew)
                End If
            Next dbrow
            ' The same summary pattern is used by every check: zero findings give "fehlerfrei",
            ' otherwise the count is shown in red and underlined to signal that the label can be
            ' clicked.
            If xFehlerAnzahl = 0 Then
                ulnkEmail.Text = "fehlerfrei"
            Else
                ulnkEmail.Text = "Es wurden " & xFehlerAnzahl.ToString() & " Fehler erkannt"
                ulnkEmail.LinkBehavior = LinkBehavior.AlwaysUnderline
                ulnkEmail.ForeColor = Color.Red
            End If
        Catch exio As Exception
            ' A database or conversion error ends this check only. The label shows the access
            ' error, and btnOK_Click carries on with the next check.
            ulnkEmail.Text = "Zugriffs-Fehler"
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), exio, False, "")
        Finally
            ' The Finally block runs on both the normal and the error path.
            dt.Dispose()
            If Not IsNothing(da) Then
                da.Dispose()
            End If
            If Not IsNothing(cmd) Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Finds addresses whose currency code is missing from GLFW_CODE. It first decides which firm's
    ''' rows of GLFW_CODE count, then lists addresses whose code is NULL or whose positive code is
    ''' not among those rows.
    ''' </summary>
    Private Sub PruefenFW_CODE()
        Dim cmd As Odbc.OdbcCommand = Nothing
        Dim da As Odbc.OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim xFirmaCode As Integer = 0
        Dim xFehlerAnzahl As Integer = 0
        Dim xFehlerideTxt As String = ""
        Dim xAnzahl As Integer

        Try
            '------------------------------------------
            ' Firmen-Code der Währungstabelle ermitteln
            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            ' If any currency rows exist for firm 0, the table is treated as shared and firm 0 is
            ' used; otherwise the current firm from GLDLLVar is used. Example: 5 rows with FIRMA =
            ' 0 give xFirmaCode = 0.
            cmd.CommandText = "SELECT COUNT(*) FROM GLFW_CODE " _
                            + "WHERE FIRMA = 0"
            cmd.CommandType = CommandType.Text
            xAnzahl = iBSInt(cmd.ExecuteScalar)
            If xAnzahl > 0 Then
                xFirmaCode = 0
            Else
                xFirmaCode = iBSVariable.GLDLLVar.Firma
            End If
            '-------------------------------------------------
            ' Prüfung 
            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            ' Codes of zero or below are only reported when NULL; any positive code must exist for
            ' the chosen firm.
            cmd.CommandText = "SELECT IDENT, FW_CODE FROM GLADRES " _
                            + "WHERE FW_CODE IS NULL " _
                            + "   OR (FW_CODE > 0 " _
                            + "   AND FW_CODE NOT IN (SELECT FW_CODE FROM GLFW_CODE WHERE FIRMA = ?))"
            cmd.CommandType = CommandType.Text
            ' ODBC binds the "?" placeholder by position, so the parameter name is only a label.
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = xFirmaCode
            da = New Odbc.OdbcDataAdapter(cmd)
            da.Fill(dt)

            cmd.Dispose()


            For Each dbrow As DataRow In dt.Rows
                xFehlerAnzahl += 1
                Dim drnew As DataRow = dtHinweise.NewRow
                drnew("ART") = "FW_CODE"
                drnew("IDENT") = CLng(dbrow("IDENT"))
                ' For a NULL FW_CODE, DBNull converts to an empty string, so the text reads
                ' "Währungscode-Nr. >< fehlt".
                drnew("TEXT") = "Währungscode-Nr. >" & dbrow("FW_CODE").ToString & "< fehlt"
                dtHinweise.Rows.Add(drnew)
            Next dbrow
            If xFehlerAnzahl = 0 Then
                ulnkFW_CODE.Text = "fehlerfrei"
            Else
                ulnkFW_CODE.Text = "Es wurden " & xFehlerAnzahl.ToString() & " Fehler erkannt"
                ulnkFW_CODE.LinkBehavior = LinkBehavior.AlwaysUnderline
                ulnkFW_CODE.ForeColor = Color.Red
            End If

        Catch exio As Exception
            ulnkFW_CODE.Text = "Zugriffs-Fehler"
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), exio, False, "")
        Finally
            dt.Dispose()
            If Not IsNothing(da) Then
                da.Dispose()
            End If
            If Not IsNothing(cmd) Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks the address group structure in two passes. First, each subgroup (GLADKLW) must point
    ''' to an existing group text in GLADTEXT. Second, each address assignment in GLADKLZW must
    ''' reference both an existing group and an existing subgroup of that group. Every failing case
    ''' adds a GRUPPE hint.
    ''' </summary>
    Private Sub PruefenGRUPPE()
        Dim cmd As Odbc.OdbcCommand = Nothing
        Dim da1 As Odbc.OdbcDataAdapter = Nothing
        Dim da2 As Odbc.OdbcDataAdapter = Nothing
        Dim da3 As Odbc.OdbcDataAdapter = Nothing
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable
        Dim dt3 As New DataTable
        Dim xFehlerAnzahl As Integer = 0

        Try
            '------------------------------------------
            ' Gruppen der AdressKonzept-Übergruppe einlesen 
            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            ' The group list is the set of GLADTEXT rows for firm 0, procedure '**', user GLUSER,
            ' NR 1 and language D; LFDNR is the group number that subgroups refer to.
            cmd.CommandText = "SELECT * FROM GLADTEXT " _
                            + "WHERE FIRMA = 0 " _
                            + "  AND VERFAHREN = '**' " _
                            + "  AND BENUTZER = 'GLUSER' " _
                            + "  AND NR = 1 " _
                            + "  AND SPRACHE = 'D' " _
                            + "ORDER BY LFDNR ASC"
            cmd.CommandType = CommandType.Text
            da1 = New Odbc.OdbcDataAdapter(cmd)
            da1.Fill(dt1)
            cmd.Dispose()
            ' Untergruppen einlesen 
            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            ' Subgroups refer to their group through NR_GLADTEXT; LFDNR numbers the subgroup
            ' within its group.
            cmd.CommandText = "SELECT * FROM GLADKLW ORDER BY NR_GLADTEXT ASC, LFDNR ASC"
            cmd.CommandType = CommandType.Text
            da2 = New Odbc.OdbcDataAdapter(cmd)
            da2.Fill(dt2)
            cmd.Dispose()
            '-------------------------------------------------
            '  Prüfung Gruppe zu Untergruppe
            ' Main-Table mit DataView durchlaufen
            For Each dbrow_dt2 As DataRow In dt2.Rows
                ' The DefaultView filter is reset on every pass. Example: NR_GLADTEXT = 4 gives
                ' "LFDNR=4". If no group row has LFDNR 4, the count is 0 and a hint is added. A
                ' DBNull NR_GLADTEXT makes CInt throw, which ends the check with the access error.
                dt1.DefaultView.RowFilter = "LFDNR=" & CInt(dbrow_dt2.Item("NR_GLADTEXT"))
                If dt1.DefaultView.Count = 0 Then
                    xFehlerAnzahl += 1
                    Dim drnew As DataRow = dtHinweise.NewRow
                    drnew("ART") = "GRUPPE"
                    ' Subgroup findings concern the configuration, not an address, so IDENT stays
                    ' DBNull. btnAnzeigen_Click skips these rows.
                    drnew("IDENT") = DBNull.Value
                    drnew("TEXT") = "Untergruppe " & dbrow_dt2.Item("LFDNR").ToString & " - " & dbrow_dt2.Item("BEZ").ToString.TrimEnd & ": Gruppe >" & dbrow_dt2.Item("NR_GLADTEXT").ToString & "< fehlt"
                    dtHinweise.Rows.Add(drnew)
                End If
            Next

            '------------------------------------------
            ' Gruppen und Untergruppen eines ADR-Konzepts einlesen 
            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            ' Two correlated counts are computed per assignment row. XANZAHL_GLADTEXT repeats the
            ' group filter used for dt1, and XANZAHL_GLADKLW looks for the subgroup under the same
            ' group. A count of 0 means the referenced entry is missing.
            cmd.CommandText = "SELECT GLADKLZW.*, (SELECT COUNT(*) FROM GLADTEXT " _
                              + "WHERE GLADTEXT.FIRMA = 0 " _
                              + "AND GLADTEXT.VERFAHREN = '**' " _
                              + "AND GLADTEXT.BENUTZER = 'GLUSER' " _
                              + "                                 " _
                              + "AND GLADTEXT.NR = 1 " _
                              + "AND GLADTEXT.LFDNR = GLADKLZW.NR_GLADTEXT " _
                              + "AND GLADTEXT.SPRACHE = 'D') AS XANZAHL_GLADTEXT, " _
                              + "(SELECT COUNT(*) FROM GLADKLW WHERE GLADKLW.NR_GLADTEXT = GLADKLZW.NR_GLADTEXT AND GLADKLW.LFDNR = GLADKLZW.NR_GLADKLW) AS XANZAHL_GLADKLW " _
                              + "FROM GLADKLZW " _
                              + "ORDER BY IDENT ASC, NR_GLADTEXT ASC, NR_GLADKLW ASC"
            cmd.CommandType = CommandType.Text
            da3 = New Odbc.OdbcDataAdapter(cmd)
            da3.Fill(dt3)
            cmd.Dispose()
            '-------------------------------------------------
            '  Prüfung Gruppe 
            For Each dbrow As DataRow In dt3.Rows
                ' The two tests are independent, so one assignment row can produce two hints, and
                ' both add to the count.
                If iBSInt(dbrow.Item("XANZAHL_GLADTEXT")) = 0 Then
                    xFehlerAnzahl += 1
                    Dim drnew As DataRow = dtHinweise.NewRow
                    drnew("ART") = "GRUPPE"
                    drnew("IDENT") = CLng(dbrow("IDENT"))
                    drnew("TEXT") = "Gruppe >" & dbrow("NR_GLADTEXT").ToString & "< fehlt"
                    dtHinweise.Rows.Add(drnew)
                End If
                ' Example: an assignment with NR_GLADTEXT = 3 and NR_GLADKLW = 7, where group 3
                ' exists but has no subgroup 7, gives XANZAHL_GLADKLW = 0 and the text "Gruppe
                ' >3<; Untergruppe >7< fehlt".
                If iBSInt(dbrow.Item("XANZAHL_GLADKLW")) = 0 Then
                    xFehlerAnzahl += 1
                    Dim drnew As DataRow = dtHinweise.NewRow
                    drnew("ART") = "GRUPPE"
                    drnew("IDENT") = CLng(dbrow("IDENT"))
                    drnew("TEXT") = "Gruppe >" & dbrow("NR_GLADTEXT").ToString & "<; Untergruppe >" & dbrow("NR_GLADKLW").ToString & "< fehlt"
                    dtHinweise.Rows.Add(drnew)
                End If
            Next dbrow
            If xFehlerAnzahl = 0 Then
                ulnkGRUPPE.Text = "fehlerfrei"
            Else
                ulnkGRUPPE.Text = "Es wurden " & xFehlerAnzahl.ToString() & " Fehler erkannt"
                ulnkGRUPPE.LinkBehavior = LinkBehavior.AlwaysUnderline
                ulnkGRUPPE.ForeColor = Color.Red
            End If

        Catch exio As Exception
            ulnkGRUPPE.Text = "Zugriffs-Fehler"
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), exio, False, "")
        Finally
            dt3.Dispose()
            If Not IsNothing(da3) Then
                da3.Dispose()
            End If
            If Not IsNothing(cmd) Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reports every address whose KZ_LAND is not one of the three allowed values 1, 2 or 3, using
    ''' one query and one hint per address.
    ''' </summary>
    Private Sub PruefenKZ_LAND()
        Dim cmd As Odbc.OdbcCommand = Nothing
        Dim da As Odbc.OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim xFehlerAnzahl As Integer = 0

        Try
            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            ' NULL is listed separately because a NULL value never satisfies NOT IN and would
            ' otherwise be skipped.
            cmd.CommandText = "SELECT IDENT FROM GLADRES " _
                            + "WHERE KZ_LAND NOT IN (1, 2, 3) " _
                            + "OR KZ_LAND IS NULL"
            cmd.CommandType = CommandType.Text
            da = New Odbc.OdbcDataAdapter(cmd)
            da.Fill(dt)
            cmd.Dispose()

            For Each dbrow As DataRow In dt.Rows
                xFehlerAnzahl += 1
                Dim drnew As DataRow = dtHinweise.NewRow
                drnew("ART") = "KZ_LAND"
                drnew("IDENT") = CLng(dbrow("IDENT"))
                drnew("TEXT") = "Zuordnung 'Inland / EU / Drittland' ist falsch"
                dtHinweise.Rows.Add(drnew)
            Next dbrow
            If xFehlerAnzahl = 0 Then
                ulnkKZ_LAND.Text = "fehlerfrei"
            Else
                ulnkKZ_LAND.Text = "Es wurden " & xFehlerAnzahl.ToString() & " Fehler erkannt"
                ulnkKZ_LAND.LinkBehavior = LinkBehavior.AlwaysUnderline
                ulnkKZ_LAND.ForeColor = Color.Red
            End If

        Catch exio As Exception
            ulnkKZ_LAND.Text = "Zugriffs-Fehler"
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), exio, False, "")
        Finally
            dt.Dispose()
            If Not IsNothing(da) Then
                da.Dispose()
            End If
            If Not IsNothing(cmd) Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks that each address's country code appears in the list of country codes stored in the
    ''' GLPARAM entry "LAND". The list is read and split into items, one "?" placeholder is built
    ''' per code, and the addresses whose LKZ is outside the list are queried.
    ''' </summary>
    Private Sub PruefenLKZ()
        Dim cmd As Odbc.OdbcCommand = Nothing
        Dim da As Odbc.OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim xItem2 As String = ""
        Dim xItem3 As String = ""
        Dim dbrow As DataRow
        Dim xDaten As String
        Dim xListeGL_IN As String = ""
        Dim xWerte As New List(Of String)
        Dim xFehlerAnzahl As Integer = 0

        Try
            '------------------------------------------
            ' Alle Länderkennzeichen 
            dbrow = DBZugriff.GetGLPARAM_1ROW(0, "LAND", "#")
            ' xDaten stays empty when no parameter row is found, which leads to the "not
            ' configured" branch below.
            xDaten = ""
            If Not (dbrow Is Nothing) Then
                ' ein Record gefunden
                xDaten = dbrow("DATEN").ToString.TrimEnd 'is ja in einer Spalte
            End If
            ' The loop ends only once xDaten is blank, so it relies on GetErstesItem removing the
            ' first item from xDaten on each call. Only the first part (xItem2) of each item is
            ' used.
            While xDaten.Trim <> ""
                GetErstesItem(xDaten, xItem2, xItem3)
                If xItem2.TrimEnd <> "" Then
                    ' Placeholders and values are built together, so the n-th "?" always matches
                    ' the n-th entry of xWerte.
                    xListeGL_IN = xListeGL_IN & "?,"
                    xWerte.Add(xItem2.TrimEnd)
                End If
            End While
            ' With no codes, no query runs and no hints are added. The label turns orange instead
            ' of red, and Exit Sub still passes through Finally.
            If xListeGL_IN = "" Then
                Me.ulnkLKZ.Text = "Keine Länderkennzeichen hinterlegt."
                Me.ulnkLKZ.LinkBehavior = LinkBehavior.NeverUnderline
                Me.ulnkLKZ.ForeColor = Color.Orange
                Exit Sub
            Else
                ' Drops the trailing comma and adds parentheses. Example: codes "D" and "A" give
                ' "?,?," and then "(?,?)".
                xListeGL_IN = "(" & Mid(xListeGL_IN, 1, xListeGL_IN.Length - 1) & ")"
            End If

            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            ' Only placeholders are concatenated into the SQL; the codes themselves travel as
            ' parameters.
            cmd.CommandText = "SELECT IDENT, LKZ FROM GLADRES " _
                            + "WHERE LKZ NOT IN " & xListeGL_IN
            cmd.CommandType = CommandType.Text
            For Each xWert As String In xWerte
                ' Names P0, P1, … only keep the names distinct. Binding follows the order in which
                ' the parameters are added, which matches the placeholder order.
                cmd.Parameters.Add("P" & cmd.Parameters.Count.ToString, Odbc.OdbcType.Char).Value = xWert
            Next
            da = New Odbc.OdbcDataAdapter(cmd)
            da.Fill(dt)
            cmd.Dispose()

            For Each dbrow In dt.Rows
                xFehlerAnzahl += 1
                Dim drnew As DataRow = dtHinweise.NewRow
                drnew("ART") = "LKZ"
                drnew("IDENT") = CLng(dbrow("IDENT"))
                drnew("TEXT") = "Länderkennzeichen >" & dbrow("LKZ").ToString.TrimEnd & "< fehlt"
                dtHinweise.Rows.Add(drnew)
            Next dbrow
            If xFehlerAnzahl = 0 Then
                Me.ulnkLKZ.Text = "fehlerfrei"
            Else
                Me.ulnkLKZ.Text = "Es wurden " & xFehlerAnzahl.ToString() & " Fehler erkannt"
                Me.ulnkLKZ.LinkBehavior = LinkBehavior.AlwaysUnderline
                Me.ulnkLKZ.ForeColor = Color.Red
            End If

        Catch exio As Exception
            Me.ulnkLKZ.Text = "Zugriffs-Fehler"
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), exio, False, "")
        Finally
            dt.Dispose()
            If Not IsNothing(da) Then
                da.Dispose()
            End If
            If Not IsNothing(cmd) Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' For addresses carrying one fixed LOCK_ID value, asks the SDS module whether each address has
    ''' a connection there; each non-zero return becomes an "SDS" hint.
    ''' </summary>
    Private Sub PruefenSDS()
        Dim cmd As Odbc.OdbcCommand = Nothing
        Dim da As Odbc.OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim xFehlerAnzahl As Integer = 0
        Try
            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            ' The compared value is a fixed literal; only rows with exactly this LOCK_ID are
            ' examined.
            cmd.CommandText = "SELECT IDENT FROM GLADRES " _
                            + "WHERE LOCK_ID = 836883"
            cmd.CommandType = CommandType.Text
            da = New Odbc.OdbcDataAdapter(cmd)
            da.Fill(dt)
            cmd.Dispose()

            For Each dbrow As DataRow In dt.Rows
                ' When the build condition fails, every row is skipped, nothing is counted and the
                ' label reports "fehlerfrei".
                If iBSVariable.GLDLLVar.SDSBuild >= 20121024 Then
                    ' A 31-character string filled with spaces is passed as the third argument;
                    ' its content is not read after the call.
                    Dim Kennzeichen As String = New String(" "c, 31)
                    ' A return value of 0 counts as success and adds nothing; any other value
                    ' counts as a missing link. The address number is passed as a string.
                    If SDSModule.TELLERIO_SDSGetAdressConnection(iBSVariable.GLDLLVar.SDSHandle, iBSStr(dbrow("IDENT")), Kennzeichen) = 0 Then

                    Else
                        xFehlerAnzahl += 1
                        Dim drnew As DataRow = dtHinweise.NewRow
                        drnew("ART") = "SDS"
                        drnew("IDENT") = iBSLng(dbrow("IDENT"))
                        drnew("TEXT") = "Verknüpfung in SDS fehlt"
                        dtHinweise.Rows.Add(drnew)
                    End If
                End If
            Next dbrow
            If xFehlerAnzahl = 0 Then
                ulnkSDS.Text = "fehlerfrei"
            Else
                ulnkSDS.Text = "Es wurden " & xFehlerAnzahl.ToString() & " Fehler erkannt"
                ulnkSDS.LinkBehavior = LinkBehavior.AlwaysUnderline
                ulnkSDS.ForeColor = Color.Red
            End If

        Catch exio As Exception
            ulnkSDS.Text = "Zugriffs-Fehler"
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), exio, False, "")
        Finally
            dt.Dispose()
            If Not IsNothing(da) Then
                da.Dispose()
            End If
            If Not IsNothing(cmd) Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks each address's language code against the GLPARAM entry "SPRACHE". It follows the same
    ''' build-list, parameterise and query steps as PruefenLKZ, including the orange exit when the
    ''' list is empty.
    ''' </summary>
    Private Sub PruefenSPR()
        Dim cmd As Odbc.OdbcCommand = Nothing
        Dim da As Odbc.OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim xFehlerAnzahl As Integer = 0
        Dim xItem2 As String = ""
        Dim xItem3 As String = ""
        Dim dbrow As DataRow
        Dim xDaten As String
        Dim xListeSPR As String = ""
        Dim xWerte As New List(Of String)

        Try
            '------------------------------------------
            ' Alle Sprachen 
            dbrow = DBZugriff.GetGLPARAM_1ROW(0, "SPRACHE", "#")
            ' A missing parameter row leaves xDaten empty, so the result is "Keine Sprachen
            ' hinterlegt." and no query runs.
            xDaten = ""
            If Not (dbrow Is Nothing) Then
                ' ein Record gefunden
                xDaten = dbrow("DATEN").ToString.TrimEnd 'is ja in einer Spalte
            End If
            ' Ends only when GetErstesItem has consumed all of xDaten; each non-blank first part
            ' adds one placeholder and one value in the same order.
            While xDaten.Trim <> ""
                GetErstesItem(xDaten, xItem2, xItem3)
                If xItem2.TrimEnd <> "" Then
                    xListeSPR = xListeSPR & "?,"
                    xWerte.Add(xItem2.TrimEnd)
                End If
            End While
            If xListeSPR = "" Then
                Me.ulnkSPR.Text = "Keine Sprachen hinterlegt."
                Me.ulnkSPR.LinkBehavior = LinkBehavior.NeverUnderline
                Me.ulnkSPR.ForeColor = Color.Orange
                Exit Sub
            Else
                xListeSPR = "(" & Mid(xListeSPR, 1, xListeSPR.Length - 1) & ")"
            End If

            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT IDENT, SPR FROM GLADRES " _
                            + "WHERE SPR NOT IN " & xListeSPR
            cmd.CommandType = CommandType.Text
            For Each xWert As String In xWerte
                cmd.Parameters.Add("P" & cmd.Parameters.Count.ToString, Odbc.OdbcType.Char).Value = xWert
            Next
            da = New Odbc.OdbcDataAdapter(cmd)
            da.Fill(dt)
            cmd.Dispose()

            For Each dbrow In dt.Rows
                xFehlerAnzahl += 1
                Dim drnew As DataRow = dtHinweise.NewRow
                drnew("ART") = "SPR"
                drnew("IDENT") = CLng(dbrow("IDENT"))
                drnew("TEXT") = "Sprache >" & dbrow("SPR").ToString.TrimEnd & "< fehlt"
                dtHinweise.Rows.Add(drnew)
            Next dbrow
            If xFehlerAnzahl = 0 Then
                Me.ulnkSPR.Text = "fehlerfrei"
            Else
                Me.ulnkSPR.Text = "Es wurden " & xFehlerAnzahl.ToString() & " Fehler erkannt"
                Me.ulnkSPR.LinkBehavior = LinkBehavior.AlwaysUnderline
                Me.ulnkSPR.ForeColor = Color.Red
            End If

        Catch exio As Exception
            Me.ulnkSPR.Text = "Zugriffs-Fehler"
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), exio, False, "")
        Finally
            dt.Dispose()
            If Not IsNothing(da) Then
                da.Dispose()
            End If
            If Not IsNothing(cmd) Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks each address status against the GLPARAM entry "ADR_STATUS" with key "*". It uses the
    ''' same pattern as PruefenLKZ and PruefenSPR, but applies a stricter rule for which list items
    ''' count.
    ''' </summary>
    Private Sub PruefenSTATUS()
        Dim cmd As Odbc.OdbcCommand = Nothing
        Dim da As Odbc.OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim xFehlerAnzahl As Integer = 0
        Dim xItem2 As String = ""
        Dim xItem3 As String = ""
        Dim dbrow As DataRow
        Dim xDaten As String
        Dim xListeSTATUS As String = ""
        Dim xWerte As New List(Of String)

        Try
            '------------------------------------------
            ' Alle Stati 
            dbrow = DBZugriff.GetGLPARAM_1ROW(0, "ADR_STATUS", "*")
            ' No parameter row means no statuses, which leads to the orange "Keine Stati
            ' hinterlegt." exit.
            xDaten = ""
            If Not (dbrow Is Nothing) Then
                ' ein Record gefunden
                xDaten = dbrow("DATEN").ToString.TrimEnd 'is ja in einer Spalte
            End If
            While xDaten.Trim <> ""
                GetErstesItem(xDaten, xItem2, xItem3)
                ' Unlike the country and language lists, an item counts only if its second part
                ' (xItem3) is also non-blank. An entry with a code but no second part therefore
                ' makes addresses with that status appear as errors.
                If xItem2.TrimEnd <> "" AndAlso xItem3.TrimEnd <> "" Then
                    xListeSTATUS = xListeSTATUS & "?,"
                    xWerte.Add(xItem2.TrimEnd)
                End If
            End While
            If xListeSTATUS = "" Then
                Me.ulnkSTATUS.Text = "Keine Stati hinterlegt."
                Me.ulnkSTATUS.LinkBehavior = LinkBehavior.NeverUnderline
                Me.ulnkSTATUS.ForeColor = Color.Orange
                Exit Sub
            Else
                xListeSTATUS = "(" & Mid(xListeSTATUS, 1, xListeSTATUS.Length - 1) & ")"
            End If

            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT IDENT, STATUS FROM GLADRES " _
                            + "WHERE STATUS NOT IN " & xListeSTATUS
            cmd.CommandType = CommandType.Text
            For Each xWert As String In xWerte
                cmd.Parameters.Add("P" & cmd.Parameters.Count.ToString, Odbc.OdbcType.Char).Value = xWert
            Next
            da = New Odbc.OdbcDataAdapter(cmd)
            da.Fill(dt)
            cmd.Dispose()

            For Each dbrow In dt.Rows
                xFehlerAnzahl += 1
                Dim drnew As DataRow = dtHinweise.NewRow
                drnew("ART") = "STATUS"
                drnew("IDENT") = CLng(dbrow("IDENT"))
                drnew("TEXT") = "Status >" & dbrow("STATUS").ToString.TrimEnd & "< fehlt"
                dtHinweise.Rows.Add(drnew)
            Next dbrow
            If xFehlerAnzahl = 0 Then
                Me.ulnkSTATUS.Text = "fehlerfrei"
            Else
                Me.ulnkSTATUS.Text = "Es wurden " & xFehlerAnzahl.ToString() & " Fehler erkannt"
                Me.ulnkSTATUS.LinkBehavior = LinkBehavior.AlwaysUnderline
                Me.ulnkSTATUS.ForeColor = Color.Red
            End If

        Catch exio As Exception
            Me.ulnkSTATUS.Text = "Zugriffs-Fehler"
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), exio, False, "")
        Finally
            dt.Dispose()
            If Not IsNothing(da) Then
                da.Dispose()
            End If
            If Not IsNothing(cmd) Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Positions the form only when it is shown non-modally from the menu program, sets the F-key
    ''' tooltips, opens the shared connection and initialises the tables.
    ''' </summary>
    Private Sub EINSTGEEIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '########################################################################################################################                    
        If Me.Modal = True Then
        Else
            If iBSVariable.GLDLLVar.MitMenueProgramm Then
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If
        End If
        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F8")
        '
        '#########################################################################
        cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        ' Opened here and kept open until FormClosing; every check depends on it. An exception
        ' here is not caught in this handler.
        cnnPGMDBIBS.Open()
        Me.utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        '############################
        Call InitPGM()
        ' Set only after InitPGM, so the flag turns False once setup is complete.
        KeineEvents = False
    End Sub

    ''' <summary>
    ''' Closes the connection opened in Load.
    ''' </summary>
    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '===========================================================================
        cnnPGMDBIBS.Close()
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the form and returns Cancel, leaving Rueck_dtIDENT untouched by
    ''' this button.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        '======================================================================
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Runs all ticked checks in a fixed order: status, country code, country classification,
    ''' currency, language, group, e-mail and SDS. For each check it shows the check's caption in
    ''' the status bar, resets its label to empty green text without underline, repaints, and then
    ''' runs the check only if its box is ticked.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        '====================================================================================================
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Hints from an earlier run are removed so that counts and grid reflect only this run;
            ' Rueck_dtIDENT is not reset here.
            dtHinweise.Rows.Clear()

            ' The check box caption doubles as the progress text in the status bar.
            Call iBS_SetStatusText(Me.uchkSTATUS.Text)

            Me.ulnkSTATUS.Text = ""
            Me.ulnkSTATUS.LinkBehavior = LinkBehavior.NeverUnderline
            Me.ulnkSTATUS.ForeColor = Color.Green
            ' DoEvents lets the label reset and the status text repaint before the possibly long
            ' query blocks the UI thread.
            Application.DoEvents()
            If Me.uchkSTATUS.Checked Then
                Call PruefenSTATUS()
            End If
            '
            Call iBS_SetStatusText(Me.uchkLKZ.Text)

            Me.ulnkLKZ.Text = ""
            Me.ulnkLKZ.LinkBehavior = LinkBehavior.NeverUnderline
            Me.ulnkLKZ.ForeColor = Color.Green
            Application.DoEvents()
            If Me.uchkLKZ.Checked Then
                Call PruefenLKZ()
            End If
            '
            Call iBS_SetStatusText(Me.uchkKZ_LAND.Text)

            Me.ulnkKZ_LAND.Text = ""
            Me.ulnkKZ_LAND.LinkBehavior = LinkBehavior.NeverUnderline
            Me.ulnkKZ_LAND.ForeColor = Color.Green
            Application.DoEvents()
            If Me.uchkKZ_LAND.Checked Then
                Call PruefenKZ_LAND()
            End If
            '
            Call iBS_SetStatusText(Me.uchkFW_CODE.Text)

            Me.ulnkFW_CODE.Text = ""
            Me.ulnkFW_CODE.LinkBehavior = LinkBehavior.NeverUnderline
            Me.ulnkFW_CODE.ForeColor = Color.Green
            Application.DoEvents()
            If Me.uchkFW_CODE.Checked Then
                Call PruefenFW_CODE()
            End If
            '
            Call iBS_SetStatusText(Me.uchkSPR.Text)

            Me.ulnkSPR.Text = ""
            Me.ulnkSPR.LinkBehavior = LinkBehavior.NeverUnderline
            Me.ulnkSPR.ForeColor = Color.Green
            Application.DoEvents()
            If Me.uchkSPR.Checked Then
                Call PruefenSPR()
            End If
            '
            Call iBS_SetStatusText(Me.uchkGRUPPE.Text)

            Me.ulnkGRUPPE.Text = ""
            Me.ulnkGRUPPE.LinkBehavior = LinkBehavior.NeverUnderline
            Me.ulnkGRUPPE.ForeColor = Color.Green
            Application.DoEvents()
            If Me.uchkGRUPPE.Checked Then
                Call PruefenGRUPPE()
            End If
            '
            Call iBS_SetStatusText(Me.uchkEmail.Text)

            Me.ulnkEmail.Text = ""
            Me.ulnkEmail.LinkBehavior = LinkBehavior.NeverUnderline
            Me.ulnkEmail.ForeColor = Color.Green
            Application.DoEvents()
            If Me.uchkEmail.Checked Then
                Call PruefenEmail()
            End If
            '------------------------------
            Call iBS_SetStatusText(Me.uchkSDS.Text)

            Me.ulnkSDS.Text = ""
            Me.ulnkSDS.LinkBehavior = LinkBehavior.NeverUnderline
            Me.ulnkSDS.ForeColor = Color.Green
            Application.DoEvents()
            If Me.uchkSDS.Checked Then
                Call PruefenSDS()
            End If
        Catch ex As Exception
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            ' The status text and cursor are restored whether the checks finished or an error
            ' escaped.
            Call iBS_SetStatusText("")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Shared handler for all eight result labels: it shows only the hints of the clicked label's
    ''' check on the ANZEIGE tab. This works only if each label's Tag equals the ART value its check
    ''' writes.
    ''' </summary>
    Private Sub ulnkFelder_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles ulnkLKZ.LinkClicked,
                                                                                                        ulnkKZ_LAND.LinkClicked,
                                                                                                        ulnkFW_CODE.LinkClicked,
                                                                                                        ulnkSPR.LinkClicked,
                                                                                                        ulnkGRUPPE.LinkClicked,
                                                                                                        ulnkEmail.LinkClicked,
                                                                                                        ulnkSTATUS.LinkClicked,
                                                                                                        ulnkSDS.LinkClicked

        '=====================================================================================================================
        Try

            ' The cast requires the sender to be an iBSLinkLabel; any other sender throws and is
            ' reported through Fehlermeldung.
            Dim ulnkAktiv As CYLARIA.ENTW.iBS.iBSLinkLabel = CType(sender, CYLARIA.ENTW.iBS.iBSLinkLabel)
            '
            ' nur auf schon ausgefüllt Fehler filtern
            Me.ugHinweise.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
            ' Earlier filters are cleared first so only one check's hints stay visible. Example: a
            ' label with Tag "EMAIL" leaves only the rows written by PruefenEmail.
            Me.ugHinweise.DisplayLayout.Bands(0).ColumnFilters("ART").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Like, ulnkAktiv.Tag.ToString)
            ' Reiter "Anzeige" aktivieren 
            Me.utcPGM.Tabs("ANZEIGE").Enabled = True
            ' Tab aktivieren und Selektieren 
            Me.utcPGM.Tabs("ANZEIGE").Active = True
            ' This handler is the only place in the class that enables the display tab; switching
            ' back to AUSWAHL disables it again.
            Me.utcPGM.ActiveTab.Selected = True
        Catch ex As Exception
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the display tab locked while the selection tab is active, so the hints can only be
    ''' reached again through a result label. Activating ANZEIGE needs no action.
    ''' </summary>
    Private Sub utcPGM_ActiveTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.ActiveTabChangedEventArgs) Handles utcPGM.ActiveTabChanged
        '===============================================================================================================================================================
        Try
            Dim tabID As String = Me.utcPGM.ActiveTab.Key.ToUpper
            Select Case tabID

                Case "AUSWAHL"
                    ' Returning to the selection tab disables the display tab until the next label
                    ' click.
                    Me.utcPGM.Tabs("ANZEIGE").Enabled = False
                Case "ANZEIGE"

            End Select
        Catch ex As Exception
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Configures ugHinweise as a read-only list sorted by address number that shows only IDENT and
    ''' TEXT. Runs when the grid receives its data source in InitPGM.
    ''' </summary>
    Private Sub ugHinweise_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugHinweise.InitializeLayout
        '=========================================================================================================================================================
        Dim ipos As Integer
        '
        e.Layout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
        '
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

        ' Empty rows fill the rest of the grid area so the list keeps its height even when there
        ' are few hints.
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        '
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        ' Adding, deleting and editing rows are all switched off; dtHinweise is changed only by
        ' the check routines.
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single

        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro ' Grau als Alternative
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        '--------------------
        e.Layout.Bands(0).SortedColumns.Add(e.Layout.Bands(0).Columns.Item("IDENT"), False)
        '--------------------
        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            ' Every column's cells are disabled and skipped by Tab. All columns other than IDENT
            ' and TEXT are hidden, which hides ART as well, even though the link filter still uses
            ' it.
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            col.TabStop = False
            Select Case col.Key.ToUpper
                Case "IDENT"
                    col.Header.Caption = "Adress-Nr."
                    col.Width = 80
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right

                Case "TEXT"
                    col.Header.Caption = "Hinweis / Fehler"
                    ' A width of 1 works together with ExtendLastColumn, so TEXT takes all the
                    ' width left over after IDENT.
                    col.Width = 1
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case Else
                    ' ART stays in the data source because the link labels filter on it; it is
                    ' only hidden from view.
                    col.Hidden = True
            End Select
        Next col

        '######################################################################
        ' IDENT ###############################################################
        '######################################################################
        e.Layout.Bands(0).Columns("IDENT").Header.VisiblePosition = ipos
        ' ipos starts at 0, so IDENT gets position 0 and TEXT position 1.
        ipos += 1
        '######################################################################
        ' TEXT ################################################################
        '######################################################################
        e.Layout.Bands(0).Columns("TEXT").Header.VisiblePosition = ipos
        ipos += 1

    End Sub

    ''' <summary>
    ''' Returns the address numbers of the hints currently shown in the grid and closes the dialog
    ''' with OK.
    ''' </summary>
    Private Sub btnAnzeigen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAnzeigen.Click
        '================================================================================================
        Try
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In ugHinweise.Rows
                ' Filtered-out rows belong to other checks. Rows without IDENT are group
                ' configuration findings that have no address to return.
                If Not row.IsFilteredOut AndAlso Not IsDBNull(row.Cells("IDENT").Value) Then

                    ' An address with several hints in the current filter is added once per hint,
                    ' because Rueck_dtIDENT has no key.
                    Rueck_dtIDENT.Rows.Add(CLng(row.Cells("IDENT").Value))
                End If
            Next row
            ' DialogResult is set only after the loop, so the caller receives OK with the table
            ' fully filled; an exception leaves the dialog open.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try
    End Sub

End Class
