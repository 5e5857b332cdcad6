' A Windows Forms dialog that lists the companies from table GLFIRMA in a grid with a checkbox
' column, lets the user tick companies, and prints the ticked ones through the combit reporting
' engine. On load it opens the ODBC connection and binds the grid. On OK it runs a fixed sequence:
' check that something is ticked, pick a report template unless designer mode is active, build the
' print DataSet (Mache_LLdsDRUCK), take a timestamp (InitDrucken), fill one header row and one row
' per ticked company (Drucken), then hand the DataSet to the template dialog or the designer
' (EndeDrucken). The connection, dtFirma, the print DataSet and the designer flag are form fields
' shared by these steps.
Option Explicit On
Imports CYLARIA.ENTW.iBS
Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data
Imports System.Data.Odbc
Imports combit.Reporting
Imports System.Windows.Forms

Partial Public Class GLFIRMADRUCKEN

#Region "Dimensionierungen"
    ''' <summary>
    ''' Opened in Load and closed in FormClosing; every query in this form runs on this one
    ''' connection.
    ''' </summary>
    Dim cnnPGM As New OdbcConnection
    ''' <summary>
    ''' Grid data source: all GLFIRMA columns plus the boolean XAW tick column that InitPGM adds
    ''' before filling.
    ''' </summary>
    Dim dtFirma As New DataTable
    Dim clsPasswort As New telleRioPassWort

    ''' <summary>
    ''' Starts True and is only cleared once Load has finished, whether or not Load succeeded.
    ''' </summary>
    Dim KeineEvents As Boolean = True

    ''' <summary>
    ''' Template name written into the header row's FORMULAR column; after a template is chosen it
    ''' holds that template's file name.
    ''' </summary>
    Dim LL_LSTName As String = "GLFIRMADRUCKEN"
    ''' <summary>
    ''' Full template path returned by the selection dialog in btnOK_Click; EndeDrucken passes it on
    ''' in normal (non-designer) mode.
    ''' </summary>
    Dim PfadLLVorlage As String = ""

    ''' <summary>
    ''' Rebuilt from scratch by Mache_LLdsDRUCK on every OK click, so rows from an earlier print are
    ''' never carried over.
    ''' </summary>
    Dim LLdsDRUCK As New DataSet
    Dim AusgabeFormat As DRLLVorlage.PGMAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau
    ''' <summary>
    ''' Set by btnOK_MouseDown before it triggers the OK click. A right click (when the designer is
    ''' allowed) sets it to True and a left click sets it to False. F8 leaves it unchanged, so it
    ''' keeps the value from the last mouse action.
    ''' </summary>
    Dim LLDesignerAufrufen As Boolean = False

    Dim Verbindung As Integer = 0
    ''' <summary>
    ''' Running key for the FIRMA-to-Zuordnung relation. It is not reset between prints, so it keeps
    ''' counting within one form instance; only uniqueness inside one DataSet matters.
    ''' </summary>
    Dim V1 As Integer = 0

    ''' <summary>
    ''' Set by InitDrucken just before Drucken runs, so the date, time and DatumZeit in the header
    ''' row share one instant.
    ''' </summary>
    Dim AktDatumZeit As Date = Nothing
#End Region

