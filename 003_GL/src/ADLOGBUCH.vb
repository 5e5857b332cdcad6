' Shows log entries from table ADLOGBUCH for the current procedure (VERFAHREN), one login session
' at a time or for a whole date range. On Load the form opens cnnPGM, and InitPGM shapes and binds
' the two tables before LesenSitzung fills the session combo ucboSitzung. Picking a combo entry
' raises ValueChanged, which calls LesenDaten to fill dtLogbuch for the grid ugAnzeige. Changing
' either date clears everything, and F5 or the refresh button reloads the session list. Every
' query shares cnnPGM, which stays open until FormClosing.
Option Explicit On

Imports System.Data.Odbc
Imports System.Windows.Forms
Imports Infragistics.Win

Partial Public Class ADLOGBUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opened in ADLOGBUCH_Load before InitPGM and shared by every command on the form. It is
    ''' closed only in FormClosing, and only once KeineEvents is False.
    ''' </summary>
    Private cnnPGM As Odbc.OdbcConnection = New Odbc.OdbcConnection
    ''' <summary>
    ''' Bound to ugAnzeige once in InitPGM. Later reads only clear and refill its rows, so the
    ''' grid's column layout survives.
    ''' </summary>
    Private dtLogbuch As DataTable = New DataTable
    ''' <summary>
    ''' Holds one row per user and session, plus one extra "selected period" row per user. XDISPLAY
    ''' is the text the combo shows and XVALUE is its value.
    ''' </summary>
    Private dtSitzung As DataTable = New DataTable
    ''' <summary>
    ''' Stays True until Load has finished. While it is True, FormClosing returns at once, so
    ''' neither myPGMEnde nor cnnPGM.Close runs.
    ''' </summary>
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' F7 and Escape go through btnEnde's click, and F5 through btnAktualisieren's, so keys and
    ''' buttons share one code path. Returning True marks the key as handled so the base class does
    ''' not process it again.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If (keyData = Keys.F7 OrElse keyData = Keys.Escape) Then
            '	und die Form verlassen
            btnEnde.PerformClick()
            Return (True)
        ElseIf (keyData = Keys.F5) Then
            btnAktualisieren.PerformClick()
            Return (True)
        End If

        Return (MyBase.ProcessDialogKey(keyData))
    End Function

    'Entsprechende Aktion in Abhängigkeit von gedrückten Tasten ausführen
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Only Enter messages whose LParam equals this one value are turned into TAB, which moves
        ' focus to the next control. Any other Enter falls through to the base class unchanged.
        If (keyData = Keys.Enter) Then
            Select Case msg.LParam.ToInt32
                '		Enter
                Case 18612225
                    SendKeys.Send("{TAB}")
                    Return (True)
            End Select

        End If

        Return (MyBase.ProcessCmdKey(msg, keyData))

    End Function

    ''' <summary>
    ''' Resets the combo and empties both tables while keeping their columns and bindings. If
    ''' clearing Value raises ValueChanged, that handler only clears dtLogbuch and returns, because
    ''' Value is then Nothing.
    ''' </summary>
    Private Sub ClearDaten()

        Try
            ucboSitzung.Value = Nothing
            dtSitzung.Rows.Clear()
            dtLogbuch.Rows.Clear()

        Catch myEX As Exception
            ' Exceptions here, as in the other handlers, are handed to Fehlermeldung with the
            ' current stack trace and are not rethrown.
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, myEX, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Sets defaults, builds the schemas of both tables, binds them and loads the sessions. It
    ''' returns False when anything throws, but ADLOGBUCH_Load does not look at the result.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Dim cmmd As Odbc.OdbcCommand = Nothing
        Dim da As Odbc.OdbcDataAdapter = Nothing

        Try
            '	Festlegungen treffen:
            '	Prozedur der Variablenübergabe
            If iBSVariable.GLDLLVar.ADANMELD_LFDNR > 0 Then
                ' The session number is shown in the group caption only when it is positive.
                grpSitzung.Text = "(aktuelle Sitzungs-Nr. " & iBSVariable.GLDLLVar.ADANMELD_LFDNR.ToString & ")"
            End If
            ' The default period is the last 14 days up to today. For example, today being day 20
            ' of a month gives Von = day 6.
            udteVon.DateTime = DateAdd(DateInterval.Day, -14, Now.Date)
            udteBis.DateTime = Now.Date

            cmmd = New Odbc.OdbcCommand
            cmmd.Connection = cnnPGM
            ' Fill pulls ADLOGBUCH's column layout into dtLogbuch. The filter LFDNR = -1 limits
            ' which rows come with it.
            cmmd.CommandText = "SELECT * FROM ADLOGBUCH WHERE LFDNR = -1"
            cmmd.CommandType = CommandType.Text
            da = New Odbc.OdbcDataAdapter(cmmd)
            da.Fill(dtLogbuch)
            ' These columns are added after Fill, so LesenDaten's joined query finds columns
            ' matching its aliases XTBENUTZER and XTPROGRAMM.
            dtLogbuch.Columns.Add("XTBENUTZER", GetType(String))
            dtLogbuch.Columns.Add("XTPROGRAMM", GetType(String))
            ' The grid is bound only after all columns exist. ugAnzeige_InitializeLayout addresses
            ' them by key.
            ugAnzeige.DataSource = dtLogbuch

            ' These columns are built by hand. The first three match the aliases of LesenSitzung's
            ' SELECT, and XDISPLAY and XVALUE are filled in its loop.
            dtSitzung.Columns.Add("BENUTZER", GetType(String))
            dtSitzung.Columns.Add("ANMELD_LFDNR", GetType(Long))
            dtSitzung.Columns.Add("DATUM_ZEIT", GetType(Date))
            dtSitzung.Columns.Add("XDISPLAY", GetType(String))
            dtSitzung.Columns.Add("XVALUE", GetType(String))
            ucboSitzung.DataSource = dtSitzung
            ucboSitzung.DisplayMember = "XDISPLAY"
            ucboSitzung.ValueMember = "XVALUE"

            ' Called last because it needs the combo bound and the date fields set above.
            LesenSitzung()

            '	und can be opened ...
            InitPGM = True

        Catch myEX As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, myEX, False, "")

            InitPGM = False

        Finally
            ' Adapter and command are disposed on success and failure alike. The shared connection
            ' stays open.
            If Not da Is Nothing Then
                da.Dispose()
            End If
            If Not cmmd Is Nothing Then
                cmmd.Dispose()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Reads the log entries belonging to the active combo row. Each read uses one of two filters:
    ''' a single session, or the user's whole Von–Bis period.
    ''' </summary>
    Private Sub LesenDaten()

        Dim cmmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing

        Try
            ' Logbuchdatensätze einer Sitzung lesen ANMELD_LFDNR
            dtLogbuch.Rows.Clear()

            cmmd = New OdbcCommand
            cmmd.Connection = cnnPGM
            ' ODBC binds the ? placeholders by position, so the Parameters.Add calls below must
            ' follow this order: VERFAHREN, BENUTZER, then either the date pair or ANMELD_LFDNR.
            ' Both sides of each join key are RTRIMmed so padded codes still match. The LEFT JOINs
            ' keep entries that have no matching user or program, leaving XT columns empty.
            cmmd.CommandText = "SELECT " & ORAIndexHint("ADLOGBUCH", "ADLOGBUCHI2") & " ADLOGBUCH.*, " &
             "RTRIM(ADUSER.NAME) AS XTBENUTZER, RTRIM(ADPG.BEZ) AS XTPROGRAMM " &
             "FROM ADLOGBUCH" & MSSIndexHint("ADLOGBUCH", "ADLOGBUCHI2") & " " &
             "LEFT JOIN ADUSER ON RTRIM(ADUSER.BENUTZER) = RTRIM(ADLOGBUCH.BENUTZER) " &
             "LEFT JOIN ADPG ON RTRIM(ADPG.PROGRAMM) = RTRIM(ADLOGBUCH.PROGRAMM) " &
             "WHERE ADLOGBUCH.VERFAHREN = ? " &
             "  AND ADLOGBUCH.BENUTZER = ?"

            ' The date 31.12.2099 marks the per-user summary row created in LesenSitzung. That row
            ' switches the filter from one session to the date range.
            If iBSDate(ucboSitzung.ActiveRow.Cells("DATUM_ZEIT").Value) = iBSDate("31.12.2099") Then
                ' "gesamte Benutzerhistorie" (31.12.2099) ausgewählt (und nicht eine einzelne Sitzung)
                cmmd.CommandText &= " AND ADLOGBUCH.DATUM_ZEIT >= ? AND ADLOGBUCH.DATUM_ZEIT < ?"
            Else
                cmmd.CommandText &= " AND ADLOGBUCH.ANMELD_LFDNR = ?"
            End If
            cmmd.CommandType = CommandType.Text

            cmmd.Parameters.Add("VERFAHREN", OdbcType.VarChar).Value = iBSVariable.GLDLLVar.VERFAHREN
            cmmd.Parameters.Add("BENUTZER", OdbcType.VarChar).Value = iBSStr(ucboSitzung.ActiveRow.Cells("BENUTZER").Value)

            ' Repeats the mode test so that the parameters added match the clause appended above.
            If iBSDate(ucboSitzung.ActiveRow.Cells("DATUM_ZEIT").Value) = "31.12.2099" Then
                cmmd.Parameters.Add("DATUM_ZEIT_VON", OdbcType.DateTime).Value = udteVon.DateTime.Date
                ' The upper bound is exclusive and lies one day after Bis. For example, Bis = day
                ' 10 gives DATUM_ZEIT < day 11 00:00, which includes every time on day 10.
                cmmd.Parameters.Add("DATUM_ZEIT_BIS", OdbcType.DateTime).Value = DateAdd(DateInterval.Day, 1, udteBis.DateTime.Date).Date
            Else
                ' Used only in single-session mode, where the combo row's ANMELD_LFDNR selects the
                ' session.
                cmmd.Parameters.Add("ANMELD_LFDNR", OdbcType.Numeric).Value = iBSLng(ucboSitzung.ActiveRow.Cells("ANMELD_LFDNR").Value)
            End If

            da = New Odbc.OdbcDataAdapter(cmmd)
            ' Fill appends to the table emptied at the top, and the bound grid shows the result.
            da.Fill(dtLogbuch)

        Catch myEx As Exception
            ' With no active combo row, the Cells access above throws and ends up here, leaving
            ' dtLogbuch empty.
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, myEx, False, "")

        Finally
            If Not da Is Nothing Then
                da.Dispose
            End If
            If Not cmmd Is Nothing Then
                cmmd.Dispose
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the session list for the current date range. It then adds one summary row per user
    ''' and activates the combo row of the current session if one is found.
    ''' </summary>
    Private Sub LesenSitzung()

        Dim cmmd As OdbcCommand = Nothing
        Dim da As OdbcDataAdapter = Nothing
        Dim dtTemp As DataTable = Nothing
        ' The cursor on entry is restored in Finally whatever happens.
        Dim myCursor As Cursor = Me.Cursor

        Try

            Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor show before the blocking query runs.
            Application.DoEvents()

            dtSitzung.Rows.Clear()

            cmmd = New OdbcCommand
            cmmd.Connection = cnnPGM
            ' Groups entries by user and session. MIN(DATUM_ZEIT) gives the time of each session's
            ' first log entry.
            cmmd.CommandText = "SELECT " & ORAIndexHint("ADLOGBUCH", "ADLOGBUCHI2") & " BENUTZER, ANMELD_LFDNR, MIN(DATUM_ZEIT) AS DATUM_ZEIT " &
             "FROM ADLOGBUCH" & MSSIndexHint("ADLOGBUCH", "ADLOGBUCHI2") & " WHERE VERFAHREN = ?"
            ' Non-administrators see only their own sessions. Administrators see every user of the
            ' procedure.
            If Not iBSVariable.GLDLLVar.Administrator Then
                cmmd.CommandText &= " AND BENUTZER = ?"
            End If
            cmmd.CommandText &= " " &
             "  AND DATUM_ZEIT >= ? " &
             "  AND DATUM_ZEIT < ? " &
             "GROUP BY BENUTZER, ANMELD_LFDNR"
            cmmd.CommandType = CommandType.Text

            ' Parameters follow the placeholder order, and BENUTZER is added only when its clause
            ' was appended.
            cmmd.Parameters.Add("VERFAHREN", OdbcType.VarChar).Value = iBSVariable.GLDLLVar.VERFAHREN
            If Not iBSVariable.GLDLLVar.Administrator Then
                cmmd.Parameters.Add("BENUTZER", OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Benutzer
            End If
            cmmd.Parameters.Add("DATUM_ZEIT_VON", OdbcType.DateTime).Value = udteVon.DateTime.Date
            ' Uses the same exclusive next-day bound as LesenDaten.
            cmmd.Parameters.Add("DATUM_ZEIT_BIS", OdbcType.DateTime).Value = DateAdd(DateInterval.Day, 1, udteBis.DateTime.Date).Date

            da = New OdbcDataAdapter(cmmd)
            da.Fill(dtSitzung)

            ' alles nur, damit man "gesamte Benutzerhistorie" auswählen kann !!!
            Cursor = Cursors.Cross
            Application.DoEvents()
            ' Clone copies only the schema. Summary rows are collected in dtTemp because adding
            ' them to dtSitzung inside this For Each over its Rows would break the loop.
            dtTemp = dtSitzung.Clone
            For Each myRow_1 As DataRow In dtSitzung.Rows
                ' Checks whether the user already has a summary row. Quotes are doubled for the
                ' filter expression, so a name such as ab'c becomes 'ab''c'.
                If dtTemp.Select("BENUTZER='" & Replace(iBSStr(myRow_1("BENUTZER")), "'", "''") & "'").Length = 0 Then
                    Dim myRow_2 As DataRow = dtTemp.NewRow
                    myRow_2("BENUTZER") = iBSStr(myRow_1("BENUTZER"))
                    ' Session 0 and the sentinel date mark the row as "whole period", which
                    ' LesenDaten checks for.
                    myRow_2("ANMELD_LFDNR") = 0
                    myRow_2("DATUM_ZEIT") = CDate("31.12.2099")
                    ' User, number and date joined by "-" give a value distinct from every real
                    ' session of that user, for example U1-0-<sentinel date text>.
                    myRow_2("XVALUE") = iBSStr(myRow_2("BENUTZER")) & "-" & iBSLng(myRow_2("ANMELD_LFDNR")) & "-" & iBSStr(myRow_2("DATUM_ZEIT"))
                    myRow_2("XDISPLAY") = iBSStr(myRow_2("BENUTZER")) & " [ausgewählter Zeitraum]"
                    dtTemp.Rows.Add(myRow_2)
                End If
                ' Real sessions display as user, start time and number, for example "U1
                ' [dd.MM.yyyy HH:mm:ss - 57]".
                myRow_1("XDISPLAY") = iBSStr(myRow_1("BENUTZER")) & " [" & iBSDate(myRow_1("DATUM_ZEIT")).ToString("dd.MM.yyyy HH:mm:ss") & " - " & iBSStr(myRow_1("ANMELD_LFDNR")) & "]"
                myRow_1("XVALUE") = iBSStr(myRow_1("BENUTZER")) & "-" & iBSLng(myRow_1("ANMELD_LFDNR")) & "-" & iBSStr(myRow_1("DATUM_ZEIT"))
            Next
            ' dtSitzung has no primary key, so Merge appends the summary rows after the real
            ' sessions.
            dtSitzung.Merge(dtTemp)
            '   ACTIVIERTEn Row markieren
            For Each myRow_1 As UltraWinGrid.UltraGridRow In ucboSitzung.Rows
                If iBSLng(myRow_1.Cells("ANMELD_LFDNR").Value) = iBSVariable.GLDLLVar.ADANMELD_LFDNR Then
                    myRow_1.Activated = True
                    Exit For
                End If
            Next

        Catch myEX As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, myEX, False, "")

        Finally
            Cursor = myCursor
            If Not da Is Nothing Then
                da.Dispose()
            End If
            If Not cmmd Is Nothing Then
                cmmd.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Positions the form, sets the tooltips, opens the connection and initialises the data. Only
    ''' then are closing events allowed to run.
    ''' </summary>
    Private Sub ADLOGBUCH_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Modal Then
            '	don´t set - if the form is opened in modal mode!!!
        Else
            'MDI menu: menu is located in upper left corner
            If iBSVariable.GLDLLVar.MitMenueProgramm Then
                ' The desktop position is set only for non-modal forms started from the menu
                ' program.
                SetDesktopLocation(StartPosX, StartPosY)
            End If
        End If

        Text = Text

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnAktualisieren, "F5")

        'Verbindung zur Datenbank herstellen
        cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        ' Open sits outside any Try, so a failure leaves Load early with KeineEvents still True.
        cnnPGM.Open()

        InitPGM()

        'from here on processing of events is required (e.g.: ClosingEvent)
        KeineEvents = False

    End Sub

    ''' <summary>
    ''' For non-modal forms, reports the form's Name through myPGMEnde when it is set, then closes
    ''' the shared connection.
    ''' </summary>
    Private Sub ADLOGBUCH_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            If KeineEvents Then Exit Sub

            If Not Modal Then
                If myPGMEnde IsNot Nothing Then
                    myPGMEnde(Name)
                End If
            End If

            '	close connection - database
            cnnPGM.Close()

        Catch myEX As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, myEX, False, "")

        End Try

    End Sub

    Private Sub tsmiHilfeInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiHilfeInfo.Click
    End Sub

    Private Sub tsmiHilfeHilfe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiHilfeHilfe.Click
        ' Sends F1 to the form, so the help request takes the usual F1 path.
        SendKeys.Send("{F1}")
    End Sub


    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        ' Close raises FormClosing, where the connection is closed.
        Close()
    End Sub

    ''' <summary>
    ''' Empties the combo and both tables, then rereads sessions for the current dates. Log entries
    ''' stay empty until a session is chosen again.
    ''' </summary>
    Private Sub btnAktualisieren_Click(sender As Object, e As EventArgs) Handles btnAktualisieren.Click

        Try
            ClearDaten()
            LesenSitzung()

        Catch myEX As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, myEX, False, "")

        End Try

    End Sub

    ''' <summary>
    ''' Makes the log grid read-only, filterable and single-select. It shows only the known columns,
    ''' in a fixed order.
    ''' </summary>
    Private Sub ugAnzeige_InitializeLayout(sender As Object, e As UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout

        '	sets the properties for the ultraGridShowBook
        With e.Layout
            ' Together with ScrollToFill, empty filler rows pad the grid area when there are few
            ' entries.
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
            '	immer wenn sich grid neu aufbaut dann:
            '	are the columns sizeable - I'll use feste Header !!!
            .UseFixedHeaders = True

            '	General row settings 
            .Override.AllowColSizing = UltraWinGrid.AllowColSizing.Synchronized
            .AutoFitStyle = UltraWinGrid.AutoFitStyle.None

            .Override.AllowRowFiltering = DefaultableBoolean.True
            .Override.RowFilterMode = UltraWinGrid.RowFilterMode.AllRowsInBand
            .Override.HeaderClickAction = UltraWinGrid.HeaderClickAction.SortSingle
            .Override.FixedHeaderIndicator = UltraWinGrid.FixedHeaderIndicator.Button

            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver
            .Override.AllowAddNew = UltraWinGrid.AllowAddNew.No
            .Override.AllowDelete = DefaultableBoolean.False
            .Override.CellAppearance.TextVAlign = VAlign.Middle
            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            .Override.RowSelectors = DefaultableBoolean.True
            .Override.RowSelectorHeaderStyle = UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
            .Override.RowSelectorNumberStyle = UltraWinGrid.RowSelectorNumberStyle.VisibleIndex
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            .Override.SelectTypeCell = UltraWinGrid.SelectType.Single
            .Override.SelectTypeCol = UltraWinGrid.SelectType.None
            .Override.SelectTypeRow = UltraWinGrid.SelectType.Single
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            .Override.RowAlternateAppearance.BackColor = Color.Gainsboro

            '   Sortierung
            .Bands(0).SortedColumns.Add("DATUM_ZEIT", False)
            ' The second argument of SortedColumns.Add is "descending", so False here sorts by
            ' DATUM_ZEIT ascending, then by LFDNR ascending.
            .Bands(0).SortedColumns.Add("LFDNR", False)

            Dim iSvp As Integer

            ' Every column's cells are disabled for editing. Any key not listed below, XTBENUTZER
            ' included, is hidden.
            For Each myColumn As UltraWinGrid.UltraGridColumn In .Bands(0).Columns
                myColumn.CellActivation = UltraWinGrid.Activation.Disabled
                Select Case myColumn.Key.ToString.ToUpper
                    Case "DATUM_ZEIT"
                        myColumn.Header.Caption = "Datum Zeit"
                        myColumn.Width = 120
                        myColumn.Format = "dd.MM.yyyy HH:mm:ss"
                        myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "LFDNR"
                        myColumn.Header.Caption = "lfd.Nr."
                        myColumn.Width = 60
                        myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    Case "ANMELD_LFDNR"
                        myColumn.Header.Caption = "Sitzung"
                        myColumn.Width = 60
                        myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                    Case "FIRMA"
                        myColumn.Header.Caption = "Firma"
                        myColumn.Width = 50
                        ' The format "000" pads to three digits, for example 7 becomes 007.
                        myColumn.Format = "000"
                        myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "PROGRAMM"
                        myColumn.Header.Caption = "Programm"
                        myColumn.Width = 80
                        myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "XTPROGRAMM"
                        myColumn.Header.Caption = "Programmbezeichnung"
                        myColumn.Width = 150
                        myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "KTEXT"
                        myColumn.Header.Caption = "Logmeldung"
                        myColumn.Width = 200
                        myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "SPEZIAL_FUNKTION"
                        myColumn.Header.Caption = "int. Hinweis"
                        myColumn.Width = 100
                        myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "LTEXT"
                        myColumn.Header.Caption = "Zusatzmeldung"
                        myColumn.Width = 300
                        myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case Else
                        myColumn.Hidden = True
                End Select
            Next

            '   anschließend die Columns positionieren
            iSvp = 0
            ' Visible positions 0 to 8 are assigned in this sequence. Each Columns(key) lookup
            ' needs that column in dtLogbuch, which InitPGM provides.
            .Bands(0).Columns("DATUM_ZEIT").Header.VisiblePosition = iSvp
            iSvp += 1
            .Bands(0).Columns("LFDNR").Header.VisiblePosition = iSvp
            iSvp += 1
            .Bands(0).Columns("ANMELD_LFDNR").Header.VisiblePosition = iSvp
            iSvp += 1
            .Bands(0).Columns("FIRMA").Header.VisiblePosition = iSvp
            iSvp += 1
            .Bands(0).Columns("PROGRAMM").Header.VisiblePosition = iSvp
            iSvp += 1
            .Bands(0).Columns("XTPROGRAMM").Header.VisiblePosition = iSvp
            iSvp += 1
            .Bands(0).Columns("KTEXT").Header.VisiblePosition = iSvp
            iSvp += 1
            .Bands(0).Columns("SPEZIAL_FUNKTION").Header.VisiblePosition = iSvp
            iSvp += 1
            .Bands(0).Columns("LTEXT").Header.VisiblePosition = iSvp
            iSvp += 1
        End With

    End Sub

    ''' <summary>
    ''' Shows only user, start time and number in the session drop-down and sorts it by user.
    ''' </summary>
    Private Sub ucboSitzung_InitializeLayout(ByVal sender As Object, ByVal e As UltraWinGrid.InitializeLayoutEventArgs) Handles ucboSitzung.InitializeLayout

        Try

            e.Layout.AutoFitStyle = UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
            e.Layout.AutoFitStyle = UltraWinGrid.AutoFitStyle.ExtendLastColumn

            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Bands(0).ColHeadersVisible = True
            e.Layout.Bands(0).HeaderVisible = False
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            e.Layout.Override.HeaderClickAction = UltraWinGrid.HeaderClickAction.SortMulti


            e.Layout.Override.RowAlternateAppearance.BackColor = Color.Gainsboro

            '   Sortierung
            e.Layout.Bands(0).SortedColumns.Add("BENUTZER", False)
            ' Users are sorted ascending and times descending. Each user's summary row, dated
            ' 2099, therefore comes first in that user's group, followed by the newest session.
            e.Layout.Bands(0).SortedColumns.Add("DATUM_ZEIT", True)

            Dim iSvp As Integer
            For Each myColumn As UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                Select Case myColumn.Key.ToUpper
                    Case "BENUTZER"
                        myColumn.Header.Caption = "Benutzer"
                        myColumn.Width = 100
                        myColumn.PerformAutoResize(UltraWinGrid.PerformAutoSizeType.VisibleRows)
                        myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "DATUM_ZEIT"
                        myColumn.Header.Caption = "Datum-Zeit"
                        myColumn.Width = 100
                        myColumn.Format = "dd.MM.yyyy HH:mm:ss"
                        myColumn.PerformAutoResize(UltraWinGrid.PerformAutoSizeType.VisibleRows)
                        myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "ANMELD_LFDNR"
                        myColumn.Header.Caption = "Nr."
                        myColumn.Width = 50
                        ' Setting MinWidth and MaxWidth to the same value fixes the column at 50
                        ' pixels.
                        myColumn.MinWidth = myColumn.Width
                        myColumn.MaxWidth = myColumn.Width
                        myColumn.PerformAutoResize(UltraWinGrid.PerformAutoSizeType.VisibleRows)
                        myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case Else
                        myColumn.Hidden = True
                End Select
            Next

            '   anschließend die Columns positionieren
            iSvp = 0
            e.Layout.Bands(0).Columns("BENUTZER").Header.VisiblePosition = iSvp
            iSvp += 1
            e.Layout.Bands(0).Columns("DATUM_ZEIT").Header.VisiblePosition = iSvp
            iSvp += 1
            e.Layout.Bands(0).Columns("ANMELD_LFDNR").Header.VisiblePosition = iSvp
            iSvp += 1

        Catch myEx As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, myEx, False, "")

        End Try

    End Sub

    ''' <summary>
    ''' On every selection change the old entries are removed first. A cleared selection stops
    ''' there, and any other selection reads the entries for that row.
    ''' </summary>
    Private Sub ucboSitzung_ValueChanged(sender As Object, e As EventArgs) Handles ucboSitzung.ValueChanged

        Try

            ' immer bei Wechsel der Sitzung ...
            dtLogbuch.Rows.Clear()
            If ucboSitzung.Value Is Nothing Then
                Exit Sub
            End If

            LesenDaten()

        Catch myEx As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, myEx, False, "")

        End Try
    End Sub

    ''' <summary>
    ''' Exports the grid to an .XLS file in the temp folder and opens it with the application
    ''' associated with that extension.
    ''' </summary>
    Private Sub btnArbeitsliste_Click(sender As Object, e As EventArgs) Handles btnArbeitsliste.Click

        Try

            Cursor = Cursors.WaitCursor
            Dim myFileName As String = My.Computer.FileSystem.GetTempFileName
            System.IO.File.Delete(myFileName)
            ' The temp name created above is reused with only the extension changed, for example
            ' tmpAB12.tmp becomes tmpAB12.XLS in the same folder.
            myFileName = System.IO.Path.GetDirectoryName(myFileName) & "\" & System.IO.Path.GetFileNameWithoutExtension(myFileName) & ".XLS"
            xlsAusgabe.Export(ugAnzeige, myFileName)
            Process.Start(myFileName)

        Catch myEx As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, myEx, False, "")

        Finally
            ' The cursor is reset to Default, not to the cursor it had before.
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Copies the active row's LTEXT to the clipboard only when it is not blank.
    ''' </summary>
    Private Sub tsmiClipboard_Click(sender As Object, e As EventArgs) Handles tsmiClipboard.Click

        Try

            If ugAnzeige.ActiveRow IsNot Nothing Then
                If iBSStr(ugAnzeige.ActiveRow.Cells("LTEXT").Value).Trim <> "" Then
                    Clipboard.SetDataObject(iBSStr(ugAnzeige.ActiveRow.Cells("LTEXT").Value))
                End If
            End If

        Catch myEX As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, myEX, False, "")

        End Try

    End Sub

    ''' <summary>
    ''' A right click activates and selects the data row under the pointer, so the context menu's
    ''' clipboard action uses that row. Empty filler rows and summary rows are ignored.
    ''' </summary>
    Private Sub ugAnzeige_MouseDown(sender As Object, e As MouseEventArgs) Handles ugAnzeige.MouseDown

        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim myElement As Infragistics.Win.UIElement = ugAnzeige.DisplayLayout.UIElement.ElementFromPoint(New Point(e.X, e.Y))
                If myElement IsNot Nothing Then
                    Dim myRow_1 As UltraWinGrid.UltraGridRow = TryCast(myElement.GetContext(GetType(UltraWinGrid.UltraGridRow), True), UltraWinGrid.UltraGridRow)
                    If myRow_1 IsNot Nothing Then
                        If Not myRow_1.IsEmptyRow AndAlso Not myRow_1.IsSummaryRow Then
                            myRow_1.Activated = True
                            myRow_1.Selected = True
                        End If
                    End If
                End If
            End If

        Catch myEX As Exception
            Dim myST As StackTrace = New StackTrace
            Dim myFM As Fehlermeldung = New Fehlermeldung(myST, myEX, False, "")
            ' After a failure no row is left active.
            ugAnzeige.ActiveRow = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Any change to either date empties the combo and both tables. Sessions are reread only by F5
    ''' or the refresh button.
    ''' </summary>
    Private Sub udteFelder_ValueChanged(sender As Object, e As EventArgs) Handles udteBis.ValueChanged, udteVon.ValueChanged

        ClearDaten()

    End Sub

End Class
