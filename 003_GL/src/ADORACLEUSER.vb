' Shows the database's user sessions from V$SESSION in an Infragistics grid, with the objects each
' session holds locks on as child rows. On load the form opens one ODBC connection from a shared
' connection string. LesenDaten then fills a fresh DataSet with a session table and one lock query
' per session, relates the two tables by SID and binds the grid. OK, F5 and F8 repeat that read,
' and the connection is closed when the form closes. The grid's InitializeLayout event adds an
' unbound XMIT_LOCKS column and formats both bands. InitializeRow fills that column from whether a
' session row has child lock rows.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class ADORACLEUSER
    ''' <summary>
    ''' The one connection every query uses; it is opened in Load and closed in FormClosing, so
    ''' LesenDaten can only run between those two.
    ''' </summary>
    Dim cnnPGM As New System.Data.Odbc.OdbcConnection
    Dim KeineEvents As Boolean = True
    ''' <summary>
    ''' OK-F5/F8-Alles aktualisieren
    ''' Esc-F7-Fenster verlassen
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' F7/Escape and F5/F8 go through the buttons' PerformClick, so the keys run the same Click
        ' handlers as the mouse; returning True keeps the key from reaching the focused control.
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
    ''' <summary>
    ''' die ENTER-Taste als TAB-Taste interpretieren
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Only Enter with this exact LParam value becomes a Tab; any other Enter, and every other
        ' key, falls through to the base processing.
        If keyData = Keys.Enter Then
            Select Case CInt(msg.LParam)
                Case 18612225
                    SendKeys.Send("{TAB}")
                    Return True   'indicate that you handled this keystroke
            End Select
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)  'let the system handle the keystroke

    End Function

    ''' <summary>
    ''' Any exception that escapes LesenDaten is reported through Fehlermeldung and turned into
    ''' False; Load ignores the return value, so the form still opens.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Try
            LesenDaten()
            Return True
        Catch ex As Exception
            Dim objSTrace As New StackTrace
            Dim objFehler As New Fehlermeldung(objSTrace, ex, False)
            Return False
        End Try
    End Function

    Private Sub LesenDaten()
        Dim cmdLESE As System.Data.Odbc.OdbcCommand = Nothing
        Dim dadLESE As System.Data.Odbc.OdbcDataAdapter = Nothing
        Dim objDadL As System.Data.Odbc.OdbcDataAdapter = Nothing

        ' A new DataSet on each call, so every refresh rebuilds both tables and the relation from
        ' scratch instead of merging into the previous result.
        Dim dstDS As New DataSet()
