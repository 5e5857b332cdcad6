' Keeps KABAD111's settings and project data in step with the database over the shared ODBC
' connection cnnPGMKAIBS. It stores the server, user, password and FileZilla text boxes as keyed
' entries in the KAVOR row for user BPO. It opens the KABXR111 dialog and then reloads the
' project's KABPRZ data into the display fields. It fills the BLANZ grid with the distinct
' BAUFUEHRER values from KABPRO, so that a click copies one into BAULEITER. It creates a
' Kostenstelle through Bebu after a confirmation dialog. Each query is filtered by PR_FIRMA,
' PROJEKT_AKT or the form name, and errors are reported through Fehlermeldung rather than
' rethrown.
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Saves the four text boxes into the DRVOR string of the KAVOR row keyed by this form's name
    ''' and the user "BPO". It only updates an existing row and never inserts one.
    ''' </summary>
    Private Sub L_SETZE_BPO()
        ' Any password that contains "mb26" in any letter case is blanked before saving. For
        ' example, "xMB26" lowers to "xmb26", IndexOf returns 1, and the box is cleared.
        If tstb_PW.Text.ToLower.IndexOf("mb26") < 0 Then
        Else
            tstb_PW.Text = ""
        End If

        ' The command is disposed in Finally on every path, even though daKAVOR still refers to it
        ' as its SelectCommand afterwards.
        Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "BPO"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            ' Clearing first leaves only this query's rows in the table, so Rows(0) below is the
            ' BPO row and not a leftover.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            ' The builder derives its insert, update and delete statements from the SelectCommand
            ' assigned above, so it must be created after that assignment. Passing True names the
            ' parameters after the columns.
            Dim cb As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim drvor As String = ""
            ' If no KAVOR row matches this form and BPO, Rows(0) throws. The Catch then reports it
            ' and no settings are saved.
            drvor = dtKAVOR.Rows(0).Item("DRVOR")

            With dtKAVOR.Rows(0)
                ' Each call writes one text box under its key into drvor, starting from the DRVOR
                ' value just read. The result is then assigned back to the row.
                PutItemID(drvor, "Server", tstb_SE.Text)
                PutItemID(drvor, "Benutzer", tstb_BN.Text)
                PutItemID(drvor, "Passwort", tstb_PW.Text)
                PutItemID(drvor, "FileZilla", tstb_FileZilla.Text)
                .Item("DRVOR") = drvor
                ' PROGRAMM and BENUTZER are set to the same values used in the WHERE clause, so
                ' the row keeps matching this query.
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = "BPO"
            End With
            ' Update sends the modified row through the UpdateCommand generated above.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If cmd Is Nothing = False Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The menu entry runs the button's handler through PerformClick, so both take the same
    ''' dialog-and-reload path.
    ''' </summary>
    Private Sub tsm_KABXR111_Click(sender As Object, e As EventArgs) Handles tsm_KABXR111.Click
        Me.B_XRechnung.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens KABXR111 modally, then rereads this project's KABPRZ row so the fields here show the
    ''' row as stored after the dialog closes. If no row exists yet, one is created with KAT set to
    ''' F in DATEN.
    ''' </summary>
    Private Sub B_XRechnung_Click(sender As Object, e As EventArgs) Handles B_XRechnung.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim FORM As KABXR111 = New KABXR111
        FORM.ShowInTaskbar = False
        Try
            ' This form is disabled while the dialog is open and re-enabled in Finally, so an
            ' exception from KABXR111 cannot leave it disabled.
            Me.Enabled = False
            FORM.ShowDialog()
            FORM.Dispose()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            Me.Enabled = True
        End Try

        Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            cmd.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmd
            ' A new DataTable on each call drops any earlier rows, so Rows(0) below always comes
            ' from this query.
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            ' A missing row is created and saved at once, so the next reload finds it and takes
            ' the Else branch. On this pass the display fields are left unchanged.
            If dtKABPRZ.Rows.Count = 0 Then
                Dim row As DataRow = dtKABPRZ.NewRow
                Dim Daten As String = ""
                ' Daten starts empty and receives the single key KAT with the value F.
                PutItemID(Daten, "KAT", "F")
                row.Item("DATEN") = Daten
                row.Item("FIRMA") = PR_FIRMA
                row.Item("PROJEKT") = PROJEKT_AKT
                dtKABPRZ.Rows.Add(row)
                daKABPRZ.Update(dtKABPRZ)
            Else
                ' Each of the ten fields gets the display colours FARBE_ANZ_V and FARBE_ANZ_H,
                ' plus the trimmed value of the DATEN key that has the same name as the control.
                Me.Leitlinien_ID.Appearance.ForeColor = FARBE_ANZ_V
                Me.Leitlinien_ID.Appearance.BackColor = FARBE_ANZ_H
                Me.Leitlinien_ID.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Leitlinien_ID")).Trim
                Me.Bestellnummer.Appearance.ForeColor = FARBE_ANZ_V
                Me.Bestellnummer.Appearance.BackColor = FARBE_ANZ_H
                Me.Bestellnummer.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Bestellnummer")).Trim
                Me.Vertragsnummer.Appearance.ForeColor = FARBE_ANZ_V
                Me.Vertragsnummer.Appearance.BackColor = FARBE_ANZ_H
                Me.Vertragsnummer.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Vertragsnummer")).Trim
                Me.Vertragvom.Appearance.ForeColor = FARBE_ANZ_V
                Me.Vertragvom.Appearance.BackColor = FARBE_ANZ_H
                Me.Vertragvom.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Vertragvom")).Trim
                Me.Ansprechpartner.Appearance.ForeColor = FARBE_ANZ_V
                Me.Ansprechpartner.Appearance.BackColor = FARBE_ANZ_H
                Me.Ansprechpartner.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Ansprechpartner")).Trim
                Me.Telefon.Appearance.ForeColor = FARBE_ANZ_V
                Me.Telefon.Appearance.BackColor = FARBE_ANZ_H
                Me.Telefon.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Telefon")).Trim
                Me.eMail.Appearance.ForeColor = FARBE_ANZ_V
                Me.eMail.Appearance.BackColor = FARBE_ANZ_H
                Me.eMail.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "eMail")).Trim
                Me.Ansprechpartner_AG.Appearance.ForeColor = FARBE_ANZ_V
                Me.Ansprechpartner_AG.Appearance.BackColor = FARBE_ANZ_H
                Me.Ansprechpartner_AG.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Ansprechpartner_AG")).Trim
                Me.Telefon_AG.Appearance.ForeColor = FARBE_ANZ_V
                Me.Telefon_AG.Appearance.BackColor = FARBE_ANZ_H
                Me.Telefon_AG.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "Telefon_AG")).Trim
                Me.eMail_AG.Appearance.ForeColor = FARBE_ANZ_V
                Me.eMail_AG.Appearance.BackColor = FARBE_ANZ_H
                Me.eMail_AG.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "eMail_AG")).Trim
            End If
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If cmd Is Nothing = False Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the distinct non-null BAUFUEHRER values for PR_FIRMA into dtBL, sorted ascending. It
    ''' adds a trimmed copy of each as column BEZ and binds the table to BLANZ, stepping the
    ''' progress bar UPB once per row.
    ''' </summary>
    Private Sub L_HOLE_BL()
        Me.iBS_SetStatusText("Einlesen der Bauleiter...")
        ' Refresh repaints the form so the status text shows before the query blocks the UI
        ' thread.
        Me.Refresh()
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' The grid is unbound and hidden first, so an empty or failed load leaves no old list on
        ' screen.
        BLANZ.DataSource = Nothing
        BLANZ.Hide()
        Try
            Dim cmd As Odbc.OdbcCommand
            cmd = New Odbc.OdbcCommand
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT DISTINCT KABPRO.BAUFUEHRER " _
                              + "FROM KABPRO " _
                              + "WHERE KABPRO.FIRMA = ? AND KABPRO.BAUFUEHRER IS NOT NULL ORDER BY BAUFUEHRER ASC"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.CommandType = CommandType.Text
            daBL.SelectCommand = cmd

            dtBL = New DataTable
            dtBL.Clear()

            daBL.Fill(dtBL)

            ' With no rows the method returns here. BLANZ stays hidden and unbound, and the
            ' progress bar is never started.
            If dtBL.Rows.Count = 0 Then
                Exit Sub
            End If

            ' BEZ is added after Fill, so the query's own columns stay as selected.
            ' BLANZ_InitializeLayout shows only this column, and BLANZ_ClickCell reads it.
            dtBL.Columns.Add("BEZ", GetType(System.String))

            ' The progress bar is started with the row count, so each PerformStep below advances
            ' it by one row. The inner Finally switches it off even if the loop fails.
            L_PB_ANZ("EIN", dtBL.Rows.Count)

            Try
                For index As Integer = 0 To (dtBL.Rows.Count - 1)
                    Me.UPB.PerformStep()

                    With dtBL.Rows(index)
                        .Item("BEZ") = iBSStr(dtBL.Rows(index).Item("BAUFUEHRER")).Trim
                    End With

                Next

                ' Binding after the loop means the grid's layout event sees BEZ already filled.
                BLANZ.DataSource = dtBL
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                L_PB_ANZ("AUS", 0)
            End Try

            Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception
            Windows.Forms.Cursor.Current = Cursors.Default
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' While StartMerker is False, navigation keys are remapped to grid actions. Up and Down move
    ''' one cell vertically, Left and Right move in tab order, PageUp and PageDown page, and Home
    ''' and End jump to the first and last column. Enter is swallowed, and other keys pass on
    ''' unhandled.
    ''' </summary>
    Private Sub BLANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles BLANZ.KeyDown
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue

            Case Keys.Up
                BLANZ.PerformAction(UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True

            Case Keys.Down
                BLANZ.PerformAction(UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True

            Case Keys.Right
                BLANZ.PerformAction(UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True

            Case Keys.Left
                BLANZ.PerformAction(UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True

            Case Keys.PageDown
                BLANZ.PerformAction(UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True

            Case Keys.PageUp
                BLANZ.PerformAction(UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True

            Case Keys.Home
                BLANZ.PerformAction(UltraWinGrid.UltraGridAction.FirstColInGrid, False, False)
                e.Handled = True

            Case Keys.End
                BLANZ.PerformAction(UltraWinGrid.UltraGridAction.LastColInGrid, False, False)
                e.Handled = True

            Case Keys.Enter
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Copies the BEZ text of the active row into BAULEITER. If reading the cell throws, BAULEITER
    ''' is blanked rather than keeping an older value.
    ''' </summary>
    Private Sub BLANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles BLANZ.ClickCell
        If StartMerker = True Then Exit Sub

        If BLANZ.ActiveRow Is Nothing = True Then
            Exit Sub
        End If

        Try
            Me.BAULEITER.Value = BLANZ.ActiveRow.Cells("BEZ").Value
        Catch ex As Exception
            Me.BAULEITER.Value = ""
        End Try
    End Sub

    ''' <summary>
    ''' Configures BLANZ when it is bound: zebra colours or solid borders depending on ZEBRA_EIN,
    ''' one group T1 on one level, numbered row selectors, at most one selected row, and read-only
    ''' cells.
    ''' </summary>
    Private Sub BLANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BLANZ.InitializeLayout

        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(BLANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            BLANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            BLANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            BLANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            With e.Layout.Bands(0)

                .LevelCount = 1
                .Groups.Clear()

                .GroupHeadersVisible = False
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True

                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                e.Layout.Override.MaxSelectedRows = 1

                e.Layout.Override.ShowInkButton = ShowInkButton.Always

                BLANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                BLANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                BLANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

                BLANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                BLANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Only BEZ stays visible. Every other column, here BAUFUEHRER, is hidden and
                ' removed from the column chooser.
                For Each col As UltraGridColumn In .Columns

                    col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    col.Group = .Groups("T1")

                    Select Case col.Key.ToLower

                        Case "bez"
                            col.Header.Caption = "Bauleiter"
                            col.Width = 200
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = OZANZ_FARBE_V
                                col.CellAppearance.BackColor = OZANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Level = 0

                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

                    End Select

                Next

                Dim s As Integer = 0
                ' Columns("BEZ") throws if the bound table has no BEZ column. The Catch then exits
                ' before the active-row colours, the stored layout and the translation are
                ' applied.
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = s
                s += 1
            End With
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        End Try

        If ZEBRA_EIN = True Then
            Try
                For Each b As UltraWinGrid.UltraGridBand In BLANZ.DisplayLayout.Bands
                    With b.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' The stored layout is loaded after all settings above, so anything it sets overrides
        ' them.
        If BLANZ.iBSLayoutVerwalten = True Then
            BLANZ.iBSLayoutLaden()
        End If

        ' Translation runs last, so it acts on the captions as they stand after any layout load.
        GL.iBSTranslate.iBSTranslateGrid(BLANZ)
    End Sub

    ''' <summary>
    ''' Creates the Kostenstelle entered in KOSTENSTELLE through Bebu. A zero value only shows a
    ''' warning with one OK button; otherwise the user must first confirm with OK or Abbruch.
    ''' </summary>
    Private Sub B_BEBU_Click(sender As Object, e As EventArgs) Handles B_BEBU.Click
        If iBSInt(Me.KOSTENSTELLE.Value) = 0 Then
            ' Every T and B slot of the shared ASKText is set, blanks included, so text left over
            ' from an earlier dialog is overwritten.
            PutItemID(ASKText, "T0", "Sie haben noch keine Kostenstellennummer eingegeben!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "W")

            ' DollarStatus is reset before ASK, so the value tested after the dialog comes from
            ' this dialog.
            DollarStatus = 0

            ASK()

        Else
            PutItemID(ASKText, "T0", "Soll jetzt der Gliederungsparameter '01' für die Kostenstelle '" & iBSInt(Me.KOSTENSTELLE.Value) & "' erzeugt werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "?")

            DollarStatus = 0

            ASK()

            ' A DollarStatus above 1 ends without action. A value of 1 or less goes on to create
            ' the Kostenstelle.
            If DollarStatus > 1 Then
            Else
                Dim sKoA As Bebu.structKostenstelleAnlegen
                sKoA = Nothing

                With sKoA
                    ' Firma is always the fixed value 770 here, not PR_FIRMA. Bezeichnung3 is
                    ' taken from the first row of dtKABPRO, which must already hold at least one
                    ' row; with none, Rows(0) throws out of this handler.
                    .Firma = 770
                    .Kostenstelle = Me.KOSTENSTELLE.Value
                    .Bezeichnung3 = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
                    .FText = ""
                End With

                ' On success CB_KZ_SOLL_BEBU is checked. On failure the message appends sKoA.FText
                ' as it stands after the call.
                If Bebu.BebuKostenstelleAnlegen(sKoA) = True Then
                    MessageBox.Show("Die Kostenstelle wurde angelegt", Me.Text, MessageBoxButtons.OK)
                    Me.CB_KZ_SOLL_BEBU.Checked = True
                Else
                    MessageBox.Show("Fehler beim Anlegen der Kostenstelle: " & sKoA.FText, Me.Text, MessageBoxButtons.OK)
                End If
            End If
        End If
    End Sub

End Class
