' Deletes one address, identified by EinIDENT, from a fixed set of address tables, but only after
' checking that no module table still refers to it. On load the form opens its ODBC connection,
' reads the installed modules into dtVERFAHREN, and for each known module counts referencing rows
' into dtPRUEFEN; any nonzero or failed count disables the delete button. It then counts the rows
' per address table into dtLOESCHEN. The delete button removes those rows inside one transaction,
' optionally drops the SDS link, and reports the outcome through RueckGeloescht and DialogResult.
' In silent mode the load handler presses the delete or end button itself.
Imports System.DirectoryServices.AccountManagement
Imports sev
Imports Newtonsoft.Json

Partial Public Class GLADRESSENLOESCHEN

    'Variablen für Benutzer und Datenbankbenutzer
    Private DBUSER_GEIBS As String = "GEIBS"
    ''' <summary>
    ''' Schema prefixes for the GE and KA module tables checked in PruefeVerfahrenGE and
    ''' PruefeVerfahrenKA; InitPGM replaces each default with the matching value from the ADR_VL
    ''' parameter row when that value is not blank.
    ''' </summary>
    Private DBUSER_KAIBS As String = "KAIBS"

    ''' <summary>
    ''' One connection shared by every query in the form: opened in the Load handler before InitPGM
    ''' runs, closed in FormClosing.
    ''' </summary>
    Private cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    ''' <summary>
    ''' Set only by btnLoeschen_Click; LoescheSaetze attaches it to its commands so all deletes and
    ''' change-log writes commit or roll back together. The counting queries run before it exists
    ''' and use no transaction.
    ''' </summary>
    Private transPGM As System.Data.Odbc.OdbcTransaction

    ''' <summary>
    ''' Key of the address to delete, bound as the numeric parameter of every count and delete
    ''' query; it must be set before the form loads, because Load runs all queries.
    ''' </summary>
    Friend EinIDENT As Long = 0
    Friend EinNAME1 As String = ""
    ''' <summary>
    ''' When True the Load handler runs the deletion without user interaction and the success
    ''' message is suppressed; error messages are still shown.
    ''' </summary>
    Friend EinLoeschenSilent As Boolean = False

    'Rückgabe
    Friend RueckGeloescht As Boolean = False

    ''' <summary>
    ''' dtVERFAHREN holds one row per module code with a description; dtLOESCHEN lists the address
    ''' tables with their row counts and drives the delete loop; dtPRUEFEN lists every reference
    ''' count and is shown in ugPRUEFEN.
    ''' </summary>
    Private dtVERFAHREN As New DataTable
    Private dtLOESCHEN As New DataTable
    Private dtPRUEFEN As New DataTable
    ''' <summary>
    ''' Used as the For Each variable in LeseVerfahren and PruefeVerfahren, so while PruefeVerfahren
    ''' runs it points at the current module; LesePRUEFEN reads it to label each result row, which
    ''' ties LesePRUEFEN to that loop.
    ''' </summary>
    Private drVerfahren As DataRow = Nothing
    'Verfahren konnten nicht gelesen werden
    Private VerfahrenFehler As Boolean = False
    'SDS-Verknüpfung nach dem Löschen aller Tabellen entfernen
    Private SDSLoeschen As Boolean = False

    Private KeineEvents As Boolean = True

