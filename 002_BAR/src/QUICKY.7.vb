' Configures the favourites grid PVANZ so that only the PRO column shows, as one centred,
' multi-line, headerless column with a single selectable row, and then translates the grid.
' L_LESE_PF looks up a project in KABPRO by company and number and builds a multi-line label from
' KUBEZ1, adding KUBEZ2, KUBEZ3 and KUERZEL when the PROFAV_ flags allow. L_ANZ_PR does nothing on
' a modal form; otherwise it reads the current project to show an info line and set KuBez1, then
' writes company and project into the user's KAUSER row. L_HOLE_FM reads the MENUE entry in KAVOR
' first for "firma" and then for the current user, and the user entry can only switch off
' function-menu flags the first entry switched on. The shared adapters and tables (daKABPRO,
' dtKABPRO, daKAVOR, dtKAVOR, BAR_Global.daKAUSER) are re-pointed at a new select command on every
' call, and errors go to GL.Fehlermeldung instead of being rethrown.
Imports CYLARIA.ENTW.iBS
Imports GL
Partial Public Class QUICKY
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Funktionsmenü

    'Projektfavoriten ANZEIGEN

    Private Sub PVANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles PVANZ.InitializeLayout
        ' Any exception while building the layout is reported through GL.Fehlermeldung, and the
        ' grid translation after the Try still runs.
        Try

            With e.Layout.Bands(0)
                'Neu: Done 17.02.2022
                .LevelCount = 1
                .GroupHeadersVisible = False
                ' The group must exist before PRO and the column loop assign columns to
                ' Groups("T1"). Looking up a missing key would throw and skip the rest of the
                ' layout.
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                ' ResizeAllColumns stretches the visible columns to the grid width, so the width
                ' set for PRO below is adjusted to fill the grid.
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

                ' Empty rows fill the space below the favourites, so the grid area looks uniform
                ' even with few entries.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                ' Together with MaxSelectedRows = 1 below, a click on any cell selects exactly one
                ' whole favourite row.
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
                .Columns("PRO").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.LongText
                .Columns("PRO").Group = .Groups("T1")
                .Columns("PRO").Level = 0

                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
                e.Layout.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.RowSelectorAppearance.Image = My.Resources.play_16
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.None
                e.Layout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Rounded4


                ' PVANZ_ZH sets the row height, and together with CellMultiLine and the LongText
                ' style it decides how many lines of a multi-line favourite label fit in a row.
                PVANZ.DisplayLayout.Override.DefaultRowHeight = PVANZ_ZH
                ' Column headers are hidden, while the row selector header with its column chooser
                ' button set above stays visible.
                PVANZ.DisplayLayout.Bands(0).ColHeadersVisible = False

                PVANZ.AllowDrop = True
                ' The same BAR_Global thickness is used for the active cell border and the
                ' selection overlay, so both frames match.
                e.Layout.Override.ActiveCellBorderThickness = BAR_Global.ActiveCellBorderThickness
                e.Layout.Override.CellMultiLine = Infragistics.Win.DefaultableBoolean.True

                PVANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
                PVANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                PVANZ.DisplayLayout.Bands(0).Columns("PRO").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.LongText
                PVANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.Black
                PVANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.Honeydew
                Dim C_POS As Integer
                ' Walks every column of band 0, so any extra column from the data source ends up
                ' hidden and excluded from the column chooser by Case Else.
                Dim colEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator = .Columns.GetEnumerator
                'Die Columns werden durchlaufen       
                Do While colEnum.MoveNext()
                    With colEnum.Current
                        'alles grundsätzlich readonly
                        .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                        .Group = .Layout.Bands(0).Groups("T1")
                        ' Keys are compared in lower case, so "PRO", "Pro" and "pro" all reach the
                        ' same branch.
                        Select Case .Key.ToLower
                            Case "pro"
                                .Header.Caption = "P r o j e k t f a v o r i t e n"
                                .Header.ToolTipText = "Projektfavoriten"
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                                .Header.Appearance.ForeColor = Color.Black
                                .Header.Appearance.BackColor = Color.Gainsboro
                                .Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                                .Width = 60

                                .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                                .CellAppearance.ForeColor = BAR_Global.SAANZ_FARBE_V
                                .CellAppearance.BackColor = BAR_Global.SAANZ_FARBE_H
                                .CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False

                                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                                .Level = 0
                                .TabStop = True


                            Case Else
                                .Hidden = True
                                .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                        End Select
                    End With
                Loop

                ' C_POS counts visible positions from 0. PRO is put first, and the increment
                ' leaves the next position ready for another column.
                C_POS = 0
                e.Layout.Bands(0).Columns("PRO").Header.VisiblePosition = C_POS
                C_POS += 1

            End With

        Catch ex As Exception
            ' The stack trace with file information goes with the exception to GL.Fehlermeldung,
            ' which reports the error. The handler then continues as if nothing happened.
            Dim st As New StackTrace(True)
            Dim objError As New GL.Fehlermeldung(st, ex)
        End Try


        'Grids übersetzen 
        iBSTranslateGrid(Me.PVANZ)


    End Sub

    ''' <summary>
    ''' Only _kbez is written, and _fnr and _pnr serve as inputs. _kbez is emptied first, so a
    ''' database error returns "", while a missing project returns "***Projekt fehlt". Example:
    ''' KUBEZ1 "Halle", KUBEZ2 "Nord", PROFAV_KUBEZ2 True, PROFAV_KUERZEL False gives "Halle" &amp;
    ''' vbCrLf &amp; "Nord".
    ''' </summary>
    Private Sub L_LESE_PF(ByRef _fnr As Integer, ByRef _pnr As String, ByRef _kbez As String)
        'Zeichenketten
        'Leerstellen
        _kbez = ""

        Dim cmdKABPRO As New Odbc.OdbcCommand

        cmdKABPRO.Parameters.Clear()

        Try
            With cmdKABPRO
                .Connection = cnnPGMKAIBS
                ' ODBC binds "?" placeholders by position, not by name, so the parameters must be
                ' added in the order FIRMA, then NUMMER.
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = _fnr
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _pnr
                .CommandType = CommandType.Text
            End With

            ' The shared adapter daKABPRO gets this command as its new select command, replacing
            ' whatever the previous caller set.
            daKABPRO.SelectCommand = cmdKABPRO

            ' A new DataTable replaces the shared dtKABPRO on each call, so later users such as
            ' L_ANZ_PR work on the instance filled last.
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            ' Leaving here guarantees that the Rows(0) accesses below only run when at least one
            ' row came back.
            If dtKABPRO.Rows.Count = 0 Then
                _kbez = "***Projekt fehlt"
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim objError As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            ' The Finally block also runs on both Exit Sub paths above, so the command is disposed
            ' however the query ends.
            If Not cmdKABPRO Is Nothing Then
                cmdKABPRO.Dispose()
            End If

        End Try


        ' If several rows match company and number, only the first is used.
        _kbez = (GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1"))).Trim

        ' Each extra line is appended with vbCrLf only when its flag is set and the trimmed field
        ' is not empty, so blank fields never add empty lines. VB's And evaluates both sides, so
        ' the field is read even when the flag is off.
        If PROFAV_KUBEZ2 And GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim <> "" Then
            _kbez = _kbez & vbCrLf & (GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2"))).Trim
        End If

        If PROFAV_KUBEZ3 And GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim <> "" Then
            _kbez = _kbez & vbCrLf & (GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3"))).Trim
        End If

        If PROFAV_KUERZEL And GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUERZEL")).Trim <> "" Then
            _kbez = _kbez & vbCrLf & (GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUERZEL"))).Trim
        End If

    End Sub

    ''' <summary>
    ''' Skipped completely on a modal form. Otherwise PROJEKT_AKT is synchronised with PROJEKT_NR
    ''' before any database access.
    ''' </summary>
    Private Sub L_ANZ_PR()

        If Me.Modal = True Then
            Exit Sub
        End If

        '###################################
        'Aktuelles Projekt anzeigen 
        '###################################
        BAR_Global.PROJEKT_AKT = BAR_Global.PROJEKT_NR

        Dim cmdKABPRO_AKT As New Odbc.OdbcCommand

        Try
            With cmdKABPRO_AKT
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' Same lookup as in L_LESE_PF, but with the global company and project number.
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .CommandType = CommandType.Text
            End With

            daKABPRO.SelectCommand = cmdKABPRO_AKT
            ' The existing dtKABPRO instance is emptied and refilled rather than replaced.
            dtKABPRO.Clear()
            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count > 0 Then
                ' Joins number, KUBEZ1, company, user and a fixed bracketed suffix with " · ".
                ' Example: number "4711", KUBEZ1 "Halle", company 1 gives "4711 · Halle · 1 · "
                ' followed by the user and the suffix.
                L_ANI(GLModule.iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim & " · " & GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & " · " & BAR_Global.PR_FIRMA & " · " & AppVar.BENUTZER & " · " & "[06.01.2020]")
                ' KuBez1 only changes when the project is found. Otherwise it keeps its previous
                ' value.
                KuBez1 = (GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1"))).Trim
            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim objError As New GL.Fehlermeldung(st, ex)
        Finally
            If Not cmdKABPRO_AKT Is Nothing Then
                cmdKABPRO_AKT.Dispose()
            End If
        End Try
        '##################################
        '###################################
        '###################################


        '###################################
        'USER
        '###################################
        Dim cmdKAUSER_AKT As New Odbc.OdbcCommand
        Try
            With cmdKAUSER_AKT
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            BAR_Global.daKAUSER.SelectCommand = cmdKAUSER_AKT
            ' The command builder derives insert, update and delete commands from this select.
            ' True makes them use column names as parameter names, and they are needed for the
            ' Update call further down.
            Dim caKAUSER_BU As New Odbc.OdbcCommandBuilder(BAR_Global.daKAUSER)
            BAR_Global.dtKAUSER.Clear()
            BAR_Global.daKAUSER.Fill(BAR_Global.dtKAUSER)
            'x_kauser
            BAR_Global.daKAUSER.InsertCommand = caKAUSER_BU.GetInsertCommand(True)
            BAR_Global.daKAUSER.UpdateCommand = caKAUSER_BU.GetUpdateCommand(True)
            BAR_Global.daKAUSER.DeleteCommand = caKAUSER_BU.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim objError As New GL.Fehlermeldung(st, ex)
            ' If reading the user row fails, the method leaves before the write-back, so KAUSER is
            ' not changed.
            Exit Sub
        Finally
        End Try
        Try
            'Arbeitstabelle x_kauser  updaten
            BAR_Global.dtKAUSER.Rows(0).Item("FIRMA") = AppVar.FIRMA
            BAR_Global.dtKAUSER.Rows(0).Item("PROJEKT") = BAR_Global.PROJEKT_NR

            Try
                ' Any exception from writing back is caught and ignored here, so no message
                ' appears and the method ends normally.
                BAR_Global.daKAUSER.Update(BAR_Global.dtKAUSER)
            Catch ex As Exception

            End Try

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim objError As New GL.Fehlermeldung(st, ex)
            Exit Sub
        Finally
            ' The user command is disposed only after the write-back has run.
            If Not cmdKAUSER_AKT Is Nothing Then
                cmdKAUSER_AKT.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Two passes over KAVOR: first the entry stored under the user "firma", then the current
    ''' user's entry, which can only narrow the result.
    ''' </summary>
    Private Sub L_HOLE_FM()
        'Funktionsmenü
        '########################################################
        Dim cmdKAVOR As New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                ' PROGRAMM and BENUTZER are bound by position, in the order of the placeholders.
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "MENUE"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "firma"
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmdKAVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cmdKAVORbu As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmdKAVORbu.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdKAVORbu.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdKAVORbu.GetDeleteCommand(True)

            'Funktionsmenü
            Dim _FMbez As String = dtKAVOR.Rows(0).Item("DRVOR")
            If GLModule.iBSStr(UFModule.GetItemID(_FMbez, "KAL")).Trim = "T" Then
                FM_KAL = True
            Else
                FM_KAL = False
            End If
            If GLModule.iBSStr(UFModule.GetItemID(_FMbez, "AUS")).Trim = "T" Then
                FM_AUS = True
            Else
                FM_AUS = False
            End If
            If GLModule.iBSStr(UFModule.GetItemID(_FMbez, "MAS")).Trim = "T" Then
                FM_MAS = True
            Else
                FM_MAS = False
            End If
            If GLModule.iBSStr(UFModule.GetItemID(_FMbez, "ALF")).Trim = "T" Then
                FM_ALF = True
            Else
                FM_ALF = False
            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim objError As New GL.Fehlermeldung(st, ex)
            ' An error in the first pass leaves before the user pass, so the flags set so far are
            ' kept unchanged.
            Exit Sub
        Finally
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

        ' The second pass repeats the query with the current user in place of "firma".
        cmdKAVOR.Parameters.Clear()
        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "MENUE"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmdKAVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cmdKAVORbu As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmdKAVORbu.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdKAVORbu.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdKAVORbu.GetDeleteCommand(True)

            'Funktionsmenü
            If dtKAVOR.Rows.Count = 0 Then
                Exit Sub
            End If
            Dim _FMbez As String = dtKAVOR.Rows(0).Item("DRVOR")
            ' A flag that is already False stays False, and a True flag survives only if the user
            ' entry also says "T". Example: first pass KAL "T", AUS "T", user entry KAL "T", AUS
            ' empty gives FM_KAL True, FM_AUS False.
            If FM_KAL = True Then
                If GLModule.iBSStr(UFModule.GetItemID(_FMbez, "KAL")).Trim = "T" Then
                    FM_KAL = True
                Else
                    FM_KAL = False
                End If
            End If
            If FM_AUS = True Then
                If GLModule.iBSStr(UFModule.GetItemID(_FMbez, "AUS")).Trim = "T" Then
                    FM_AUS = True
                Else
                    FM_AUS = False
                End If
            End If
            If FM_MAS = True Then
                If GLModule.iBSStr(UFModule.GetItemID(_FMbez, "MAS")).Trim = "T" Then
                    FM_MAS = True
                Else
                    FM_MAS = False
                End If
            End If
            If FM_ALF = True Then
                If GLModule.iBSStr(UFModule.GetItemID(_FMbez, "ALF")).Trim = "T" Then
                    FM_ALF = True
                Else
                    FM_ALF = False
                End If
            End If


        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim objError As New GL.Fehlermeldung(st, ex)
            ' An error in the user pass leaves at once, so flags not yet checked keep their
            ' first-pass values.
            Exit Sub
        Finally
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

        '########################################################

    End Sub

End Class