#Region "DS Initialisierung"
#End Region

        ' Unbinding first leaves the grid empty while reading, and it stays empty if the session
        ' query fails.
        ugAnzeige.DataSource = Nothing

        Try
            cmdLESE = New System.Data.Odbc.OdbcCommand
            With cmdLESE
                .Connection = cnnPGM
                ' Only sessions with TYPE 'USER' are listed; their SID becomes the parent key of
                ' the lock relation built below.
                .CommandText = "SELECT SID, " &
                               "USERNAME, " &
                               "MACHINE, " &
                               "OSUSER, " &
                               "PROGRAM, " &
                               "LOGON_TIME " &
                               "FROM V$SESSION " &
                               "WHERE TYPE = 'USER'"
                .CommandType = CommandType.Text
            End With
            dadLESE = New System.Data.Odbc.OdbcDataAdapter(cmdLESE)
            dadLESE.Fill(dstDS, "VSESSION")
        Catch ex As Exception
            Dim objSTrace As New StackTrace
            ' The error is passed to Fehlermeldung and not rethrown; without a session table the
            ' method ends here and the grid stays unbound.
            Dim objFehler As New Fehlermeldung(objSTrace, ex, False)
            Exit Sub
        Finally
            If dadLESE IsNot Nothing Then
                dadLESE.Dispose()
            End If
            If cmdLESE IsNot Nothing Then
                cmdLESE.Dispose()
            End If
        End Try
        ' One lock query runs per session row, so 30 sessions cost 31 round trips. Each Fill
        ' appends its rows to the same LOCKED_OBJECT table, which the first successful Fill
        ' creates.
        For Each VSESSION As DataRow In dstDS.Tables("VSESSION").Rows
            Try
                ' The command and adapter from the previous pass were disposed in Finally, so each
                ' iteration needs new objects.
                cmdLESE = New System.Data.Odbc.OdbcCommand
                With cmdLESE
                    .Connection = cnnPGM
                    .CommandText = "SELECT V$LOCKED_OBJECT.SESSION_ID, " &
                                   "V$LOCKED_OBJECT.LOCKED_MODE, " &
                                   "      DBA_OBJECTS.OBJECT_NAME, " &
                                   "DBA_OBJECTS.OBJECT_TYPE " &
                                   "FROM  V$LOCKED_OBJECT, " &
                                   "DBA_OBJECTS " &
                                   "WHERE V$LOCKED_OBJECT.SESSION_ID = ? " &
                                   "  AND V$LOCKED_OBJECT.OBJECT_ID = DBA_OBJECTS.OBJECT_ID"
                    .CommandType = CommandType.Text
                    ' ODBC parameters are positional: this value binds to the single ?
                    ' placeholder, whatever name is given here.
                    .Parameters.Add("SESSION_ID", System.Data.Odbc.OdbcType.Numeric).Value = CLng(VSESSION("SID"))
                End With
                dadLESE = New System.Data.Odbc.OdbcDataAdapter(cmdLESE)
                dadLESE.Fill(dstDS, "LOCKED_OBJECT")
            Catch ex As Exception
                ' A failing lock query is reported and the loop moves on, so that session simply
                ' shows no child rows.
                Dim objSTrace As New StackTrace
                Dim objFehler As New Fehlermeldung(objSTrace, ex, False)
            Finally
                If dadLESE IsNot Nothing Then
                    dadLESE.Dispose()
                End If
                If cmdLESE IsNot Nothing Then
                    cmdLESE.Dispose()
                End If
            End Try

        Next

        Try
            ' If there were no sessions or every lock query failed, LOCKED_OBJECT does not exist
            ' and the grid gets only one band. Relations.Add needs SID and SESSION_ID to have the
            ' same data type; any exception from it skips the binding below, and the grid stays
            ' empty.
            If dstDS.Tables.Contains("LOCKED_OBJECT") = True Then
                dstDS.Relations.Add("LOCKED", dstDS.Tables("VSESSION").Columns("SID"), dstDS.Tables("LOCKED_OBJECT").Columns("SESSION_ID"))
            End If
            ' Binding the parent table lets the grid pick up the LOCKED relation as band 1, then
            ' raises InitializeLayout and InitializeRow for the rows.
            ugAnzeige.DataSource = dstDS.Tables("VSESSION")
        Catch ex As Exception
            Dim objFehlerSTrace As New StackTrace
            Dim objFehler As New Fehlermeldung(objFehlerSTrace, ex, False)
        End Try

    End Sub

    ''' <summary>
    ''' The region blocks are empty, so every call path runs the same code: tooltips, opening the
    ''' connection, then the first read.
    ''' </summary>
    Private Sub ADORACLEUSER_Load(sender As Object, e As EventArgs) Handles MyBase.Load
#Region "Profil auswählen"
#End Region

        If Me.Modal Then
#Region "Modaler Aufruf über ein anderes Programm"
#End Region
        Else
            If iBSVariable.GLDLLVar.MitMenueProgramm Then
#Region "Aufruf über AIS-RIS-Menü"
#End Region
            Else
