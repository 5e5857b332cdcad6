' Shows login statistics for a selected procedure (Verfahren), using one ODBC connection that Load
' opens and FormClosing closes. InitPGM builds the in-memory table schemas, binds them to the
' grids and fills the procedure list, then InitPGM_VERFLIZ loads and checks the license entries;
' both must run exactly once, after the connection is open. The OK button (or F8) picks
' LadeBenutzer, LadeAnalyse or LadeOhneEnde by the active tab, and each one empties its table and
' refills it from ADANMELD joined with ADUSER. Changing the procedure or a date empties the loaded
' results through ClearDaten, so no grid keeps data for old inputs. In the analysis tab, expanding
' a day row fills per-user quarter-hour counters from the single session times, once per day row.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS

Partial Public Class GLANALYSE
    Inherits iBSFORM
    ''' <summary>
    ''' Single connection used by every query in the form; Load sets its connection string and opens
    ''' it before InitPGM, and FormClosing closes it, so queries can only run between those two
    ''' events.
    ''' </summary>
    Private cnnDBIBS As New OdbcConnection
    ''' <summary>
    ''' Holds dtAnalyse and dtAnalyseBenutzer so the AnalyseBenutzer relation can link them; the
    ''' other tables are not part of it.
    ''' </summary>
    Private dsPGM As New DataSet
    ''' <summary>
    ''' Set by the caller before the form loads; the value "BENUTZER" makes InitPGM show only the
    ''' session tab and load it at once.
    ''' </summary>
    Public EinFunktion As String = ""
    ''' <summary>
    ''' Optional procedure code that InitPGM preselects in the combo; an empty string skips the
    ''' preselection.
    ''' </summary>
    Public EinVERFAHREN As String = ""

    ''' <summary>
    ''' Code/text pairs from GLPARAM, bound to ucboVerfahren with the code as value and the text as
    ''' display.
    ''' </summary>
    Private dtVerfahren As New DataTable
    ''' <summary>
    ''' Parent rows of the analysis grid: one per login day with the count of distinct user/login
    ''' pairs, plus an IsExpanded flag that guards the time-slot fill.
    ''' </summary>
    Private dtAnalyse As New DataTable
    ''' <summary>
    ''' Child rows per day, user and lower-cased login, holding the login count and the 44
    ''' quarter-hour counters Z07_00 through Z17_45 that InitPGM adds.
    ''' </summary>
    Private dtAnalyseBenutzer As New DataTable
    ''' <summary>
    ''' Sessions of one day for the session tab; Hinweis is not read from the database but written
    ''' by ugBenutzer_InitializeRow.
    ''' </summary>
    Private dtBenutzer As New DataTable
    ''' <summary>
    ''' Sessions in the Von–Bis range that have no END_DATUM.
    ''' </summary>
    Private dtOhneEnde As New DataTable
    ''' <summary>
    ''' License entries with the IST_GUELTIG result computed in InitPGM_VERFLIZ.
    ''' </summary>
    Private dtLizenzen As New DataTable
    ''' <summary>
    ''' Same code/text pairs as dtVerfahren, used by the license grid to show procedure text instead
    ''' of the stored code.
    ''' </summary>
    Private VL_VERFAHREN As New ValueList
    ''' <summary>
    ''' Starts True and is set to False in the Finally of GLANALYSE_Load, whether loading succeeded
    ''' or not.
    ''' </summary>
    Private KeineEvents As Boolean = True

#Region "Form - Aktionen"

    ''' <summary>
    ''' Maps function keys to the buttons: F1 only creates a telleRioGlobal object and consumes the
    ''' key, F7 and Escape close through btnEnde, and F8 runs btnOK only while it is enabled; a
    ''' disabled F8 and every other key go on to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.F1 Then
            Dim objHilfe As New telleRioGlobal
            Return True
        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then
            ' Going through PerformClick keeps one close path, so FormClosing runs as it does for
            ' a mouse click.
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            If btnOK.Enabled Then
                btnOK.PerformClick()
                Return True
            End If
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function
    ''' <summary>
    ''' Turns Enter into Tab so focus moves to the next field, but only when the message's LParam
    ''' equals the fixed value below; any other Enter goes to the base class unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            If CType(msg.LParam, Int32) = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' Empties the result tables of all three tabs, while dtLizenzen and all schemas stay. The
    ''' child table is cleared before its parent because the relation adds a foreign-key constraint,
    ''' and clearing a parent that still has child rows fails. Recreated day rows start again with
    ''' IsExpanded False.
    ''' </summary>
    Private Sub ClearDaten()
        Try
            dtBenutzer.Rows.Clear()
            dtAnalyseBenutzer.Rows.Clear()
            dtAnalyse.Rows.Clear()
            dtOhneEnde.Rows.Clear()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Runs once from Load: configures the grids, creates every table schema, fills the procedure
    ''' list and sets the default dates. It returns False on any error, and Load then closes the
    ''' form. A second call would add the same columns again and fail.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim objCMD As System.Data.Odbc.OdbcCommand = Nothing
        Dim objDS As System.Data.Odbc.OdbcDataAdapter = Nothing
        Dim dt As New DataTable

        Try
            utcPGM.Appearance.ThemedElementAlpha = Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Alpha.Opaque

            ' Each grid receives company 0, the user, this form's name and the connection string
            ' before any data source is bound, so these values are set before its InitializeLayout
            ' event runs.
            ugBenutzer.iBSFirma = 0
            ugBenutzer.iBSBenutzer = iBSVariable.GLDLLVar.Benutzer
            ugBenutzer.iBSProgramm = Me.Name.ToUpper
            ugBenutzer.iBSConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS

            ugAnalyse.iBSFirma = 0
            ugAnalyse.iBSBenutzer = iBSVariable.GLDLLVar.Benutzer
            ugAnalyse.iBSProgramm = Me.Name.ToUpper
            ugAnalyse.iBSConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS

            ugOhneEnde.iBSFirma = 0
            ugOhneEnde.iBSBenutzer = iBSVariable.GLDLLVar.Benutzer
            ugOhneEnde.iBSProgramm = Me.Name.ToUpper
            ugOhneEnde.iBSConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS

            dtVerfahren.Columns.Add("VERFAHREN", GetType(System.String))
            dtVerfahren.Columns.Add("T_VERFAHREN", GetType(System.String))

            ' The analysis columns must exist before the relation and the binding below, which
            ' both refer to Datum.
            dtAnalyse.Columns.Add("Datum", GetType(System.DateTime))
            dtAnalyse.Columns.Add("AnzahlBenutzer", GetType(System.Int32))
            dtAnalyse.Columns.Add("IsExpanded", GetType(System.Boolean))
            ' New day rows start unexpanded, so the first expansion of each day fills its time
            ' slots.
            dtAnalyse.Columns("IsExpanded").DefaultValue = False


            dtAnalyseBenutzer.Columns.Add("Datum", GetType(System.DateTime))
            dtAnalyseBenutzer.Columns.Add("Benutzer", GetType(System.String))
            dtAnalyseBenutzer.Columns.Add("BenutzerName", GetType(System.String))
            dtAnalyseBenutzer.Columns.Add("SystemLogin", GetType(System.String))
            dtAnalyseBenutzer.Columns.Add("AnzahlAnmeldungen", GetType(System.Int32))

            ' Adds 44 slot columns for hours 7 to 17 and minutes 0, 15, 30 and 45, named like
            ' Z07_00 or Z17_45; ugAnalyse_BeforeRowExpanded builds the same names to increment
            ' them.
            For i As Integer = 7 To 17
                For k As Integer = 0 To 45 Step 15
                    dtAnalyseBenutzer.Columns.Add("Z" & i.ToString("00") & "_" & k.ToString("00"), GetType(System.Int32))
                Next
            Next
            ' Both analysis tables must belong to the same DataSet before a relation can join
            ' them.
            dsPGM.Tables.Add(dtAnalyse)
            dsPGM.Tables.Add(dtAnalyseBenutzer)
            ' The relation on Datum must exist before the grid is bound, because
            ' ugAnalyse_InitializeLayout configures Bands(1), the child band that this relation
            ' creates.
            dsPGM.Relations.Add("AnalyseBenutzer", dtAnalyse.Columns("Datum"), dtAnalyseBenutzer.Columns("Datum"))
            ugAnalyse.DataSource = dtAnalyse

            'ANGEMELDETE BENUTZER
            dtBenutzer.Columns.Add("Benutzer", GetType(System.String))
            dtBenutzer.Columns.Add("BenutzerName", GetType(System.String))
            ' LfdNr is Int64 to take the value converted by iBSLng in the loaders.
            dtBenutzer.Columns.Add("LfdNr", GetType(System.Int64))
            dtBenutzer.Columns.Add("SystemLogin", GetType(System.String))
            dtBenutzer.Columns.Add("PCName", GetType(System.String))
            dtBenutzer.Columns.Add("IPNr", GetType(System.String))
            dtBenutzer.Columns.Add("Beginn", GetType(System.DateTime))
            dtBenutzer.Columns.Add("Ende", GetType(System.DateTime))
            dtBenutzer.Columns.Add("LetzterUpdate", GetType(System.DateTime))
            dtBenutzer.Columns.Add("Hinweis", GetType(System.String))
            ugBenutzer.DataSource = dtBenutzer

            'SITZUNGEN OHNE ENDE
            dtOhneEnde.Columns.Add("Benutzer", GetType(System.String))
            dtOhneEnde.Columns.Add("BenutzerName", GetType(System.String))
            dtOhneEnde.Columns.Add("LfdNr", GetType(System.Int64))
            dtOhneEnde.Columns.Add("SystemLogin", GetType(System.String))
            dtOhneEnde.Columns.Add("PCName", GetType(System.String))
            dtOhneEnde.Columns.Add("IPNr", GetType(System.String))
            dtOhneEnde.Columns.Add("Beginn", GetType(System.DateTime))
            dtOhneEnde.Columns.Add("LetzterUpdate", GetType(System.DateTime))
            ugOhneEnde.DataSource = dtOhneEnde

            ' GLPARAM rows with IDENT VERFAHREN list the procedures in SO_NR order; SO_NR is the
            ' code and DATEN the display text, both with trailing blanks removed.
            objCMD = New OdbcCommand
            objCMD.Connection = cnnDBIBS
            objCMD.CommandText = "SELECT * FROM GLPARAM WHERE FIRMA = 0 " & _
                          "  AND IDENT = 'VERFAHREN' ORDER BY SO_NR ASC"
            objDS = New OdbcDataAdapter(objCMD)
            objDS.Fill(dt)
            For Each dr As DataRow In dt.Rows
                dtVerfahren.Rows.Add(iBSStr(dr.Item("SO_NR")).TrimEnd, iBSStr(dr.Item("DATEN")).TrimEnd)
                ' The same pair goes into VL_VERFAHREN for the procedure column of the license
                ' grid.
                VL_VERFAHREN.ValueListItems.Add(iBSStr(dr.Item("SO_NR")).TrimEnd, iBSStr(dr.Item("DATEN")).TrimEnd)
            Next
            ' The combo is bound after it is filled, with the code as its Value, which every
            ' loader reads as the first query parameter.
            ucboVerfahren.DataSource = dtVerfahren
            ucboVerfahren.DisplayMember = "T_VERFAHREN"
            ucboVerfahren.ValueMember = "VERFAHREN"

            ' Preselects the caller's procedure; the ValueChanged this raises only clears tables
            ' that are still empty.
            If Not EinVERFAHREN = "" Then
                ucboVerfahren.Value = EinVERFAHREN
            End If

            ' Default range: Bis is the date part of ZeitMarke, and Von is MonatErsterTag applied
            ' to the date one month before Bis. The session date also starts at ZeitMarke's date.
            udteBis.DateTime = ZeitMarke.Date
            udteVon.DateTime = MonatErsterTag(DateAdd(DateInterval.Month, -1, udteBis.DateTime))
            udteBenutzerDatum.DateTime = ZeitMarke.Date

            ' In BENUTZER mode the session tab becomes active, every tab with another key is
            ' hidden, and the day's sessions load at once without pressing OK.
            If EinFunktion = "BENUTZER" Then
                utcPGM.ActiveTab = utcPGM.Tabs("BENUTZER")
                utcPGM.ActiveTab.Selected = True
                For n As Integer = 0 To utcPGM.Tabs.Count - 1
                    If Not utcPGM.Tabs.Item(n).Key.ToUpper = EinFunktion Then
                        utcPGM.Tabs.Item(n).Visible = False
                    End If
                Next
                LadeBenutzer()
            End If

            ' License data loads in every mode; errors inside it are caught there, so they do not
            ' make InitPGM return False.
            InitPGM_VERFLIZ()

            Return True
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        Finally
            dt.Dispose()
            If objDS IsNot Nothing Then
                objDS.Dispose()
            End If
            If objCMD IsNot Nothing Then
                objCMD.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Reads the VERFLIZ setting row of each procedure, takes count, expiry date and license number
    ''' out of DATEN, and marks a license valid only when VerfLizBerechnen, given the abbreviation,
    ''' procedure, count and expiry, returns exactly the stored license number.
    ''' </summary>
    Private Sub InitPGM_VERFLIZ()
        Dim objCMD As System.Data.Odbc.OdbcCommand = Nothing
        Dim objDS As System.Data.Odbc.OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim strLizNr As String = ""

        Try
            ' Shows the abbreviation that also goes into the license check below.
            uteVERFLIZKuerzel.Text = iBSVariable.GLDLLVar.VERFLIZKuerzel

            ' Columns are added here, so this method may also run only once per form.
            dtLizenzen.Columns.Add("VERFAHREN", GetType(System.String))
            dtLizenzen.Columns.Add("ANZAHL", GetType(System.Int32))
            dtLizenzen.Columns.Add("GUELTIG_BIS", GetType(System.DateTime))
            dtLizenzen.Columns.Add("LIZNR", GetType(System.String))
            dtLizenzen.Columns.Add("IST_GUELTIG", GetType(System.Boolean))

            objCMD = New OdbcCommand
            objCMD.Connection = cnnDBIBS
            ' Only rows with BENUTZER '*' are read; PROGRAMM holds the procedure code for each
            ' row.
            objCMD.CommandText = "SELECT * FROM GLEINSTELL WHERE FIRMA = 0 " & _
                                 "  AND IDENT = 'VERFLIZ' " & _
                                 "  AND BENUTZER = '*'"
            objCMD.CommandType = CommandType.Text
            objDS = New System.Data.Odbc.OdbcDataAdapter(objCMD)
            objDS.Fill(dt)

            For Each dr As DataRow In dt.Rows
                Dim drNew As DataRow = dtLizenzen.NewRow
                drNew.Item("VERFAHREN") = iBSStr(dr.Item("PROGRAMM")).TrimEnd
                ' LX_Wert reads each named entry from DATEN; a missing entry falls back to the
                ' default passed with it, 0 for the count and an empty string for the license
                ' number.
                drNew.Item("ANZAHL") = iBSInt(LX_Wert(iBSStr(dr.Item("DATEN")), "ANZAHL", "0"))
                drNew.Item("GUELTIG_BIS") = iBSDate(LX_Wert(iBSStr(dr.Item("DATEN")), "GUELTIG_BIS", "01.01.1900"))
                strLizNr = iBSStr(LX_Wert(iBSStr(dr.Item("DATEN")), "LIZNR", ""))
                drNew.Item("LIZNR") = strLizNr
                ' The check uses the converted values already stored in the new row, so it tests
                ' what the grid will display; any mismatch sets IST_GUELTIG to False.
                If VerfLizBerechnen(iBSVariable.GLDLLVar.VERFLIZKuerzel, _
                                    iBSStr(drNew.Item("VERFAHREN")), _
                                    iBSInt(drNew.Item("ANZAHL")), _
                                    iBSDate(drNew.Item("GUELTIG_BIS"))) = strLizNr Then
                    drNew.Item("IST_GUELTIG") = True
                Else
                    drNew.Item("IST_GUELTIG") = False
                End If
                dtLizenzen.Rows.Add(drNew)
            Next

            ' Bound only after all rows exist, so the grid's layout event sees the complete table.
            ugLizenzen.DataSource = dtLizenzen

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            dt.Dispose()
            If objDS IsNot Nothing Then
                objDS.Dispose()
            End If
            If objCMD IsNot Nothing Then
                objCMD.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Builds the two-level analysis: one parent row per day in the range with the number of
    ''' distinct user/login pairs, and one child row per day, user and lower-cased login with its
    ''' total login count. It returns True when inputs are missing or the range is reversed, leaving
    ''' the tables empty; only an exception returns False.
    ''' </summary>
    Private Function LadeAnalyse() As Boolean
        Dim objCMD As System.Data.Odbc.OdbcCommand = Nothing
        Dim objDS As System.Data.Odbc.OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim drNew As DataRow = Nothing
        Dim drNewBenutzer As DataRow = Nothing

        Try
            ' Clearing first also drops the old day rows, so their IsExpanded flags are gone and
            ' time slots are filled again on the next expansion.
            ClearDaten()

            ' Without a procedure or both dates there is nothing to query, and the tables stay
            ' empty.
            If ucboVerfahren.Value Is Nothing OrElse udteVon.Value Is Nothing OrElse udteBis.Value Is Nothing Then
                Return True
            End If
            ' When Bis lies before Von, a warning is shown and nothing is loaded.
            If udteBis.DateTime < udteVon.DateTime Then
                MessageBox.Show("Bis ist größer als Von.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return True
            End If

            objCMD = New OdbcCommand
            objCMD.Connection = cnnDBIBS
            ' A timeout of 0 lets the grouping query run without a time limit.
            objCMD.CommandTimeout = 0
            ' Groups by day, user and login; RTRIM on both sides lets the join match user keys
            ' that differ only in trailing blanks.
            objCMD.CommandText = "SELECT ADANMELD.BEG_DATUM, " & _
                                       "ADANMELD.BENUTZER, " & _
                                       "ADANMELD.LOGINNAME, " & _
                                       "COUNT(*) AS ANZAHLANMELDUNGEN, " & _
                                       "RTRIM(ADUSER.NAME) AS ADUSER_NAME " & _
                                  "FROM ADANMELD " & _
                                  "LEFT JOIN ADUSER ON RTRIM(ADUSER.BENUTZER) = RTRIM(ADANMELD.BENUTZER) " & _
                                  "WHERE ADANMELD.VERFAHREN = ? " & _
                                  "  AND ADANMELD.BEG_DATUM >= ? " & _
                                  "  AND ADANMELD.BEG_DATUM <= ? " & _
                                  "GROUP BY ADANMELD.BEG_DATUM, " & _
                                           "ADANMELD.BENUTZER, " & _
                                           "ADANMELD.LOGINNAME, " & _
                                           "ADUSER.NAME " & _
                                  "ORDER BY ADANMELD.BEG_DATUM, " & _
                                           "ADANMELD.BENUTZER, " & _
                                           "ADANMELD.LOGINNAME"
            ' ODBC fills the ? placeholders by position, so the three parameters must be added in
            ' this order; their names play no part in binding.
            objCMD.Parameters.Add("VERFAHERN", OdbcType.VarChar).Value = iBSStr(ucboVerfahren.Value)
            objCMD.Parameters.Add("BEG_DATUM_VON", OdbcType.DateTime).Value = udteVon.DateTime
            objCMD.Parameters.Add("BEG_DATUM_BIS", OdbcType.DateTime).Value = udteBis.DateTime
            objDS = New OdbcDataAdapter(objCMD)
            objDS.Fill(dt)
            For Each dr As DataRow In dt.Rows
                ' Looks for an existing day row through a DefaultView filter on the date; the rows
                ' arrive sorted by date, so all records of one day reuse the row created for the
                ' first of them.
                dtAnalyse.DefaultView.RowFilter = "Datum='" & iBSDate(dr.Item("BEG_DATUM")) & "'"
                If dtAnalyse.DefaultView.Count = 0 Then
                    ' First record of a new day: the parent row is created with only its date, and
                    ' its user count is built up below.
                    drNew = dtAnalyse.NewRow
                    drNew.Item("Datum") = iBSDate(dr.Item("BEG_DATUM"))
                    dtAnalyse.Rows.Add(drNew)
                Else
                    drNew = dtAnalyse.DefaultView(0).Row
                End If

                ' SystemLogin is stored lower-cased, so logins that differ only in case, which the
                ' query groups separately, land in one child row. Example: one day and user with
                ' logins 'Max' (2 logins) and 'max' (3) give a single child row with
                ' AnzahlAnmeldungen 5 and add 1 to AnzahlBenutzer.
                dtAnalyseBenutzer.DefaultView.RowFilter = "Datum='" & iBSDate(dr.Item("BEG_DATUM")) & "' AND " & _
                                                          "Benutzer='" & iBSStr(dr.Item("BENUTZER")).TrimEnd & "' AND " & _
                                                          "SystemLogin='" & iBSStr(dr.Item("LOGINNAME")).ToLower & "'"
                If dtAnalyseBenutzer.DefaultView.Count = 0 Then
                    drNewBenutzer = dtAnalyseBenutzer.NewRow
                    drNewBenutzer.Item("Datum") = iBSDate(dr.Item("BEG_DATUM"))
                    drNewBenutzer.Item("Benutzer") = iBSStr(dr.Item("BENUTZER")).TrimEnd
                    drNewBenutzer.Item("BenutzerName") = iBSStr(dr.Item("ADUSER_NAME"))
                    drNewBenutzer.Item("SystemLogin") = iBSStr(dr.Item("LOGINNAME")).ToLower
                    dtAnalyseBenutzer.Rows.Add(drNewBenutzer)
                    ' AnzahlBenutzer counts child rows, so it grows only when a new user/login
                    ' pair appears for the day.
                    drNew.Item("AnzahlBenutzer") = iBSInt(drNew.Item("AnzahlBenutzer")) + 1
                Else
                    drNewBenutzer = dtAnalyseBenutzer.DefaultView(0).Row
                End If
                ' Login counts are added, not assigned, so case variants merged into one child row
                ' keep their combined total.
                drNewBenutzer.Item("AnzahlAnmeldungen") = iBSInt(drNewBenutzer.Item("AnzahlAnmeldungen")) + iBSInt(dr.Item("ANZAHLANMELDUNGEN"))
            Next
            Return True
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        Finally
            ' Filters are reset even after an error; the grids bind through each table's
            ' DefaultView, so a leftover filter would hide all rows except the last match.
            dtAnalyseBenutzer.DefaultView.RowFilter = ""
            dtAnalyse.DefaultView.RowFilter = ""
            dt.Dispose()
            If objDS IsNot Nothing Then
                objDS.Dispose()
            End If
            If objCMD IsNot Nothing Then
                objCMD.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Loads every session of one day (udteBenutzerDatum) for the selected procedure into
    ''' dtBenutzer; an empty date is first set to ZeitMarke's date, and a missing procedure leaves
    ''' the list empty.
    ''' </summary>
    Private Function LadeBenutzer() As Boolean
        Dim objCMD As System.Data.Odbc.OdbcCommand = Nothing
        Dim objDS As System.Data.Odbc.OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim drNew As DataRow = Nothing


        Try
            ' Rows are cleared before the checks, so a missing procedure still empties the grid.
            dtBenutzer.Rows.Clear()

            If ucboVerfahren.Value Is Nothing Then
                Return True
            End If
            If udteBenutzerDatum.Value Is Nothing Then
                udteBenutzerDatum.DateTime = ZeitMarke.Date
            End If

            objCMD = New OdbcCommand
            objCMD.Connection = cnnDBIBS
            ' Single sessions with all ADANMELD columns plus the trimmed user name; a user without
            ' an ADUSER row still appears through the LEFT JOIN.
            objCMD.CommandText = "SELECT ADANMELD.*, RTRIM(ADUSER.NAME) AS ADUSER_NAME FROM ADANMELD LEFT JOIN ADUSER ON RTRIM(ADUSER.BENUTZER) = RTRIM(ADANMELD.BENUTZER) WHERE VERFAHREN = ? " & _
                                        "  AND BEG_DATUM = ?"
            objCMD.CommandType = CommandType.Text
            objCMD.Parameters.Add("VERFAHREN", OdbcType.VarChar).Value = iBSStr(ucboVerfahren.Value)
            ' .Date drops the time part so that the equality test on BEG_DATUM compares a plain
            ' date.
            objCMD.Parameters.Add("BEG_DATUM", OdbcType.DateTime).Value = udteBenutzerDatum.DateTime.Date
            objDS = New OdbcDataAdapter(objCMD)
            objDS.Fill(dt)
            For Each dr As DataRow In dt.Rows
                drNew = dtBenutzer.NewRow
                drNew.Item("Benutzer") = iBSStr(dr.Item("BENUTZER"))
                drNew.Item("BenutzerName") = iBSStr(dr.Item("ADUSER_NAME"))
                drNew.Item("LfdNr") = iBSLng(dr.Item("LFDNR"))
                drNew.Item("SystemLogin") = iBSStr(dr.Item("LOGINNAME"))
                drNew.Item("PCName") = iBSStr(dr.Item("PCNAME"))
                drNew.Item("IPNr") = iBSStr(dr.Item("IPNR"))
                drNew.Item("Beginn") = iBSDate(dr.Item("BEG_ZEIT"))
                ' An empty END_ZEIT leaves Ende as DBNull, which ugBenutzer_InitializeRow treats
                ' as a session still open.
                If Not iBSStr(dr.Item("END_ZEIT")) = "" Then
                    drNew.Item("Ende") = iBSDate(dr.Item("END_ZEIT"))
                End If
                ' LetzterUpdate also stays empty without an activity time, and the 15-minute check
                ' in ugBenutzer_InitializeRow then passes over the row.
                If Not iBSStr(dr.Item("AKTIV_DATUM_ZEIT")) = "" Then
                    drNew.Item("LetzterUpdate") = iBSDate(dr.Item("AKTIV_DATUM_ZEIT"))
                End If
                dtBenutzer.Rows.Add(drNew)
            Next
            Return True
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        Finally
            dt.Dispose()
            If objDS IsNot Nothing Then
                objDS.Dispose()
            End If
            If objCMD IsNot Nothing Then
                objCMD.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Loads the sessions of the Von–Bis range that have no END_DATUM into dtOhneEnde; missing
    ''' inputs leave the table empty.
    ''' </summary>
    Private Function LadeOhneEnde() As Boolean
        Dim objCMD As System.Data.Odbc.OdbcCommand = Nothing
        Dim objDS As System.Data.Odbc.OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim drNew As DataRow = Nothing

        Try
            dtOhneEnde.Rows.Clear()

            If ucboVerfahren.Value Is Nothing OrElse udteVon.Value Is Nothing OrElse udteBis.Value Is Nothing Then
                Return True
            End If

            objCMD = New OdbcCommand
            objCMD.Connection = cnnDBIBS
            objCMD.CommandText = "SELECT ADANMELD.*, RTRIM(ADUSER.NAME) AS ADUSER_NAME FROM ADANMELD LEFT JOIN ADUSER ON RTRIM(ADUSER.BENUTZER) = RTRIM(ADANMELD.BENUTZER) WHERE VERFAHREN = ? " & _
                                       "  AND BEG_DATUM >= ? " & _
                                       "  AND BEG_DATUM <= ? " & _
                                       "  AND END_DATUM IS NULL"
            objCMD.CommandType = CommandType.Text
            objCMD.Parameters.Add("VERFAHREN", OdbcType.VarChar).Value = iBSStr(ucboVerfahren.Value)
            ' Same positional order as in the query: procedure, then range start, then range end.
            objCMD.Parameters.Add("BEG_DATUM_VON", OdbcType.DateTime).Value = udteVon.DateTime
            objCMD.Parameters.Add("BEG_DATUM_BIS", OdbcType.DateTime).Value = udteBis.DateTime
            objDS = New OdbcDataAdapter(objCMD)
            objDS.Fill(dt)
            For Each dr As DataRow In dt.Rows
                drNew = dtOhneEnde.NewRow
                drNew.Item("Benutzer") = iBSStr(dr.Item("BENUTZER"))
                drNew.Item("BenutzerName") = iBSStr(dr.Item("ADUSER_NAME"))
                drNew.Item("LfdNr") = iBSLng(dr.Item("LFDNR"))
                drNew.Item("SystemLogin") = iBSStr(dr.Item("LOGINNAME"))
                drNew.Item("PCName") = iBSStr(dr.Item("PCNAME"))
                drNew.Item("IPNr") = iBSStr(dr.Item("IPNR"))
                drNew.Item("Beginn") = iBSDate(dr.Item("BEG_ZEIT"))
                ' This table has no Ende column; only the last activity time is copied, when it is
                ' present.
                If Not iBSStr(dr.Item("AKTIV_DATUM_ZEIT")) = "" Then
                    drNew.Item("LetzterUpdate") = iBSDate(dr.Item("AKTIV_DATUM_ZEIT"))
                End If
                dtOhneEnde.Rows.Add(drNew)
            Next
            Return True
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        Finally
            dt.Dispose()
            If objDS IsNot Nothing Then
                objDS.Dispose()
            End If
            If objCMD IsNot Nothing Then
                objCMD.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Positions a non-modal window at its start position when run from the menu program, opens the
    ''' shared connection, then runs InitPGM; if InitPGM reports failure, the form closes itself.
    ''' </summary>
    Private Sub GLANALYSE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Modal forms keep their default position; only a non-modal one is moved.
            If Me.Modal Then
            Else
                If iBSVariable.GLDLLVar.MitMenueProgramm Then
                    Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
                End If
            End If


            Me.Text = Me.Text & " [1.0]"

            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnOK, "F8")

            cnnDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            ' The connection must be open before InitPGM, whose GLPARAM and license queries use
            ' it.
            cnnDBIBS.Open()

            ' On False the form is closed and disposed at once; the Finally below still runs.
            If InitPGM() = False Then
                Me.Close()
                Me.Dispose()
                Exit Sub
            End If

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' Runs on every path, including the early exit and a caught exception.
            KeineEvents = False
        End Try
    End Sub
    ''' <summary>
    ''' A non-modal form passes its name to the host through the myPGMEnde delegate, if one is set;
    ''' the shared connection is closed in either case.
    ''' </summary>
    Private Sub GLANALYSE_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not Me.Modal Then
            If Not myPGMEnde Is Nothing Then
                myPGMEnde.Invoke(Me.Name)
            End If
        End If
        cnnDBIBS.Close()
    End Sub
    ''' <summary>
    ''' Minimizing hides the form completely instead of leaving it minimized.
    ''' </summary>
    Private Sub GLANALYSE_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub

#End Region

#Region "Toolbar Funktionen"

    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
    End Sub

    ''' <summary>
    ''' The toolbar exit reuses btnEnde, so closing follows the same path.
    ''' </summary>
    Private Sub tsbEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub
    ''' <summary>
    ''' The tooltip text is copied from btnEnde's caption each time the mouse enters.
    ''' </summary>
    Private Sub tsbEnde_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEnde.MouseEnter
        tsbEnde.ToolTipText = Me.btnEnde.Text
    End Sub
#End Region

    ''' <summary>
    ''' Closing raises FormClosing, which notifies the host and closes the connection.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the loader of the active tab, chosen by its key; any other tab key does nothing. The
    ''' loaders' Boolean results are not checked here, because each loader passes its own exceptions
    ''' to Fehlermeldung.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "BENUTZER"
                    LadeBenutzer()
                Case "ANALYSE"
                    LadeAnalyse()
                Case "OHNEENDE"
                    LadeOhneEnde()
            End Select
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' The cursor is reset on every path.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Any change to the range or the procedure empties all result grids, so none of them shows
    ''' data for the old inputs until OK is pressed again.
    ''' </summary>
    Private Sub Felder_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udteBis.ValueChanged, _
                                                                                                        udteVon.ValueChanged, _
                                                                                                        ucboVerfahren.ValueChanged
        Try
            ClearDaten()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the quarter-hour counters of a day's child rows the first time that day row is
    ''' expanded. Each session of the day is clipped to the slots from 07:00 to 17:45 and rounded to
    ''' 15-minute steps, and every slot it touches gets +1 in its user/login child row. Sessions
    ''' that start after hour 17 or end at hour 6 or earlier are skipped.
    ''' </summary>
    Private Sub ugAnalyse_BeforeRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles ugAnalyse.BeforeRowExpanded
        Dim objCMD As System.Data.Odbc.OdbcCommand = Nothing
        Dim objDS As System.Data.Odbc.OdbcDataAdapter = Nothing
        Dim dt As New DataTable
        Dim ZeitStart_Std As Int32
        Dim ZeitStart_Min As Int32
        Dim ZeitEnde_Std As Int32
        Dim ZeitEnde_Min As Int32
        Dim intBandIndex As Int32

        Try
            intBandIndex = e.Row.Band.Index
            ' Only day rows (band 0) start the fill, and the IsExpanded flag keeps a second
            ' expansion from counting the same sessions twice.
            If Not intBandIndex = 0 Then Exit Sub
            If iBSBool(e.Row.Cells("IsExpanded").Value) Then Exit Sub

            ' The flag is set and committed before the query, so even a failed fill is not
            ' repeated until ClearDaten rebuilds the rows.
            e.Row.Cells("IsExpanded").Value = True
            e.Row.Update()

            objCMD = New OdbcCommand
            objCMD.Connection = cnnDBIBS
            objCMD.CommandTimeout = 0
            ' Reads single sessions instead of the grouped counts, because slots need each
            ' session's own start and end time.
            objCMD.CommandText = "SELECT * FROM ADANMELD WHERE VERFAHREN = ? " & _
                                        "  AND BEG_DATUM = ?"
            objCMD.Parameters.Add("VERFAHERN", OdbcType.VarChar).Value = iBSStr(ucboVerfahren.Value)
            ' The day comes from the expanded row's Datum, so only that day's sessions are read.
            objCMD.Parameters.Add("BEG_DATUM", OdbcType.DateTime).Value = iBSDate(e.Row.Cells("Datum").Value)
            objDS = New OdbcDataAdapter(objCMD)
            objDS.Fill(dt)
            For Each dr As DataRow In dt.Rows
                ' Looks for the child row that LadeAnalyse created for this day, user and login; a
                ' session without exactly one match adds nothing.
                dtAnalyseBenutzer.DefaultView.RowFilter = "Datum='" & iBSDate(dr.Item("BEG_DATUM")) & "' AND " & _
                                                          "Benutzer='" & iBSStr(dr.Item("BENUTZER")).TrimEnd & "' AND " & _
                                                          "SystemLogin='" & iBSStr(dr.Item("LOGINNAME")).ToUpper & "'"
                If dtAnalyseBenutzer.DefaultView.Count = 1 Then
                    With dtAnalyseBenutzer.DefaultView(0).Row
                        ' Start clipping: a start before hour 7 counts from 07:00, a start after
                        ' hour 17 skips the session, and any other start keeps its own hour and
                        ' minute.
                        If iBSInt(iBSDate(dr.Item("BEG_ZEIT")).ToString("HH")) < 7 Then
                            ZeitStart_Std = 7 : ZeitStart_Min = 0
                        ElseIf iBSInt(iBSDate(dr.Item("BEG_ZEIT")).ToString("HH")) > 17 Then
                            Continue For
                        Else
                            ZeitStart_Std = iBSInt(iBSDate(dr.Item("BEG_ZEIT")).ToString("HH"))
                            ZeitStart_Min = iBSInt(iBSDate(dr.Item("BEG_ZEIT")).ToString("mm"))
                        End If

                        ' End clipping: an end after hour 17 stops at the 17:45 slot, an end at
                        ' hour 6 or earlier skips the session, and any other end keeps its own
                        ' hour and minute.
                        If iBSInt(iBSDate(dr.Item("END_ZEIT")).ToString("HH")) > 17 Then
                            ZeitEnde_Std = 17 : ZeitEnde_Min = 45
                        ElseIf iBSInt(iBSDate(dr.Item("END_ZEIT")).ToString("HH")) <= 6 Then
                            Continue For
                        Else
                            ZeitEnde_Std = iBSInt(iBSDate(dr.Item("END_ZEIT")).ToString("HH"))
                            ZeitEnde_Min = iBSInt(iBSDate(dr.Item("END_ZEIT")).ToString("mm"))
                        End If

                        ' The start minute rounds down to its slot, e.g. 20 becomes 15 and 50
                        ' becomes 45.
                        If ZeitStart_Min >= 45 Then ZeitStart_Min = 45 _
                        Else If ZeitStart_Min >= 30 Then ZeitStart_Min = 30 _
                        Else If ZeitStart_Min >= 15 Then ZeitStart_Min = 15 _
                        Else ZeitStart_Min = 0

                        ' The end minute rounds up to the next slot start, while 0 stays 0: e.g. 5
                        ' becomes 15, 16 becomes 30, and 59 becomes 45.
                        If ZeitEnde_Min > 30 Then ZeitEnde_Min = 45 _
                        Else If ZeitEnde_Min > 15 Then ZeitEnde_Min = 30 _
                        Else If ZeitEnde_Min > 0 Then ZeitEnde_Min = 15 _
                        Else ZeitEnde_Min = 0

                        ' Walks the hours from start to end, and only the first and last hour use
                        ' part of their slots. Example: 08:20 to 10:05 gives start 08:15 and end
                        ' 10:15, so Z08_15, Z08_30, Z08_45, all four 09 slots, Z10_00 and Z10_15
                        ' each get +1.
                        For i As Integer = ZeitStart_Std To ZeitEnde_Std
                            ' When start and end fall in the same hour, only the slots from the
                            ' start minute to the end minute count.
                            If i = ZeitStart_Std AndAlso i = ZeitEnde_Std Then
                                For k As Integer = ZeitStart_Min To ZeitEnde_Min Step 15
                                    ' The column name is built in the same Zhh_mm form that
                                    ' InitPGM used to create the slot columns.
                                    .Item("Z" & i.ToString("00") & "_" & k.ToString("00")) = iBSInt(.Item("Z" & i.ToString("00") & "_" & k.ToString("00"))) + 1
                                Next
                            ElseIf i = ZeitStart_Std Then
                                For k As Integer = ZeitStart_Min To 45 Step 15
                                    .Item("Z" & i.ToString("00") & "_" & k.ToString("00")) = iBSInt(.Item("Z" & i.ToString("00") & "_" & k.ToString("00"))) + 1
                                Next
                            ElseIf i = ZeitEnde_Std Then
                                For k As Integer = 0 To ZeitEnde_Min Step 15
                                    .Item("Z" & i.ToString("00") & "_" & k.ToString("00")) = iBSInt(.Item("Z" & i.ToString("00") & "_" & k.ToString("00"))) + 1
                                Next
                            Else
                                For k As Integer = 0 To 45 Step 15
                                    .Item("Z" & i.ToString("00") & "_" & k.ToString("00")) = iBSInt(.Item("Z" & i.ToString("00") & "_" & k.ToString("00"))) + 1
                                Next
                            End If
                        Next


                    End With
                End If
            Next
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            dt.Dispose()
            If objDS IsNot Nothing Then
                objDS.Dispose()
            End If
            If objCMD IsNot Nothing Then
                objCMD.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets up the two-band analysis grid: day rows show only date and user count, while child rows
    ''' show user, name, login, login count and the 44 narrow slot columns. All other columns are
    ''' hidden and kept out of the column chooser.
    ''' </summary>
    Private Sub ugAnalyse_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnalyse.InitializeLayout
        Try
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.ScrollStyle = ScrollStyle.Immediate
            e.Layout.UseFixedHeaders = True
            e.Layout.AutoFitStyle = AutoFitStyle.None
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
            e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortSingle

            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            With e.Layout.Override
                .CellAppearance.BorderColor = System.Drawing.Color.Silver
                .RowAppearance.BorderColor = System.Drawing.Color.Silver
                .AllowAddNew = AllowAddNew.No
                .AllowDelete = DefaultableBoolean.False
                .CellAppearance.TextVAlign = VAlign.Middle

                .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                .RowSelectors = DefaultableBoolean.True
                .RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                .RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

                .HeaderStyle = HeaderStyle.Default

                .SelectTypeCell = SelectType.Single
                .SelectTypeCol = SelectType.None
                .SelectTypeRow = SelectType.Single
                .HeaderStyle = HeaderStyle.Standard
            End With

            iBSuGrid_InitializeFilterRow(ugAnalyse)


            e.Layout.Bands(0).SortedColumns.Add("Datum", False)
            ' Every column is read-only, and IsExpanded is hidden by the Case Else branch.
            For Each oColumn As UltraGridColumn In e.Layout.Bands(0).Columns
                oColumn.CellActivation = Activation.NoEdit
                Select Case oColumn.Key.ToLower
                    Case "datum"
                        oColumn.Header.Caption = "Tag"
                        oColumn.Width = 80
                        oColumn.Format = "dd.MM.yyyy"
                        oColumn.CellAppearance.TextHAlign = HAlign.Center
                        oColumn.Header.Appearance.TextHAlign = HAlign.Center
                    Case "anzahlbenutzer"
                        oColumn.Header.Caption = "Anz. Benutzer"
                        oColumn.Width = 8
                        oColumn.Format = "N0"
                        oColumn.CellAppearance.TextHAlign = HAlign.Right
                        oColumn.Header.Appearance.TextHAlign = HAlign.Right
                    Case Else
                        oColumn.Hidden = True
                        oColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next
            Dim colPosition As Integer = 0
            e.Layout.Bands(0).Columns("DATUM").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("ANZAHLBENUTZER").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1

            ' The child band has no filter row, and its two header lines leave room for the
            ' two-line slot captions below.
            e.Layout.Bands(1).Override.AllowRowFiltering = DefaultableBoolean.False
            e.Layout.Bands(1).ColHeaderLines = 2
            e.Layout.Bands(1).SortedColumns.Add("BENUTZER", False)
            For Each oColumn As UltraGridColumn In e.Layout.Bands(1).Columns
                oColumn.CellActivation = Activation.NoEdit
                Select Case oColumn.Key.ToLower
                    Case "benutzer"
                        oColumn.Header.Caption = "Benutzer"
                        oColumn.Width = 80
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "benutzername"
                        oColumn.Header.Caption = "Name"
                        oColumn.Width = 150
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "systemlogin"
                        oColumn.Header.Caption = "System-Login"
                        oColumn.Width = 80
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "anzahlanmeldungen"
                        oColumn.Header.Caption = "Anz. Anmeldungen"
                        oColumn.Width = 80
                        oColumn.Format = "N0"
                        oColumn.CellAppearance.TextHAlign = HAlign.Right
                        oColumn.Header.Appearance.TextHAlign = HAlign.Right
                    Case Else
                        If oColumn.Key.ToLower.StartsWith("z") Then
                            ' Slot headers show hour above minute; Mid counts from 1, so Z08_15
                            ' becomes 08 over 15.
                            oColumn.Header.Caption = Mid(oColumn.Key, 2, 2) & vbLf & Mid(oColumn.Key, 5, 2)
                            oColumn.Width = 20
                            oColumn.CellAppearance.TextHAlign = HAlign.Center
                            oColumn.Header.Appearance.TextHAlign = HAlign.Center
                        Else
                            oColumn.Hidden = True
                            oColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                        End If
                End Select
            Next
            colPosition = 0
            e.Layout.Bands(1).Columns("BENUTZER").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(1).Columns("BENUTZERNAME").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(1).Columns("SYSTEMLOGIN").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(1).Columns("ANZAHLANMELDUNGEN").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1

            ' A stored layout, when layout handling is on, is applied after the code defaults, and
            ' the captions are translated last.
            If ugAnalyse.iBSLayoutVerwalten Then
                ugAnalyse.iBSLayoutLaden()
            End If
            iBSTranslate.iBSTranslateGrid(ugAnalyse)
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Session grid: sets captions, widths and formats, sorts by user and then start time, and
    ''' makes every column read-only; Beginn, LetzterUpdate and Ende show only the time because the
    ''' list covers one day.
    ''' </summary>
    Private Sub ugBenutzer_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugBenutzer.InitializeLayout
        Try
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.ScrollStyle = ScrollStyle.Immediate
            e.Layout.UseFixedHeaders = True
            e.Layout.AutoFitStyle = AutoFitStyle.None
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
            e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti

            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            With e.Layout.Override
                .CellAppearance.BorderColor = System.Drawing.Color.Silver
                .RowAppearance.BorderColor = System.Drawing.Color.Silver
                .AllowAddNew = AllowAddNew.No
                .AllowDelete = DefaultableBoolean.False
                .CellAppearance.TextVAlign = VAlign.Middle

                .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Default
                .RowSelectors = DefaultableBoolean.True
                .RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
                .RowSelectorNumberStyle = RowSelectorNumberStyle.ListIndex
                .HeaderStyle = HeaderStyle.Default

                .SelectTypeCell = SelectType.Single
                .SelectTypeCol = SelectType.None
                .SelectTypeRow = SelectType.Single
                .HeaderStyle = HeaderStyle.Standard
            End With

            iBSuGrid_InitializeFilterRow(ugBenutzer)

            ' Multi-column sort: user first, then session start.
            e.Layout.Bands(0).SortedColumns.Add("Benutzer", False)
            e.Layout.Bands(0).SortedColumns.Add("Beginn", False)
            For Each oColumn As UltraGridColumn In e.Layout.Bands(0).Columns
                oColumn.CellActivation = Activation.NoEdit
                Select Case oColumn.Key.ToLower
                    Case "benutzer"
                        oColumn.Header.Caption = "Benutzer"
                        oColumn.Width = 100
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "benutzername"
                        oColumn.Header.Caption = "Name"
                        oColumn.Width = 200
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "lfdnr"
                        oColumn.Header.Caption = "Anmelde-Nr."
                        oColumn.Width = 60
                        oColumn.CellAppearance.TextHAlign = HAlign.Right
                        oColumn.Header.Appearance.TextHAlign = HAlign.Right
                    Case "systemlogin"
                        oColumn.Header.Caption = "System-Login"
                        oColumn.Width = 60
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "pcname"
                        oColumn.Header.Caption = "PC-Name"
                        oColumn.Width = 60
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "ipnr"
                        oColumn.Header.Caption = "IP"
                        oColumn.Width = 60
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "beginn"
                        oColumn.Header.Caption = "seit"
                        oColumn.Width = 80
                        oColumn.Format = "HH:mm:ss"
                        oColumn.CellAppearance.TextHAlign = HAlign.Center
                        oColumn.Header.Appearance.TextHAlign = HAlign.Center
                    Case "letzterupdate"
                        oColumn.Header.Caption = "letzter Update"
                        oColumn.Width = 80
                        oColumn.Format = "HH:mm:ss"
                        oColumn.CellAppearance.TextHAlign = HAlign.Center
                        oColumn.Header.Appearance.TextHAlign = HAlign.Center
                    Case "ende"
                        oColumn.Header.Caption = "beendet"
                        oColumn.Width = 80
                        oColumn.Format = "HH:mm:ss"
                        oColumn.CellAppearance.TextHAlign = HAlign.Center
                        oColumn.Header.Appearance.TextHAlign = HAlign.Center
                    Case "hinweis"
                        oColumn.Header.Caption = "Hinweis"
                        oColumn.Width = 300
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        oColumn.Hidden = True
                        oColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next
            Dim colPosition As Integer = 0
            e.Layout.Bands(0).Columns("Benutzer").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("BenutzerName").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("LfdNr").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("SystemLogin").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("PCName").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("IPNr").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("Beginn").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("LetzterUpdate").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("Ende").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("Hinweis").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1

            If ugBenutzer.iBSLayoutVerwalten Then ugBenutzer.iBSLayoutLaden()
            iBSTranslate.iBSTranslateGrid(ugBenutzer)
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Procedure combo: headers hidden, the text column given width 1 so that ResizeAllColumns
    ''' stretches it over the free space, and the code column held at width 50 by equal minimum and
    ''' maximum.
    ''' </summary>
    Private Sub ucboVerfahren_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboVerfahren.InitializeLayout
        Try
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver

            e.Layout.Bands(0).ColHeadersVisible = False
            e.Layout.Bands(0).HeaderVisible = False
            e.Layout.Override.HeaderStyle = HeaderStyle.Standard

            e.Layout.Bands(0).SortedColumns.Add("T_VERFAHREN", False)
            For Each objColumn As UltraGridColumn In e.Layout.Bands(0).Columns
                Select Case objColumn.Key.ToUpper
                    Case "T_VERFAHREN"
                        objColumn.Width = 1
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "VERFAHREN"
                        objColumn.Width = 50
                        objColumn.MinWidth = objColumn.Width
                        objColumn.MaxWidth = objColumn.Width
                        objColumn.CellAppearance.TextHAlign = HAlign.Left
                        objColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case Else
                        objColumn.Hidden = True
                End Select
            Next

            Dim Pos As Integer = 0
            ' The text comes first and the code second in the dropdown.
            e.Layout.Bands(0).Columns("T_VERFAHREN").Header.VisiblePosition = Pos : Pos += 1
            e.Layout.Bands(0).Columns("VERFAHREN").Header.VisiblePosition = Pos : Pos += 1

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Colors each session row, and the first matching rule wins. Ended sessions are hidden unless
    ''' uchkBenutzerAlle is checked, and otherwise turn orange; an activity time more than 15
    ''' minutes before ZeitMarke turns the row coral; remaining sessions of a day before ZeitMarke's
    ''' date are also coral; everything else is light green. Example: ZeitMarke 10:30 and
    ''' LetzterUpdate 10:10 lies before 10:15, so the row turns coral.
    ''' </summary>
    Private Sub ugBenutzer_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles ugBenutzer.InitializeRow
        Try
            If Not uchkBenutzerAlle.Checked AndAlso Not iBSStr(e.Row.Cells("Ende").Value) = "" Then
                e.Row.Hidden = True
            ElseIf Not iBSStr(e.Row.Cells("Ende").Value) = "" Then
                e.Row.Appearance.BackColor = System.Drawing.Color.Orange
                ' Writing Hinweis and calling Update commits the note to the bound dtBenutzer row.
                e.Row.Cells("Hinweis").Value = "Sitzung beendet"
                e.Row.Update()
            ElseIf Not iBSStr(e.Row.Cells("LetzterUpdate").Value) = "" AndAlso _
                    iBSDate(e.Row.Cells("LetzterUpdate").Value) < DateAdd(DateInterval.Minute, -15, ZeitMarke) Then
                e.Row.Appearance.BackColor = System.Drawing.Color.Coral
                e.Row.Cells("Hinweis").Value = "15 Minusten keine Aktivität, Sitzung wahrscheinlich nicht mehr aktiv"
                e.Row.Update()
            ElseIf udteBenutzerDatum.DateTime < ZeitMarke.Date Then
                e.Row.Appearance.BackColor = System.Drawing.Color.Coral
                e.Row.Cells("Hinweis").Value = "Sitzung nicht korrekt beendet"
                e.Row.Update()
            Else
                e.Row.Appearance.BackColor = System.Drawing.Color.LightGreen
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the list so that InitializeRow runs again for every new row and applies the changed
    ''' show-ended setting.
    ''' </summary>
    Private Sub uchkBenutzerAlle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uchkBenutzerAlle.CheckedChanged
        Try
            LadeBenutzer()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' The MINUS and PLUS buttons move the session date by one day, and btnOK then loads the active
    ''' tab; with no date set, nothing is loaded.
    ''' </summary>
    Private Sub udteBenutzerDatum_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles udteBenutzerDatum.EditorButtonClick
        Try
            ClearDaten()
            If udteBenutzerDatum.Value Is Nothing Then
                Exit Sub
            End If
            Select Case e.Button.Key.ToUpper
                Case "MINUS"
                    ' Setting the date also raises ValueChanged, which clears the results again
                    ' before the load below.
                    udteBenutzerDatum.DateTime = DateAdd(DateInterval.Day, -1, udteBenutzerDatum.DateTime)
                Case "PLUS"
                    udteBenutzerDatum.DateTime = DateAdd(DateInterval.Day, 1, udteBenutzerDatum.DateTime)
            End Select
            btnOK.PerformClick()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' A typed or picked date empties all results until OK is pressed.
    ''' </summary>
    Private Sub udteBenutzerDatum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udteBenutzerDatum.ValueChanged
        Try
            ClearDaten()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Open-session grid, set up like the session grid but without Ende and Hinweis; Beginn
    ''' includes the date because the rows cover the whole Von–Bis range.
    ''' </summary>
    Private Sub ugOhneEnde_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugOhneEnde.InitializeLayout
        Try
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.ScrollStyle = ScrollStyle.Immediate
            e.Layout.UseFixedHeaders = True
            e.Layout.AutoFitStyle = AutoFitStyle.None
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
            e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti

            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            With e.Layout.Override
                .CellAppearance.BorderColor = System.Drawing.Color.Silver
                .RowAppearance.BorderColor = System.Drawing.Color.Silver
                .AllowAddNew = AllowAddNew.No
                .AllowDelete = DefaultableBoolean.False
                .CellAppearance.TextVAlign = VAlign.Middle

                .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                .RowSelectors = DefaultableBoolean.True
                .RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
                .RowSelectorNumberStyle = RowSelectorNumberStyle.ListIndex
                .HeaderStyle = HeaderStyle.Default

                .SelectTypeCell = SelectType.Single
                .SelectTypeCol = SelectType.None
                .SelectTypeRow = SelectType.Single
                .HeaderStyle = HeaderStyle.Standard
            End With

            iBSuGrid_InitializeFilterRow(ugOhneEnde)

            e.Layout.Bands(0).SortedColumns.Add("Benutzer", False)
            e.Layout.Bands(0).SortedColumns.Add("Beginn", False)
            For Each oColumn As UltraGridColumn In e.Layout.Bands(0).Columns
                oColumn.CellActivation = Activation.NoEdit
                Select Case oColumn.Key.ToLower
                    Case "benutzer"
                        oColumn.Header.Caption = "Benutzer"
                        oColumn.Width = 100
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "benutzername"
                        oColumn.Header.Caption = "Name"
                        oColumn.Width = 200
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "lfdnr"
                        oColumn.Header.Caption = "Anmelde-Nr."
                        oColumn.Width = 60
                        oColumn.CellAppearance.TextHAlign = HAlign.Right
                        oColumn.Header.Appearance.TextHAlign = HAlign.Right
                    Case "systemlogin"
                        oColumn.Header.Caption = "System-Login"
                        oColumn.Width = 60
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "pcname"
                        oColumn.Header.Caption = "PC-Name"
                        oColumn.Width = 60
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "ipnr"
                        oColumn.Header.Caption = "IP"
                        oColumn.Width = 60
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "beginn"
                        oColumn.Header.Caption = "seit"
                        oColumn.Width = 100
                        oColumn.Format = "dd.MM.yyyy HH:mm"
                        oColumn.CellAppearance.TextHAlign = HAlign.Center
                        oColumn.Header.Appearance.TextHAlign = HAlign.Center
                    Case "letzterupdate"
                        oColumn.Header.Caption = "letzter Update"
                        oColumn.Width = 80
                        oColumn.Format = "HH:mm:ss"
                        oColumn.CellAppearance.TextHAlign = HAlign.Center
                        oColumn.Header.Appearance.TextHAlign = HAlign.Center
                    Case Else
                        oColumn.Hidden = True
                        oColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next
            Dim colPosition As Integer = 0
            e.Layout.Bands(0).Columns("Benutzer").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("BenutzerName").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("LfdNr").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("SystemLogin").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("PCName").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("IPNr").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("Beginn").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("LetzterUpdate").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1

            If ugOhneEnde.iBSLayoutVerwalten Then ugOhneEnde.iBSLayoutLaden()
            iBSTranslate.iBSTranslateGrid(ugOhneEnde)
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' License grid: read-only and without row filtering, with procedure codes shown through
    ''' VL_VERFAHREN and the validity flag through a ja/nein value list.
    ''' </summary>
    Private Sub ugLizenzen_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugLizenzen.InitializeLayout
        Try
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.ScrollStyle = ScrollStyle.Immediate
            e.Layout.UseFixedHeaders = True
            e.Layout.AutoFitStyle = AutoFitStyle.None
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
            e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = HeaderClickAction.Select

            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            With e.Layout.Override
                .CellAppearance.BorderColor = System.Drawing.Color.Silver
                .RowAppearance.BorderColor = System.Drawing.Color.Silver
                .AllowAddNew = AllowAddNew.No
                .AllowDelete = DefaultableBoolean.False
                .CellAppearance.TextVAlign = VAlign.Middle

                .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                .RowSelectors = DefaultableBoolean.True
                .RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                .RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

                .HeaderStyle = HeaderStyle.Default

                .SelectTypeCell = SelectType.Single
                .SelectTypeCol = SelectType.None
                .SelectTypeRow = SelectType.Single
                .HeaderStyle = HeaderStyle.Standard
            End With

            iBSuGrid_InitializeFilterRow(ugAnalyse)

            ' Maps the Boolean IST_GUELTIG to ja and nein for display.
            Dim objVL As New ValueList
            objVL.ValueListItems.Add(True, "ja")
            objVL.ValueListItems.Add(False, "nein")

            ' Licenses sort by procedure code.
            e.Layout.Bands(0).SortedColumns.Add("VERFAHREN", False)
            For Each oColumn As UltraGridColumn In e.Layout.Bands(0).Columns
                oColumn.CellActivation = Activation.NoEdit
                Select Case oColumn.Key.ToLower
                    Case "verfahren"
                        oColumn.Header.Caption = "Verfahren"
                        oColumn.Width = 200
                        ' The code stored in VERFAHREN is displayed as its GLPARAM text, using the
                        ' list filled in InitPGM.
                        oColumn.ValueList = VL_VERFAHREN
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "anzahl"
                        oColumn.Header.Caption = "Anzahl"
                        oColumn.Width = 80
                        oColumn.Format = "N0"
                        oColumn.CellAppearance.TextHAlign = HAlign.Right
                        oColumn.Header.Appearance.TextHAlign = HAlign.Right
                    Case "gueltig_bis"
                        oColumn.Header.Caption = "gültig bis"
                        oColumn.Width = 80
                        oColumn.Format = "dd.MM.yyyy"
                        oColumn.CellAppearance.TextHAlign = HAlign.Center
                        oColumn.Header.Appearance.TextHAlign = HAlign.Center
                    Case "liznr"
                        oColumn.Header.Caption = "Lizenz-Nr."
                        oColumn.Width = 200
                        oColumn.CellAppearance.TextHAlign = HAlign.Left
                        oColumn.Header.Appearance.TextHAlign = HAlign.Left
                    Case "ist_gueltig"
                        oColumn.Header.Caption = "gültig"
                        oColumn.Width = 80
                        oColumn.ValueList = objVL
                        oColumn.CellAppearance.TextHAlign = HAlign.Center
                        oColumn.Header.Appearance.TextHAlign = HAlign.Center
                    Case Else
                        oColumn.Hidden = True
                        oColumn.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next
            Dim colPosition As Integer = 0
            e.Layout.Bands(0).Columns("VERFAHREN").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("ANZAHL").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("GUELTIG_BIS").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("LIZNR").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1
            e.Layout.Bands(0).Columns("IST_GUELTIG").Header.VisiblePosition = colPosition
            colPosition = colPosition + 1

            iBSTranslate.iBSTranslateGrid(ugAnalyse)
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub
End Class