#Region "Vorgaben"
    ''' <summary>
    ''' F1 opens help for this form, F7 and Escape act as the end button, which cancels the dialog;
    ''' returning True marks the key as handled so the base class does not process it again.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' ist es die taste F1 ?
        If (keyData = Keys.F1) Then
            Dim iG As New telleRioGlobal

            ' Hilfe aufrufen
            iG.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, MyBase.Name)

            Return True

            ' ist es die taste F7 oder die ESC Taste
        ElseIf (keyData = Keys.F7 Or keyData = Keys.Escape) Then

            ' ende formular
            btnEnde.PerformClick()

            Return True
        Else
            'durch die basisklasse verarbeiten lassen
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Builds the form state in a fixed order: table columns first, then schema prefixes, module
    ''' reading and reference checks, and finally the row counts of the address tables. The counts
    ''' come last because a failed count disables the delete button after the checks have decided
    ''' whether to enable it. Any exception is reported and leaves the form partly initialised.
    ''' </summary>
    Private Sub InitPGM()
        Try
            'Registerkarten sollen nicht heller werden unter Windows XP Themes
            utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque

            'Adresse anzeigen
            uneIDENT.Value = EinIDENT
            uteNAME1.Text = EinNAME1

            'Datentabelle zur Verwaltung
            dtVERFAHREN.Columns.Add("VERFAHREN", GetType(String))
            dtVERFAHREN.Columns.Add("VERFAHREN_BEZ", GetType(String))

            dtPRUEFEN.Columns.Add("VERFAHREN", GetType(String))
            dtPRUEFEN.Columns.Add("VERFAHREN_BEZ", GetType(String))
            dtPRUEFEN.Columns.Add("TABELLE", GetType(String))
            dtPRUEFEN.Columns.Add("FELD", GetType(String))
            dtPRUEFEN.Columns.Add("ANZAHL", GetType(Integer))

            dtLOESCHEN.Columns.Add("TABELLE", GetType(String))
            dtLOESCHEN.Columns.Add("TABELLE_NAME", GetType(String))
            dtLOESCHEN.Columns.Add("FELD", GetType(String))
            dtLOESCHEN.Columns.Add("ANZAHL", GetType(Integer))

            'Ermitteln der DBUser
            Dim drPARAM As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ADR_VL", "*")
            If drPARAM IsNot Nothing Then
                If UFModule.GetItemID(iBSStr(drPARAM("DATEN")), "DBUSER_GEIBS").Trim() <> "" Then
                    DBUSER_GEIBS = UFModule.GetItemID(iBSStr(drPARAM("DATEN")), "DBUSER_GEIBS").Trim()
                End If
                If UFModule.GetItemID(iBSStr(drPARAM("DATEN")), "DBUSER_KAIBS").Trim() <> "" Then
                    DBUSER_KAIBS = UFModule.GetItemID(iBSStr(drPARAM("DATEN")), "DBUSER_KAIBS").Trim()
                End If
            End If

            'Verfahren lesen
            LeseVerfahren()
            ' PruefeVerfahren must run after LeseVerfahren, since it walks dtVERFAHREN. A found
            ' reference, a failed check or an unreadable module list keeps the delete button off
            ' and brings the check tab to the front so the user sees why; otherwise the tab with
            ' the rows to delete is shown.
            If PruefeVerfahren() OrElse VerfahrenFehler Then
                btnLoeschen.Enabled = False
                utcPGM.Tabs("PRUEFEN").Active = True
            Else
                btnLoeschen.Enabled = True
                utcPGM.Tabs("LOESCHEN").Active = True
            End If
            utcPGM.ActiveTab.Selected = True
            ugPRUEFEN.DataSource = dtPRUEFEN

            ' Every address table gets a row in dtLOESCHEN even when its count is 0, so the delete
            ' loop later visits each of them; only a table whose count fails gets no row, and that
            ' failure also disables the delete button.
            LeseLOESCHEN("GLADRES", "Adresse", "IDENT")
            LeseLOESCHEN("GLADAP", "Ansprechpartner", "IDENT")
            LeseLOESCHEN("GLADBEM", "Bemerkung", "IDENT")
            LeseLOESCHEN("GLADKLZW", "Gruppenzuordnung", "IDENT")
            LeseLOESCHEN("GLADPOST", "Postanschrift", "IDENT")
            LeseLOESCHEN("GLBANKVERB", "Bankverbindungen", "IDENT")
            LeseLOESCHEN("GLFREISTELLUNG", "Bauabzugsteuer", "IDENT")
            LeseLOESCHEN("GLEIBEABFRAGE", "EIBE-Abfragen", "IDENT")

            ugLOESCHEN.DataSource = dtLOESCHEN

        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Counts the rows of ue_Tabelle whose ue_TabellenFeld equals EinIDENT, appends table, display
    ''' name, field and count to dtLOESCHEN and returns the count. For example, an address with
    ''' three contact persons yields the row GLADAP / Ansprechpartner / IDENT / 3 and returns 3. On
    ''' any error no row is added, the delete button is disabled and -1 is returned; InitPGM ignores
    ''' the return value.
    ''' </summary>
    Private Function LeseLOESCHEN(ByVal ue_Tabelle As String, ByVal ue_TabellenName As String, ByVal ue_TabellenFeld As String) As Integer
        'Anzahl Sätze in Tabelle zurückgeben
        Dim sqlCMD As System.Data.Odbc.OdbcCommand = Nothing
        Dim sqlAdapter As System.Data.Odbc.OdbcDataAdapter = Nothing
        Dim sqlDatable As New DataTable
        Dim Anzahl As Integer = 0

        Try
            sqlCMD = New System.Data.Odbc.OdbcCommand
            sqlCMD.Connection = cnnPGMDBIBS
            sqlCMD.CommandText = "SELECT COUNT(*) AS ANZAHL FROM " & ue_Tabelle & " WHERE " & ue_TabellenFeld & " = ?"
            sqlCMD.CommandType = CommandType.Text

            ' ODBC binds parameters by position to the ? marker, so the parameter name plays no
            ' part in matching.
            sqlCMD.Parameters.Add(ue_TabellenFeld, Odbc.OdbcType.Numeric).Value = EinIDENT

            sqlAdapter = New System.Data.Odbc.OdbcDataAdapter(sqlCMD)
            sqlAdapter.Fill(sqlDatable)

            ' COUNT(*) yields exactly one row, so Rows(0) exists whenever the query succeeds.
            Anzahl = iBSInt(sqlDatable.Rows(0)("ANZAHL"))

            Dim drNew As DataRow = dtLOESCHEN.NewRow
            drNew("TABELLE") = ue_Tabelle
            drNew("TABELLE_NAME") = ue_TabellenName
            drNew("FELD") = ue_TabellenFeld
            drNew("ANZAHL") = Anzahl
            dtLOESCHEN.Rows.Add(drNew)

            Return Anzahl

        Catch ex As Exception
            MessageBox.Show("Tabelle " & ue_TabellenName & " kann nicht gelesen werden [" & ex.Message & "]", MyBase.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnLoeschen.Enabled = False
            Anzahl = -1
            Return Anzahl
        Finally
            sqlDatable.Dispose()
            If sqlAdapter IsNot Nothing Then sqlAdapter.Dispose()
            If sqlCMD IsNot Nothing Then sqlCMD.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same counting as LeseLOESCHEN, but the result row goes to dtPRUEFEN and is labelled with the
    ''' module in drVerfahren, so this must only be called while PruefeVerfahren is iterating.
    ''' Callers treat any nonzero return, including -1 for a failed query, as the address being in
    ''' use.
    ''' </summary>
    Private Function LesePRUEFEN(ByVal ue_TabellenName As String, ByVal ue_TabellenFeld As String) As Integer
        'Anzahl Sätze in Tabelle zurückgeben
        Dim sqlCMD As System.Data.Odbc.OdbcCommand = Nothing
        Dim sqlAdapter As System.Data.Odbc.OdbcDataAdapter = Nothing
        Dim sqlDatable As New DataTable
        Dim Anzahl As Integer = 0

        Try
            sqlCMD = New System.Data.Odbc.OdbcCommand
            sqlCMD.Connection = cnnPGMDBIBS
            sqlCMD.CommandText = "SELECT COUNT(*) AS ANZAHL FROM " & ue_TabellenName & " WHERE " & ue_TabellenFeld & " = ?"
            sqlCMD.CommandType = CommandType.Text

            sqlCMD.Parameters.Add(ue_TabellenFeld, Odbc.OdbcType.Numeric).Value = EinIDENT

            sqlAdapter = New System.Data.Odbc.OdbcDataAdapter(sqlCMD)
            sqlAdapter.Fill(sqlDatable)

            Anzahl = iBSInt(sqlDatable.Rows(0)("ANZAHL"))

            Dim drNEW As DataRow = dtPRUEFEN.NewRow
            drNEW("VERFAHREN") = drVerfahren("VERFAHREN").ToString()
            drNEW("VERFAHREN_BEZ") = drVerfahren("VERFAHREN_BEZ").ToString()
            drNEW("TABELLE") = ue_TabellenName
            drNEW("FELD") = ue_TabellenFeld
            drNEW("ANZAHL") = Anzahl
            dtPRUEFEN.Rows.Add(drNEW)

            Return Anzahl

        Catch ex As Exception
            'Wird in Kalkulation noch nicht geprüft
            If ue_TabellenName.EndsWith(".KABRKO") OrElse ue_TabellenName.EndsWith(".KABBIE") OrElse ue_TabellenName.EndsWith(".KABGOZ") OrElse ue_TabellenName.EndsWith(".KABKTR") OrElse ue_TabellenName.EndsWith(".KABLIE") OrElse ue_TabellenName.EndsWith(".KABPRI") OrElse ue_TabellenName.EndsWith(".KABRAB") Then
                ' For the seven calculation tables named in the condition, a failed query counts
                ' as 0 references: no message, no dtPRUEFEN row, and that table does not block the
                ' deletion. Matching on the suffix after the dot works whatever schema prefix
                ' DBUSER_KAIBS holds.
                Anzahl = 0
            Else
                ' Every other table reports the error and returns -1; since -1 is not 0 the caller
                ' marks the address as in use, so a check that cannot run blocks the deletion.
                ' KABPRO and KASGEW land here.
                MessageBox.Show("Tabelle " & ue_TabellenName & " kann nicht geprüft werden [" & ex.Message & "]", MyBase.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Anzahl = -1
            End If
            Return Anzahl
        Finally
            sqlDatable.Dispose()
            If sqlAdapter IsNot Nothing Then sqlAdapter.Dispose()
            If sqlCMD IsNot Nothing Then sqlCMD.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Fills dtVERFAHREN with the distinct module codes from ADFAUSER in ascending order and adds
    ''' each module's description from the VERFAHREN parameter row with that code.
    ''' </summary>
    Private Sub LeseVerfahren()
        'Verfahrensbeschreibung ermitteln
        Dim sqlCMD As System.Data.Odbc.OdbcCommand = Nothing
        Dim sqlAdapter As System.Data.Odbc.OdbcDataAdapter = Nothing

        Try
            sqlCMD = New System.Data.Odbc.OdbcCommand
            sqlCMD.Connection = cnnPGMDBIBS
            'Immer GeIBS prüfen
            sqlCMD.CommandText = "SELECT DISTINCT VERFAHREN FROM ADFAUSER ORDER BY VERFAHREN ASC"
            sqlCMD.CommandType = CommandType.Text

            sqlAdapter = New System.Data.Odbc.OdbcDataAdapter(sqlCMD)
            ' The fill adds rows into the columns InitPGM created beforehand; VERFAHREN_BEZ is not
            ' in the query, so it stays empty unless a parameter row is found below.
            sqlAdapter.Fill(dtVERFAHREN)

            For Each drVerfahren In dtVERFAHREN.Rows
                Dim drPARAM As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "VERFAHREN", drVerfahren("VERFAHREN").ToString)
                If drPARAM IsNot Nothing Then
                    drVerfahren("VERFAHREN_BEZ") = drPARAM("DATEN").ToString().TrimEnd
                End If
            Next
        Catch ex As Exception
            ' Any failure, including one in a description lookup after rows were loaded, sets the
            ' flag that makes InitPGM disable deletion.
            VerfahrenFehler = True
            Dim neuFehler As New Fehlermeldung(New StackTrace, ex)
        Finally
            If sqlAdapter IsNot Nothing Then sqlAdapter.Dispose()
            If sqlCMD IsNot Nothing Then sqlCMD.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row of ue_Tabelle whose ue_TabellenFeld equals EinIDENT inside transPGM. The
    ''' rows are loaded with SELECT *, marked deleted in the DataTable, written to the change log,
    ''' then sent through the DELETE command the command builder derives from the select. Returns
    ''' True on success, also when there are no rows; any exception is reported and returns False,
    ''' which btnLoeschen_Click turns into a rollback of the whole deletion.
    ''' </summary>
    Private Function LoescheSaetze(ByVal ue_Tabelle As String, ByVal ue_TabellenFeld As String) As Boolean
        'Alle Sätze zur Tabelle löschen
        Dim sqlCMD As System.Data.Odbc.OdbcCommand = Nothing
        Dim sqlAdapter As System.Data.Odbc.OdbcDataAdapter = Nothing
        Dim sqlDatable As New DataTable

        Try
            sqlCMD = New System.Data.Odbc.OdbcCommand
            sqlCMD.Connection = cnnPGMDBIBS
            sqlCMD.Transaction = transPGM
            sqlCMD.CommandText = "SELECT * FROM " & ue_Tabelle & " WHERE " & ue_TabellenFeld & " = ?"
            sqlCMD.CommandType = CommandType.Text

            sqlCMD.Parameters.Add(ue_TabellenFeld, Odbc.OdbcType.Numeric).Value = EinIDENT

            sqlAdapter = New System.Data.Odbc.OdbcDataAdapter(sqlCMD)
            'Löschen
            Dim sqlCMDB As New Data.Odbc.OdbcCommandBuilder(sqlAdapter)
            sqlAdapter.DeleteCommand = sqlCMDB.GetDeleteCommand(True)

            sqlAdapter.Fill(sqlDatable)

            ' Delete only marks each filled row as Deleted; the rows stay in the table until the
            ' update, which is what lets the change log below still see them.
            For ZS As Integer = sqlDatable.Rows.Count - 1 To 0 Step -1
                ' For GLADRES rows the external SDS link is only marked here. btnLoeschen_Click
                ' removes it after all tables were deleted; if that fails, the whole
                ' transaction is rolled back.
                If iBSVariable.GLDLLVar.SDSAdresse = "JA" Then
                    Select Case ue_Tabelle
                        ' Only GLADRES rows set the flag, and only when the SDS address option is
                        ' on; an address with no GLADRES row never triggers the SDS removal.
                        Case "GLADRES"
                            'GLADRES nur zu einer Adresse in GL angelegt
                            SDSLoeschen = True
                        Case Else
                    End Select
                End If


                sqlDatable.Rows(ZS).Delete()
            Next

            ' Logging runs before Update because Update removes the deleted rows from the
            ' DataTable once they are sent; passing transPGM makes the log entries roll back
            ' together with the deletes.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, MyBase.Name, ue_Tabelle, sqlDatable, transPGM)

            ' Sends one DELETE per marked row; a database error here ends in the catch and returns
            ' False.
            sqlAdapter.Update(sqlDatable)

            Return True

        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New StackTrace, ex)
            Return False
        Finally
            sqlDatable.Dispose()
            If sqlAdapter IsNot Nothing Then sqlAdapter.Dispose()
            If sqlCMD IsNot Nothing Then sqlCMD.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Runs the reference checks for each module in dtVERFAHREN and returns True when any check
    ''' found, or could not rule out, a reference. Codes are trimmed before matching; codes other
    ''' than BV, FI, GE and KA are not checked. The flag is passed ByRef and only ever set to True,
    ''' so one hit in any module is enough.
    ''' </summary>
    Private Function PruefeVerfahren() As Boolean
        Dim AdresseBenutzt As Boolean = False
        Try
            For Each drVerfahren In dtVERFAHREN.Rows
                Select Case drVerfahren("VERFAHREN").ToString.TrimEnd
                    Case "BV"
                        PruefeVerfahrenBV(AdresseBenutzt)
                    Case "FI"
                        PruefeVerfahrenFI(AdresseBenutzt)
                    Case "GE"
                        PruefeVerfahrenGE(AdresseBenutzt)
                    Case "KA"
                        PruefeVerfahrenKA(AdresseBenutzt)
                End Select
            Next
            Return AdresseBenutzt
        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New StackTrace, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' BV tables are addressed without a schema prefix; each nonzero count, or -1 from a failed
    ''' query, sets the caller's flag. The catch is reached only by errors outside LesePRUEFEN's own
    ''' handling and then also blocks the deletion.
    ''' </summary>
    Private Sub PruefeVerfahrenBV(ByRef ue_AdresseAngesprochen As Boolean)
        Try
            'BAVAL: IDBUERGG
            If LesePRUEFEN("BV_AVAL", "IDBUERGG") <> 0 Then ue_AdresseAngesprochen = True
            'BUERG: ID_ADRESSE
            If LesePRUEFEN("BV_BUERG", "ID_ADRESSE") <> 0 Then ue_AdresseAngesprochen = True
        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New StackTrace, ex)
            ue_AdresseAngesprochen = True
        End Try
    End Sub

    ''' <summary>
    ''' Checks the single FI reference column with the same flag rules as PruefeVerfahrenBV.
    ''' </summary>
    Private Sub PruefeVerfahrenFI(ByRef ue_AdresseAngesprochen As Boolean)
        Try
            'FIPERS: IDENT_ADRESSE
            If LesePRUEFEN("FIPERS", "IDENT_ADRESSE") <> 0 Then ue_AdresseAngesprochen = True
        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New StackTrace, ex)
            ue_AdresseAngesprochen = True
        End Try
    End Sub

    ''' <summary>
    ''' The GE table is qualified with DBUSER_GEIBS, so a changed ADR_VL setting points this check
    ''' at another schema.
    ''' </summary>
    Private Sub PruefeVerfahrenGE(ByRef ue_AdresseAngesprochen As Boolean)
        Try
            'GETDGDAT: IDENT
            If LesePRUEFEN(DBUSER_GEIBS & ".GETDGDAT", "IDENT") <> 0 Then ue_AdresseAngesprochen = True
        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New StackTrace, ex)
            ue_AdresseAngesprochen = True
        End Try
    End Sub

    ''' <summary>
    ''' Every KA table is qualified with DBUSER_KAIBS. Tables with several reference columns are
    ''' counted once per column, each giving its own dtPRUEFEN row: KABPRO three times, KASGEW five
    ''' times. Failures of KABRKO, KABBIE, KABGOZ, KABKTR, KABLIE, KABPRI and KABRAB return 0 and do
    ''' not block; failures of KABPRO and KASGEW do.
    ''' </summary>
    Private Sub PruefeVerfahrenKA(ByRef ue_AdresseAngesprochen As Boolean)
        Try
            'Bauherr 1: BAUHERR1
            If LesePRUEFEN(DBUSER_KAIBS & ".KABPRO", "BAUHERR1") <> 0 Then ue_AdresseAngesprochen = True
            'Bauherr 2: BAUHERR2
            If LesePRUEFEN(DBUSER_KAIBS & ".KABPRO", "BAUHERR2") <> 0 Then ue_AdresseAngesprochen = True
            'Projektpool Deckblatt Abt Vergabe: BIETER
            If LesePRUEFEN(DBUSER_KAIBS & ".KABPRO", "BIETER") <> 0 Then ue_AdresseAngesprochen = True
            'Ausschreibung : AG
            'Ausschreibung Bietermeldung : BIETER
            If LesePRUEFEN(DBUSER_KAIBS & ".KABRKO", "AG") <> 0 Then ue_AdresseAngesprochen = True
            If LesePRUEFEN(DBUSER_KAIBS & ".KABBIE", "BIETER") <> 0 Then ue_AdresseAngesprochen = True
            'Auftragsvergabe: SUB
            If LesePRUEFEN(DBUSER_KAIBS & ".KABGOZ", "SUB") <> 0 Then ue_AdresseAngesprochen = True
            'Kontaktdokumente: AG
            If LesePRUEFEN(DBUSER_KAIBS & ".KABKTR", "AG") <> 0 Then ue_AdresseAngesprochen = True
            'Lieferantenpool: LIEFERANT
            If LesePRUEFEN(DBUSER_KAIBS & ".KABLIE", "LIEFERANT") <> 0 Then ue_AdresseAngesprochen = True
            'Preisinfoblatt: ADRESSE
            If LesePRUEFEN(DBUSER_KAIBS & ".KABPRI", "ADRESSE") <> 0 Then ue_AdresseAngesprochen = True
            'Rechnunsprüfung AG
            If LesePRUEFEN(DBUSER_KAIBS & ".KABRAB", "AG") <> 0 Then ue_AdresseAngesprochen = True
            'Nachuntrgeber SUB01
            If LesePRUEFEN(DBUSER_KAIBS & ".KASGEW", "SUB01") <> 0 Then ue_AdresseAngesprochen = True
            'Nachuntrgeber SUB02
            If LesePRUEFEN(DBUSER_KAIBS & ".KASGEW", "SUB02") <> 0 Then ue_AdresseAngesprochen = True
            'Nachuntrgeber SUB03
            If LesePRUEFEN(DBUSER_KAIBS & ".KASGEW", "SUB03") <> 0 Then ue_AdresseAngesprochen = True
            'Nachuntrgeber SUB04
            If LesePRUEFEN(DBUSER_KAIBS & ".KASGEW", "SUB04") <> 0 Then ue_AdresseAngesprochen = True
            'Nachuntrgeber SUB05
            If LesePRUEFEN(DBUSER_KAIBS & ".KASGEW", "SUB05") <> 0 Then ue_AdresseAngesprochen = True
        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New StackTrace, ex)
            ue_AdresseAngesprochen = True
        End Try
    End Sub

#End Region

#Region "Ereignisse"
    ''' <summary>
    ''' Positions the form when shown modelessly from the menu program, opens the shared connection
    ''' that InitPGM's queries need, then builds the form. Afterwards it either runs the silent path
    ''' or, interactively, closes with a message when the check grid is empty.
    ''' </summary>
    Private Sub EINSTGEEIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.Modal Then
            'Mach nichts
        Else
            'Fenster auf richtige Position setzen, Problem unter WIN 10
            'damit es nicht wandert
            If iBSVariable.GLDLLVar.MitMenueProgramm Then Me.SetDesktopLocation(StartPosX, StartPosY)
        End If

        tipFTaste.SetToolTip(btnEnde, "F7")

        cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        cnnPGMDBIBS.Open()

        InitPGM()

        ' Clicking the delete button runs the full transactional deletion and sets DialogResult;
        ' if checks or counts disabled the button, the end button cancels instead and
        ' RueckGeloescht stays False.
        If EinLoeschenSilent Then
            If btnLoeschen.Enabled Then
                btnLoeschen.PerformClick()
            Else
                btnEnde.PerformClick()
            End If
        Else
            ' dtPRUEFEN gets a row only for each check query that succeeded, so the grid is empty
            ' when no BV, FI, GE or KA module is listed or none of their queries ran; the form
            ' then closes after the message.
            If ugPRUEFEN.Rows.VisibleRowCount = 0 Then
                MessageBox.Show("Der Adresse >" & EinIDENT.ToString & " " & EinNAME1.TrimEnd & "< sind keine Konten zugeordnet", MyBase.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            Else
                KeineEvents = False
            End If
        End If

    End Sub

    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        cnnPGMDBIBS.Close()
    End Sub

    ''' <summary>
    ''' Setting DialogResult on a modal form closes it; ProcessDialogKey routes F7 and Escape here.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        'Abbruch
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Makes the check grid read-only with fixed-width columns, hides any column not named below
    ''' and fixes the display order through VisiblePosition.
    ''' </summary>
    Private Sub ugPRUEFEN_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugPRUEFEN.InitializeLayout
        Dim i As Integer

        e.Layout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.ActiveRowAppearance.ForeColor = Color.FromKnownColor(KnownColor.HighlightText)
        e.Layout.Override.ActiveRowAppearance.BackColor = Color.FromKnownColor(KnownColor.Highlight)

        For Each curCol As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            'Zelle nicht editierbar
            curCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            'Nicht auf Zelle stoppen
            curCol.TabStop = False

            Select Case curCol.Key.ToUpper
                Case "VERFAHREN"
                    curCol.Header.Caption = "Verfahren"
                    curCol.Width = 60
                    curCol.MinWidth = curCol.Width
                    curCol.MaxWidth = curCol.Width
                    curCol.Format = "000"
                    curCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    curCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "VERFAHREN_BEZ"
                    curCol.Header.Caption = "Bezeichnung"
                    curCol.Width = 150
                    curCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    curCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "TABELLE"
                    curCol.Header.Caption = "Tabelle"
                    curCol.Width = 120
                    curCol.MinWidth = curCol.Width
                    curCol.MaxWidth = curCol.Width
                    curCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    curCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "FELD"
                    curCol.Header.Caption = "Feld"
                    curCol.Width = 120
                    curCol.MinWidth = curCol.Width
                    curCol.MaxWidth = curCol.Width
                    curCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    curCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "ANZAHL"
                    curCol.Header.Caption = "# zugeordnet"
                    curCol.Width = 80
                    curCol.MinWidth = curCol.Width
                    curCol.MaxWidth = curCol.Width
                    curCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    curCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right

                Case Else
                    curCol.Hidden = True
            End Select
        Next

        'Reihenfolge
        i = 0

        e.Layout.Bands(0).Columns("VERFAHREN").Header.VisiblePosition = i
        i += 1

        e.Layout.Bands(0).Columns("VERFAHREN_BEZ").Header.VisiblePosition = i
        i += 1

        e.Layout.Bands(0).Columns("TABELLE").Header.VisiblePosition = i
        i += 1

        e.Layout.Bands(0).Columns("FELD").Header.VisiblePosition = i
        i += 1

        e.Layout.Bands(0).Columns("ANZAHL").Header.VisiblePosition = i
        i += 1

    End Sub

    ''' <summary>
    ''' Deletes all tables listed in dtLOESCHEN inside one transaction. A table failure throws, so
    ''' the catch rolls back everything deleted so far; the SDS link is removed only after every
    ''' table succeeded and only if LoescheSaetze flagged a GLADRES row, and its failure rolls back
    ''' too. Only after Commit are RueckGeloescht True and DialogResult OK; any failure gives
    ''' RueckGeloescht False, DialogResult Abort and an error message even in silent mode.
    ''' </summary>
    Private Sub btnLoeschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoeschen.Click
        Try
            Dim drSatz As DataRow
            ' Reset on each attempt so a flag left from an earlier, rolled-back run cannot trigger
            ' the SDS removal.
            SDSLoeschen = False
            transPGM = cnnPGMDBIBS.BeginTransaction()

            For Each drSatz In dtLOESCHEN.Rows
                If Not LoescheSaetze(drSatz("TABELLE").ToString, drSatz("FELD").ToString) Then Throw New Exception("Fehler beim Löschen der Sätze von Tabelle " & drSatz("TABELLE").ToString)
            Next

            If SDSLoeschen Then
                Dim objSDS As New SDSModule
                If objSDS.SDS_LoescheAdresse(EinIDENT) = False Then
                    Throw New Exception("Fehler beim Löschen der Verknüpfung der Adresse bei SDS")
                End If
            End If

            transPGM.Commit()

            If EinLoeschenSilent = False Then MessageBox.Show("Die Adresse wurde gelöscht.", MyBase.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            RueckGeloescht = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            transPGM.Rollback()
            MessageBox.Show("Die Adresse konnte nicht gelöscht werden. [" & ex.Message & "]", MyBase.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            RueckGeloescht = False
        End Try

    End Sub

    ''' <summary>
    ''' Same read-only setup as the check grid. FELD is not in the Select Case and is therefore
    ''' hidden, although btnLoeschen_Click still reads it from dtLOESCHEN.
    ''' </summary>
    Private Sub ugLOESCHEN_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugLOESCHEN.InitializeLayout
        Dim i As Integer

        e.Layout.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextControlOnLastCell
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver
        e.Layout.Override.ActiveRowAppearance.ForeColor = Color.FromKnownColor(KnownColor.HighlightText)
        e.Layout.Override.ActiveRowAppearance.BackColor = Color.FromKnownColor(KnownColor.Highlight)

        For Each curCol As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            'Zelle nicht editierbar
            curCol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            'Nicht auf Zelle stoppen
            curCol.TabStop = False

            Select Case curCol.Key.ToUpper
                Case "TABELLE"
                    curCol.Header.Caption = "Tabelle"
                    curCol.Width = 120
                    curCol.MinWidth = curCol.Width
                    curCol.MaxWidth = curCol.Width
                    curCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    curCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "TABELLE_NAME"
                    curCol.Header.Caption = "Name"
                    curCol.Width = 150
                    curCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    curCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "ANZAHL"
                    curCol.Header.Caption = "# Sätze"
                    curCol.Width = 80
                    curCol.MinWidth = curCol.Width
                    curCol.MaxWidth = curCol.Width
                    curCol.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                    curCol.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right

                Case Else
                    curCol.Hidden = True
            End Select
        Next

        'Reihenfolge
        i = 0

        e.Layout.Bands(0).Columns("TABELLE").Header.VisiblePosition = i
        i += 1

        e.Layout.Bands(0).Columns("TABELLE_NAME").Header.VisiblePosition = i
        i += 1

        e.Layout.Bands(0).Columns("ANZAHL").Header.VisiblePosition = i
        i += 1
    End Sub


#End Region

End Class
