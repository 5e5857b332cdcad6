' Shows the server's process list from master..sysprocesses in the ugAnzeige grid, connecting over
' ODBC with the DSN from iBSVariable.GLDLLVar and the user and password typed into two text boxes.
' Loading the form sets shortcut tooltips and runs InitPGM, which calls LesenDaten to query and
' bind; the OK button (or F5/F8) calls LesenDaten again with the current text box values. Each
' bind raises the grid's InitializeLayout, which makes the grid read-only, names and sizes eight
' known columns, hides the rest and fixes their order. Exceptions are handed to Fehlermeldung
' instead of being rethrown.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc

Imports sev.DTA
Partial Public Class ADMSSUSER

#Region "Variable"
    ''' <summary>
    ''' Starts True and is set to False only at the end of Load, so it is True during the first
    ''' InitPGM call; none of the shown handlers read it.
    ''' </summary>
    Private KeineEvents As Boolean = True
#End Region

#Region "Keyhandling"
    ''' <summary>
    ''' F7 and Escape go through btnEnde.PerformClick, so they close the form exactly as clicking
    ''' the button does, and F5 and F8 reload through btnOK; returning True marks the key as handled
    ''' so the base class does not process it again.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.F7, Keys.Escape
                btnEnde.PerformClick()
                Return True
            Case Keys.F5, Keys.F8
                btnOK.PerformClick()
                Return True
            Case Else
                Return MyBase.ProcessDialogKey(keyData)
        End Select
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        ' Only an Enter whose LParam equals exactly 18612225 is turned into a Tab that moves focus
        ' to the next control; any other Enter falls through to the base handling.
        If keyData = Keys.Enter Then
            If msg.LParam = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

#Region "Initprogramm"

    ' Beschreibung: Startet das Programm
    Private Function InitPGM() As Boolean
        ' The result is False only if LesenDaten throws, but LesenDaten catches errors inside its
        ' own Try, and Load ignores the return value.
        Try
            LesenDaten()

            Return True
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each call opens a new connection, reads the whole process list into a new DataSet and binds
    ''' its table, so repeated calls never reuse the previous connection or data.
    ''' </summary>
    Private Sub LesenDaten()
        Dim ibsDB As OdbcConnection = Nothing
        Dim Comm As OdbcCommand = Nothing
        Dim DAdap As OdbcDataAdapter = Nothing
        Dim DS As DataSet = New DataSet

        ' Unbinding first means a failed query leaves the grid empty instead of showing the
        ' previous rows.
        ugAnzeige.DataSource = Nothing

        Try
            ibsDB = New OdbcConnection
            ' User and password are read from uteDB_USER and uteDB_PWD at call time, so changing
            ' them and pressing OK reconnects as that login.
            ibsDB.ConnectionString = "uid=" & uteDB_USER.Text & ";dsn=" & iBSVariable.GLDLLVar.DBIBS_DSN & ";pwd=" & uteDB_PWD.Text
            ibsDB.Open()

            Comm = New OdbcCommand
            Comm.Connection = ibsDB
            ' Every column is fetched; the grid layout later hides all but eight of them.
            Comm.CommandText = "select * from master..sysprocesses"
            Comm.CommandType = CommandType.Text
            DAdap = New OdbcDataAdapter(Comm)
            DAdap.Fill(DS, "SYSPROCESSES")
            ugAnzeige.DataSource = DS.Tables("SYSPROCESSES")
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' Each object is checked for Nothing because an exception can occur before it was
            ' created.
            If DAdap IsNot Nothing Then DAdap.Dispose()
            If Comm IsNot Nothing Then Comm.Dispose()
            If ibsDB IsNot Nothing Then
                ' State converts to True for any state other than Closed (value 0), so only an
                ' open connection is closed before it is disposed.
                If ibsDB.State Then
                    ibsDB.Close()
                End If
                ibsDB.Dispose()
            End If
        End Try

    End Sub

#End Region