#Region "allgemeine Routinen"
    '+++ Funktionstasten
    ''' <summary>
    ''' Kontextmenues über Funktionstasten
    ''' </summary>
    ''' <param name="keyData"></param>
    ''' <returns>True/False für erkannte Funktionstaste</returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Each handled key returns True so the base class does not process it again; any other key
        ' falls through to the default dialog handling.
        If keyData = Keys.F1 Then
            '+++ Hilfe 
            Dim clsGlobal As New telleRioGlobal
            clsGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)

            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            '+++ Ende 
            Me.btnEnde.PerformClick()

            Return True
        ElseIf keyData = Keys.F8 Then
            '+++ OK 
            Me.btnOK.Focus()
            ' Focus moves to the OK button first so that it leaves any control being edited before
            ' the click handler reads the ticks.
            Me.btnOK.PerformClick()

            Return True
        Else
            '+++ alle anderen Tasten
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Enter = TAB
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <param name="keyData"></param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' Enter is only turned into Tab when the message's LParam matches this exact value; every
        ' other Enter goes to the base handling unchanged.
        If keyData = Windows.Forms.Keys.Enter Then
            If msg.LParam = 18612225 Then '+++ Enter in Uhrzeit wurde gedrückt
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region

#Region "PGM-Routinen"
    ''' <summary>
    ''' Fills the print DataSet built by Mache_LLdsDRUCK. It needs the KOPF and FIRMA tables to
    ''' exist and AktDatumZeit to be set, so it must follow Mache_LLdsDRUCK and InitDrucken. Any
    ''' exception is reported through Fehlermeldung, and the rows added up to that point stay in the
    ''' DataSet.
    ''' </summary>
    Private Sub Drucken()
        Dim cmdODBC As OdbcCommand = Nothing
        Dim daODBC As OdbcDataAdapter = Nothing

        Dim dtLogging As New DataTable
        Dim dtBenutzer As New DataTable
        Dim dtBenutzerAE As New DataTable
        Dim drLogging As DataRow = Nothing
        Dim dtUser As New DataTable
        Dim dtusersystem As New DataTable
        Dim druser As DataRow = Nothing
        Dim drusersystem As DataRow = Nothing

        Try
            '+++ Mastertabelle für Firmenübersicht anlegen
            cmdODBC = New OdbcCommand
            cmdODBC.Connection = cnnPGM
            cmdODBC.CommandText = "SELECT * FROM GLFIRMA ORDER BY FIRMA ASC"
            cmdODBC.CommandType = CommandType.Text

            daODBC = New OdbcDataAdapter(cmdODBC)
            daODBC.Fill(dtBenutzer)
            daODBC.Dispose()
            cmdODBC.Dispose()

            '+++ Logging-Tabelle anlegen
            cmdODBC = New OdbcCommand
            cmdODBC.Connection = cnnPGM
            cmdODBC.CommandText = "SELECT * FROM GLFIRMA"
            cmdODBC.CommandType = CommandType.Text

            daODBC = New OdbcDataAdapter(cmdODBC)
            daODBC.Fill(dtBenutzer)
            daODBC.Dispose()
            cmdODBC.Dispose()

            '+++ Tabelle zum Nachschlagen der aktuellen iBS-Verfahren...
            '+++ Hauptverzeichnis als Master durchreichen
            cmdODBC = New OdbcCommand
            cmdODBC.Connection = cnnPGM
            cmdODBC.CommandText = "SELECT RTRIM(SO_NR) AS VERFAHREN, DATEN FROM GLPARAM WHERE FIRMA = 0 " &
                                  "  AND IDENT = 'VERFAHREN' ORDER BY SO_NR ASC"

            daODBC = New OdbcDataAdapter(cmdODBC)
            daODBC.Fill(dtusersystem)
            daODBC.Dispose()
            cmdODBC.Dispose()

            '+++ Druckrecord anlegen/füllen
            '+++ KOPFTabelle(n) füllen
            druser = LLdsDRUCK.Tables("KOPF").NewRow
            druser("Bezeichnung") = "Gesamtübersicht iBS-Mandanten"
            druser("DatumZeit") = AktDatumZeit

            druser("Verbindung") = 0
            druser("Firma") = iBSVariable.GLDLLVar.Firma
            druser("Firma_Bezeichnung") = iBSVariable.GLDLLVar.Firmenname
            ' Formatted with a day.month.four-digit-year pattern; "HH:mm" below is a 24-hour
            ' clock, e.g. 14:05.
            druser("Datum") = AktDatumZeit.ToString("dd.MM.yyyy")
            druser("Uhrzeit") = AktDatumZeit.ToString("HH:mm")
            druser("Benutzer_kurz") = iBSVariable.GLDLLVar.Benutzer
            druser("Benutzer") = iBSVariable.GLDLLVar.Benutzername
            druser("Anwendungs_Name") = My.Application.Info.ProductName
            druser("Anwendungs_Release") = My.Application.Info.Version.ToString
            druser("Anwendungs_Copyright") = My.Application.Info.Copyright
            druser("Programm_Name") = "GLFIRMADRUCKEN"
            ' The column was created as "Formular". DataRow column lookup ignores case, so
            ' "FORMULAR" still finds it, just as "Firma" finds the table named "FIRMA".
            druser("FORMULAR") = LL_LSTName

            LLdsDRUCK.Tables("KOPF").Rows.Add(druser)

            Dim lfdnr As Integer = 0

            '+++ FIRMATabelle(n) füllen
            For Each ugRow As UltraGridRow In Me.ugFirma.Rows.GetEnumerator
                ' The row counter goes up before the filter test, so LFDNR is a row's position
                ' among all grid rows. Example: if rows 1 and 3 are ticked and row 2 is not, the
                ' printed LFDNR values are 1 and 3 while V1 is consecutive.
                lfdnr += 1

                ' Rows hidden by the grid filter are skipped even when ticked. btnOK_Click checks
                ' ticks on dtFirma without regard to filters, so a print can end up with a header
                ' and no company rows.
                If ugRow.IsFilteredOut OrElse Not iBSBool(ugRow.Cells("XAW").Value) Then
                    Continue For
                End If

                drusersystem = LLdsDRUCK.Tables("Firma").NewRow
                drusersystem("Verbindung") = 0

                ' V1 goes up only for printed rows. This keeps it unique in FIRMA, which the
                ' unique constraint created by relation V1 on its parent column requires.
                V1 += 1
                drusersystem("V1") = V1

                drusersystem("LFDNR") = iBSInt(lfdnr)
                drusersystem("FIRMA") = iBSStr(ugRow.Cells("FIRMA").Value)
                drusersystem("KBEZ") = iBSStr(ugRow.Cells("KBEZ").Value)
                drusersystem("BEZ1") = iBSStr(ugRow.Cells("BEZ1").Value)
                drusersystem("BEZ2") = iBSStr(ugRow.Cells("BEZ2").Value)
                drusersystem("BEZ1") = iBSStr(ugRow.Cells("BEZ1").Value)
                drusersystem("STRASSE") = iBSStr(ugRow.Cells("STRASSE").Value)
                drusersystem("LKZ") = iBSStr(ugRow.Cells("LKZ").Value)
                drusersystem("PLZ") = iBSStr(ugRow.Cells("PLZ").Value)
                drusersystem("ORT") = iBSStr(ugRow.Cells("ORT").Value)

                ' The boolean flags ARGE and AUSSCHLUSS_ARCHIV are printed as the letters "J" or
                ' "N".
                If iBSBool(ugRow.Cells("ARGE").Value) Then
                    drusersystem("ARGE") = "J"
                Else
                    drusersystem("ARGE") = "N"
                End If

                drusersystem("UST_IDENT") = iBSStr(ugRow.Cells("UST_IDENT").Value)
                drusersystem("KZ_FIBU") = iBSStr(ugRow.Cells("KZ_FIBU").Value)
                drusersystem("KZ_BEBU") = iBSStr(ugRow.Cells("KZ_BEBU").Value)

                ' A company number of zero or less is printed as empty (DBNull); a positive number
                ' is stored through its string form into the Integer column.
                If iBSInt(ugRow.Cells("FA_BEBU").Value) > 0 Then
                    drusersystem("FA_BEBU") = iBSStr(ugRow.Cells("FA_BEBU").Value)
                Else
                    drusersystem("FA_BEBU") = DBNull.Value
                End If

                drusersystem("DAT_ANL") = iBSDate(ugRow.Cells("DAT_ANL").Value)
                drusersystem("USER_ANL") = iBSStr(ugRow.Cells("USER_ANL").Value)

                ' The change date and change user are only copied when the converted date differs
                ' from a single space; otherwise both columns stay DBNull.
                If iBSStr(ugRow.Cells("DAT_AEND").Value) <> " " Then
                    drusersystem("DAT_AEND") = iBSDate(ugRow.Cells("DAT_AEND").Value)
                    drusersystem("USER_AEND") = iBSStr(ugRow.Cells("USER_AEND").Value)
                End If

                If iBSStr(ugRow.Cells("FARBE").Value) <> " " Then
                    drusersystem("FARBE") = iBSStr(ugRow.Cells("FARBE").Value)
                Else
                    drusersystem("FARBE") = " "
                End If

                ' For companies excluded from the archive, KUERZEL, GLAEUBIGER_ID and
                ' DMS_BEZEICHNUNG are not filled and stay DBNull. Only non-excluded companies get
                ' a value or a single-space placeholder in these columns.
                If iBSBool(ugRow.Cells("AUSSCHLUSS_ARCHIV").Value) Then
                    drusersystem("AUSSCHLUSS_ARCHIV") = "J"
                Else
                    drusersystem("AUSSCHLUSS_ARCHIV") = "N"

                    If iBSStr(ugRow.Cells("KUERZEL").Value) <> " " Then
                        drusersystem("KUERZEL") = iBSStr(ugRow.Cells("KUERZEL").Value)
                    Else
                        drusersystem("KUERZEL") = " "
                    End If

                    If iBSStr(ugRow.Cells("GLAEUBIGER_ID").Value) <> " " Then
                        drusersystem("GLAEUBIGER_ID") = iBSStr(ugRow.Cells("GLAEUBIGER_ID").Value)
                    Else
                        drusersystem("GLAEUBIGER_ID") = " "
                    End If

                    If iBSStr(ugRow.Cells("DMS_BEZEICHNUNG").Value) <> " " Then
                        drusersystem("DMS_BEZEICHNUNG") = iBSStr(ugRow.Cells("DMS_BEZEICHNUNG").Value)
                    Else
                        drusersystem("DMS_BEZEICHNUNG") = " "
                    End If
                End If

                ' Trailing blanks are trimmed, so a value made only of spaces is printed as an
                ' empty string.
                If iBSStr(ugRow.Cells("RECHTSFORM").Value).TrimEnd <> "" Then
                    drusersystem("RECHTSFORM") = iBSStr(ugRow.Cells("RECHTSFORM").Value).TrimEnd
                Else
                    drusersystem("RECHTSFORM") = ""
                End If

                LLdsDRUCK.Tables("Firma").Rows.Add(drusersystem)
            Next
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            dtLogging.Dispose()
            dtBenutzer.Dispose()
            dtUser.Dispose()
            dtusersystem.Dispose()

            If daODBC IsNot Nothing Then
                daODBC.Dispose()
            End If

            If cmdODBC IsNot Nothing Then
                cmdODBC.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Hands the filled DataSet to the reporting engine with KOPF as the main table, a list project
    ''' and the master data passed as variables. In designer mode it opens the designer dialog.
    ''' Otherwise LLAufruf.Starten renders the template chosen in btnOK_Click (PfadLLVorlage), and
    ''' that call decides the output format.
    ''' </summary>
    Private Sub EndeDrucken()
        Dim DRLLVorlage As DRLLVorlage = Nothing
        Dim strErrMsg As String = ""

        Try
            ' In designer mode btnOK_Click skips template selection, so PfadLLVorlage is not used
            ' on this path; the designer gets the template folder, process and company instead.
            If LLDesignerAufrufen Then
                '+++ LL-Verarbeitung starten...
                DRLLVorlage = New DRLLVorlage
                DRLLVorlage.DesignerAufrufen(iBSVariable.GLDLLVar.LL_LicensingInfo,
                                             iBSVariable.GLDLLVar.PfadLLVorlagen, iBSVariable.GLDLLVar.VERFAHREN,
                                             iBSVariable.GLDLLVar.Firma, 0, "GLFIRMADRUCKEN", LLdsDRUCK, "KOPF",
                                             LlProject.List, LlAutoMasterMode.AsVariables)

                DRLLVorlage.ShowDialog()
            Else
                '+++ LL Ende -----------------------------------------------------------------------------------
                Dim clsLL As New LLAufruf

                Dim ErrMsg As String = ""
                clsLL.Starten(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.Benutzer, PfadLLVorlage, LLdsDRUCK,
                              "KOPF", LlProject.List, LlAutoMasterMode.AsVariables, LLAufruf.CLSAusgabeFormat.PGMAbhaengig)
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            ' The designer dialog is closed and disposed even when the call fails; it is still
            ' Nothing in normal mode.
            If DRLLVorlage IsNot Nothing Then
                DRLLVorlage.Close()
                DRLLVorlage.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Captures the print timestamp. It returns False only when ZeitMarke throws, and then
    ''' btnOK_Click skips both Drucken and EndeDrucken.
    ''' </summary>
    Private Function InitDrucken() As Boolean
        Try
            AktDatumZeit = ZeitMarke()

            InitDrucken = True
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)

            InitDrucken = False
        End Try
    End Function

    ''' <summary>
    ''' Replaces LLdsDRUCK with an empty DataSet holding the schema the templates expect: KOPF (one
    ''' header row), FIRMA (one row per printed company) and Zuordnung. The tables are linked by
    ''' relations V0 and V1. If this fails the error is reported and btnOK_Click still goes on to
    ''' print.
    ''' </summary>
    Private Sub Mache_LLdsDRUCK()
        Try
            '+++ Neues DataSet
            LLdsDRUCK = New DataSet("GLFIRMADRUCKEN.Druck")

            ' These extended properties give the template name, the list project type, the master
            ' mode and KOPF as the main data member, matching the arguments EndeDrucken passes to
            ' the reporting calls.
            LLdsDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", "GLFIRMADRUCKEN")

            '+++ ExtendedProperties anlegen
            '+++ Projekt-Art ablegen...
            LLdsDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            '+++ Master-Modus auf manuell....
            LLdsDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            '+++ Hauptdatenquelle
            LLdsDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            '+++ DataTable "KOPF"
            Dim DTKOPF As New DataTable("KOPF")
            DTKOPF.Columns.Add("Bezeichnung", GetType(String))
            DTKOPF.Columns.Add("DatumZeit", GetType(Date))                          'Nur für eine html-Sortierung
            DTKOPF.Columns.Add("Verbindung", GetType(Integer))
            DTKOPF.Columns.Add("Firma", GetType(Decimal))
            DTKOPF.Columns.Add("Firma_Bezeichnung", GetType(String))
            DTKOPF.Columns.Add("Datum", GetType(String))
            DTKOPF.Columns.Add("Uhrzeit", GetType(String))
            DTKOPF.Columns.Add("Benutzer_kurz", GetType(String))
            DTKOPF.Columns.Add("Benutzer", GetType(String))
            DTKOPF.Columns.Add("Anwendungs_Name", GetType(String))
            DTKOPF.Columns.Add("Anwendungs_Release", GetType(String))
            DTKOPF.Columns.Add("Anwendungs_Copyright", GetType(String))
            DTKOPF.Columns.Add("Programm_Name", GetType(String))
            DTKOPF.Columns.Add("Formular", GetType(String))

            LLdsDRUCK.Tables.Add(DTKOPF)

            '+++ DataTable "Firma" = Stammdaten der Firma
            Dim DTFirma As New DataTable("FIRMA")
            ' The column names here must match the keys Drucken writes, because DataRow access by
            ' a name that does not exist throws.
            DTFirma.Columns.Add("LFDNR", GetType(Integer))
            DTFirma.Columns.Add("FIRMA", GetType(Integer))
            DTFirma.Columns.Add("Verbindung", GetType(Integer))
            DTFirma.Columns.Add("V1", GetType(Integer))

            DTFirma.Columns.Add("KBEZ", GetType(String))
            DTFirma.Columns.Add("BEZ1", GetType(String))
            DTFirma.Columns.Add("BEZ2", GetType(String))
            DTFirma.Columns.Add("STRASSE", GetType(String))
            DTFirma.Columns.Add("LKZ", GetType(String))
            DTFirma.Columns.Add("PLZ", GetType(String))
            DTFirma.Columns.Add("ORT", GetType(String))
            DTFirma.Columns.Add("RECHTSFORM", GetType(String))
            DTFirma.Columns.Add("ARGE", GetType(String))
            DTFirma.Columns.Add("UST_IDENT", GetType(String))
            DTFirma.Columns.Add("KZ_FIBU", GetType(String))
            DTFirma.Columns.Add("KZ_BEBU", GetType(String))
            DTFirma.Columns.Add("FA_BEBU", GetType(Integer))
            DTFirma.Columns.Add("DAT_ANL", GetType(Date))
            DTFirma.Columns.Add("USER_ANL", GetType(String))
            DTFirma.Columns.Add("DAT_AEND", GetType(Date))
            DTFirma.Columns.Add("USER_AEND", GetType(String))
            DTFirma.Columns.Add("FARBE", GetType(String))
            DTFirma.Columns.Add("AUSSCHLUSS_ARCHIV", GetType(String))
            DTFirma.Columns.Add("KUERZEL", GetType(String))
            DTFirma.Columns.Add("GLAEUBIGER_ID", GetType(String))
            DTFirma.Columns.Add("DMS_BEZEICHNUNG", GetType(String))

            LLdsDRUCK.Tables.Add(DTFirma)

            '+++ DataTable "Zuordnung"
            Dim DTZuordnung As New DataTable("Zuordnung")
            DTZuordnung.Columns.Add("V1", GetType(Integer))
            DTZuordnung.Columns.Add("Verfahren", GetType(String))
            DTZuordnung.Columns.Add("VerfahrenBezeichnung", GetType(String))
            DTZuordnung.Columns.Add("Firma", GetType(Integer))
            DTZuordnung.Columns.Add("FirmaName", GetType(String))
            DTZuordnung.Columns.Add("UserLevel", GetType(String))
            DTZuordnung.Columns.Add("DotnetMenü", GetType(String))
            DTZuordnung.Columns.Add("LetzterEintragADLOGBUCH", GetType(Date))

            LLdsDRUCK.Tables.Add(DTZuordnung)

            '+++ Relations
            LLdsDRUCK.Relations.Add(New DataRelation("V0", DTKOPF.Columns("Verbindung"), DTFirma.Columns("Verbindung")))
            ' Links each company row to its Zuordnung rows through the running V1 number, which
            ' makes FIRMA.V1 unique.
            LLdsDRUCK.Relations.Add(New DataRelation("V1", DTFirma.Columns("V1"), DTZuordnung.Columns("V1")))

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Loads all companies into dtFirma and binds it to the grid. It returns False on any error,
    ''' and Load then closes the form.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim cmdODBC As OdbcCommand = Nothing
        Dim daODBC As OdbcDataAdapter = Nothing

        Try
            ' XAW is added before Fill with a default of True, so every loaded company starts
            ' ticked. Calling InitPGM a second time would fail here because the column already
            ' exists.
            dtFirma.Columns.Add("XAW", GetType(Boolean))
            dtFirma.Columns("XAW").DefaultValue = True

            cmdODBC = New OdbcCommand
            cmdODBC.Connection = cnnPGM
            cmdODBC.CommandText = "SELECT * FROM GLFIRMA"
            cmdODBC.CommandType = CommandType.Text

            daODBC = New OdbcDataAdapter(cmdODBC)
            daODBC.Fill(dtFirma)

            ' Binding raises the grid's InitializeLayout, which sets up the columns this query
            ' created.
            Me.ugFirma.DataSource = dtFirma

            Return True
        Catch ex As Exception
            Dim objFahler As New Fehlermeldung(New StackTrace, ex, False)

            Return False
        Finally
            If cmdODBC IsNot Nothing Then
                cmdODBC.Dispose()
            End If
        End Try
    End Function
