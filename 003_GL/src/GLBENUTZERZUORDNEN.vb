' Maintains ADFAUSER assignments between companies (FIRMA) and users (BENUTZER) for one procedure
' (VERFAHREN) chosen from GLPARAM. uosWas picks which side is fixed: the combo ucboFirmaBenutzer
' then offers that side, and the grid lists every entry of the other side with a tick column XZU.
' Load opens cnnPGM and runs InitPGM, which loads the lookups, defines dtZuordnung and prepares
' daADFAUSER with builder-generated commands. uosWas_ValueChanged rebuilds the grid rows,
' btnAnzeigen_Click ticks the rows that have stored assignments, and btnOK_Click turns the ticks
' into inserts, updates and deletes before reloading. ClearDaten resets the shared tables whenever
' a selection changes. Each grid row keeps its matching dtADFAUSER row in DATAROW_ADFAUSER, and
' that link carries edits back to the database.
Option Explicit On
Option Strict On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLBENUTZERZUORDNEN : Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "subs"
    ''' <summary>
    ''' F1 opens help for this form's Name under the home procedure setting. F8 triggers OK.
    ''' Returning True marks the key as handled so the base dialog processing never sees it. Any
    ''' other key goes to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.F1 Then
            Call New telleRioGlobal().HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = (Keys.F7) OrElse (keyData = Keys.Escape) Then
            ' F7 and Escape act like the Ende button. It sets DialogResult and, when the form is
            ' shown modelessly, also closes it.
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = (Keys.F8) Then
            ' Focus moves to btnOK before the click, so the control that had focus runs its Leave
            ' and validation handling first.
            btnOK.Focus()
            btnOK.PerformClick()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Converts one specific Return message, identified by its exact LParam value, into a Tab, so
    ''' focus moves to the next control. Every other Return, and every other key, goes to the base
    ''' handler unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
                                               ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Rückgabewert Funktion
        '   True  Key bereits verarbeitet
        '   False Key wird weiterverarbeitet

        If keyData = System.Windows.Forms.Keys.Return Then
            If CInt(msg.LParam) = 18612225 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Fills dtADFAUSER with the stored assignments for the selected company or user and procedure,
    ''' then ticks the matching dtZuordnung rows and copies their level and menu into them. The
    ''' WHERE column name is taken from uosWas.Value, so the same query serves both modes.
    ''' </summary>
    Private Sub AnzeigenADFAUSER()

        Dim cmd As Odbc.OdbcCommand = Nothing
        Dim drZuordnung As DataRow = Nothing

        Try
            ' ClearDaten runs first, so rows from an earlier query and earlier placeholder rows
            ' are gone even when the method exits at the next two checks. It also disables the
            ' grid and OK, and btnAnzeigen_Click enables them again afterwards.
            Call ClearDaten()

            If ucboFirmaBenutzer.Value Is Nothing Then Exit Try
            If ucboVERFAHREN.Value Is Nothing Then Exit Try

            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGM

            ' ODBC placeholders are positional. The selector parameter must be added before the
            ' VERFAHREN parameter.
            cmd.CommandText = "SELECT * FROM ADFAUSER " & _
                              "WHERE " & iBSStr(uosWas.Value) & " = ? " & _
                              "  AND VERFAHREN = ?"

            cmd.CommandType = CommandType.Text

            ' The parameter type follows the mode: a company number is sent as Int and a user id
            ' as Char.
            Select Case iBSStr(uosWas.Value)
                Case Is = "FIRMA"
                    cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSInt(ucboFirmaBenutzer.Value)
                Case Is = "BENUTZER"
                    cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = iBSStr(ucboFirmaBenutzer.Value)
            End Select

            cmd.Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = iBSStr(ucboVERFAHREN.Value)

            ' The previous SelectCommand is disposed before it is replaced, so repeated displays
            ' do not leave command objects behind.
            If daADFAUSER.SelectCommand IsNot Nothing Then daADFAUSER.SelectCommand.Dispose()
            daADFAUSER.SelectCommand = cmd
            ' The filled rows arrive Unchanged. As a result daADFAUSER.Update later writes only
            ' the changes that btnOK_Click makes.
            daADFAUSER.Fill(dtADFAUSER)


            ' Each stored assignment is matched to a grid row through the DefaultView filter. If
            ' no row matches, a placeholder row flagged XFEHLT is added, so the assignment still
            ' shows and can be removed. Example: in company mode an ADFAUSER row for BENUTZER "X9"
            ' with no dtADUSER entry becomes a new row with NAME "*** Benutzer fehlt".
            For Each drADFAUSER As DataRow In dtADFAUSER.Rows

                Dim strWas As String = iBSStr(uosWas.Value)

                Select Case strWas
                    Case Is = "FIRMA"

                        ' The user id is quoted as a string literal in the filter expression. The
                        ' company filter in the other branch compares a number.
                        dtZuordnung.DefaultView.RowFilter = "BENUTZER='" & iBSStr(drADFAUSER.Item("BENUTZER")) & "'"

                        If dtZuordnung.DefaultView.Count = 0 Then
                            drZuordnung = dtZuordnung.NewRow
                            drZuordnung.Item("XFEHLT") = True
                            drZuordnung.Item("BENUTZER") = iBSStr(drADFAUSER.Item("BENUTZER"))
                            drZuordnung.Item("NAME") = "*** Benutzer fehlt"
                            dtZuordnung.Rows.Add(drZuordnung)
                        Else
                            ' If several rows match, the first one in the view is used.
                            drZuordnung = dtZuordnung.DefaultView.Item(0).Row
                        End If

                    Case Is = "BENUTZER"

                        dtZuordnung.DefaultView.RowFilter = "FIRMA=" & iBSInt(drADFAUSER.Item("FIRMA"))
                        If dtZuordnung.DefaultView.Count = 0 Then
                            drZuordnung = dtZuordnung.NewRow
                            drZuordnung.Item("XFEHLT") = True
                            drZuordnung.Item("FIRMA") = iBSInt(drADFAUSER.Item("FIRMA"))
                            drZuordnung.Item("BEZ1") = "*** Firma fehlt"
                            dtZuordnung.Rows.Add(drZuordnung)
                        Else
                            drZuordnung = dtZuordnung.DefaultView.Item(0).Row
                        End If


                End Select

                ' Stores the DataRow object itself, not a key. This lets btnOK_Click update or
                ' delete exactly this dtADFAUSER row.
                drZuordnung.Item("XZU") = True
                drZuordnung.Item("USERLEVEL") = iBSStr(drADFAUSER.Item("USERLEVEL"))
                drZuordnung.Item("MENNAME_DOTNET") = iBSStr(drADFAUSER.Item("MENNAME_DOTNET"))
                drZuordnung.Item("DATAROW_ADFAUSER") = drADFAUSER

            Next

            ' Accepts the ticks and copied values as the new baseline of dtZuordnung.
            dtZuordnung.AcceptChanges()

        Catch ex As Exception

            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            ' The filter is cleared in Finally, so the grid shows all rows again even if the loop
            ' failed partway.
            dtZuordnung.DefaultView.RowFilter = ""
        End Try

    End Sub

    ''' <summary>
    ''' Returns the form to its state before a query. It empties dtADFAUSER, drops placeholder rows,
    ''' and unticks and blanks every other row. Grid and OK stay disabled until the next display.
    ''' </summary>
    Private Sub ClearDaten()

        Try
            ugZuordnung.Enabled = False
            btnOK.Enabled = False

            ' Clearing rows also discards any pending changes in dtADFAUSER. Edits that were not
            ' saved are lost when a selection changes.
            dtADFAUSER.Rows.Clear()

            ' The loop runs backwards because RemoveAt shifts later rows down. Example: with rows
            ' 0 to 2 and row 1 flagged, removing index 1 leaves row 0 still to be checked at the
            ' next step.
            For intcount As Integer = dtZuordnung.Rows.Count - 1 To 0 Step -1

                If iBSBool(dtZuordnung.Rows(intcount).Item("XFEHLT")) Then
                    dtZuordnung.Rows.RemoveAt(intcount)
                Else
                    dtZuordnung.Rows(intcount).Item("XZU") = False
                    dtZuordnung.Rows(intcount).Item("USERLEVEL") = DBNull.Value
                    dtZuordnung.Rows(intcount).Item("MENNAME_DOTNET") = DBNull.Value
                    ' Dropping the reference prevents btnOK_Click from acting on a dtADFAUSER row
                    ' that was just cleared.
                    dtZuordnung.Rows(intcount).Item("DATAROW_ADFAUSER") = DBNull.Value
                End If
            Next

            dtZuordnung.AcceptChanges()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Loads the company and user lookups, the procedure list and the menu names. It then defines
    ''' the dtZuordnung columns and prepares daADFAUSER for saving. It returns False after reporting
    ''' any exception, and the Load handler then closes the form.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Dim cmd As Odbc.OdbcCommand = Nothing
        Dim da As Odbc.OdbcDataAdapter = Nothing

        Try
            dtGLFIRMA = DBZugriff.GetGLFIRMA
            dtADUSER = DBZugriff.GetADUSER

            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGM

            ' Procedures come from GLPARAM rows with FIRMA 0 and IDENT 'VERFAHREN', except three
            ' excluded SO_NR codes. SO_NR becomes the combo value that the ADFAUSER queries use as
            ' VERFAHREN.
            cmd.CommandText = "SELECT * " & _
                              "FROM GLPARAM " & _
                              "WHERE FIRMA = 0  " & _
                              " AND IDENT = 'VERFAHREN'  " & _
                              " AND SO_NR NOT IN ('AD', 'AV', 'LO') " & _
                              "ORDER BY SO_NR ASC"

            da = New Odbc.OdbcDataAdapter(cmd)
            da.Fill(dtVerfahren)

            ucboVERFAHREN.DataSource = dtVerfahren
            ucboVERFAHREN.DisplayMember = "DATEN"
            ucboVERFAHREN.ValueMember = "SO_NR"

            da.Dispose()
            cmd.Dispose()

            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGM

            ' Loads distinct procedure/menu-name pairs once. ucboVERFAHREN_ValueChanged then
            ' narrows them to the chosen procedure.
            cmd.CommandText = "SELECT DISTINCT VERFAHREN, NAME " & _
                              "FROM ADMEN " & _
                              "ORDER BY VERFAHREN, NAME"
            cmd.CommandType = CommandType.Text

            da = New Odbc.OdbcDataAdapter(cmd)
            da.Fill(dtMenName)

            ucboMenName.DataSource = dtMenName
            ucboMenName.DisplayMember = "NAME"
            ucboMenName.ValueMember = "NAME"

            ' Sets a starting filter on a tab character. ucboVERFAHREN_ValueChanged replaces it
            ' with the selected procedure.
            dtMenName.DefaultView.RowFilter = "VERFAHREN='" & ChrW(9) & "'"

            da.Dispose()
            cmd.Dispose()

            ' XFEHLT marks placeholder rows and XZU is the tick. FIRMA/BEZ1 serve user mode and
            ' BENUTZER/NAME serve company mode. DATAROW_ADFAUSER holds the linked dtADFAUSER row.
            ' The two Boolean defaults make rows added in uosWas_ValueChanged start unticked and
            ' not flagged. ugZuordnung_InitializeLayout looks these columns up by name.
            dtZuordnung.Columns.Add("XFEHLT", GetType(Boolean))
            dtZuordnung.Columns.Item("XFEHLT").DefaultValue = False
            dtZuordnung.Columns.Add("FIRMA", GetType(Integer))
            dtZuordnung.Columns.Add("BEZ1", GetType(String))
            dtZuordnung.Columns.Add("BENUTZER", GetType(String))
            dtZuordnung.Columns.Add("NAME", GetType(String))
            dtZuordnung.Columns.Add("XZU", GetType(Boolean))
            dtZuordnung.Columns.Item("XZU").DefaultValue = False
            dtZuordnung.Columns.Add("USERLEVEL", GetType(String))
            dtZuordnung.Columns.Add("MENNAME_DOTNET", GetType(String))
            dtZuordnung.Columns.Add("DATAROW_ADFAUSER", GetType(DataRow))

            da.Dispose()
            cmd.Dispose()

            cmd = New Odbc.OdbcCommand
            cmd.Connection = cnnPGM

            ' This command gives the adapter its table and column set. The Fill below gives
            ' dtADFAUSER the ADFAUSER columns, so NewRow in btnOK_Click has them.
            cmd.CommandText = "SELECT * FROM ADFAUSER WHERE BENUTZER IS NULL"
            cmd.CommandType = CommandType.Text

            daADFAUSER.SelectCommand = cmd

            ' The builder derives insert, update and delete statements from the SelectCommand.
            ' Passing True names the parameters after the columns. Update and delete need key
            ' information from ADFAUSER; without it the builder throws and InitPGM returns False.
            Dim cb As New Odbc.OdbcCommandBuilder(daADFAUSER)
            daADFAUSER.InsertCommand = cb.GetInsertCommand(True)
            daADFAUSER.UpdateCommand = cb.GetUpdateCommand(True)
            daADFAUSER.DeleteCommand = cb.GetDeleteCommand(True)

            daADFAUSER.Fill(dtADFAUSER)

            Return True

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        Finally
            If da IsNot Nothing Then da.Dispose()
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Function

#Region "Events"
    ''' <summary>
    ''' The dialog is positioned only when shown modelessly and started from the menu program. The
    ''' connection string comes from the shared settings. A failed InitPGM closes the form.
    ''' </summary>
    Private Sub EINSTGEEIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' ------------------------------------------------------------------
            ' Position des Dialogs - Wenn Dialog modal dann nicht setzen !!!
            ' ------------------------------------------------------------------

            If Me.Modal Then
                ' nicht setzen
            Else
                If iBSVariable.GLDLLVar.MitMenueProgramm = True Then
                    Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
                End If
            End If

            ' ------------------------------------------------------------------
            ' Tooltips mit Funktionstasten
            ' ------------------------------------------------------------------

            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnOK, "F8")

            ' Setzen des Connection Strings

            cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            ' The connection stays open for the lifetime of the form and is closed in the
            ' FormClosing handler.
            cnnPGM.Open()

            If Not InitPGM() Then
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' Runs in Finally, so KeineEvents becomes False whether or not initialisation
            ' succeeded.
            KeineEvents = False
        End Try
    End Sub

    Private Sub EINSTGEEIN_FormClosing(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                       Handles Me.FormClosing

        cnnPGM.Close()

    End Sub

    Private Sub btnEnde_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btnEnde.Click

        ' On a modal form, setting DialogResult already ends ShowDialog, which is why Close is
        ' called only for modeless use.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        If Not Me.Modal Then Me.Close()

    End Sub

    ''' <summary>
    ''' Walks every grid row and decides by two facts: whether XZU is ticked and whether a
    ''' dtADFAUSER row is linked. Unticked and unlinked does nothing, unticked and linked deletes,
    ''' ticked and unlinked inserts, and ticked and linked updates. A single Update call then sends
    ''' all pending changes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim drADFAUSER As DataRow = Nothing

        Try
            For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In ugZuordnung.Rows
                If iBSStr(r.Cells("DATAROW_ADFAUSER").Value) <> "" Then
                    drADFAUSER = DirectCast(r.Cells("DATAROW_ADFAUSER").Value, DataRow)
                Else
                    drADFAUSER = Nothing
                End If

                If Not iBSBool(r.Cells("XZU").Value) AndAlso _
                    drADFAUSER Is Nothing Then
                    ' nichts zu tun
                ElseIf Not iBSBool(r.Cells("XZU").Value) AndAlso _
                    drADFAUSER IsNot Nothing Then
                    ' Datensatz löschen

                    drADFAUSER.Delete()

                ElseIf iBSBool(r.Cells("XZU").Value) AndAlso _
                    drADFAUSER Is Nothing Then

                    ' A new ADFAUSER row gets the procedure from the combo. Its company and user
                    ' come from the combo and the grid row, depending on mode.
                    drADFAUSER = dtADFAUSER.NewRow

                    ' Trailing blanks are trimmed before storing. Keys read from the database may
                    ' carry padding, for example from a fixed-width column.
                    drADFAUSER.Item("VERFAHREN") = iBSStr(ucboVERFAHREN.Value).TrimEnd

                    Select Case iBSStr(uosWas.Value)
                        Case Is = "FIRMA"
                            drADFAUSER.Item("BENUTZER") = iBSStr(r.Cells("BENUTZER").Value).TrimEnd
                            drADFAUSER.Item("FIRMA") = iBSStr(ucboFirmaBenutzer.Value)

                        Case Is = "BENUTZER"
                            drADFAUSER.Item("BENUTZER") = iBSStr(ucboFirmaBenutzer.Value).TrimEnd
                            drADFAUSER.Item("FIRMA") = iBSInt(r.Cells("FIRMA").Value)

                    End Select

                    ' Only non-empty values are written. A blank level or menu leaves the column
                    ' at its default on insert, or at its old value on update, so blanking a cell
                    ' does not clear a stored value.
                    If iBSStr(r.Cells("USERLEVEL").Value) <> "" Then
                        drADFAUSER.Item("USERLEVEL") = iBSStr(r.Cells("USERLEVEL").Value)
                    End If
                    If iBSStr(r.Cells("MENNAME_DOTNET").Value) <> "" Then
                        drADFAUSER.Item("MENNAME_DOTNET") = iBSStr(r.Cells("MENNAME_DOTNET").Value).TrimEnd
                    End If

                    dtADFAUSER.Rows.Add(drADFAUSER)

                ElseIf iBSBool(r.Cells("XZU").Value) AndAlso _
                    drADFAUSER IsNot Nothing Then
                    ' Datensatz updaten
                    If iBSStr(r.Cells("USERLEVEL").Value) <> "" Then
                        drADFAUSER.Item("USERLEVEL") = iBSStr(r.Cells("USERLEVEL").Value)
                    End If
                    If iBSStr(r.Cells("MENNAME_DOTNET").Value) <> "" Then
                        drADFAUSER.Item("MENNAME_DOTNET") = iBSStr(r.Cells("MENNAME_DOTNET").Value).TrimEnd
                    End If
                End If
            Next
            ' The builder-generated commands apply the deletes, inserts and updates. Placeholder
            ' rows matter only through their linked dtADFAUSER row.
            daADFAUSER.Update(dtADFAUSER)

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' Reloading in Finally rebuilds the grid from the database after both success and
            ' failure. On failure, ClearDaten in the reload discards the unsaved dtADFAUSER
            ' changes.
            btnAnzeigen.PerformClick()
        End Try

    End Sub

    ''' <summary>
    ''' During CellChange the XZU cell still holds its value from before the click, so it is negated
    ''' here to match the new tick. Ticking fills level and menu from uteUSERLEVEL and ucboMenName,
    ''' overwriting what the row had. Unticking clears only the menu. Row.Update commits the cell
    ''' values to dtZuordnung, where btnOK_Click reads them.
    ''' </summary>
    Private Sub ugZuordnung_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugZuordnung.CellChange
        Try
            Select Case e.Cell.Column.Key.ToUpper
                Case Is = "XZU"
                    e.Cell.Value = Not CBool(e.Cell.Value)

                    If CBool(e.Cell.Value) Then
                        e.Cell.Row.Cells("USERLEVEL").Value = uteUSERLEVEL.Text
                        If ucboMenName.Value IsNot Nothing Then
                            e.Cell.Row.Cells("MENNAME_DOTNET").Value = iBSStr(ucboMenName.Value)
                        Else
                            e.Cell.Row.Cells("MENNAME_DOTNET").Value = Nothing
                        End If
                    Else
                        e.Cell.Row.Cells("MENNAME_DOTNET").Value = DBNull.Value
                    End If
                    e.Cell.Row.Update()

            End Select

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever the grid gets a data source, so it must read the current uosWas mode. Every
    ''' column starts disabled, and only XZU, USERLEVEL and MENNAME_DOTNET are reopened for editing.
    ''' </summary>
    Private Sub ugZuordnung_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugZuordnung.InitializeLayout
        Try
            Dim ugZuordnung As CYLARIA.ENTW.iBS.iBSuGrid = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)

            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
            e.Layout.ScrollStyle = ScrollStyle.Immediate
            e.Layout.UseFixedHeaders = True
            e.Layout.AutoFitStyle = AutoFitStyle.None

            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.True
            e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortSingle
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

            e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver

            ' Zeilen steuerung
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            e.Layout.Override.AllowDelete = DefaultableBoolean.False
            e.Layout.Override.AllowUpdate = DefaultableBoolean.True

            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle

            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True

            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

            e.Layout.Override.SelectTypeCell = SelectType.Single
            e.Layout.Override.SelectTypeCol = SelectType.None
            e.Layout.Override.SelectTypeRow = SelectType.Single

            e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

            iBSuGrid_InitializeFilterRow(ugZuordnung)

            ' Code to specify sort columns 
            Select Case iBSStr(uosWas.Value)
                Case Is = "FIRMA"

                    ' Sorts by the visible key column of the mode: users in company mode and
                    ' companies in user mode.
                    e.Layout.Bands(0).SortedColumns.Add("BENUTZER", False)

                Case Is = "BENUTZER"

                    e.Layout.Bands(0).SortedColumns.Add("FIRMA", False)

            End Select

            e.Layout.Bands(0).Override.RowSpacingBefore = 2

            For Each c As UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns


                ' Editable columns override these defaults in their own cases below.
                c.CellActivation = Activation.Disabled
                c.TabStop = False

                Select Case c.Key.ToLower
                    Case Is = "benutzer"
                        ' Hidden in user mode, because the fixed user sits in the combo and the
                        ' rows list companies.
                        If iBSStr(uosWas.Value) = "BENUTZER" Then c.Hidden = True
                        c.Header.Caption = "Benutzer"
                        c.Width = 100

                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                    Case Is = "name"
                        If iBSStr(uosWas.Value) = "BENUTZER" Then c.Hidden = True
                        c.Header.Caption = "Name"
                        c.Width = 200

                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                    Case Is = "firma"
                        ' Hidden in company mode, because the fixed company sits in the combo and
                        ' the rows list users.
                        If iBSStr(uosWas.Value) = "FIRMA" Then c.Hidden = True
                        c.Header.Caption = "Firma"
                        c.Width = 60
                        ' The number is shown zero-padded to three digits, for example 7 as 007.
                        c.Format = "000"
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center

                    Case Is = "bez1"
                        If iBSStr(uosWas.Value) = "FIRMA" Then c.Hidden = True
                        c.Header.Caption = "Firmenbezeichnung"
                        c.Width = 200
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                    Case Is = "xzu"

                        c.Header.Caption = ""
                        c.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                        c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        c.CellClickAction = CellClickAction.EditAndSelectText

                        c.TabStop = True
                        c.Width = 25

                        c.AllowRowFiltering = DefaultableBoolean.False

                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center


                        c.Header.ToolTipText = "Firma wird zugeordnet"

                    Case Is = "userlevel"
                        c.Header.Caption = "L."
                        c.Width = 40
                        ' Level is one character, entered in upper case.
                        c.MaxLength = 1
                        c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        c.CellClickAction = CellClickAction.EditAndSelectText

                        c.TabStop = True
                        c.CharacterCasing = Windows.Forms.CharacterCasing.Upper

                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center

                        c.Header.ToolTipText = "Level"

                    Case Is = "menname_dotnet"
                        c.Header.Caption = "Menü (Dotnet)"
                        c.Width = 100
                        c.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
                        ' The choices come from VL_MenName, which is rebuilt per procedure. Every
                        ' row offers the same menus.
                        c.ValueList = VL_MenName
                        c.ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.Always

                        c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                        c.CellClickAction = CellClickAction.EditAndSelectText

                        c.TabStop = True

                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                        c.Header.ToolTipText = "Menüname für Dotnet-Programme"

                    ' Every other column is hidden and kept out of the column chooser, XFEHLT and
                    ' DATAROW_ADFAUSER among them.
                    Case Else
                        c.Hidden = True
                        c.ExcludeFromColumnChooser = UltraWinGrid.ExcludeFromColumnChooser.True

                End Select

            Next

            Dim intPos As Integer = 0

            ' Columns.Item looks columns up by name and fails if dtZuordnung lacks one, so these
            ' keys must match InitPGM.
            e.Layout.Bands(0).Columns.Item("BENUTZER").Header.VisiblePosition = intPos : intPos += 1
            e.Layout.Bands(0).Columns.Item("NAME").Header.VisiblePosition = intPos : intPos += 1
            e.Layout.Bands(0).Columns.Item("FIRMA").Header.VisiblePosition = intPos : intPos += 1
            e.Layout.Bands(0).Columns.Item("BEZ1").Header.VisiblePosition = intPos : intPos += 1
            e.Layout.Bands(0).Columns.Item("XZU").Header.VisiblePosition = intPos : intPos += 1
            e.Layout.Bands(0).Columns.Item("USERLEVEL").Header.VisiblePosition = intPos : intPos += 1
            e.Layout.Bands(0).Columns.Item("MENNAME_DOTNET").Header.VisiblePosition = intPos : intPos += 1

            ' telleRio-Übersetzung
            iBSTranslateGrid(ugZuordnung)

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub ucboVERFAHREN_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboVERFAHREN.InitializeLayout
        Try
            ' The procedure list is sorted by its description, DATEN, rather than by SO_NR.
            e.Layout.Bands(0).SortedColumns.Add("DATEN", False)

            e.Layout.Bands(0).ColHeadersVisible = False

            For Each c As UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                c.Header.Appearance.TextVAlign = VAlign.Middle
                c.CellAppearance.TextVAlign = VAlign.Middle

                c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                Select Case c.Key.ToLower

                    Case Is = "daten"

                        c.Header.Caption = "Bezeichnung"
                        c.Width = 250

                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                    Case Is = "so_nr"

                        c.Header.Caption = "Verf."
                        c.Width = 60
                        c.Format = "000"
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                    Case Else
                        c.Hidden = True

                End Select
            Next

            Dim intPos As Integer = 0

            e.Layout.Bands(0).Columns.Item("DATEN").Header.VisiblePosition = intPos : intPos += 1
            e.Layout.Bands(0).Columns.Item("SO_NR").Header.VisiblePosition = intPos : intPos += 1

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' A new procedure invalidates the loaded assignments, so ClearDaten runs first. The menu list
    ''' is then narrowed to this procedure and VL_MenName is rebuilt, with each name serving as both
    ''' value and display text.
    ''' </summary>
    Private Sub ucboVERFAHREN_ValueChanged(sender As Object, e As EventArgs) Handles ucboVERFAHREN.ValueChanged
        Try
            Call ClearDaten()

            dtMenName.DefaultView.RowFilter = "VERFAHREN='" & iBSStr(ucboVERFAHREN.Value) & "'"

            VL_MenName.ValueListItems.Clear()

            For i As Integer = 0 To dtMenName.DefaultView.Count - 1
                VL_MenName.ValueListItems.Add(iBSStr(dtMenName.DefaultView.Item(i).Item("NAME")), iBSStr(dtMenName.DefaultView.Item(i).Item("NAME")))
            Next
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the combo receives its data source in uosWas_ValueChanged. The mode is already set
    ''' then, and the layout shows companies (BEZ1, FIRMA) or users (NAME, BENUTZER) to match.
    ''' </summary>
    Private Sub ucboFirmaBenutzer_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboFirmaBenutzer.InitializeLayout
        Try

            Select Case iBSStr(uosWas.Value)
                Case Is = "FIRMA"

                    e.Layout.Bands(0).SortedColumns.Add("FIRMA", False)

                    e.Layout.Bands(0).ColHeadersVisible = False

                    For Each c As UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                        c.Header.Appearance.TextVAlign = VAlign.Middle
                        c.CellAppearance.TextVAlign = VAlign.Middle

                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        Select Case c.Key.ToLower

                            Case Is = "bez1"

                                c.Header.Caption = "Bezeichnung"
                                c.Width = 250

                                c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            Case Is = "firma"

                                c.Header.Caption = "Firma"
                                c.Width = 60
                                c.Format = "000"
                                c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

                            Case Else
                                c.Hidden = True

                        End Select
                    Next

                    Dim intPos As Integer = 0

                    e.Layout.Bands(0).Columns.Item("BEZ1").Header.VisiblePosition = intPos : intPos += 1
                    e.Layout.Bands(0).Columns.Item("FIRMA").Header.VisiblePosition = intPos : intPos += 1

                Case Is = "BENUTZER"
                    e.Layout.Bands(0).SortedColumns.Add("BENUTZER", False)

                    e.Layout.Bands(0).ColHeadersVisible = False

                    For Each c As UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                        c.Header.Appearance.TextVAlign = VAlign.Middle
                        c.CellAppearance.TextVAlign = VAlign.Middle

                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        Select Case c.Key.ToLower

                            Case Is = "name"

                                c.Header.Caption = "Name"
                                c.Width = 250

                                c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            Case Is = "benutzer"

                                c.Header.Caption = "Benutzer"
                                c.Width = 80

                                c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Case Else
                                c.Hidden = True

                        End Select
                    Next

                    Dim intPos As Integer = 0

                    e.Layout.Bands(0).Columns.Item("NAME").Header.VisiblePosition = intPos : intPos += 1
                    e.Layout.Bands(0).Columns.Item("BENUTZER").Header.VisiblePosition = intPos : intPos += 1


            End Select

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Loads only when both a company or user and a procedure are chosen. The grid and OK are
    ''' enabled even if AnzeigenADFAUSER reported an error itself, because it catches its own
    ''' exceptions.
    ''' </summary>
    Private Sub btnAnzeigen_Click(sender As Object, e As EventArgs) Handles btnAnzeigen.Click
        Try
            If ucboFirmaBenutzer.Value Is Nothing Then Exit Try
            If ucboVERFAHREN.Value Is Nothing Then Exit Try

            Call AnzeigenADFAUSER()
            ugZuordnung.Enabled = True
            btnOK.Enabled = True

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub ucboFirmaBenutzer_ValueChanged(sender As Object, e As EventArgs) Handles ucboFirmaBenutzer.ValueChanged
        Try
            ' Any new selection discards the loaded data and disables the grid and OK until
            ' Anzeigen is clicked again.
            Call ClearDaten()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub ucboMenName_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboMenName.InitializeLayout
        Try
            ' The menu combo shows only NAME, sorted ascending, with no header row.
            e.Layout.Bands(0).SortedColumns.Add("NAME", False)

            e.Layout.Bands(0).ColHeadersVisible = False

            For Each c As UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
                c.Header.Appearance.TextVAlign = VAlign.Middle
                c.CellAppearance.TextVAlign = VAlign.Middle

                c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                Select Case c.Key.ToLower

                    Case Is = "name"

                        c.Header.Caption = "Menüname"
                        c.Width = 200

                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                    Case Else
                        c.Hidden = True

                End Select
            Next

            Dim intPos As Integer = 0

            e.Layout.Bands(0).Columns.Item("NAME").Header.VisiblePosition = intPos : intPos += 1

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Switches between company mode and user mode. The grid is detached first and reattached at
    ''' the end, so its layout is rebuilt for the new mode. dtZuordnung is refilled with the
    ''' opposite list: every user when a company is fixed, and every company when a user is fixed.
    ''' </summary>
    Private Sub uosWas_ValueChanged(sender As Object, e As EventArgs) Handles uosWas.ValueChanged
        Dim drNeu As DataRow = Nothing
        Try
            uteFirmaBenutzer.Text = iBSStr(uosWas.Text)
            btnAnzeigen.Enabled = True
            ugZuordnung.DataSource = Nothing

            ' All rows are removed here. ClearDaten then finds nothing left to reset in
            ' dtZuordnung but still empties dtADFAUSER and disables the controls.
            dtZuordnung.Rows.Clear()

            Call ClearDaten()

            Select Case iBSStr(uosWas.Value)
                Case Is = "FIRMA"
                    ucboFirmaBenutzer.DataSource = dtGLFIRMA
                    ucboFirmaBenutzer.DisplayMember = "BEZ1"
                    ucboFirmaBenutzer.ValueMember = "FIRMA"

                    For Each drADUSER As DataRow In dtADUSER.Rows
                        drNeu = dtZuordnung.NewRow
                        drNeu.Item("BENUTZER") = iBSStr(drADUSER.Item("BENUTZER"))
                        drNeu.Item("NAME") = iBSStr(drADUSER.Item("NAME"))
                        dtZuordnung.Rows.Add(drNeu)
                    Next

                Case Is = "BENUTZER"
                    ucboFirmaBenutzer.DataSource = dtADUSER
                    ucboFirmaBenutzer.DisplayMember = "NAME"
                    ucboFirmaBenutzer.ValueMember = "BENUTZER"

                    For Each drFIRMA As DataRow In dtGLFIRMA.Rows
                        drNeu = dtZuordnung.NewRow
                        drNeu.Item("FIRMA") = iBSStr(drFIRMA.Item("FIRMA"))
                        drNeu.Item("BEZ1") = iBSStr(drFIRMA.Item("BEZ1"))
                        dtZuordnung.Rows.Add(drNeu)
                    Next

            End Select

            ' Reattaching the grid raises its InitializeLayout for the mode just set.
            ugZuordnung.DataSource = dtZuordnung


        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

#End Region
#End Region

#Region "Variablen"
    ''' <summary>
    ''' The connection is shared by every query and by daADFAUSER. It opens in Load and closes in
    ''' FormClosing.
    ''' </summary>
    Private cnnPGM As New Odbc.OdbcConnection
    ''' <summary>
    ''' daADFAUSER and dtADFAUSER form the save path. btnAnzeigen_Click refills the table and
    ''' btnOK_Click writes it back.
    ''' </summary>
    Private daADFAUSER As New Odbc.OdbcDataAdapter
    Private dtADFAUSER As New DataTable

    Private dtGLFIRMA As New DataTable
    Private dtADUSER As New DataTable
    ''' <summary>
    ''' The grid's data source: one row per company or user of the other side, plus placeholder rows
    ''' for stored assignments without a lookup entry.
    ''' </summary>
    Private dtZuordnung As New DataTable
    Private dtMenName As New DataTable
    Private dtVerfahren As New DataTable

    ''' <summary>
    ''' The dropdown list of the grid's menu column, refilled in ucboVERFAHREN_ValueChanged.
    ''' </summary>
    Private VL_MenName As New ValueList

    ''' <summary>
    ''' Starts True and is set False at the end of the Load handler.
    ''' </summary>
    Private KeineEvents As Boolean = True

#End Region

End Class
