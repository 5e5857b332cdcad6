' Loads formula building blocks from table KASFOR into the grid FOANZ and drives the grid from
' there. L_HOLE_FO reads either all rows or those whose NUMMER or BEZ contain the search text in
' SUEIN. It copies the trimmed number and description into dtFOR and binds that table to FOANZ.
' Binding raises FOANZ_InitializeLayout, which shapes the single band and uses dtKASFOR's row
' count as the FNR header, so dtKASFOR must be filled before binding. Activating a row copies its
' FNR into H_NUMMER and calls L_ANZ, while KeyDown maps navigation keys to grid actions; both
' handlers do nothing while StartMerker is True.
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Class KASFO080
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Rebuilds dtKASFOR and dtFOR from the database on every call. On success ma_1 holds the first
    ''' number found and the grid shows the new list; any exception is reported through
    ''' GL.Fehlermeldung and ends the method.
    ''' </summary>
    Private Sub L_HOLE_FO()
        Call iBS_SetStatusText("Einlesen Formelbausteine aktiv...")
        ' Repaints the form so the status text is visible before the query runs on the UI thread.
        Me.Refresh()
        Dim cmD As New Odbc.OdbcCommand
        cmD.Parameters.Clear()

        Try

            dtFOR = New DataTable
            ' Column keys FNR and BEZ must match the keys InitializeLayout checks in lower case
            ' and the names used in AfterRowActivate. Made first, so that L_ANL_NEU can add the
            ' first entry to an empty list.
            dtFOR.Columns.Add("FNR", GetType(String))
            dtFOR.Columns.Add("BEZ", GetType(String))

            ' An empty search field lists every block whose NUMMER is greater than the text "0",
            ' in NUMMER order.
            If SUEIN.Value = "" Then
                cmD.Connection = cnnPGMKAIBS
                cmD.CommandText = "SELECT * FROM KASFOR WHERE NUMMER > ? ORDER BY NUMMER"
                cmD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                cmD.CommandType = CommandType.Text
                daKASFOR.SelectCommand = cmD
                dtKASFOR = New DataTable
                dtKASFOR.Clear()
                daKASFOR.Fill(dtKASFOR)

                ' With no blocks at all the user gets an info box and the grid is hidden; the
                ' method returns without binding dtFOR.
                If dtKASFOR.Rows.Count = 0 Then

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Es sind keine Formelbausteine vorhanden!")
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
                    PutItemID(ASKText, "BI", "I") ' 'A' zeigt das Antwortsymbol an 'F' das Fragesymbol 'I' das Infosymbol (Standard) 'H' das Hinweissymbol
                    DollarStatus = 0
                    Call ASK()
                    FOANZ.Hide()

                    Exit Sub
                End If
            Else
                cmD.Connection = cnnPGMKAIBS
                ' Both parameters get the same value wrapped in %, so the match is on a substring:
                ' search text 12 becomes %12% and matches numbers such as 120 or 312. ODBC binds ?
                ' placeholders by position, so the Add order must follow the SQL.
                cmD.CommandText = "SELECT * FROM KASFOR WHERE LOWER(NUMMER) LIKE ? OR LOWER(BEZ) LIKE ? ORDER BY NUMMER"
                cmD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                cmD.Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                cmD.CommandType = CommandType.Text
                daKASFOR.SelectCommand = cmD
                dtKASFOR = New DataTable
                dtKASFOR.Clear()
                daKASFOR.Fill(dtKASFOR)

                ' Unlike the case above, the grid is neither hidden nor rebound here, so it keeps
                ' showing the previous list.
                If dtKASFOR.Rows.Count = 0 Then

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keinen Formelbaustein mit dem Suchbegriff '" & SUEIN.Value & "' gefunden!")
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
                    PutItemID(ASKText, "BI", "I") ' 'A' zeigt das Antwortsymbol an 'F' das Fragesymbol 'I' das Infosymbol (Standard) 'H' das Hinweissymbol
                    DollarStatus = 0
                    Call ASK()

                    Exit Sub
                End If
            End If

            ' L_PB_ANZ is started with the row count and closed with AUS after the loop,
            ' bracketing one UPB.PerformStep per row.
            L_PB_ANZ("EIN", dtKASFOR.Rows.Count)

            Dim z As Integer = 0

            For F = 0 To dtKASFOR.Rows.Count - 1

                ' ma_1 keeps the first number in NUMMER order, which is also the first row the
                ' grid will show.
                If F = 0 Then
                    ma_1 = GL.iBSStr(dtKASFOR.Rows(F).Item("NUMMER")).Trim
                End If
                UPB.PerformStep()

                With dtKASFOR.Rows(F)
                    Dim anz As Integer = dtKASFOR.Rows.Count
                    Dim FNR As String = GL.iBSStr(.Item("NUMMER")).Trim
                    Dim FBEZ As String = GL.iBSStr(.Item("BEZ")).Trim


                    ' The positional Add follows the column order FNR, BEZ created above.
                    dtFOR.Rows.Add(FNR, FBEZ)

                End With

            Next F
            L_PB_ANZ("AUS", 0)
            ' Setting DataSource raises FOANZ_InitializeLayout, which reads dtKASFOR's row count
            ' for the header, so this must come after the fill.
            FOANZ.DataSource = dtFOR

            FOANZ.Show()

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
            Exit Sub

        Finally
            ' Finally runs on every exit, including the Exit Sub returns after the info boxes, so
            ' the command is disposed in each case.
            If Not cmD Is Nothing Then
                cmD.Dispose()
            End If
        End Try

    End Sub

    Private Sub FOANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles FOANZ.KeyDown

        ' StartMerker blocks keyboard handling while it is True; the same guard sits in
        ' AfterRowActivate.
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue

            Case vbKeyUp        'eine Zeile nach oben
                FOANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                ' Setting Handled keeps the key from being processed a second time by the grid's
                ' own key handling.
                e.Handled = True

            Case vbKeyDown      'eine Zeile nach unten
                FOANZ.PerformAction(UltraGridAction.BelowRow, False, False)
                e.Handled = True

            Case vbKeyRight     'eine Spalte nach rechts
                FOANZ.PerformAction(UltraGridAction.PrevCell, False, False)
                e.Handled = True

            Case vbKeyLeft      'eine Spalte nach links
                FOANZ.PerformAction(UltraGridAction.NextCell, False, False)
                e.Handled = True

            Case vbKeyPageDown  'eine Seite nach unten
                FOANZ.PerformAction(UltraGridAction.PageDownRow, False, False)
                e.Handled = True

            Case vbKeyPageUp    'eine Seite nach oben
                FOANZ.PerformAction(UltraGridAction.PageUpRow, False, False)
                e.Handled = True

            Case vbKeyHome      'erste Zeile 
                FOANZ.PerformAction(UltraGridAction.FirstRowInBand, False, False)
                e.Handled = True

            Case vbKeyEnd       'letzte Zeile
                FOANZ.PerformAction(UltraGridAction.LastRowInBand, False, False)
                e.Handled = True

            ' Return has no action and leaves Handled False, so the grid's default handling
            ' applies.
            Case vbKeyReturn

        End Select
    End Sub

    Private Sub FOANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles FOANZ.AfterRowActivate

        If StartMerker = True Then Exit Sub
        ' Without an active row there is no FNR cell to read.
        If FOANZ.ActiveRow Is Nothing Then Exit Sub

        Try
            H_NUMMER.Value = GL.iBSStr(FOANZ.ActiveRow.Cells("FNR").Value).Trim
            L_ANZ()
        Catch ex As Exception
            ' On any failure the same two steps are tried once more, and only an error in this
            ' second attempt is reported.
            Try
                H_NUMMER.Value = GL.iBSStr(FOANZ.ActiveRow.Cells("FNR").Value).Trim
                L_ANZ()
            Catch ex1 As Exception
                Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex1)
            End Try
        End Try

    End Sub

    Private Sub FOANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles FOANZ.InitializeLayout

        ' ZEBRA_EIN picks between the shared colour scheme and plain solid borders; the same flag
        ' later decides the column colours.
        If ZEBRA_EIN = True Then
            Call iBSuGrid_InitFarben(FOANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)

        Else

            FOANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            FOANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            FOANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

        End If

        Try
            With e.Layout.Bands(0)

                ' One level plus a single group T1, which every column joins below, puts all
                ' visible columns side by side under hidden group headers.
                .LevelCount = 1
                .Groups.Clear()
                .ClearGroupByColumns()
                .GroupHeadersVisible = False


                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                e.Layout.Override.CellClickAction = CellClickAction.RowSelect           'Zeilen selectierbar
                e.Layout.Override.RowSelectors = DefaultableBoolean.True                'Icons Zeile sichtbar
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex 'Positionsnummer oder Zeilennr OZStyle
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton ' Für Positionssuche OZHEADER
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver 'für Rahmen
                ' With RowSelect on click and MaxSelectedRows 1, at most one row is selected at a
                ' time.
                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = ShowInkButton.Never
                FOANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue

                FOANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness

                FOANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                FOANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                FOANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue



                'Spalten Einstellugen
                Dim Such As UltraGridColumn
                Dim enumerator As ColumnEnumerator = .Columns.GetEnumerator()

                While enumerator.MoveNext

                    Such = enumerator.Current
                    ' Each column is made read-only and placed into group T1 before its key
                    ' decides how it is styled.
                    Such.CellActivation = Activation.NoEdit
                    Such.Group = .Groups("T1")


                    Select Case Such.Key.ToLower

                        Case "fnr"

                            ' The FNR header shows the number of blocks loaded instead of a title:
                            ' 37 rows give "37", and none gives "0" under the format #####0.
                            Such.Header.Caption = GL.iBSInt(dtKASFOR.Rows.Count).ToString("#####0")
                            Such.Width = 60
                            Such.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            Such.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            Such.Header.Appearance.BackColor = HeaderFarbe
                            Such.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Such.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Such.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Such.CellAppearance.BackColor = OZANZ_FARBE_H
                            Such.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            ' Without zebra colours, the TLANZ colours replace the OZANZ ones just
                            ' set.
                            If ZEBRA_EIN = False Then
                                Such.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Such.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                        Case "bez"

                            Such.Header.Caption = "Bezeichnung"
                            Such.Width = 200
                            Such.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Such.Header.Appearance.BackColor = HeaderFarbe
                            Such.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            Such.CellAppearance.ForeColor = OZANZ_FARBE_V
                            Such.CellAppearance.BackColor = OZANZ_FARBE_H
                            Such.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Such.Level = 0
                            Such.Level = 0
                            If ZEBRA_EIN = False Then
                                Such.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Such.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If


                        Case Else


                            ' Only FNR and BEZ stay visible; a column with any other key is
                            ' hidden.
                            Such.Hidden = True


                    End Select
                End While

                ' Fixed visible positions put FNR first and BEZ second, whatever the column order
                ' in the source. Columns("FNR") throws if the key is missing, and the Catch
                ' reports that.
                Dim Reihen As Integer = 0
                e.Layout.Bands(0).Columns("FNR").Header.VisiblePosition = Reihen
                Reihen += 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Reihen
                Reihen += 1

            End With

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)

            ' Returning here also skips the active-row colours and the translation below.
            Exit Sub
        End Try
        Try

            ' Active-row colours are set for every band in the layout, not just band 0.
            For Each band As Infragistics.Win.UltraWinGrid.UltraGridBand In FOANZ.DisplayLayout.Bands

                With band.Override

                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                End With

            Next
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

        ' This is reached only when both blocks above succeed, since each Catch ends the method.
        GL.iBSTranslate.iBSTranslateGrid(FOANZ)

    End Sub

End Class