#End Region

#Region "EVENTs"
    ''' <summary>
    ''' Positions the window, sets the F-key tooltips, opens the connection and loads the grid. A
    ''' failing InitPGM closes the form at once.
    ''' </summary>
    Private Sub EINSTGEEIN_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' A modal dialog keeps its designed position; only a non-modal window opened from the
            ' program menu is moved to the stored start position.
            If Me.Modal Then
            Else
                '+++ Mit PGM-Menü
                If iBSVariable.GLDLLVar.MitMenueProgramm Then
                    '+++ Fenster an die gespeicherte Position bringen
                    Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
                End If
            End If

            Me.tipFTaste.SetToolTip(Me.btnEnde, "F7")
            Me.tipFTaste.SetToolTip(Me.btnOK, "F8")

            cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            ' An exception here (e.g. an empty connection string or an unreachable data source)
            ' jumps to the Catch. InitPGM is then never run and the form stays open with an empty
            ' grid.
            cnnPGM.Open()

            If Not InitPGM() Then
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            KeineEvents = False
        End Try
    End Sub

    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closes the connection that Load opened; this runs for Ende, F7, Escape and closing the
        ' window alike.
        cnnPGM.Close()
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        ' This closes the form whether it was opened with ShowDialog or not. F7 and Escape also end up
        ' here.
        Me.DialogResult = DialogResult.Cancel
        If Not Me.Modal Then Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the whole print sequence described at the top of the file. It stops early if no company
    ''' is ticked or if the template dialog is cancelled. The wait cursor and the template dialog
    ''' are always reset and released in Finally.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim DRLLVorlage As DRLLVorlage = Nothing

        Try
            ' String.Format turns True into "True", so the filter expression reads XAW=True. It
            ' looks at every row in dtFirma, including rows hidden by the grid filter.
            Dim dr As DataRow() = dtFirma.Select(String.Format("XAW={0}", True))

            If dr.Length <= 0 Then
                MessageBox.Show("Bitte mind. einen Benutzer auswählen.", Me.Text,
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Template selection happens only in normal mode. The default output is preview, or
            ' PDF when the global preference asks for it.
            If Not LLDesignerAufrufen Then
                '+++ LL-Vorlage auswählen
                '+++ LL-Verarbeitung starten...
                DRLLVorlage = New DRLLVorlage
                Dim av As DRLLVorlage.PGMAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau
                If iBSVariable.GLDLLVar.VoreinPDF Then
                    av = DRLLVorlage.PGMAusgabeFormat.PDF
                End If

                DRLLVorlage.VorlagenAuswahl(iBSVariable.GLDLLVar.LL_LicensingInfo,
                                            iBSVariable.GLDLLVar.PfadLLVorlagen, iBSVariable.GLDLLVar.VERFAHREN,
                                            iBSVariable.GLDLLVar.Firma, 0, "GLFIRMADRUCKEN",
                                            LlProject.List, av)

                If DRLLVorlage.ShowDialog = DialogResult.OK Then
                    '+++ Ziel-Vorlage 
                    PfadLLVorlage = DRLLVorlage.RueckLLPfad
                    ' Only the file name is kept for the header row; the full path stays in
                    ' PfadLLVorlage for EndeDrucken.
                    LL_LSTName = Path.GetFileName(PfadLLVorlage)

                    AusgabeFormat = DRLLVorlage.RueckAusgabeFormat
                Else
                    Exit Sub
                End If
            End If

            Mache_LLdsDRUCK()

            '+++ Sanduhr
            Me.Cursor = Cursors.WaitCursor
            ' Lets the wait cursor appear before the long-running print starts.
            Application.DoEvents()

            '+++ Drucken
            If InitDrucken() = True Then
                Drucken()
                EndeDrucken()
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            Me.Cursor = Cursors.Default

            If DRLLVorlage IsNot Nothing Then
                DRLLVorlage.Close()
                DRLLVorlage.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Both mouse buttons trigger the OK click themselves, after first setting LLDesignerAufrufen,
    ''' because btnOK_Click reads that flag. A right click does nothing unless the designer is
    ''' enabled globally.
    ''' </summary>
    Private Sub btnOK_MouseDown(sender As Object, e As MouseEventArgs) Handles btnOK.MouseDown
        Try
            Select Case e.Button
                Case windows.Forms.MouseButtons.Right
                    '+++ Menü mit DialogReportDesigner aufrufen 
                    If iBSVariable.GLDLLVar.MitDesigner = True Then
                        LLDesignerAufrufen = True

                        Me.btnOK.PerformClick()
                    End If
                Case windows.Forms.MouseButtons.Left
                    LLDesignerAufrufen = False
                    Me.btnOK.PerformClick()

            End Select
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' All columns are made read-only and skipped by Tab, except XAW, which stays editable with its
    ''' own tab stop so companies can be ticked. Columns not named in the Select Case are hidden and
    ''' kept out of the column chooser.
    ''' </summary>
    Private Sub ugBenutzer_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugFirma.InitializeLayout
        Try
            Dim ugBenutzer As CYLARIA.ENTW.iBS.iBSuGrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

            With e.Layout
                .EmptyRowSettings.ShowEmptyRows = True
                .ScrollBounds = ScrollBounds.ScrollToLastItem
                .ScrollStyle = ScrollStyle.Immediate
                .UseFixedHeaders = True

                .AutoFitStyle = AutoFitStyle.ExtendLastColumn
                .Override.AllowRowFiltering = DefaultableBoolean.True
                .Override.RowFilterMode = RowFilterMode.AllRowsInBand
                .Override.HeaderClickAction = HeaderClickAction.SortSingle
                .Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

                .Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                .Override.RowAppearance.BorderColor = System.Drawing.Color.Silver

                .Override.AllowAddNew = AllowAddNew.No
                .Override.AllowDelete = DefaultableBoolean.False
                .Override.AllowUpdate = DefaultableBoolean.True

                .Override.CellAppearance.TextVAlign = VAlign.Middle
                .Override.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
                .Override.RowSelectors = DefaultableBoolean.True
                .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement

                .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

                .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                .Override.SelectTypeCol = UltraWinGrid.SelectType.None
                .Override.SelectTypeRow = UltraWinGrid.SelectType.Single

                .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

                Call iBSuGrid_InitializeFilterRow(ugBenutzer)

                .Bands(0).Override.RowSpacingBefore = 2

                Dim intIndex As Integer

                '+++ Columns-Eigenschaften setzen
                For Each clmColumn As UltraGridColumn In .Bands(0).Columns.GetEnumerator
                    clmColumn.CellActivation = Activation.Disabled
                    clmColumn.TabStop = False

                    ' Keys are compared in lower case, so a column matches however the ODBC driver
                    ' capitalised its name.
                    Select Case clmColumn.Key.ToLower
                        Case "xaw"                                              'Selektierung für Archiv
                            clmColumn.Header.Caption = ""
                            clmColumn.Width = 30
                            clmColumn.CellActivation = Activation.AllowEdit
                            clmColumn.CellClickAction = CellClickAction.EditAndSelectText
                            clmColumn.TabStop = True
                            clmColumn.AllowRowFiltering = DefaultableBoolean.False

                            clmColumn.CellAppearance.TextHAlign = HAlign.Center
                            clmColumn.Header.Appearance.TextHAlign = HAlign.Center
                        Case "firma"                                            'Mandantennummer
                            clmColumn.Header.Caption = "Firma"
                            clmColumn.Width = 50

                            clmColumn.CellAppearance.TextHAlign = HAlign.Left
                            clmColumn.Header.Appearance.TextHAlign = HAlign.Left
                        Case "kbez"                                             'Kurzbezeichnung Firma
                            clmColumn.Header.Caption = "Kurzbezeichnung"
                            clmColumn.Width = 150

                            clmColumn.CellAppearance.TextHAlign = HAlign.Left
                            clmColumn.Header.Appearance.TextHAlign = HAlign.Left
                            clmColumn.Header.ToolTipText = "Kurzbezeichnung"
                        Case "bez1"                                             'Bezeichnung Firma 1
                            clmColumn.Header.Caption = "Bezeichnung 1"
                            clmColumn.Width = 150

                            clmColumn.CellAppearance.TextHAlign = HAlign.Left
                            clmColumn.Header.Appearance.TextHAlign = HAlign.Left
                            clmColumn.Header.ToolTipText = "Bezeichnung 1"
                        Case "strasse"
                            clmColumn.Header.Caption = "Straße"
                            clmColumn.Width = 150

                            clmColumn.CellAppearance.TextHAlign = HAlign.Left
                            clmColumn.Header.Appearance.TextHAlign = HAlign.Left
                            clmColumn.Header.ToolTipText = "Straße"
                        Case "plz"
                            clmColumn.Header.Caption = "PLZ"
                            clmColumn.Width = 60

                            clmColumn.CellAppearance.TextHAlign = HAlign.Left
                            clmColumn.Header.Appearance.TextHAlign = HAlign.Left
                            clmColumn.Header.ToolTipText = "Postleitzahl"
                        Case "ort"
                            clmColumn.Header.Caption = "Ort"
                            clmColumn.Width = 150

                            clmColumn.CellAppearance.TextHAlign = HAlign.Left
                            clmColumn.Header.Appearance.TextHAlign = HAlign.Left
                            clmColumn.Header.ToolTipText = "Ort"
                        Case "kuerzel"
                            clmColumn.Header.Caption = "Firmenkürzel"
                            clmColumn.Width = 100

                            clmColumn.CellAppearance.TextHAlign = HAlign.Left
                            clmColumn.Header.Appearance.TextHAlign = HAlign.Left
                            clmColumn.Header.ToolTipText = "Firmenkürzel"
                        Case "glaeubiger_id"
                            clmColumn.Header.Caption = "Gläubiger-ID"
                            clmColumn.Width = 100

                            clmColumn.CellAppearance.TextHAlign = HAlign.Left
                            clmColumn.Header.Appearance.TextHAlign = HAlign.Left
                            clmColumn.Header.ToolTipText = "Gläubiger-Identifikationsnummer"
                        Case Else
                            clmColumn.Hidden = True
                            clmColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                    End Select
                Next

                ' Sets the display order from left to right, starting with the tick column. BEZ2
                ' gets a position here but stays hidden because it falls into Case Else above. If
                ' any of these columns is missing, the lookup throws and the Catch is reached.
                intIndex = 0
                .Bands(0).Columns("XAW").Header.VisiblePosition = intIndex
                intIndex = intIndex + 1

                .Bands(0).Columns("FIRMA").Header.VisiblePosition = intIndex
                intIndex = intIndex + 1

                .Bands(0).Columns("KBEZ").Header.VisiblePosition = intIndex
                intIndex = intIndex + 1

                .Bands(0).Columns("BEZ1").Header.VisiblePosition = intIndex
                intIndex = intIndex + 1

                .Bands(0).Columns("BEZ2").Header.VisiblePosition = intIndex
                intIndex = intIndex + 1

                .Bands(0).Columns("STRASSE").Header.VisiblePosition = intIndex
                intIndex = intIndex + 1

                .Bands(0).Columns("PLZ").Header.VisiblePosition = intIndex
                intIndex = intIndex + 1

                .Bands(0).Columns("ORT").Header.VisiblePosition = intIndex
                intIndex = intIndex + 1

                .Bands(0).Columns("KUERZEL").Header.VisiblePosition = intIndex
                intIndex = intIndex + 1
            End With

            '+++ Übersetzung
            Call iBSTranslateGrid(ugBenutzer)
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Ticks every company, including rows hidden by the grid filter. Because the grid is bound to
    ''' dtFirma, the ticks show immediately.
    ''' </summary>
    Private Sub tsmiCheck_Click(sender As Object, e As EventArgs) Handles tsmiCheck.Click
        Try
            For Each dtr As DataRow In dtFirma.Rows
                dtr("XAW") = True
            Next

            ' Marks the rows unchanged so the tick edits are not kept as pending row changes.
            dtFirma.AcceptChanges()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' Unticks every company, hidden rows included. Until rows are ticked again, btnOK_Click
    ''' refuses to print.
    ''' </summary>
    Private Sub tsmiUncheck_Click(sender As Object, e As EventArgs) Handles tsmiUncheck.Click
        Try
            For Each dtr As DataRow In dtFirma.Rows
                dtr("XAW") = False
            Next

            dtFirma.AcceptChanges()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
        End Try
    End Sub
#End Region

End Class
