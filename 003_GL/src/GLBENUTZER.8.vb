' Backs a user-administration form: a grid lists users, and activating a row loads that user into
' the edit fields, while a second grid and a tree hold the user's company assignments. An edit
' level held in iBSEbene, applied by Ebene(), controls the form: 1 means browsing, and the first
' change to an assignment raises it to 2 (editing). Deleting removes the user and all its ADFAUSER
' assignments in one transaction, writes a change-log entry, and then moves the selection to a
' neighbouring grid row. Menu entries forward to the matching toolbar buttons so each action's
' logic exists only once.
Imports System.Data.Odbc
Imports Vo = GL.VerwalteGLTABCHANGE

Partial Public Class GLBENUTZER
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen"

#End Region

#Region "Aktionen"

    ''' <summary>
    ''' Allows a checkbox change only when events are enabled and a user is loaded in dtADUSER. The
    ''' first change made while browsing switches the form to level 2; with an empty user field the
    ''' check is cancelled instead.
    ''' </summary>
    Private Sub uTreeZuordnung_BeforeCheck(sender As Object, e As Infragistics.Win.UltraWinTree.BeforeCheckEventArgs)
        Try
            If KeineEvents OrElse dtADUSER.Rows.Count = 0 Then
                e.Cancel = True
                Exit Sub
            End If
            If iBSEbene < 2 Then
                If uteBENUTZER.Text.TrimEnd <> "" Then
                    iBSEbene = 2
                    Ebene()
                Else
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim ers As New Fehlermeldung(stacktrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Turns on F2 lookup handling while one of these fields has focus, except at level 99.
    ''' </summary>
    Private Sub uteF2Felder_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        If iBSEbene = 99 Then Exit Sub
        iBS_F2TasteEin("F2")
    End Sub

    Private Sub uteF2Felder_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        iBS_F2TasteAus()
    End Sub

#End Region

