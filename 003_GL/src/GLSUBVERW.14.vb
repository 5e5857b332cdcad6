' Partial form class that sets up two grids on the form: ugFS and ugSB. For ugFS it builds a
' fixed, read-only column layout. Its lookup lists are copied from the uosFS_ART and
' ucboFS_FREIBETRAG controls, so those controls must already be filled when the grid layout
' initializes. For ugSB it blocks selection of top-band rows and handles cell-button clicks. A
' click either opens the GLSUBVERW_SB2KTO dialog for the current IDENT and ART or shows the linked
' archive document. Exceptions in the ugSB handlers are passed to Fehlermeldung with the current
' stack trace instead of being rethrown.
Partial Public Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when ugFS binds its data source and configures the grid in one pass. First it sets the
    ''' band-wide grid behaviour (filter row, single-column sort, row-only selection, no adding or
    ''' deleting). Then it builds three value lists, formats each known column by key, hides all
    ''' other columns and fixes the visible column order.
    ''' </summary>
    Private Sub ugFS_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugFS.InitializeLayout

        With e.Layout
            .EmptyRowSettings.ShowEmptyRows = True
            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            .UseFixedHeaders = True
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
            .Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
            .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
            .Override.CellAppearance.BorderColor = Color.Silver
            .Override.RowAppearance.BorderColor = Color.Silver
            .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            .Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            .Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

        End With


        ' Called after the With block so the filter row is set up on top of the override settings
        ' assigned above.
        iBSuGrid_InitializeFilterRow(ugFS)


        ' Second argument False sorts ascending, so the oldest GUELTIG_VON comes first. The same
        ' field is shown as the scroll tip while dragging the scrollbar.
        e.Layout.Bands(0).SortedColumns.Add("GUELTIG_VON", False)
        e.Layout.Bands(0).ScrollTipField = "GUELTIG_VON"

        ' Copies the option set's items into a separate list, so the grid shows the same display
        ' text for ART codes as the uosFS_ART control.
        Dim vListArt As Infragistics.Win.ValueList
        vListArt = New Infragistics.Win.ValueList
        For Each vlItem As Infragistics.Win.ValueListItem In uosFS_ART.ValueList.ValueListItems
            vListArt.ValueListItems.Add(vlItem.DataValue, vlItem.DisplayText)
        Next

        Dim vListFreibetrag As Infragistics.Win.ValueList
        vListFreibetrag = New Infragistics.Win.ValueList
        ' Runs over whatever rows ucboFS_FREIBETRAG holds at this moment. If it is still empty,
        ' the FREIBETRAG column shows raw numbers.
        For Each ugRow As Infragistics.Win.UltraWinGrid.UltraGridRow In ucboFS_FREIBETRAG.Rows
            ' The key goes through iBSInt so it matches the integer values in the grid column. A
            ' Nothing in T_FREIBETRAG would make ToString throw.
            vListFreibetrag.ValueListItems.Add(iBSInt(ugRow.Cells("FREIBETRAG").Value), ugRow.Cells("T_FREIBETRAG").Value.ToString())
        Next

        Dim vListOk As Infragistics.Win.ValueList
        vListOk = New Infragistics.Win.ValueList
        ' Used for the document column: True shows "ja", False shows an underscore, so rows
        ' without an archived document stay visually quiet.
        vListOk.ValueListItems.Add(True, "ja")
        vListOk.ValueListItems.Add(False, "_")


        For Each ugColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            ' Every column is disabled before the Select Case, so the whole grid is display-only.
            ' The case branches below only change how columns look or whether they are hidden.
            ugColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

            ' Keys are compared in lower case, so column names from the data source match
            ' regardless of their casing. Any key not listed falls to Case Else and is hidden.
            Select Case ugColumn.Key.ToLower
                Case "lfdnr"
                    ugColumn.Header.Caption = "lfd.Nr."
                    ugColumn.Width = 50
                    ugColumn.Format = "0"
                    ugColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugColumn.Header.ToolTipText = "Lfd.Nr."

                Case "xident_archiv"
                    ' AndAlso binds tighter than OrElse. The column therefore shows when SDSArchiv
                    ' is "JA", or the archive system is ELO, or the system is Starke together with
                    ' the one KundenKuerzel value tested. For example, Starke with a different
                    ' KundenKuerzel and SDSArchiv "NO" hides it.
                    If GLDLLVar.SDSArchiv = "JA" OrElse GLDLLVar.Archivsystem = enumArchivsystem.ELO OrElse
                        GLDLLVar.Archivsystem = enumArchivsystem.Starke AndAlso GLDLLVar.KundenKuerzel = "DRALENOR_HAMM" Then
                        ugColumn.Header.Caption = "Dok."
                        ugColumn.Width = 40
                        ugColumn.ValueList = vListOk
                        ' Only these two archive systems get a clickable button, which
                        ' ugSB_ClickCellButton-style handling relies on. In the SDSArchiv-only
                        ' case the cell stays a plain edit-style display.
                        If GLDLLVar.Archivsystem = enumArchivsystem.ELO OrElse GLDLLVar.Archivsystem = enumArchivsystem.Starke Then
                            ugColumn.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
                            ugColumn.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
                        Else
                            ugColumn.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Edit
                        End If
                        ugColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ugColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ugColumn.Header.ToolTipText = "archiviertes Dokument"
                    Else
                        ugColumn.Hidden = True
                        ugColumn.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End If

                Case "art"
                    ugColumn.Header.Caption = "Art"
                    ugColumn.Width = 100
                    ugColumn.ValueList = vListArt
                    ugColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugColumn.Header.ToolTipText = "Art"

                Case "firma"
                    ugColumn.Header.Caption = "für Fa."
                    ugColumn.Width = 60
                    ugColumn.Format = "000"
                    ugColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    ugColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    ugColumn.Header.ToolTipText = "gültig für Firma"

                Case "gueltig_von"
                    ugColumn.Header.Caption = "von"
                    ugColumn.Width = 80
                    ugColumn.Format = "dd.MM.yyyy"
                    ugColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    ugColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    ugColumn.Header.ToolTipText = "gültig von"

                Case "gueltig_bis"
                    ugColumn.Header.Caption = "bis"
                    ugColumn.Width = 80
                    ugColumn.Format = "dd.MM.yyyy"
                    ugColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    ugColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    ugColumn.Header.ToolTipText = "gültig bis"

                Case "fin_nr"
                    ugColumn.Header.Caption = "Fin.Amt"
                    ugColumn.Width = 60
                    ugColumn.Format = "0000"
                    ugColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                    ugColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                    ugColumn.Header.ToolTipText = "Finanzamt"

                Case "fifiamt_finanzamt"
                    ugColumn.Header.Caption = "Bezeichnung"
                    ugColumn.Width = 160
                    ugColumn.ValueList = vListArt
                    ugColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugColumn.Header.ToolTipText = "Bezeichnung des Finanzamts"

                Case "steuer_nr"
                    ugColumn.Header.Caption = "Steuer-Nr."
                    ugColumn.Width = 120
                    ugColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugColumn.Header.ToolTipText = "Steuer-Nr."

                Case "sicherheits_nr"
                    ugColumn.Header.Caption = "Sicherheits-Nr."
                    ugColumn.Width = 120
                    ugColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugColumn.Header.ToolTipText = "Sicherheits-Nr."

                Case "freibetrag"
                    ugColumn.Header.Caption = "Freibetrag"
                    ugColumn.Width = 100
                    ugColumn.ValueList = vListFreibetrag
                    ugColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    ugColumn.Header.ToolTipText = "Freibetrag"

                Case "ident_archiv"
                    ' The raw archive identifier is visible only for the Starke system combined
                    ' with the specific KundenKuerzel. Everywhere else it stays a hidden data
                    ' column that other code can still read.
                    If GLDLLVar.Archivsystem = enumArchivsystem.Starke AndAlso GLDLLVar.KundenKuerzel = "DRALENOR_HAMM" Then
                        ugColumn.Header.Caption = "DMS"
                        ugColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    Else
                        ugColumn.Hidden = True
                        ugColumn.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End If

                Case Else
                    ugColumn.Hidden = True
                    ugColumn.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True

            End Select

        Next

        ' Positions are assigned in a fixed sequence from 0 to 11, including columns hidden above.
        ' The Columns indexer needs all twelve keys to exist in the bound data, or the lookup
        ' fails.
        Dim iNr As Integer = 0


        e.Layout.Bands(0).Columns("LFDNR").Header.VisiblePosition = iNr
        iNr = iNr + 1

        e.Layout.Bands(0).Columns("XIDENT_ARCHIV").Header.VisiblePosition = iNr
        iNr = iNr + 1

        e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = iNr
        iNr = iNr + 1

        e.Layout.Bands(0).Columns("FIRMA").Header.VisiblePosition = iNr
        iNr = iNr + 1

        e.Layout.Bands(0).Columns("GUELTIG_VON").Header.VisiblePosition = iNr
        iNr = iNr + 1

        e.Layout.Bands(0).Columns("GUELTIG_BIS").Header.VisiblePosition = iNr
        iNr = iNr + 1

        e.Layout.Bands(0).Columns("FIN_NR").Header.VisiblePosition = iNr
        iNr = iNr + 1

        e.Layout.Bands(0).Columns("FIFIAMT_FINANZAMT").Header.VisiblePosition = iNr
        iNr = iNr + 1

        e.Layout.Bands(0).Columns("STEUER_NR").Header.VisiblePosition = iNr
        iNr = iNr + 1

        e.Layout.Bands(0).Columns("SICHERHEITS_NR").Header.VisiblePosition = iNr
        iNr = iNr + 1

        e.Layout.Bands(0).Columns("FREIBETRAG").Header.VisiblePosition = iNr
        iNr = iNr + 1

        e.Layout.Bands(0).Columns("IDENT_ARCHIV").Header.VisiblePosition = iNr
        iNr = iNr + 1


        ' Runs last so it works on the captions and tooltips already assigned above.
        iBSTranslateGrid(ugFS)


    End Sub

    ''' <summary>
    ''' Stops any row of the top band in ugSB from being selected. The existing selection is cleared
    ''' and the change is cancelled, so only rows of child bands can be selected.
    ''' </summary>
    Private Sub ugSB_BeforeSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeSelectChangeEventArgs) Handles ugSB.BeforeSelectChange

        Try

            ' Only row selections are checked; cell and column selection changes pass through
            ' unchanged.
            If e.Type Is GetType(Infragistics.Win.UltraWinGrid.UltraGridRow) Then
                If e.NewSelections.Rows.Count > 0 Then
                    ' Only the first newly selected row is checked. A mixed selection whose first
                    ' row is in band 0 is rejected as a whole.
                    If e.NewSelections.Rows(0).Band.Index = 0 Then
                        ugSB.Selected.Rows.Clear()
                        e.Cancel = True
                    End If
                End If
            End If

        Catch ex As Exception
            ' Fehlermeldung is created only for its side effect. The error is reported there and
            ' the event continues without rethrowing.
            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches on the clicked column key. SB2KTO opens the assignment dialog modally, and
    ''' XIDENT_ARCHIV opens the archived document of the clicked row in the configured archive
    ''' system.
    ''' </summary>
    Private Sub ugSB_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ugSB.ClickCellButton
        ' Declared outside the Try so the Finally block can close and dispose the dialog even when
        ' setup or ShowDialog throws.
        Dim iForm As GLSUBVERW_SB2KTO = Nothing

        Try

            ' The key is upper-cased so the Case labels match regardless of how the column was
            ' named.
            Dim strKey As String = e.Cell.Column.Key.ToUpper
            Select Case strKey
                Case "SB2KTO"
                    iForm = New GLSUBVERW_SB2KTO

                    ' The IDENT comes from the form's uneIDENT editor, not from the grid row.
                    iForm.EinIDENT = iBSLng(uneIDENT.Value)

                    ' ART and T_ART are read from the grid's active row rather than from
                    ' e.Cell.Row.
                    iForm.EinART = iBSStr(ugSB.ActiveRow.Cells("ART").Value)
                    iForm.EinT_ART = iBSStr(ugSB.ActiveRow.Cells("T_ART").Value)


                    ' Blocks until the dialog is closed; the Finally block then releases it.
                    iForm.ShowDialog()
                Case "XIDENT_ARCHIV"
                    If GLDLLVar.Archivsystem = enumArchivsystem.ELO Then
                        'Dokument anzeigen
                        Call DMSDokumentAnzeigen(iBSStr(e.Cell.Row.Cells("IDENT_ARCHIV").Value), 0, 0, 0, 0, 0, "")
                    ElseIf GLDLLVar.Archivsystem = enumArchivsystem.Starke Then
                        ' Takes the company from GLDLLVar.Firma together with the row's archive
                        ' identifier. If no archive system matches either branch, the click does
                        ' nothing.
                        Call DMSStarkeFSSB(GLDLLVar.Firma, iBSStr(e.Cell.Row.Cells("IDENT_ARCHIV").Value))
                    End If
            End Select

        Catch ex As Exception
            ' Errors from either branch are reported the same way and not rethrown, so the grid
            ' stays usable.
            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ex, False, "")
        Finally
            ' iForm is only set in the SB2KTO branch. For archive clicks it stays Nothing and
            ' nothing is disposed.
            If iForm IsNot Nothing Then
                iForm.Close()
                iForm.Dispose()
            End If

        End Try


    End Sub

End Class
