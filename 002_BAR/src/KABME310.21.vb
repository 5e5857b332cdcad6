' These handlers drive a grid of sheet positions (BPANZ) and a delete action on the KABMED table,
' and they toggle between that grid and an address list. Clicking or activating a BPANZ cell
' stores the row's OZ_ value in OZAktuell and LEPO. It then walks the OZANZ rows through L_HOLE_OZ
' until one returns True, and refreshes through L_ANZ_OZ. When the activated cell holds "•", the
' handler also counts the KABMED rows for company, project, sheet and OZ, and asks for
' confirmation through ASK. On OK it deletes those rows, reports the count and reloads with
' L_HOLE_BP and L_ANZ_OZ. State is shared through fields such as StartMerker, ASKText and
' DollarStatus, and the dialog slots must be filled before each ASK call.
Imports System.Data.Odbc

Imports GL.GLModule
Imports GL.UFModule
Imports GL.iBSTranslate

Imports BAR.BAR_Global
Imports BAR.BAR_Subs


Imports Infragistics.Win.UltraWinGrid


Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Datenfelder"

#End Region
#Region "Event"

    ''' <summary>
    ''' Handles both navigation and deletion. The delete decision is taken from the cell value
    ''' before any navigation code runs.
    ''' </summary>
    Private Sub BPANZ_AfterCellActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles BPANZ.AfterCellActivate
        Dim LOESCHE As String = "N"

        ' While StartMerker is True, the handler returns at once and changes nothing.
        If StartMerker Then Exit Sub
        If BPANZ.ActiveCell Is Nothing Then Exit Sub

        ' LOESCHE becomes "J" only when the active cell's value equals "•". If the comparison
        ' throws, for example on a value that cannot be compared as text, the flag stays "N" and
        ' only navigation happens.
        Try
            If BPANZ.ActiveCell.Value = "•" Then
                LOESCHE = "J"
            End If
        Catch ex As Exception

        End Try

        Try
            ' If the active row has no OZ_ cell or reading it fails, the handler leaves before the
            ' cursor, LEPO or any grid is touched.
            OZAktuell = iBSStr(BPANZ.ActiveRow.Cells("OZ_").Value)
        Catch ex As Exception
            Exit Sub
        End Try

        Cursor.Current = Cursors.WaitCursor

        LEPO = OZAktuell ' für Focus-Merker

        Dim row As UltraGridRow

        ' The scan stops at the first row for which L_HOLE_OZ returns True. If none does, every
        ' row is passed and L_ANZ_OZ still runs afterwards.
        For Each row In OZANZ.Rows
            If L_HOLE_OZ(row) Then
                Exit For
            End If
        Next row

        L_ANZ_OZ()

        ' The delete path runs after navigation, so the OZ display has already been switched to
        ' the clicked position when the question appears.
        If LOESCHE = "J" Then
            Dim _Count As Integer = 0
            Dim _ODBC_COMMAND As New OdbcCommand
            Try
                _ODBC_COMMAND.Connection = cnnPGMKAIBS
                _ODBC_COMMAND.Parameters.Clear()
                ' ODBC binds "?" placeholders by the order in which parameters are added, not by
                ' name. FIRMA, PROJEKT, BLATT and OZ must therefore be added in this order.
                _ODBC_COMMAND.CommandText = "SELECT ADRESSE FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ? AND OZ = ?"
                _ODBC_COMMAND.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                _ODBC_COMMAND.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' The sheet value is trimmed, while OZ is passed exactly as read from the grid
                ' cell.
                _ODBC_COMMAND.Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(BLATT.Value).Trim
                _ODBC_COMMAND.Parameters.Add("OZ", OdbcType.Char).Value = iBSStr(BPANZ.ActiveRow.Cells("OZ_").Value)
                _ODBC_COMMAND.CommandType = CommandType.Text

                daKABME1.SelectCommand = _ODBC_COMMAND

                ' A fresh table is filled on each request. If the query fails, the error is
                ' reported and no question appears.
                dtKABME1 = New DataTable
                daKABME1.Fill(dtKABME1)
                ' The count shown in the question is the number of rows returned. For example, 3
                ' matching entries yield "Sollen alle '3' Ansätze ...".
                _Count = dtKABME1.Rows.Count

            Catch _EX As Exception
                Dim _Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, _EX, False, "")
                Exit Sub

            Finally
                ' The command is disposed here, yet the same object is used again below for the
                ' DELETE.
                If _ODBC_COMMAND IsNot Nothing Then _ODBC_COMMAND.Dispose()
            End Try
            ASKText = ""
            ' ASKText is cleared and every slot is written, so no text from an earlier dialog
            ' remains. T0–T5 hold text lines, B0–B5 hold button labels and BI holds the icon key.
            ' The position named in the text comes from G_DROZ, not from the OZ_ cell.
            PutItemID(ASKText, "T0", "Sollen alle '" & _Count & "' Ansätze der Position '" & G_DROZ & "' in dem Aufmaßblatt '" & BLATT.Text & "' gelöscht werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Abbruch")
            PutItemID(ASKText, "B1", "OK")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ' DollarStatus is reset before ASK. The delete runs only when ASK leaves it at 2,
            ' which the code pairs with "OK" in slot B1. Choosing "Abbruch" in B0 therefore
            ' deletes nothing.
            DollarStatus = 0
            ASK()

            If DollarStatus = 2 Then
                Try
                    _ODBC_COMMAND.Connection = cnnPGMKAIBS
                    _ODBC_COMMAND.Parameters.Clear()
                    ' The DELETE uses the same four keys as the count query, so it targets the
                    ' rows that were counted. _Count is overwritten with the number of rows
                    ' actually affected.
                    _ODBC_COMMAND.CommandText = "DELETE KABMED WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ? AND OZ = ? "
                    _ODBC_COMMAND.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    _ODBC_COMMAND.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    _ODBC_COMMAND.Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(BLATT.Value).Trim
                    _ODBC_COMMAND.Parameters.Add("OZ", OdbcType.Char).Value = iBSStr(BPANZ.ActiveRow.Cells("OZ_").Value)
                    _ODBC_COMMAND.CommandType = CommandType.Text
                    _Count = _ODBC_COMMAND.ExecuteNonQuery

                Catch _EX As Exception

                    ' On failure, a message dialog is shown first and the error is logged after it
                    ' is closed. The handler then exits without reloading the grids.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das Löschen der Ansätze ist fehlgeschlagen!")
                    PutItemID(ASKText, "T1", "Weitere Infos nach Auslösen mit Enter.")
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
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    Dim _Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, _EX, False, "")
                    Exit Sub
                Finally
                    If _ODBC_COMMAND IsNot Nothing Then _ODBC_COMMAND.Dispose()
                End Try
                ASKText = ""
                ' The reported number is the ExecuteNonQuery result. It can differ from the number
                ' asked about if KABMED changed in between.
                PutItemID(ASKText, "T0", "Es wurden '" & _Count & "' Ansätze gelöscht!")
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
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                ' The position grid is reloaded before the OZ display, so the deleted entries
                ' disappear from both.
                L_HOLE_BP()
                L_ANZ_OZ()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Performs the same OZ navigation as AfterCellActivate but never deletes, whatever the cell
    ''' holds.
    ''' </summary>
    Private Sub BPANZ_ClickCell(ByVal sender As Object, ByVal e As ClickCellEventArgs) Handles BPANZ.ClickCell

        If StartMerker Then Exit Sub
        If BPANZ.ActiveCell Is Nothing Then Exit Sub

        Try
            OZAktuell = iBSStr(BPANZ.ActiveRow.Cells("OZ_").Value)
        Catch ex As Exception
            Exit Sub
        End Try

        Cursor.Current = Cursors.WaitCursor

        LEPO = OZAktuell ' für Focus-Merker

        Dim row As UltraGridRow

        For Each row In OZANZ.Rows
            If L_HOLE_OZ(row) Then
                Exit For
            End If
        Next row

        L_ANZ_OZ()

    End Sub


    ''' <summary>
    ''' Builds the BPANZ layout. DOZ, TEX, EPF and DEL are shown in that fixed order, and every
    ''' other column is hidden. Colours depend on ZEBRA_EIN, and a saved layout and translation are
    ''' applied last.
    ''' </summary>
    Private Sub BPANZ_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles BPANZ.InitializeLayout

        iBS_SetStatusText("")
        Me.Refresh()

        ' In zebra mode, iBSuGrid_InitFarben supplies the alternating colours. Otherwise the
        ' borders are solid and each visible column gets TLANZ colours below.
        If ZEBRA_EIN Then
            iBSuGrid_InitFarben(BPANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            BPANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            BPANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            BPANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Dim ColIDX As Integer
        Dim Col As UltraGridColumn
        Dim ColKEY As String

        Try
            With e.Layout.Bands(0)

                ' One level and a single hidden group "T1" hold every column, so the grid shows as
                ' a plain row of columns.
                .LevelCount = 1

                .Groups.Clear()
                .GroupHeadersVisible = False

                .Groups.Add("T1")

                e.Layout.GroupByBox.Hidden = True

                ' When tsm_GRID_FIX is checked, the widths set below are kept; otherwise all
                ' columns are resized to fill the grid.
                If tsm_GRID_FIX.Checked Then
                    e.Layout.AutoFitStyle = AutoFitStyle.None
                Else
                    e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                End If

                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default

                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32

                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

                e.Layout.Override.MaxSelectedRows = 1
                e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.Never

                BPANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                BPANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness

                BPANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                BPANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                BPANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' DEL is styled as a button before the loop. The loop sets its group and level
                ' again in the "del" case.
                .Columns("DEL").Style = ColumnStyle.Button
                .Columns("DEL").Group = .Groups("T1")
                .Columns("DEL").Level = 0
                For Each Col In .Columns

                    ' Every column is read-only. A click on DEL only selects the cell, which
                    ' raises AfterCellActivate and its delete path.
                    Col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                    Col.Group = .Groups("T1")
                    ColKEY = Col.Key.ToLower
                    Select Case ColKEY
                        Case "doz"
                            ' The caption includes the row count of dtBPO. For example, 12 rows
                            ' give LB_Blatt followed by " [12 OZ]".
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = LB_Blatt & " [" & dtBPO.Rows.Count & " OZ]"
                            Col.Width = 100
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Col.Level = 0
                        Case "tex"
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Kurztext"
                            Col.Width = 200
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.BackColor = HeaderFarbe
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).ToolTipText = "Kurztext der Positionen."
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            If Not ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Col.Level = 0
                        Case "epf"
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "EP €"
                            Col.Width = 100
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            If Not ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Col.Level = 0
                        Case "del"
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = ""
                            Col.Width = 50
                            ' The tooltip text embeds the sheet shown when the layout is built,
                            ' not when the tooltip is hovered.
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).ToolTipText = "Löschen (Nach Anklicken) aller Ansätze dieser Position in dem aktuellen Aufmaßblatt (=" & BLATT.Text & ")!"
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.Image = My.Resources.trash_16
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                            CType(Col.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.BackColor = HeaderFarbe
                            Col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            If Not ZEBRA_EIN Then
                                Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                Col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            Col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            Col.Level = 0
                            Col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
                        ' Any column other than the four named ones is hidden and cannot be
                        ' brought back through the column chooser.
                        Case Else
                            Col.Hidden = True
                            Col.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next Col

                ' ColIDX counts from 0, so the visible positions are DOZ 0, TEX 1, EPF 2 and DEL
                ' 3.
                ColIDX = 0
                e.Layout.Bands(0).Columns("DOZ").Header.VisiblePosition = ColIDX
                ColIDX = ColIDX + 1
                e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = ColIDX
                ColIDX = ColIDX + 1
                e.Layout.Bands(0).Columns("EPF").Header.VisiblePosition = ColIDX
                ColIDX = ColIDX + 1
                e.Layout.Bands(0).Columns("DEL").Header.VisiblePosition = ColIDX
                ColIDX = ColIDX + 1

            End With

        Catch ex As Exception

            ' An error here is logged and ends the method. Active-row colours, layout loading and
            ' translation are then skipped.
            Dim _Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Active-row colours are set on every band, but only in zebra mode.
        If ZEBRA_EIN Then
            Try
                Dim band As UltraGridBand
                Dim override As UltraGridOverride
                For Each band In BPANZ.DisplayLayout.Bands

                    override = band.Override

                    override.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    override.ActiveRowAppearance.BackColor = AKT_ZEILE_H
                Next
            Catch ex As Exception

                Dim _Fehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' A managed saved layout is loaded after the defaults, so its settings take precedence
        ' over those set above.
        If BPANZ.iBSLayoutVerwalten Then
            BPANZ.iBSLayoutLaden()
        End If

        iBSTranslateGrid(BPANZ)

    End Sub

    ''' <summary>
    ''' The button text doubles as the state. "Adressen" means positions are currently shown, so a
    ''' click shows addresses and relabels the button, and the other text does the reverse. BSANZ is
    ''' hidden in both cases.
    ''' </summary>
    Private Sub tsb_ADR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_ADR.Click

        BSANZ.Hide()

        If Me.tsb_ADR.Text = "Adressen" Then
            BPANZ.Hide()
            L_HOLE_AD()
            Me.tsb_ADR.Text = "Blattpositionen"
        Else
            ADANZ.Hide()
            L_HOLE_BP()
            Me.tsb_ADR.Text = "Adressen"
        End If

    End Sub

#End Region


End Class