#Region "Ereignisse"

    Private Sub ADMSSUSER_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If Me.Modal Then

        ElseIf iBSVariable.GLDLLVar.MitMenueProgramm Then

        End If
        ' The tooltips show the shortcuts that ProcessDialogKey maps to these buttons.
        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F5/F8")

        InitPGM()

        KeineEvents = False
    End Sub

    Private Sub ADMSSUSER_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

    Private Sub tsmiHilfeInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeInfo.Click

    End Sub

    Private Sub tsmiHilfeHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeHilfe.Click
        ' Help is requested by sending F1 to the form, so whatever responds to F1 handles it.
        SendKeys.Send("{F1}")
    End Sub

    Private Sub btnEnde_Click(sender As System.Object, e As System.EventArgs) Handles btnEnde.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' Re-querying here uses the current credentials and replaces the grid content, which
        ' raises InitializeLayout again.
        Me.LesenDaten()
    End Sub

    Private Sub ugAnzeige_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout

        ' Runs on every bind of a data source, so all settings below are applied again after each
        ' reload.
        With e.Layout
            .EmptyRowSettings.ShowEmptyRows = True

            .ScrollBounds = ScrollBounds.ScrollToLastItem
            'Falls die Spaltenüberschriften wärend des Scrollens in ihrer Position fixiert/angepinnt werden sollen, auf "True" setzen.
            .UseFixedHeaders = True
            'Falls der Spaltenabstand ausgeweitet werden soll, damit das Grid die gesamte Breite ausfüllt, auf "Extended" setzen.
            .Override.AllowColSizing = AllowColSizing.Free
            'Damit automatisch ein "Spaltenabstand ausweiten", ein "Minimaler Spaltenabstand" und "Automatische größenanpassung von Spalten" ausgeführt wird.
            .AutoFitStyle = AutoFitStyle.ResizeAllColumns

            ' Filtering applies across all rows of the band, and clicking headers can sort by
            ' several columns.
            .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
            .Override.RowFilterMode = RowFilterMode.AllRowsInBand
            .Override.HeaderClickAction = HeaderClickAction.SortMulti

            'Damit die Markierungshilfe wärend des Scrollens immer angezeigt wird, auf "Always" setzen.
            .Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

            'Einstellung der Linienfarbe welche für alle Gridlinien benutzt wird.
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver

            'Hinzufügung von Zeilen verbieten.
            .Override.AllowAddNew = AllowAddNew.No
            'Löschung von Reihen verbieten.
            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False

            'Einstellungen, welche die vertikalen Ausrichtung von Zeilen betreffen.
            .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            'Einstellung der Zellenselektion, derart, dass nun immer die gesamte Zeile ausgewählt wird.
            .Override.CellClickAction = CellClickAction.RowSelect
            'Für jede Reihe ein Reihen-Selektor anzeigen lassen.
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            'Deaktivierung der Standart-Button Darstellung für Reihen-Selektoren-Spaltenköpfe
            .Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
            .Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex

            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
            .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            .Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
            .Override.RowAlternateAppearance.BackColor = Color.Gainsboro

            'Spaltenweise Einstellungen und Änderungen
            Dim colsenum As ColumnEnumerator = .Bands(0).Columns.GetEnumerator

            Do While colsenum.MoveNext
                Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = colsenum.Current

                ' Disabling every cell makes the whole grid display-only, matching the ban on
                ' adding and deleting rows.
                col.CellActivation = Activation.Disabled

                ' Keys are upper-cased before matching, so a column the driver reports as "spid"
                ' still matches "SPID".
                Select Case col.Key.ToString.ToUpper
                    Case "SPID"
                        col.Header.Caption = "spid"
                        col.Width = 50
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "KPID"
                        col.Header.Caption = "kpid"
                        col.Width = 50
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "LOGINAME"
                        col.Header.Caption = "loginname"
                        col.Width = 100
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "HOSTNAME"
                        col.Header.Caption = "hostname"
                        col.Width = 100
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "HOSTPROCESS"
                        col.Header.Caption = "hostprocess"
                        col.Width = 100
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "LOGIN_TIME"
                        col.Header.Caption = "Anmeldezeit"
                        col.Width = 120
                        ' Setting MinWidth and MaxWidth to the same 120 keeps the login time
                        ' column from being resized by the user or by AutoFitStyle.
                        col.MinWidth = col.Width
                        col.MaxWidth = col.Width
                        ' Dates are shown as day.month.year with a 24-hour time including seconds.
                        col.Format = "dd.MM.yyyy HH:mm:ss"
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    Case "PROGRAM_NAME"
                        col.Header.Caption = "program_name"
                        col.Width = 100
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case "CMD"
                        col.Header.Caption = "cmd"
                        col.Width = 100
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Case Else
                        ' Any column not listed above stays in the data but is not shown.
                        col.Hidden = True
                End Select

            Loop

            ' Positions 0 to 7 are assigned in this order; these lines expect all eight columns to
            ' be present in the bound table.
            Dim i As Integer = 0
            .Bands(0).Columns("SPID").Header.VisiblePosition = i : i += 1
            .Bands(0).Columns("KPID").Header.VisiblePosition = i : i += 1
            .Bands(0).Columns("LOGINAME").Header.VisiblePosition = i : i += 1
            .Bands(0).Columns("HOSTNAME").Header.VisiblePosition = i : i += 1
            .Bands(0).Columns("HOSTPROCESS").Header.VisiblePosition = i : i += 1
            .Bands(0).Columns("LOGIN_TIME").Header.VisiblePosition = i : i += 1
            .Bands(0).Columns("PROGRAM_NAME").Header.VisiblePosition = i : i += 1
            .Bands(0).Columns("CMD").Header.VisiblePosition = i : i += 1

        End With


    End Sub

    Private Sub ugAnzeige_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles ugAnzeige.InitializeRow

    End Sub

#End Region

End Class