#Region "Aktionen"

    ''' <summary>
    ''' Deletes the loaded user together with its company assignments after the user confirms. The
    ''' user row and the ADFAUSER rows are deleted in one transaction, so either both are removed
    ''' or, after a rollback, neither is.
    ''' </summary>
    Private Sub tsbLoeschen_Click(sender As Object, e As EventArgs) Handles tsbLoeschen.Click
        Dim cmdPGMDBIBS As OdbcCommand = Nothing  ' für DELETE ADFAUSER
        Dim sBENUTZER As String = ""
        Try
            ' The active row's index is taken before the delete so that a neighbouring row can be
            ' selected afterwards.
            Dim i As Integer = ugAnzeige.ActiveRow.Index
            If uteBENUTZER.Text.TrimEnd <> "" Then
                If MessageBox.Show("Soll der Benutzer mit seinen Firmenzuordnungen wirklich gelöscht werden ?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    i = ugAnzeige.ActiveRow.Index
                    ' Aktion ausfuehren 
                    transPGM = cnnPGMDBIBS.BeginTransaction()
                    ' The adapter's delete must run in the same transaction as the ADFAUSER
                    ' command, so a later rollback also undoes it.
                    daADUSER.DeleteCommand.Transaction = transPGM
                    ' Only marks the row as Deleted; nothing reaches the database until
                    ' daADUSER.Update.
                    dtADUSER.Rows(0).Delete()
                    Try
                        ' DELETE ADFAUSER
                        cmdPGMDBIBS = New OdbcCommand()
                        cmdPGMDBIBS.Connection = cnnPGMDBIBS
                        cmdPGMDBIBS.Transaction = transPGM
                        cmdPGMDBIBS.CommandText = "DELETE FROM ADFAUSER WHERE BENUTZER = ?"
                        cmdPGMDBIBS.CommandType = CommandType.Text
                        ' Binds the user name exactly as typed; the hidden-view match further down
                        ' compares trimmed values.
                        cmdPGMDBIBS.Parameters.Add("BENUTZER", OdbcType.Char).Value = uteBENUTZER.Text
                        cmdPGMDBIBS.ExecuteNonQuery()

                        ' Logs the change while the row is still in the Deleted state. It must
                        ' come before Update, because Update accepts the changes and removes the
                        ' row from the table.
                        Vo.SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, Me.Name, "ADUSER", dtADUSER.Rows(0), transPGM)
                        daADUSER.Update(dsPGM, "ADUSER")
                        transPGM.Commit()

                        ' Removes the first matching user from the view behind the grid, after the
                        ' commit, so the grid stays in step with the database.
                        For x As Integer = 0 To dvHIUSER.Count - 1
                            If iBSStr((dvHIUSER.Item(x)("BENUTZER"))).TrimEnd() = uteBENUTZER.Text.TrimEnd() Then
                                dvHIUSER.Item(x).Delete()
                                Exit For
                            End If
                        Next
                    Catch ex As Exception
                        ' Undoes both deletes in the database and restores the Deleted row in
                        ' dtADUSER, so the form still shows the user.
                        transPGM.Rollback()
                        dtADUSER.RejectChanges()
                        MessageBox.Show("Satz kann nicht gelöscht werden [" & ex.Message.ToString & "]", Text, MessageBoxButtons.OK)
                    Finally
                        If cmdPGMDBIBS IsNot Nothing Then cmdPGMDBIBS.Dispose()
                    End Try
                End If

                ' Maske neu belegen
                iBSEbene = 1
                ' This reset and reselection run whenever the user field is filled, whether the
                ' dialog was answered Yes or No. The target row depends on i, the old index:
                ' example with 5 rows and index 4 deleted: 4 rows remain, Count = 4 = i, so row 3
                ' is activated.
                Ebene()
                If (i > 0 And ugAnzeige.Rows.Count = i) Then
                    ugAnzeige.Rows(i - 1).Activated = True
                    sBENUTZER = iBSStr(ugAnzeige.ActiveRow.Cells("BENUTZER").Value).TrimEnd
                ElseIf i > 0 Then
                    ugAnzeige.Rows(i).Activated = True
                    sBENUTZER = iBSStr(ugAnzeige.ActiveRow.Cells("BENUTZER").Value).TrimEnd
                ElseIf i = 0 And dvHIUSER.Count > 0 Then
                    ugAnzeige.Rows(i).Activated = True
                    sBENUTZER = iBSStr(ugAnzeige.ActiveRow.Cells("BENUTZER").Value).TrimEnd
                Else
                    ' No users remain, so the fields are loaded with no user.
                    LeseADUSER(Nothing)
                End If
                MacheStatistik()
                uteNAME.Select()
            End If
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim ers As New Fehlermeldung(stacktrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens help by simulating an F1 key press.
    ''' </summary>
    Private Sub tsmiFZHilfe_Click(sender As Object, e As EventArgs) Handles tsmiFZHilfe.Click
        SendKeys.Send("{F1}")
    End Sub

    Private Sub tsmiDateiNeuerSatz_Click(sender As Object, e As EventArgs) Handles tsmiMaskeNeuerSatz.Click
        btnNeu.PerformClick()
    End Sub

    Private Sub tsmiMaskeSuchen_Click(sender As Object, e As EventArgs) Handles tsmiMaskeSuchen.Click
        tsbSuchen.PerformClick()
    End Sub

    Private Sub tsmiMaskeSpeichern_Click(sender As Object, e As EventArgs) Handles tsmiMaskeSpeichern.Click
        btnSpeichern.PerformClick()
    End Sub

    Private Sub tsmiMaskeLoeschen_Click(sender As Object, e As EventArgs) Handles tsmiMaskeLoeschen.Click
        tsbLoeschen.PerformClick()
    End Sub

#End Region

