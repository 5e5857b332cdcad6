' Lets the user tick users from ADUSER in a grid and prints them, with their procedure and company
' assignments, through a report template. On load the form opens one ODBC connection, fills
' dtBenutzer and binds it to the grid; every later query reuses that connection until the form
' closes. The OK button, or F8, checks that at least one row is ticked and lets the user pick a
' template unless the designer was requested by right-click. It then calls Mache_LLdsDRUCK,
' InitDrucken, Drucken and EndeDrucken in that order. Mache_LLdsDRUCK builds the empty related
' tables KOPF, Benutzer and Zuordnung, Drucken fills them, and EndeDrucken hands the dataset to
' the report designer or to the output routine.
Imports System.Data.Odbc
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports DRLLVorlage.DRLLVorlage
Imports iBSWindowsControls2
Imports CYLARIA.ENTW.iBS.CTRL
Imports GL.DRLLVorlage
Imports combit.Reporting

Partial Public Class GLBENUTZERDRUCKEN

    '======================================================================================================================================================
    'Stand: 18.02.2020

    'Programm:      Benutzer drucken
    'PGM-Nr.:       -
    'Anwendung:     n_Grunddaten
    'Version:       1.1
    'Aufrufparamter: Keine
    'Vorgaenger:    --

    '------------------------
    'Änderungen/Besonderheiten:
    '      - Release 2.4.x - Listenmanager
    '------------------------

    '======================================================================================================================================================

    Dim cnnPGM As New OdbcConnection '----------------------------> Datenbank-Verbindung
    ''' <summary>
    ''' Grid source filled once in InitPGM; its XAW column holds the tick that decides which users
    ''' btnOK_Click accepts and Drucken prints.
    ''' </summary>
    Dim dtBenutzer As New DataTable

    '------------------------
    ' Passwort setzen
    Dim clsPasswort As New telleRioPassWort()

    '------------------------
    ' Keine Events
    Dim KeineEvents As Boolean = True


    ' Listenmanager-------------------------------
    Dim LL_LSTName As String = "GLBENUTZERDRUCKEN"
    ''' <summary>
    ''' Full path of the template picked in the selection dialog; EndeDrucken passes it to the
    ''' output routine. The designer path never sets it, so it keeps the value from the last
    ''' non-designer print, or stays empty.
    ''' </summary>
    Dim PfadLLVorlage As String = ""
    ''' <summary>
    ''' Report dataset, replaced by a new instance in Mache_LLdsDRUCK on every print, so rows from
    ''' an earlier print never carry over.
    ''' </summary>
    Dim LLdsDRUCK As New DataSet
    ''' <summary>
    ''' Output format returned by the template dialog; it is stored here but EndeDrucken passes a
    ''' fixed preview format.
    ''' </summary>
    Dim AusgabeFormat As DRLLVorlage.PGMAusgabeFormat = PGMAusgabeFormat.Vorschau
    ''' <summary>
    ''' Set by btnOK_MouseDown: True after a right mouse-down when the designer is allowed, False
    ''' after a left one. It keeps its value between clicks, so F8 follows whichever mouse button
    ''' was used last.
    ''' </summary>
    Dim LLDesignerAufrufen As Boolean = False

    Dim Verbindung As Integer = 0
    ''' <summary>
    ''' Running key that links each Benutzer row to its Zuordnung rows. It is never reset, so a
    ''' second print continues counting, e.g. 4, 5, 6 instead of 1, 2, 3; only uniqueness within one
    ''' dataset matters for the relation.
    ''' </summary>
    Dim V1 As Integer = 0
    ' Listenmanager-------------------------------

    ' Zeitmarke
    Dim AktDatumZeit As DateTime = Nothing

    '-------------------------------------
    ' F-Taste drücken
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        'F1
        If keyData = Keys.F1 Then
            ' F1 opens help for the current procedure, keyed by this form's name.
            Dim clsGlobal As telleRioGlobal = New telleRioGlobal
            Call clsGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, MyBase.Name)
            Return True
        End If

        'F7
        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' F7 and Escape both act like the close button.
            Me.btnEnde.PerformClick()
            Return True
        End If

        'F8
        If keyData = Keys.F8 Then
            ' Focus is moved to OK before the click, as a mouse click would also do.
            Me.btnOK.Focus()
            Me.btnOK.PerformClick()
            Return True
        End If

        ' Any other key keeps the base dialog handling.
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Enter becomes Tab only when the message's LParam equals exactly this value; any
            ' other Enter message gets the default handling below.
            If msg.LParam.ToInt32 = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


    ''' <summary>
    ''' Fills the tables prepared by Mache_LLdsDRUCK, so it must run after it and after InitDrucken,
    ''' which sets AktDatumZeit. ADUSER, ADFAUSER and the procedure names are read once up front and
    ''' then filtered in memory for each ticked user; only the last-log date is queried per
    ''' assignment. Any exception is reported and stops the loop, leaving the dataset with the rows
    ''' added so far.
    ''' </summary>
    Private Sub Drucken()
        Dim cmdPGM As OdbcCommand = Nothing
        Dim daPGM As OdbcDataAdapter = Nothing
        Dim dtADUSER As New DataTable
        Dim dtADFAUSER As New DataTable
        Dim dtPrueferBeuf As New DataTable
        Dim dtADPARAM As New DataTable
        Dim drKopf As DataRow = Nothing
        Dim drBenutzer As DataRow = Nothing
        Dim drZuordnung As DataRow = Nothing

        Try
            ' ADUSER
            cmdPGM = New OdbcCommand
            With cmdPGM
                .Connection = cnnPGM
                ' Full ADUSER copy used to look up the details of each ticked user.
                .CommandText = "SELECT * FROM ADUSER ORDER BY BENUTZER ASC"
                .CommandType = CommandType.Text
            End With
            daPGM = New OdbcDataAdapter(cmdPGM)
            daPGM.Fill(dtADUSER)
            daPGM.Dispose()
            cmdPGM.Dispose()

            ' ADFAUSER
            cmdPGM = New OdbcCommand
            With cmdPGM
                .Connection = cnnPGM
                ' The left join keeps assignments whose company has no GLFIRMA row; for those the
                ' company name column is null.
                .CommandText = "SELECT ADFAUSER.*, RTRIM(GLFIRMA.BEZ1) AS GLFIRMA_BEZ1 FROM ADFAUSER LEFT JOIN GLFIRMA ON GLFIRMA.FIRMA = ADFAUSER.FIRMA ORDER BY ADFAUSER.VERFAHREN ASC, ADFAUSER.FIRMA ASC"
                .CommandType = CommandType.Text
            End With
            daPGM = New OdbcDataAdapter(cmdPGM)
            daPGM.Fill(dtADFAUSER)
            daPGM.Dispose()
            cmdPGM.Dispose()

            ' Verfahrensbezeichnung aus GLPARAM
            cmdPGM = New OdbcCommand
            With cmdPGM
                .Connection = cnnPGM
                ' SO_NR is trimmed on the server so it can be matched against the trimmed
                ' VERFAHREN value in the row filter further down.
                .CommandText = "SELECT RTRIM(SO_NR) AS VERFAHREN, DATEN " & _
                               "FROM GLPARAM " & _
                               "WHERE FIRMA = 0   AND IDENT = 'VERFAHREN' " & _
                               "ORDER BY SO_NR ASC"
            End With
            daPGM = New OdbcDataAdapter(cmdPGM)
            daPGM.Fill(dtADPARAM)
            daPGM.Dispose()
            cmdPGM.Dispose()

            '------------------------
            ' KOPF
            drKopf = LLdsDRUCK.Tables("KOPF").NewRow()
            ' Parameter "Kopf"
            drKopf.Item("Bezeichnung") = "Benutzer"
            ' All three time fields come from the single AktDatumZeit, so date, time and DatumZeit
            ' on the header always agree.
            drKopf.Item("DatumZeit") = AktDatumZeit
            ' The 0 here matches the 0 written into every Benutzer row, which makes all users
            ' children of this single header row through relation V0.
            drKopf.Item("Verbindung") = 0

            ' Firma
            drKopf.Item("Firma") = iBSVariable.GLDLLVar.Firma
            drKopf.Item("Firma_Bezeichnung") = iBSVariable.GLDLLVar.Firmenname
            drKopf.Item("Datum") = AktDatumZeit.ToString("dd.MM.yyyy")
            drKopf.Item("Uhrzeit") = AktDatumZeit.ToString("HH:mm")
            drKopf.Item("Benutzer_kurz") = iBSVariable.GLDLLVar.Benutzer
            drKopf.Item("Benutzer") = iBSVariable.GLDLLVar.Benutzername

            ' Parameter "Drucken"
            drKopf.Item("Anwendungs_Name") = My.Application.Info.ProductName
            drKopf.Item("Anwendungs_Release") = My.Application.Info.Version.ToString()
            drKopf.Item("Anwendungs_Copyright") = My.Application.Info.Copyright
            drKopf.Item("Programm_Name") = "GLBENUTZERDRUCKEN"
            ' Stored under the KOPF column "Formular"; the DataRow indexer finds it despite the
            ' different case because column lookup falls back to a case-insensitive match.
            drKopf.Item("FORMULAR") = LL_LSTName

            ' Neue Zeile hinzufügen
            LLdsDRUCK.Tables("KOPF").Rows.Add(drKopf)

            ' Walks the grid rows, not dtBenutzer, so only rows visible under the current grid
            ' filter and with XAW ticked are printed.
            For Each row As UltraGridRow In Me.ugBenutzer.Rows
                If row.IsFilteredOut OrElse Not iBSBool(row.Cells("XAW").Value) Then Continue For

                ' Benutzer
                dtADUSER.DefaultView.RowFilter = "BENUTZER='" & iBSStr(row.Cells("BENUTZER").Value) & "'"
                drBenutzer = LLdsDRUCK.Tables("Benutzer").NewRow
                drBenutzer.Item("Verbindung") = 0
                V1 += 1
                ' Written before the row is added so the Zuordnung rows below can use the same V1
                ' as their parent key; with the relation in place a child row whose V1 has no
                ' parent row cannot be added.
                drBenutzer.Item("V1") = V1
                drBenutzer.Item("Benutzer") = iBSStr(dtADUSER.DefaultView(0).Item("BENUTZER"))
                drBenutzer.Item("Name") = iBSStr(dtADUSER.DefaultView(0).Item("NAME"))
                drBenutzer.Item("IstAdministrator") = iBSBool(dtADUSER.DefaultView(0).Item("KZ_ADMIN"))
                ' Only the exact value "J" counts as examiner; any other value, including an empty
                ' one, gives False.
                If iBSStr(dtADUSER.DefaultView(0).Item("IST_PRUEFER")) = "J" Then
                    drBenutzer("IstPruefer") = True
                Else
                    drBenutzer("IstPruefer") = False
                End If
                ' Validity dates are written only when the source value is non-empty; otherwise
                ' the DateTime column stays null instead of holding a default date.
                If iBSStr(dtADUSER.DefaultView(0).Item("GUELTIG_VON")) <> "" Then drBenutzer("gültig_von") = iBSDate(dtADUSER.DefaultView(0).Item("GUELTIG_VON"))
                If iBSStr(dtADUSER.DefaultView(0).Item("GUELTIG_BIS")) <> "" Then drBenutzer("gültig_bis") = iBSDate(dtADUSER.DefaultView(0).Item("GUELTIG_BIS"))

                LLdsDRUCK.Tables("Benutzer").Rows.Add(drBenutzer)

                '------------------------
                ' Zuordnung
                dtADFAUSER.DefaultView.RowFilter = "BENUTZER='" & iBSStr(row.Cells("BENUTZER").Value) & "'"
                For index = 0 To dtADFAUSER.DefaultView.Count - 1
                    Dim drADFAUSER As DataRow = dtADFAUSER.DefaultView(index).Row
                    drZuordnung = LLdsDRUCK.Tables("Zuordnung").NewRow
                    drZuordnung.Item("V1") = V1
                    drZuordnung.Item("Verfahren") = iBSStr(drADFAUSER("VERFAHREN"))
                    ' Verfahrensbezeichnung
                    dtADPARAM.DefaultView.RowFilter = "VERFAHREN='" & iBSStr(drADFAUSER("VERFAHREN")).TrimEnd & "'"
                    ' The name is set only when exactly one GLPARAM row matches the procedure;
                    ' with none or several the column stays null.
                    If dtADPARAM.DefaultView.Count = 1 Then drZuordnung.Item("VerfahrenBezeichnung") = iBSStr(dtADPARAM.DefaultView(0).Item("DATEN")).TrimEnd
                    drZuordnung.Item("Firma") = iBSInt(drADFAUSER("FIRMA"))
                    drZuordnung.Item("FirmaName") = iBSStr(drADFAUSER.Item("GLFIRMA_BEZ1"))
                    drZuordnung.Item("UserLevel") = iBSStr(drADFAUSER.Item("USERLEVEL")).TrimEnd
                    drZuordnung.Item("DotnetMenü") = iBSStr(drADFAUSER.Item("MENNAME_DOTNET")).TrimEnd
                    ' Letzter Eintrag aus ADLOGBUCH
                    cmdPGM = New OdbcCommand
                    With cmdPGM
                        .Connection = cnnPGM
                        ' A timeout of 0 lets this aggregate wait as long as the database needs.
                        .CommandTimeout = 0
                        .CommandText = "SELECT MAX(DATUM_ZEIT) " & _
                                       "FROM ADLOGBUCH " & _
                                       "WHERE FIRMA = ?  " & _
                                       " AND VERFAHREN = ?  " & _
                                       " AND BENUTZER = ?"
                        .CommandType = CommandType.Text
                        ' ODBC binds parameters by position, so these three Add calls must stay in
                        ' the same order as the three ? markers; the names are not used for
                        ' matching.
                        .Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(drADFAUSER("FIRMA"))
                        .Parameters.Add("VERFAHREN", OdbcType.VarChar).Value = iBSStr(drADFAUSER("VERFAHREN")).TrimEnd()
                        .Parameters.Add("BENUTZER", OdbcType.VarChar).Value = iBSStr(dtADUSER.DefaultView(0).Item("BENUTZER")).TrimEnd()
                    End With
                    Dim dtADFALOG As DateTime = iBSDate(cmdPGM.ExecuteScalar)
                    ' Nothing for a DateTime is its default value, so only a real date later than
                    ' that is stored; when no log entry exists the column stays null.
                    If dtADFALOG > Nothing Then drZuordnung.Item("LetzterEintragADLOGBUCH") = iBSDate(cmdPGM.ExecuteScalar)
                    cmdPGM.Dispose()

                    ' Neue Zeile hinzufügen
                    LLdsDRUCK.Tables("Zuordnung").Rows.Add(drZuordnung)
                Next
            Next

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        Finally
            ' Runs on success and on error; the report rows have already been copied out of these
            ' lookup tables.
            dtADUSER.Dispose()
            dtADFAUSER.Dispose()
            dtPrueferBeuf.Dispose()
            dtADPARAM.Dispose()
            If Not daPGM Is Nothing Then daPGM.Dispose()
            If Not cmdPGM Is Nothing Then cmdPGM.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the filled dataset. In designer mode it opens the template designer with the fixed
    ''' template name and "KOPF" as the root table; otherwise it starts output from the template
    ''' path picked in btnOK_Click. Errors are reported and the Finally still closes and disposes
    ''' the designer dialog.
    ''' </summary>
    Private Sub EndeDrucken()
        Dim iBSDocFormBen As DRLLVorlage = Nothing

        Dim ErrMsg As String = ""
        Try
            If LLDesignerAufrufen Then
                iBSDocFormBen = New DRLLVorlage
                iBSDocFormBen.DesignerAufrufen(iBSVariable.GLDLLVar.LL_LicensingInfo,
                iBSVariable.GLDLLVar.PfadLLVorlagen,
                iBSVariable.GLDLLVar.Verfahren,
                iBSVariable.GLDLLVar.Firma,
                0,
                "GLBENUTZERDRUCKEN",
                LLdsDRUCK,
                "KOPF",
                combit.Reporting.LlProject.List,
                LlAutoMasterMode.AsFields)
                iBSDocFormBen.ShowDialog()
            Else
                Dim RueckPFDAusgabe As New LLAufruf
                RueckPFDAusgabe.Starten(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.Benutzer, PfadLLVorlage, LLdsDRUCK, "KOPF", LlProject.List, LlAutoMasterMode.AsFields, LLAufruf.CLSAusgabeFormat.Vorschau, ErrMsg)
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            If Not iBSDocFormBen Is Nothing Then
                iBSDocFormBen.Close()
                iBSDocFormBen.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Takes the time stamp once per print so every header field built from it shows the same
    ''' moment; returns False only if ZeitMarke throws, in which case nothing is printed.
    ''' </summary>
    Private Function InitDrucken() As Boolean
        Try
            AktDatumZeit = ZeitMarke()

            Return True
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds LLdsDRUCK with three tables: KOPF with one header row, Benutzer with one row per
    ''' user, and Zuordnung with one row per assignment. The column names and types here must match
    ''' what Drucken writes, or the assignments there fail. The two relations make the report see
    ''' KOPF → Benutzer → Zuordnung.
    ''' </summary>
    Private Sub Mache_LLdsDRUCK()
        Dim dtDruckBenutzer As DataTable
        Dim dtZOTRAG As DataTable

        Dim drchild As DataRelation


        Try

            ' Hauptdaten Tabelle 
            LLdsDRUCK = New DataSet("GLBENUTZERDRUCKEN.Druck")
            ' Extended properties describing the template, project type, master mode and root
            ' table, carried along with the dataset.
            LLdsDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", "GLBENUTZERDRUCKEN")
            LLdsDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLdsDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLdsDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            Dim dtKopf As New DataTable("KOPF")

            dtKopf.Columns.Add("Bezeichnung", GetType(String))
            dtKopf.Columns.Add("DatumZeit", GetType(DateTime))
            dtKopf.Columns.Add("Verbindung", GetType(Integer))

            ' Decimal here, while Zuordnung stores the company number as Integer.
            dtKopf.Columns.Add("Firma", GetType(Decimal))
            dtKopf.Columns.Add("Firma_Bezeichnung", GetType(String))
            dtKopf.Columns.Add("Datum", GetType(String))
            dtKopf.Columns.Add("Uhrzeit", GetType(String))
            dtKopf.Columns.Add("Benutzer_kurz", GetType(String))
            dtKopf.Columns.Add("Benutzer", GetType(String))

            dtKopf.Columns.Add("Anwendungs_Name", GetType(String))
            dtKopf.Columns.Add("Anwendungs_Release", GetType(String))
            dtKopf.Columns.Add("Anwendungs_Copyright", GetType(String))
            dtKopf.Columns.Add("Programm_Name", GetType(String))
            dtKopf.Columns.Add("Formular", GetType(String))

            LLdsDRUCK.Tables.Add(dtKopf)

            ' Tabelle 0
            dtDruckBenutzer = New DataTable("Benutzer")
            With dtDruckBenutzer
                .Columns.Add("Verbindung", GetType(Integer))
                .Columns.Add("V1", GetType(Integer))
                .Columns.Add("Benutzer", GetType(String))
                .Columns.Add("Name", GetType(String))
                .Columns.Add("IstAdministrator", GetType(Boolean))
                .Columns.Add("IstPruefer", GetType(Boolean))
                .Columns.Add("gültig_von", GetType(DateTime))
                .Columns.Add("gültig_bis", GetType(DateTime))
            End With
            LLdsDRUCK.Tables.Add(dtDruckBenutzer)

            ' Tabelle 1
            dtZOTRAG = New DataTable("Zuordnung")
            With dtZOTRAG
                .Columns.Add("V1", GetType(Integer))
                .Columns.Add("Verfahren", GetType(String))
                .Columns.Add("VerfahrenBezeichnung", GetType(String))
                .Columns.Add("Firma", GetType(Integer))
                .Columns.Add("FirmaName", GetType(String))
                .Columns.Add("UserLevel", GetType(String))
                .Columns.Add("DotnetMenü", GetType(String))
                .Columns.Add("LetzterEintragADLOGBUCH", GetType(DateTime))
            End With
            LLdsDRUCK.Tables.Add(dtZOTRAG)
            ' Beziehung aufbauen 
            drchild = New DataRelation("V0", dtKopf.Columns("Verbindung"), dtDruckBenutzer.Columns("Verbindung"))
            LLdsDRUCK.Relations.Add(drchild)
            ' V1 makes Benutzer.V1 unique and requires every Zuordnung.V1 to exist in Benutzer,
            ' which is why Drucken adds each user row before its assignment rows.
            drchild = New DataRelation("V1", dtDruckBenutzer.Columns("V1"), dtZOTRAG.Columns("V1"))
            LLdsDRUCK.Relations.Add(drchild)

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the grid source. XAW, BENUTZER and NAME are declared before Fill so XAW exists with
    ''' default True; Fill then appends the remaining ADUSER columns and every loaded user starts
    ''' ticked. Returns False on any error, which makes the Load handler close the form.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Dim cmdPGM As OdbcCommand = Nothing
        Dim daPGM As OdbcDataAdapter = Nothing

        Try
            dtBenutzer.Columns.Add("XAW", GetType(Boolean))
            dtBenutzer.Columns("XAW").DefaultValue = True

            dtBenutzer.Columns.Add("BENUTZER", GetType(String))
            dtBenutzer.Columns.Add("NAME", GetType(String))

            cmdPGM = New OdbcCommand
            With cmdPGM
                .Connection = cnnPGM
                .CommandText = "SELECT * FROM ADUSER"
                .CommandType = CommandType.Text
            End With

            daPGM = New OdbcDataAdapter(cmdPGM)
            ' Requires the connection opened in the Load handler; InitPGM is only called after
            ' Open succeeded.
            daPGM.Fill(dtBenutzer)

            ' Binding raises the grid's InitializeLayout, which hides every column except XAW,
            ' BENUTZER and NAME.
            Me.ugBenutzer.DataSource = dtBenutzer

            Return True
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
            Return False
        Finally
            If Not cmdPGM Is Nothing Then
                cmdPGM.Dispose()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Positions the form, sets the key tooltips, opens the shared connection and loads the grid.
    ''' If loading fails the form closes at once. KeineEvents is cleared in Finally, so it becomes
    ''' False even after an error.
    ''' </summary>
    Private Sub EINSTGEEIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If MyBase.Modal Then
                ' bleibt
            ElseIf iBSVariable.GLDLLVar.MitMenueProgramm Then
                ' Action-Pack1 setzt die Startposition
                MyBase.SetDesktopLocation(StartPosX, StartPosY)
            End If

            Me.tipFTaste.SetToolTip(Me.btnEnde, "F7")
            Me.tipFTaste.SetToolTip(Me.btnOK, "F8")

            ' The connection stays open for the form's lifetime and is closed only in FormClosing.
            Me.cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            Me.cnnPGM.Open()
            If Not Me.InitPGM() Then
                Me.Close()
                Exit Sub

            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)

        Finally
            KeineEvents = False

        End Try

    End Sub

    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes the connection shared by all queries of this form.
        Me.cnnPGM.Close()
    End Sub

    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        ' When the form is shown modally, setting DialogResult closes it; F7 and Escape also end
        ' up here.
        MyBase.DialogResult = DialogResult.Cancel
    End Sub


    ''' <summary>
    ''' Refuses to print with nothing ticked, asks for a template unless the designer was requested,
    ''' then builds, fills and shows the report. Cancelling the template dialog ends without
    ''' printing. The wait cursor is reset and the template dialog disposed in Finally on every
    ''' path.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim iBSDocForm As DRLLVorlage = Nothing

        Try
            ' Prüfungen 
            If Not dtBenutzer.Select("XAW=True").Length > 0 Then
                MessageBox.Show("Bitte mind. einen Benutzer auswählen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If


            If Not LLDesignerAufrufen Then
                iBSDocForm = New DRLLVorlage
                Dim FormartAusw As DRLLVorlage.PGMAusgabeFormat = PGMAusgabeFormat.Vorschau
                ' The preselected format in the dialog is PDF when that default is configured,
                ' otherwise preview.
                If iBSVariable.GLDLLVar.VoreinPDF Then FormartAusw = PGMAusgabeFormat.PDF
                iBSDocForm.VorlagenAuswahl(iBSVariable.GLDLLVar.LL_LicensingInfo,
                                           iBSVariable.GLDLLVar.PfadLLVorlagen,
                                           iBSVariable.GLDLLVar.Verfahren,
                                           iBSVariable.GLDLLVar.Firma,
                                           0,
                                           "GLBENUTZERDRUCKEN",
                                           combit.Reporting.LlProject.List,
                                           FormartAusw)
                If iBSDocForm.ShowDialog = DialogResult.OK Then
                    PfadLLVorlage = iBSDocForm.RueckLLPfad
                    ' The template's file name becomes the header's FORMULAR value in Drucken.
                    LL_LSTName = Path.GetFileName(PfadLLVorlage)
                    AusgabeFormat = iBSDocForm.RueckAusgabeFormat

                Else
                    Exit Sub

                End If
            End If

            Call Mache_LLdsDRUCK()

            Me.Cursor = Cursors.WaitCursor
            ' Lets the wait cursor appear before the queries in Drucken block the UI thread.
            Application.DoEvents()

            ' Drucken and EndeDrucken run only if the time stamp could be taken.
            If Me.InitDrucken() Then
                Call Drucken()
                EndeDrucken()

            End If


        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)

        Finally
            Me.Cursor = Cursors.Default
            If Not iBSDocForm Is Nothing Then
                iBSDocForm.Close()
                iBSDocForm.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' The right button opens the designer only when the designer is allowed, otherwise it does
    ''' nothing; the left button forces normal printing. Both set LLDesignerAufrufen before
    ''' triggering the OK click, since btnOK_Click reads it.
    ''' </summary>
    Private Sub btnOK_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnOK.MouseDown
        Try
            Select Case e.Button

                Case Windows.Forms.MouseButtons.Right

                    If iBSVariable.GLDLLVar.MitDesigner Then
                        LLDesignerAufrufen = True
                        Me.btnOK.PerformClick()
                    End If

                Case Windows.Forms.MouseButtons.Left

                    LLDesignerAufrufen = False
                    Me.btnOK.PerformClick()
            End Select

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

#Region "Grid-Routinen"

    ''' <summary>
    ''' Sets up the user grid once when its data source is bound: filtering, single-column sort by
    ''' header, fixed headers, and only the tick column editable.
    ''' </summary>
    Private Sub ugBenutzer_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugBenutzer.InitializeLayout
        Try
            ' The cast assumes the grid is an iBSuGrid; any other control type throws and the
            ' catch reports it.
            Dim ugGrid = DirectCast(sender, iBSuGrid)

            With e.Layout
                .EmptyRowSettings.ShowEmptyRows = True
                .ScrollBounds = ScrollBounds.ScrollToFill

                .ScrollStyle = ScrollStyle.Immediate
                .UseFixedHeaders = True

                .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            End With

            ' Filtern zulassen
            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand

            ' Sortieren erlauben
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortSingle

            ' Fixieren der Header erlauben
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

            ' Farben für Zellenrand und Zellenturm
            e.Layout.Override.CellAppearance.BorderColor = Drawing.Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Drawing.Color.Silver

            With e.Layout.Override
                .AllowAddNew = AllowAddNew.No
                .AllowDelete = Infragistics.Win.DefaultableBoolean.False
                .AllowUpdate = Infragistics.Win.DefaultableBoolean.True

                .CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                ' Irgendwo geerbt
                .CellClickAction = CellClickAction.Edit

                .RowSelectors = Infragistics.Win.DefaultableBoolean.True
                .RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement

                .HeaderStyle = Infragistics.Win.HeaderStyle.Default

                .SelectTypeCell = SelectType.Single
                .SelectTypeCol = SelectType.None
                .SelectTypeRow = SelectType.Single

                .HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            End With

            ' InitializeFilterRow nach diese Einstellungen
            Call iBSuGrid_InitializeFilterRow(ugGrid)

            ' Sorts by user ascending, since the second argument False means not descending.
            e.Layout.Bands(0).SortedColumns.Add("BENUTZER", False)
            e.Layout.Bands(0).Override.RowSpacingBefore = 2

            Dim uCol As UltraGridColumn
            Dim VisPos As Integer

            For Each uCol In e.Layout.Bands(0).Columns
                ' Every column starts read-only and skipped by Tab; only XAW is switched back to
                ' editable below.
                uCol.CellActivation = Activation.NoEdit
                uCol.TabStop = False
                Select Case uCol.Key.ToLower
                    Case "xaw"
                        uCol.Header.Caption = ""
                        uCol.Width = 30
                        uCol.CellActivation = Activation.AllowEdit
                        uCol.CellClickAction = CellClickAction.EditAndSelectText
                        uCol.TabStop = True
                        uCol.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        uCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center


                    Case "benutzer"
                        uCol.Header.Caption = "Benutzer"
                        uCol.Width = 100

                        uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        uCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                    Case "name"
                        uCol.Header.Caption = "Name"
                        ' Width 1 is enough because NAME is placed last below and ExtendLastColumn
                        ' stretches the last column to fill the grid.
                        uCol.Width = 1

                        uCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        uCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                    Case Else
                        ' All other ADUSER columns loaded by SELECT * stay hidden and cannot be
                        ' brought back through the column chooser.
                        uCol.Hidden = True
                        uCol.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                End Select
            Next

            VisPos = 0
            ' Fixes the visible order as tick, user, name, so NAME is the last column that gets
            ' stretched.
            e.Layout.Bands(0).Columns("XAW").Header.VisiblePosition = VisPos : VisPos += 1
            e.Layout.Bands(0).Columns("BENUTZER").Header.VisiblePosition = VisPos : VisPos += 1
            e.Layout.Bands(0).Columns("NAME").Header.VisiblePosition = VisPos : VisPos += 1

            iBSTranslate.iBSTranslateGrid(ugGrid)

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Ticks every user, including rows hidden by the grid filter. AcceptChanges then marks all
    ''' rows unchanged, so no pending edits are left in the table.
    ''' </summary>
    Private Sub tsmiCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCheck.Click
        Try
            For Each row As DataRow In dtBenutzer.Rows
                row("XAW") = True
            Next

            dtBenutzer.AcceptChanges()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Clears the tick of every user, including filtered-out rows, and then accepts the changes
    ''' just like tsmiCheck_Click.
    ''' </summary>
    Private Sub tsmiUncheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiUncheck.Click
        Try
            For Each row As DataRow In dtBenutzer.Rows
                row("XAW") = False
            Next

            dtBenutzer.AcceptChanges()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex)

        End Try
    End Sub


#End Region

End Class
