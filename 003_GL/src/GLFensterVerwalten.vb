' Lets a user view, adjust and delete the stored window settings (full screen, position, size) for
' each program, kept as GLEINSTELL rows with IDENT 'FENSTER' for the current user. On Load,
' InitPGM reads those rows through an ODBC adapter into dtGLEINSTELL and builds one dtFenster row
' per program, with a DATAROW column pointing back to its source row. The grid is bound to a
' filtered view of dtFenster that shows only rows with XANZEIGEN True. btnOK_Click writes grid
' values back into the linked rows, or into new rows, and saves them through the same adapter.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLFensterVerwalten
    ''' <summary>
    ''' Opened in the Load handler before InitPGM, because the adapter's commands run on it; closed
    ''' in FormClosing.
    ''' </summary>
    Private cnnPGMDBIBS As New Odbc.OdbcConnection
    ''' <summary>
    ''' Must be set before Load. When True, every stored setting is shown and the delete button
    ''' column is added. When False, rows read from the database keep XANZEIGEN False, so only rows
    ''' added through Fensterdaten appear.
    ''' </summary>
    Public EinVerwalten As Boolean = True
    ''' <summary>
    ''' Optional lookup table for the BEZ caption. When Nothing, the global dsIBS table "PGM" is
    ''' used instead.
    ''' </summary>
    Public EinTabellePGM As DataTable = Nothing

    ''' <summary>
    ''' Holds the SELECT and the builder-generated INSERT, UPDATE and DELETE commands, which are
    ''' used both for the full save and for single deletes.
    ''' </summary>
    Private daGLEINSTELL As New OdbcDataAdapter
    Private dtGLEINSTELL As New DataTable
    Private drGLEINSTELL As DataRow = Nothing
    ''' <summary>
    ''' Display table with one row per program. Its DATAROW column links each row to its
    ''' dtGLEINSTELL row, and is empty for rows not yet stored.
    ''' </summary>
    Private dtFenster As DataTable = Nothing
    ''' <summary>
    ''' Filtered to XANZEIGEN=True and used as the grid's data source, so rows whose flag is False
    ''' stay in dtFenster but are never shown or saved.
    ''' </summary>
    Private dvFenster As DataView = Nothing
    Private drFenster As DataRow = Nothing

    Private KeineEvents As Boolean = True

    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        Select Case keyData
            Case Keys.F1
                ' F1 builds this object and then consumes the key; nothing else is done with it
                ' here.
                Dim iBSGlobal As New telleRioGlobal
                Return True
            Case Keys.F7, Keys.Escape
                btnEnde.PerformClick()
                Return True
            Case Keys.F8
                ' F8 is consumed only while OK is enabled. Otherwise it falls through to the base
                ' handling.
                If btnOK.Enabled Then
                    ' Focusing the button first takes focus away from the grid before the save
                    ' runs.
                    btnOK.Focus()
                    btnOK.PerformClick()
                    Return True
                End If
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Only an Enter message whose LParam matches this exact value is turned into a Tab.
            ' Any other Enter reaches the base class unchanged.
            If CInt(msg.LParam) = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Queues a form's current geometry as a visible row. The row has no DATAROW, so btnOK_Click
    ''' will insert it as a new setting. If this is called before Load, InitPGM later finds the row
    ''' by PGM, links it to any stored setting for that program, and does not add a second row.
    ''' </summary>
    Public Sub Fensterdaten(ue_PGM As Form)
        Try
            If dtFenster Is Nothing Then
                Mache_dtFenster()
            End If
            drFenster = dtFenster.NewRow
            drFenster.Item("XANZEIGEN") = True
            drFenster.Item("PGM") = ue_PGM.Name
            ' For a maximized form only the flag is stored, and TOP/LEFT/HEIGHT/WIDTH stay DBNull,
            ' as in the saved format.
            If ue_PGM.WindowState = FormWindowState.Maximized Then
                drFenster.Item("MAXIMIZED") = True
            Else
                drFenster.Item("MAXIMIZED") = False
                drFenster.Item("TOP") = ue_PGM.Top
                drFenster.Item("LEFT") = ue_PGM.Left
                drFenster.Item("HEIGHT") = ue_PGM.Height
                drFenster.Item("WIDTH") = ue_PGM.Width
            End If
            dtFenster.Rows.Add(drFenster)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns False after reporting an error, and Load then closes the form. The finally block
    ''' clears the row filters, because DefaultView is shared and a leftover filter would hide rows
    ''' from later readers.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim cmdDBIBS As Odbc.OdbcCommand = Nothing
        Try
            cmdDBIBS = New Odbc.OdbcCommand
            cmdDBIBS.Connection = cnnPGMDBIBS
            cmdDBIBS.CommandText = "SELECT * FROM GLEINSTELL " & _
                                    "WHERE FIRMA = 0 " & _
                                    "  AND IDENT = 'FENSTER' " & _
                                    "  AND BENUTZER = ?"
            cmdDBIBS.CommandType = CommandType.Text
            cmdDBIBS.Parameters.Add("BENUTZER", Odbc.OdbcType.VarChar).Value = iBSVariable.GLDLLVar.Benutzer
            daGLEINSTELL.SelectCommand = cmdDBIBS
            ' The builder derives its commands from the SELECT above, so the update and delete
            ' commands need that result to include a key column.
            Dim CommandBuilder As New OdbcCommandBuilder(daGLEINSTELL)
            daGLEINSTELL.DeleteCommand = CommandBuilder.GetDeleteCommand(True)
            daGLEINSTELL.InsertCommand = CommandBuilder.GetInsertCommand(True)
            daGLEINSTELL.UpdateCommand = CommandBuilder.GetUpdateCommand(True)

            daGLEINSTELL.Fill(dtGLEINSTELL)

            If dtFenster Is Nothing Then
                Mache_dtFenster()
            End If

            For Each drGLEINSTELL In dtGLEINSTELL.Rows
                ' Finds an existing row for this program, for example one already queued by
                ' Fensterdaten. In that case the stored setting is only linked to it and not
                ' duplicated.
                dtFenster.DefaultView.RowFilter = "PGM='" & drGLEINSTELL.Item("PROGRAMM").ToString & "'"
                If dtFenster.DefaultView.Count = 0 Then
                    drFenster = dtFenster.NewRow
                    ' Without this flag XANZEIGEN keeps its default False, so the row stays out of
                    ' the grid.
                    If EinVerwalten Then
                        drFenster.Item("XANZEIGEN") = True
                    End If
                    drFenster.Item("PGM") = drGLEINSTELL.Item("PROGRAMM").ToString
                    ' DATEN holds KEY=value pairs, each ended by ¿, as written in btnOK_Click.
                    ' Each key is read through LX_Wert with a default.
                    ' "MAXIMIZED=NEIN¿TOP=10¿LEFT=20¿HEIGHT=600¿WIDTH=800¿" yields False, 10, 20,
                    ' 600, 800.
                    Select Case LX_Wert(drGLEINSTELL.Item("DATEN").ToString, "MAXIMIZED", "NEIN")
                        Case "JA"
                            drFenster.Item("MAXIMIZED") = True
                        Case Else
                            drFenster.Item("MAXIMIZED") = False
                            drFenster.Item("TOP") = iBSInt(LX_Wert(drGLEINSTELL.Item("DATEN").ToString, "TOP", "0"))
                            drFenster.Item("LEFT") = iBSInt(LX_Wert(drGLEINSTELL.Item("DATEN").ToString, "LEFT", "0"))
                            drFenster.Item("HEIGHT") = iBSInt(LX_Wert(drGLEINSTELL.Item("DATEN").ToString, "HEIGHT", "0"))
                            drFenster.Item("WIDTH") = iBSInt(LX_Wert(drGLEINSTELL.Item("DATEN").ToString, "WIDTH", "0"))
                    End Select
                    dtFenster.Rows.Add(drFenster)
                Else
                    drFenster = dtFenster.DefaultView.Item(0).Row
                End If
                ' Set in both branches, so every stored setting ends up linked to exactly the
                ' display row sharing its PROGRAMM.
                drFenster.Item("DATAROW") = drGLEINSTELL
            Next
            For Each drFenster In dtFenster.Rows
                If EinTabellePGM Is Nothing Then
                    iBSVariable.GLDLLVar.dsIBS.Tables("PGM").DefaultView.RowFilter = "NAME='" & drFenster.Item("PGM").ToString & "'"
                    ' The caption is filled only when exactly one program matches the name. With
                    ' no match or several matches, BEZ stays empty.
                    If iBSVariable.GLDLLVar.dsIBS.Tables("PGM").DefaultView.Count = 1 Then
                        drFenster.Item("BEZ") = iBSVariable.GLDLLVar.dsIBS.Tables("PGM").DefaultView.Item(0).Item("BEZ").ToString
                    End If
                Else
                    EinTabellePGM.DefaultView.RowFilter = "NAME='" & drFenster.Item("PGM").ToString & "'"
                    If EinTabellePGM.DefaultView.Count = 1 Then
                        drFenster.Item("BEZ") = iBSStr(EinTabellePGM.DefaultView.Item(0).Item("BEZ")).TrimEnd
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Return False
        Finally
            dtFenster.DefaultView.RowFilter = ""
            If EinTabellePGM Is Nothing Then
                iBSVariable.GLDLLVar.dsIBS.Tables("PGM").DefaultView.RowFilter = ""
            Else
                EinTabellePGM.DefaultView.RowFilter = ""
            End If
            If cmdDBIBS IsNot Nothing Then
                cmdDBIBS.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds the display table and binds the grid to it. XANZEIGEN defaults to False, so a new row
    ''' is hidden unless a caller sets the flag.
    ''' </summary>
    Private Sub Mache_dtFenster()
        Try
            dtFenster = New DataTable
            dtFenster.Columns.Add("XANZEIGEN", GetType(Boolean))
            dtFenster.Columns("XANZEIGEN").DefaultValue = False
            dtFenster.Columns.Add("PGM", GetType(String))
            dtFenster.Columns.Add("BEZ", GetType(String))
            dtFenster.Columns.Add("MAXIMIZED", GetType(Boolean))
            dtFenster.Columns.Add("TOP", GetType(Integer))
            dtFenster.Columns.Add("LEFT", GetType(Integer))
            dtFenster.Columns.Add("HEIGHT", GetType(Integer))
            dtFenster.Columns.Add("WIDTH", GetType(Integer))
            ' Holds a reference to the stored DataRow itself, so edits through it change
            ' dtGLEINSTELL directly.
            dtFenster.Columns.Add("DATAROW", GetType(DataRow))
            dvFenster = New DataView(dtFenster)
            dvFenster.RowFilter = "XANZEIGEN=True"

            ugFenster.DataSource = dvFenster
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub GLFensterVerwalten_Load(sender As Object, e As EventArgs) Handles Me.Load
        Text = Text + " [1.0]"

        Me.tipFTaste.SetToolTip(btnEnde, "F7")
        Me.tipFTaste.SetToolTip(btnOK, "F8")

        'Firmendaten
        cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        cnnPGMDBIBS.Open()

        ' On success the form stays open. On failure it closes, and a modeless instance is also
        ' disposed.
        If InitPGM() Then
            KeineEvents = False
        Else
            Me.Close()
            If Not Me.Modal Then Me.Dispose()
        End If
    End Sub

    Private Sub GLFensterVerwalten_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        cnnPGMDBIBS.Close()
    End Sub
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Walks only the rows the grid shows, that is, rows that pass the XANZEIGEN filter. Unlinked
    ''' rows become new GLEINSTELL rows for company 0 and the current user. DATEN is then rebuilt
    ''' from scratch on every row, and all changes go to the database in one Update call.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            For Each zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In ugFenster.Rows
                ' A display row without a link has never been stored, so it needs a new GLEINSTELL
                ' row instead of an update.
                If zeile.Cells("DATAROW").Value Is DBNull.Value OrElse zeile.Cells("DATAROW").Value Is Nothing Then
                    drGLEINSTELL = dtGLEINSTELL.NewRow
                    drGLEINSTELL.Item("FIRMA") = 0
                    drGLEINSTELL.Item("IDENT") = "FENSTER"
                    drGLEINSTELL.Item("PROGRAMM") = zeile.Cells("PGM").Value.ToString
                    drGLEINSTELL.Item("BENUTZER") = iBSVariable.GLDLLVar.Benutzer
                    dtGLEINSTELL.Rows.Add(drGLEINSTELL)
                Else
                    drGLEINSTELL = DirectCast(zeile.Cells("DATAROW").Value, DataRow)
                End If
                If CBool(zeile.Cells("MAXIMIZED").Value) Then
                    ' A full-screen row stores only this pair. Its position and size are dropped
                    ' and load back as DBNull.
                    drGLEINSTELL.Item("DATEN") = "MAXIMIZED=JA¿"
                Else
                    drGLEINSTELL.Item("DATEN") = "MAXIMIZED=NEIN¿"
                    drGLEINSTELL.Item("DATEN") = drGLEINSTELL.Item("DATEN").ToString & "TOP=" & zeile.Cells("TOP").Value.ToString & "¿"
                    drGLEINSTELL.Item("DATEN") = drGLEINSTELL.Item("DATEN").ToString & "LEFT=" & zeile.Cells("LEFT").Value.ToString & "¿"
                    drGLEINSTELL.Item("DATEN") = drGLEINSTELL.Item("DATEN").ToString & "HEIGHT=" & zeile.Cells("HEIGHT").Value.ToString & "¿"
                    drGLEINSTELL.Item("DATEN") = drGLEINSTELL.Item("DATEN").ToString & "WIDTH=" & zeile.Cells("WIDTH").Value.ToString & "¿"
                End If
            Next
            ' On failure both tables roll back to their last accepted state, and the form stays
            ' open.
            daGLEINSTELL.Update(dtGLEINSTELL)
            Me.Close()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            dtGLEINSTELL.RejectChanges()
            dtFenster.RejectChanges()
        End Try
    End Sub

    ''' <summary>
    ''' Reacts only to the XLOE trash button. Rows without a stored setting are ignored, and so is a
    ''' click answered with No, which is the default button.
    ''' </summary>
    Private Sub ugFenster_ClickCellButton(sender As Object, e As CellEventArgs) Handles ugFenster.ClickCellButton
        Try

            Select Case e.Cell.Column.Key.ToUpper
                Case "XLOE"
                    If Not e.Cell.Row.Cells("DATAROW").Value Is DBNull.Value AndAlso Not e.Cell.Row.Cells("DATAROW").Value Is Nothing AndAlso _
                       MessageBox.Show("Soll die Fenstereinstellung wirklich gelöscht werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        drGLEINSTELL = DirectCast(e.Cell.Row.Cells("DATAROW").Value, DataRow)
                        drGLEINSTELL.Delete()
                        ' Sends only rows marked Deleted to the adapter, so other unsaved edits in
                        ' dtGLEINSTELL are not written here.
                        daGLEINSTELL.Update(dtGLEINSTELL.Select("", "", DataViewRowState.Deleted))
                        ' False removes the grid row without the grid's own delete prompt, since
                        ' the user has already confirmed.
                        e.Cell.Row.Delete(False)
                    End If
            End Select
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            dtGLEINSTELL.RejectChanges()
            dtFenster.RejectChanges()
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the grid gets its data source. XLOE is an unbound column, added only in manage
    ''' mode.
    ''' </summary>
    Private Sub ugFenster_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugFenster.InitializeLayout
        Dim ColIndex As Integer
        If EinVerwalten Then
            e.Layout.Bands(0).Columns.Add("XLOE")
        End If

        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
        e.Layout.UseFixedHeaders = True

        ' PGM, MAXIMIZED and the four size columns have fixed widths with equal minimum and
        ' maximum, so resizing to fit falls to BEZ. BEZ starts at width 1 and takes the space that
        ' is left.
        e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.RowFilterMode = RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = Color.Silver

        e.Layout.Override.AllowAddNew = AllowAddNew.No
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True

        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = CellClickAction.CellSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = SelectType.Single
        e.Layout.Override.SelectTypeCol = SelectType.None
        e.Layout.Override.SelectTypeRow = SelectType.Single
        ' These overwrite the HeaderStyle and HeaderClickAction set above, so Standard headers and
        ' multi-column sorting are what apply.
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
        e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
        ' Sorts by BEZ ascending, since the second argument is the descending flag.
        e.Layout.Bands(0).SortedColumns.Add("BEZ", False)

        For Each spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            ' Every column starts read-only. Only MAXIMIZED is made editable below, so the
            ' full-screen flag is the only value a user can change; the XLOE button is made
            ' active so that its click reaches ClickCellButton.
            spalte.CellActivation = Activation.Disabled
            spalte.TabStop = False
            Select Case spalte.Key.ToLower
                Case "xloe"
                    spalte.Header.Caption = ""
                    spalte.CellButtonAppearance.Image = My.Resources.trash_16
                    spalte.CellButtonAppearance.ImageHAlign = Infragistics.Win.HAlign.Center
                    spalte.Width = 25
                    spalte.MinWidth = spalte.Width
                    spalte.MaxWidth = spalte.Width
                    spalte.Style = ColumnStyle.Button
                    spalte.ButtonDisplayStyle = ButtonDisplayStyle.Always
                    spalte.CellActivation = Activation.AllowEdit
                Case "pgm"
                    spalte.Header.Caption = "Programm"
                    spalte.Width = 120
                    spalte.MinWidth = spalte.Width
                    spalte.MaxWidth = spalte.Width
                    spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "bez"
                    spalte.Header.Caption = "Bezeichnung"
                    spalte.Width = 1
                    spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "maximized"
                    spalte.Header.Caption = "Vollbild"
                    spalte.CellClickAction = CellClickAction.RowSelect
                    spalte.CellActivation = Activation.AllowEdit
                    spalte.Width = 80
                    spalte.MinWidth = spalte.Width
                    spalte.MaxWidth = spalte.Width
                    spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center

                Case "left"
                    spalte.Header.Caption = "links"
                    spalte.Width = 60
                    spalte.MinWidth = spalte.Width
                    spalte.MaxWidth = spalte.Width
                    spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "top"
                    spalte.Header.Caption = "oben"
                    spalte.Width = 60
                    spalte.MinWidth = spalte.Width
                    spalte.MaxWidth = spalte.Width
                    spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "width"
                    spalte.Header.Caption = "Breite"
                    spalte.Width = 60
                    spalte.MinWidth = spalte.Width
                    spalte.MaxWidth = spalte.Width
                    spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                Case "height"
                    spalte.Header.Caption = "Höhe"
                    spalte.Width = 60
                    spalte.MinWidth = spalte.Width
                    spalte.MaxWidth = spalte.Width
                    spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    spalte.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left

                ' XANZEIGEN and DATAROW fall here and stay hidden.
                Case Else
                    spalte.Hidden = True
            End Select
        Next

        ' Positions are counted up in order. Without XLOE, PGM takes position 0 and each following
        ' column moves one step left.
        ColIndex = 0
        If EinVerwalten Then
            e.Layout.Bands(0).Columns("XLOE").Header.VisiblePosition = ColIndex
            ColIndex += 1
        End If
        e.Layout.Bands(0).Columns("PGM").Header.VisiblePosition = ColIndex
        ColIndex += 1
        e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = ColIndex
        ColIndex += 1
        e.Layout.Bands(0).Columns("MAXIMIZED").Header.VisiblePosition = ColIndex
        ColIndex += 1
        e.Layout.Bands(0).Columns("LEFT").Header.VisiblePosition = ColIndex
        ColIndex += 1
        e.Layout.Bands(0).Columns("TOP").Header.VisiblePosition = ColIndex
        ColIndex += 1
        e.Layout.Bands(0).Columns("WIDTH").Header.VisiblePosition = ColIndex
        ColIndex += 1
        e.Layout.Bands(0).Columns("HEIGHT").Header.VisiblePosition = ColIndex
        ColIndex += 1
    End Sub
End Class