#Region "iBSuGridEvents"

    ''' <summary>
    ''' Loads the selected user into the edit fields only while browsing (level 0 or 1), so changing
    ''' rows never discards an edit in progress. The filter row is ignored because it holds no user.
    ''' </summary>
    Private Sub ugAnzeige_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ugAnzeige.AfterRowActivate
        If iBSEbene > 1 Then Exit Sub
        If ugAnzeige.ActiveRow.IsFilterRow Then Exit Sub
        Try
            LeseADUSER(iBSStr(ugAnzeige.ActiveRow.Cells("BENUTZER").Value))
            iBSEbene = 1
            Ebene()
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim ers As New Fehlermeldung(stacktrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' The row-selector header is set up as a column-chooser button showing a filter-off image.
    ''' Clicking it clears all grid filters, and the chooser itself is cancelled. Errors are ignored
    ''' here.
    ''' </summary>
    Private Sub ugAnzeige_BeforeColumnChooserDisplayed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeColumnChooserDisplayedEventArgs) Handles ugAnzeige.BeforeColumnChooserDisplayed
        Try
            Dim LA As New Loesche_alle_Filter(ugAnzeige)
            e.Cancel = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows a read-only user list: every cell is disabled, and only five named columns are
    ''' visible, in a fixed order.
    ''' </summary>
    Private Sub ugAnzeige_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugAnzeige.InitializeLayout
        e.Layout.EmptyRowSettings.ShowEmptyRows = True
        e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        e.Layout.UseFixedHeaders = True
        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
        e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
        e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
        e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
        e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
        e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
        e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

        ' Initialisiert die FilterRow
        UltraGridModule.iBSuGrid_InitializeFilterRow(ugAnzeige)

        ' Sorts ascending by user name; the NAME value is shown as the tooltip while scrolling.
        e.Layout.Bands(0).SortedColumns.Add("BENUTZER", False)
        e.Layout.Bands(0).ScrollTipField = "NAME"

        ' Maps both text ("T"/"F") and numeric (1/0) admin flags, so the column reads "ja" or
        ' blank whichever way the value is stored.
        Dim ShowNeinJa As New Infragistics.Win.ValueList()
        ShowNeinJa.ValueListItems.Add("T", "ja")
        ShowNeinJa.ValueListItems.Add(1, "ja")
        ShowNeinJa.ValueListItems.Add("F", " ")
        ShowNeinJa.ValueListItems.Add(0, " ")

        For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            Select Case col.Key.ToLower
                Case "benutzer"
                    col.Header.Caption = "Benutzer"
                    col.Width = 120
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.ToolTipText = "Benutzer"
                Case "name"
                    col.Header.Caption = "Name"
                    col.Width = 250
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    col.Header.ToolTipText = "Name"
                Case "kz_admin"
                    col.Header.Caption = "Admin?"
                    col.Width = 80
                    col.ValueList = ShowNeinJa
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    col.Header.ToolTipText = "Administrator"
                Case "gueltig_von"
                    col.Header.Caption = "gültig von"
                    col.Width = 100
                    col.Format = "dd.MM.yyyy"
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                Case "gueltig_bis"
                    col.Header.Caption = "gültig bis"
                    col.Width = 100
                    col.Format = "dd.MM.yyyy"
                    col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                ' Any other column from the data source is hidden and cannot be brought back
                ' through the column chooser.
                Case Else
                    col.Hidden = True
                    col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

            End Select
        Next

        ' Positions count up from 0, giving the order BENUTZER, NAME, KZ_ADMIN, GUELTIG_VON,
        ' GUELTIG_BIS.
        Dim i As Int32 = 0

        e.Layout.Bands(0).Columns("BENUTZER").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("NAME").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("KZ_ADMIN").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("GUELTIG_VON").Header.VisiblePosition = i : i += 1
        e.Layout.Bands(0).Columns("GUELTIG_BIS").Header.VisiblePosition = i : i += 1

        ' A saved user layout is loaded after the defaults above, so it overrides them.
        If ugAnzeige.iBSLayoutVerwalten Then
            ugAnzeige.iBSLayoutLaden()
        End If

        iBSTranslateGrid(ugAnzeige)

    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' Opens the print dialog modally; the Finally block closes and disposes it even when showing
    ''' fails.
    ''' </summary>
    Private Sub tsbDrucken_Click(sender As Object, e As EventArgs) Handles tsbDrucken.Click
        Dim GLBENUTZERDRUCKEN As GLBENUTZERDRUCKEN = Nothing
        Try
            GLBENUTZERDRUCKEN = New GLBENUTZERDRUCKEN()
            GLBENUTZERDRUCKEN.ShowDialog()
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim ers As New Fehlermeldung(stacktrace, ex, False, "")
        Finally
            If Not GLBENUTZERDRUCKEN Is Nothing Then
                GLBENUTZERDRUCKEN.Close()
                GLBENUTZERDRUCKEN.Dispose()
            End If
        End Try
    End Sub

#End Region

#Region "uGridZuordnung"

    ''' <summary>
    ''' Uses the same guards as the tree check: no events, no loaded user, or an empty user field
    ''' leave the change without effect, and the first change while browsing raises the level to 2.
    ''' </summary>
    Private Sub ugZuordnung_CellChange(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugZuordnung.CellChange
        Try
            If KeineEvents OrElse dtADUSER.Rows.Count = 0 Then
                Exit Sub
            End If
            If iBSEbene < 2 Then
                If uteBENUTZER.Text.TrimEnd <> "" Then
                    iBSEbene = 2
                    Ebene()
                Else
                    Exit Sub
                End If
            End If
            ' For the XAW column, the cell's current value, read as a Boolean, is replaced by its
            ' inverse.
            If e.Cell.Column.Key.ToString = "XAW" Then
                e.Cell.Value = Not CBool(e.Cell.Value)
            End If
        Catch ex As Exception
            Dim stacktrace As New StackTrace()
            Dim ers As New Fehlermeldung(stacktrace, ex, False, "")
        End Try
    End Sub

#End Region

End Class