#Region "Stand-alone"
#End Region
            End If
        End If
        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F5/F8")
        cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        ' Open must come before InitPGM, because the queries use cnnPGM without opening it; an
        ' exception from Open is not caught here.
        cnnPGM.Open()
        InitPGM()

        KeineEvents = False

    End Sub

    Private Sub ADORACLEUSER_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closes the connection opened once in Load.
        cnnPGM.Close()
    End Sub

    Private Sub tsmiHilfeInfo_Click(sender As Object, e As EventArgs) Handles tsmiHilfeInfo.Click

    End Sub

    Private Sub tsmiHilfeHilfe_Click(sender As Object, e As EventArgs) Handles tsmiHilfeHilfe.Click

        ' Simulates an F1 key press instead of opening help directly.
        SendKeys.Send("{F1}")

    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' A refresh reruns the full read on the already open connection, including every
        ' per-session lock query.
        LesenDaten()
    End Sub

    Private Sub ugAnzeige_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
        ' XMIT_LOCKS is not in the VSESSION table and gets its value only in InitializeRow. It is
        ' added before the loop below so the loop gives it a caption and the value list.
        e.Layout.Bands(0).Columns.Add("XMIT_LOCKS")

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True
        e.Layout.Override.AllowColSizing = AllowColSizing.Free
        e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
        e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = Drawing.Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Drawing.Color.Silver
        e.Layout.Override.AllowAddNew = AllowAddNew.Yes
        e.Layout.Override.AllowDelete = DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex
        e.Layout.Override.HeaderStyle = HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.Single
        e.Layout.Override.HeaderStyle = HeaderStyle.Standard
        e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand
        e.Layout.Override.RowAlternateAppearance.BackColor = Drawing.Color.Gainsboro


        ' Maps the Boolean in XMIT_LOCKS to display text: True shows "ja" and False a blank, so
        ' only sessions with locks stand out.
        Dim vlKenn As New ValueList()
        vlKenn.ValueListItems.Add(True, "ja")
        vlKenn.ValueListItems.Add(False, " ")

        ' Every band-0 column becomes read-only, and any column without a Case below is hidden, so
        ' a column added to the SELECT stays invisible until it gets a Case.
        For Each ugc As UltraGridColumn In e.Layout.Bands(0).Columns
            ugc.CellActivation = Activation.NoEdit
            Select Case ugc.Key.ToString.ToUpper
                Case "SID"
                    ugc.Header.Caption = "SessionID"
                    ugc.Width = 80
                    ugc.CellAppearance.TextHAlign = HAlign.Left
                    ugc.Header.Appearance.TextHAlign = HAlign.Left
                Case "USERNAME"
                    ugc.Header.Caption = "USERNAME"
                    ugc.Width = 100
                    ugc.CellAppearance.TextHAlign = HAlign.Left
                    ugc.Header.Appearance.TextHAlign = HAlign.Left
                Case "MACHINE"
                    ugc.Header.Caption = "MACHINE"
                    ugc.Width = 100
                    ugc.CellAppearance.TextHAlign = HAlign.Left
                    ugc.Header.Appearance.TextHAlign = HAlign.Left
                Case "OSUSER"
                    ugc.Header.Caption = "OSUSER"
                    ugc.Width = 100
                    ugc.CellAppearance.TextHAlign = HAlign.Left
                    ugc.Header.Appearance.TextHAlign = HAlign.Left
                Case "PROGRAM"
                    ugc.Header.Caption = "PROGRAM"
                    ugc.Width = 100
                    ugc.CellAppearance.TextHAlign = HAlign.Left
                    ugc.Header.Appearance.TextHAlign = HAlign.Left
                Case "LOGON_TIME"
                    ugc.Header.Caption = "Anmeldezeit"
                    ugc.Width = 120
                    ' Equal MinWidth and MaxWidth pin the timestamp column at 120, so
                    ' ResizeAllColumns cannot shrink or stretch it.
                    ugc.MinWidth = ugc.Width
                    ugc.MaxWidth = ugc.Width
                    ugc.Format = "dd.MM.yyyy HH:mm:ss"
                    ugc.CellAppearance.TextHAlign = HAlign.Center
                    ugc.Header.Appearance.TextHAlign = HAlign.Center
                Case "XMIT_LOCKS"
                    ugc.Header.Caption = "Locks?"
                    ugc.Width = 50
                    ugc.ValueList = vlKenn
                    ugc.CellAppearance.TextHAlign = HAlign.Center
                    ugc.Header.Appearance.TextHAlign = HAlign.Center
                Case Else
                    ugc.Hidden = True
            End Select
        Next
        ' VisiblePosition runs from 0 to 6 in this order, fixing the column sequence whatever the
        ' table order is. Each lookup by key throws if that column is missing.
        Dim SCount As Integer = 0
        e.Layout.Bands(0).Columns("SID").Header.VisiblePosition = SCount
        SCount += 1
        e.Layout.Bands(0).Columns("USERNAME").Header.VisiblePosition = SCount
        SCount += 1
        e.Layout.Bands(0).Columns("MACHINE").Header.VisiblePosition = SCount
        SCount += 1
        e.Layout.Bands(0).Columns("OSUSER").Header.VisiblePosition = SCount
        SCount += 1
        e.Layout.Bands(0).Columns("PROGRAM").Header.VisiblePosition = SCount
        SCount += 1
        e.Layout.Bands(0).Columns("LOGON_TIME").Header.VisiblePosition = SCount
        SCount += 1
        e.Layout.Bands(0).Columns("XMIT_LOCKS").Header.VisiblePosition = SCount
        SCount += 1


        ' Band 1 is the LOCKED relation from LesenDaten and exists only when that relation was
        ' added; without it there are no lock columns to lay out.
        If e.Layout.Bands.Count < 2 Then Exit Sub
        ' All lock columns go into one group, so band 1 shows a single "L O C K S" header above
        ' them.
        e.Layout.Bands(1).Groups.Add("LOCKS", "L O C K S")
        e.Layout.Bands(1).GroupHeadersVisible = True
        For Each ugc As UltraGridColumn In e.Layout.Bands(1).Columns


            ugc.Group = e.Layout.Bands(1).Groups("LOCKS")

            Select Case ugc.Key.ToString.ToUpper
                Case "OBJECT_NAME"
                    ugc.Header.Caption = "OBJECT_NAME"
                    ugc.Width = 120
                    ugc.CellAppearance.TextHAlign = HAlign.Left
                    ugc.Header.Appearance.TextHAlign = HAlign.Left
                Case "OBJECT_TYPE"
                    ugc.Header.Caption = "OBJECT_TYPE"
                    ugc.Width = 120
                    ugc.CellAppearance.TextHAlign = HAlign.Left
                    ugc.Header.Appearance.TextHAlign = HAlign.Left
                Case "LOCKED_MODE"
                    ugc.Header.Caption = "LOCKED_MODE"
                    ugc.Width = 120
                    ugc.CellAppearance.TextHAlign = HAlign.Left
                    ugc.Header.Appearance.TextHAlign = HAlign.Left
                Case Else
                    ugc.Hidden = True
            End Select
        Next
        ' The count restarts for band 1: OBJECT_NAME 0, OBJECT_TYPE 1, LOCKED_MODE 2; SESSION_ID
        ' is hidden by Case Else.
        SCount = 0
        e.Layout.Bands(1).Columns("OBJECT_NAME").Header.VisiblePosition = SCount
        SCount += 1
        e.Layout.Bands(1).Columns("OBJECT_TYPE").Header.VisiblePosition = SCount
        SCount += 1
        e.Layout.Bands(1).Columns("LOCKED_MODE").Header.VisiblePosition = SCount
        SCount += 1

    End Sub

    Private Sub ugAnzeige_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles ugAnzeige.InitializeRow

        Try
            ' Only session rows carry XMIT_LOCKS; lock rows in band 1 raise this event too and are
            ' skipped.
            If e.Row.Band.Index = 0 Then

                ' HasChild is True when the row has at least one related lock row. For example, a
                ' session with two locked objects shows "ja" and one with none a blank. Without
                ' the relation no row has children, so every session shows blank.
                If e.Row.HasChild Then
                    e.Row.Cells("XMIT_LOCKS").Value = True
                Else
                    e.Row.Cells("XMIT_LOCKS").Value = False
                End If

            End If
        Catch ex As Exception
            Dim objSTrace As New StackTrace
            Dim objFehler As New Fehlermeldung(objSTrace, ex, False)
        End Try


    End Sub
End Class
