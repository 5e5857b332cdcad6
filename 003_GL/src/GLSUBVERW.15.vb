' Part of the GLSUBVERW form that sets up the Infragistics grids and drop-down combos and handles
' the form's button, cell-button and mouse events. The ugSB grid shows two bands: band 0 lists
' types, and band 1 lists their entries. Band 1's "Art" column gets its display texts from the
' rows already in ucboSB_ART, so that combo must be filled before ugSB lays itself out. The
' GLDLLVar archive settings decide which archive columns appear. Cell buttons in ugAdressen switch
' utcPGM tabs or start a mail. btnEIBE passes the form's current tax fields and the
' PAR_EIBE_user/PAR_EIBE_key values to a modal query dialog, and the parameter menu item reloads
' those values once its dialog closes.
Imports System.Security.Permissions
Imports System.DirectoryServices.AccountManagement
Imports Newtonsoft.Json

Imports CYLARIA.ENTW.iBS
Imports iBSWindowsControls2

Imports sev.DTA

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinTabControl

Imports Infragistics.Win.Misc


Partial Public Class GLSUBVERW
    Inherits iBSForm

#Region "Klassen-Deklarationen"

#End Region

#Region "Methoden"

#Region "Grids initialisieren"

    ''' <summary>
    ''' Lays out both bands of ugSB: band 0 is the list of types, and band 1 holds their dated
    ''' entries. Each band hides every column it does not name in its Select Case and then fixes the
    ''' visible order by position. Any exception is reported through Fehlermeldung and not rethrown,
    ''' so a failure part-way, for example a missing column key, leaves the layout only partly
    ''' applied.
    ''' </summary>
    Private Sub ugSB_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ugSB.InitializeLayout
        Try
            With e.Layout
                ' SB2KTO is an unbound column with no data behind it; it exists only to carry the
                ' wizard button that manages account assignments.
                .Bands(0).Columns.Add("SB2KTO")

                .EmptyRowSettings.ShowEmptyRows = True

                .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
                .UseFixedHeaders = True
                .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                ' Filtering is switched on for the layout as a whole, but band 0 turns it off
                ' again further down, because a band-level override takes precedence over the
                ' layout-level one.
                .Override.AllowRowFiltering = DefaultableBoolean.True
                .Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
                .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
                .Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                .Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
                .Override.AllowAddNew = AllowAddNew.No
                .Override.AllowDelete = DefaultableBoolean.False

                .Override.CellAppearance.TextVAlign = VAlign.Middle
                .Override.CellClickAction = CellClickAction.RowSelect
                .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
                .Override.RowSelectorHeaderStyle =
                    Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                .Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                .Override.HeaderStyle = HeaderStyle.WindowsXPCommand
                .Override.SelectTypeCell = SelectType.Single
                .Override.SelectTypeCol = SelectType.None
                .Override.SelectTypeRow = SelectType.Single
                .Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand

                ' This call receives the grid control itself rather than e.Layout.
                Call iBSuGrid_InitializeFilterRow(ugSB)

            End With

            With e.Layout.Bands(0)
                .Override.HeaderPlacement = HeaderPlacement.FixedOnTop
                .Override.AllowRowFiltering = DefaultableBoolean.False
                ' False means ascending, so the types are listed alphabetically by their
                ' description.
                .SortedColumns.Add("T_ART", False)

                .Override.RowSpacingBefore = 2
                .Override.RowSpacingAfter = 1

                ' Every column is disabled, which makes the grid read-only; the rows can still be
                ' selected because CellClickAction is RowSelect.
                For Each col In .Columns

                    col.CellActivation = Activation.Disabled

                    Select Case col.Key.ToLower
                        Case "sb2kto"
                            col.Header.Caption = ""
                            ' Setting MinWidth and MaxWidth equal to Width locks the column, so
                            ' ResizeAllColumns can only stretch the T_ART column.
                            col.Width = 40
                            col.MinWidth = col.Width
                            col.MaxWidth = col.Width
                            col.Style = ColumnStyle.Button
                            col.CellButtonAppearance.Image = My.Resources.wiz_16
                            col.ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
                            col.CellButtonAppearance.ImageHAlign = HAlign.Center
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.ToolTipText = "Zuordnungen zu Konten verwalten"

                        Case "art"
                            col.Header.Caption = "Art"
                            col.Width = 150
                            col.MinWidth = col.Width
                            col.MaxWidth = col.Width
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Left

                        Case "t_art"
                            col.Header.Caption = "Bezeichnung"
                            ' Width 1 serves only as a starting size; ResizeAllColumns then gives
                            ' this column whatever space the locked SB2KTO and ART columns leave
                            ' over.
                            col.Width = 1
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Left

                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                    End Select

                Next

                ' The counter places the three visible columns at positions 0, 1 and 2.
                ' Referencing a key that is not in the band throws, and that lands in the Catch
                ' below.
                Dim i As Int32 = 0

                .Columns("SB2KTO").Header.VisiblePosition = i
                i += 1
                .Columns("ART").Header.VisiblePosition = i
                i += 1
                .Columns("T_ART").Header.VisiblePosition = i
                i += 1

            End With

            With e.Layout.Bands(1)
                ' Entries are sorted ascending by their end-of-validity date.
                .SortedColumns.Add("GUELTIG_BIS", False)

                ' Builds a code-to-text map from the type combo, so that a band-1 ART cell showing
                ' a code is displayed with the matching T_ART description. A DBNull cell becomes
                ' an empty string through ToString.
                Dim vlSB As New Infragistics.Win.ValueList

                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In ucboSB_ART.Rows
                    vlSB.ValueListItems.Add(row.Cells("ART").Value.ToString, row.Cells("T_ART").Value.ToString)
                Next

                ' True is shown as "ja" and False as a blank, so the flag is visible only on rows
                ' that actually have a document.
                Dim vlTF As New Infragistics.Win.ValueList
                vlTF.ValueListItems.Add(True, "ja")
                vlTF.ValueListItems.Add(False, " ")

                For Each col In .Columns

                    col.CellActivation = Activation.Disabled

                    Dim keyTemp = col.Key.ToLower

                    Select Case keyTemp
                        Case "lfdnr"
                            col.Hidden = True
                            col.Header.Caption = "lfd.Nr."
                            col.Width = 50
                            col.MinWidth = col.Width
                            col.MaxWidth = col.Width
                            col.Format = "0"
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.ToolTipText = "Lfd.Nr."

                        Case "xident_archiv"
                            ' The document column appears when the archive system is ELO, or when
                            ' it is Starke together with this particular customer abbreviation; in
                            ' every other case it is hidden and removed from the column chooser.
                            If GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO OrElse
                            (GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.Starke AndAlso
                                GLDLLVar.KundenKuerzel = "DRALENOR_HAMM") Then

                                col.Header.Caption = "Dok."
                                col.Width = 40
                                col.MinWidth = col.Width
                                col.MaxWidth = col.Width
                                col.ValueList = vlTF

                                ' For ELO and Starke the cell is rendered as a button that appears
                                ' when the mouse hovers over it, so a click can be handled per
                                ' row.
                                If GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.ELO OrElse
                            GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.Starke Then
                                    col.Style = ColumnStyle.Button
                                    col.ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
                                Else
                                    col.Style = ColumnStyle.Edit
                                End If
                                col.CellAppearance.TextHAlign = HAlign.Center
                                col.Header.Appearance.TextHAlign = HAlign.Center
                                col.Header.ToolTipText = "archiviertes Dokument"
                            Else

                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If

                        Case "art"
                            col.Header.Caption = "Art"
                            col.Width = 150
                            col.MinWidth = col.Width
                            col.MaxWidth = col.Width
                            ' Uses the value list built above, so the stored type code is
                            ' displayed as its description.
                            col.ValueList = vlSB
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.ToolTipText = "Art"

                        Case "gueltig_von"
                            col.Header.Caption = "von"
                            col.Width = 80
                            col.MinWidth = col.Width
                            col.MaxWidth = col.Width
                            col.Format = "dd.MM.yyyy"
                            col.CellAppearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.ToolTipText = "gültig von"

                        Case "gueltig_bis"
                            col.Header.Caption = "bis"
                            col.Width = 80
                            col.MinWidth = col.Width
                            col.MaxWidth = col.Width
                            col.Format = "dd.MM.yyyy"
                            col.CellAppearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.ToolTipText = "gültig bis"

                        Case "ktext"
                            col.Header.Caption = "Kurztext"
                            ' Like T_ART in band 0, this width-1 column is the one that takes up
                            ' the remaining row width, because all its neighbours are locked.
                            col.Width = 1
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.ToolTipText = "Kurztext"

                        Case "dat_wiedervorlage"
                            col.Header.Caption = "Wiedervor."
                            col.Width = 80
                            col.MinWidth = col.Width
                            col.MaxWidth = col.Width
                            col.Format = "dd.MM.yyyy"
                            col.CellAppearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.ToolTipText = "Wiedervorlage"

                        Case "ident_archiv"
                            ' The DMS identifier is shown only for the Starke archive combined
                            ' with this customer abbreviation, which is a narrower condition than
                            ' the one for the document flag column.
                            If GLDLLVar.Archivsystem = iBSVariable.enumArchivsystem.Starke AndAlso
                            GLDLLVar.KundenKuerzel = "DRALENOR_HAMM" Then


                                col.Header.Caption = "DMS"
                                col.Width = 80
                                col.MinWidth = col.Width
                                col.MaxWidth = col.Width
                                col.CellAppearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.TextHAlign = HAlign.Left
                            Else
                                col.Hidden = True
                                col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                            End If

                        Case Else
                            col.Hidden = True
                            col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                    End Select

                Next

                ' Hidden columns (LFDNR always, and the two archive columns depending on the
                ' configuration) still receive a position, which keeps the relative order fixed if
                ' one of them is shown through the column chooser.
                Dim i As Int32 = 0

                .Columns("LFDNR").Header.VisiblePosition = i
                i += 1
                .Columns("XIDENT_ARCHIV").Header.VisiblePosition = i
                i += 1
                .Columns("ART").Header.VisiblePosition = i
                i += 1
                .Columns("GUELTIG_VON").Header.VisiblePosition = i
                i += 1
                .Columns("GUELTIG_BIS").Header.VisiblePosition = i
                i += 1
                .Columns("KTEXT").Header.VisiblePosition = i
                i += 1
                .Columns("DAT_WIEDERVORLAGE").Header.VisiblePosition = i
                i += 1
                .Columns("IDENT_ARCHIV").Header.VisiblePosition = i
                i += 1

            End With
            ' Applied to the whole grid only after both bands have their captions and visibility
            ' set.
            iBSTranslateGrid(ugSB)

        Catch ex As Exception
            ' The exception is reported but not rethrown; the form stays open with whatever layout
            ' was already applied.
            Dim neuFehler As New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Reduces the state combo's drop-down to a single, headerless text column. There is no Try
    ''' block here, so an exception, for example from a missing T_BUNDESLAND key, propagates to the
    ''' caller.
    ''' </summary>
    Private Sub ucboFS_BUNDESLAND_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
        Handles ucboFS_BUNDESLAND.InitializeLayout

        With e.Layout
            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            .Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            .Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
            .Bands(0).ColHeadersVisible = False
            .Bands(0).HeaderVisible = False
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
            ' Sorted ascending by the displayed state name, not by the hidden key.
            .Bands(0).SortedColumns.Add("T_BUNDESLAND", False)

        End With


        With e.Layout.Bands(0)

            For Each col In .Columns

                Select Case col.Key.ToUpper
                    Case "T_BUNDESLAND"
                        col.Width = 1
                        ' After the column is shrunk to width 1, it is auto-sized to the text of
                        ' the visible rows; ExtendLastColumn then stretches it to fill the
                        ' drop-down.
                        col.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left

                    Case Else
                        col.Hidden = True

                End Select

            Next

            Dim i As Int32 = 0

            .Columns("T_BUNDESLAND").Header.VisiblePosition = i
            i += 1

        End With

    End Sub

    ''' <summary>
    ''' Routes cell-button clicks in the address grid. The three count columns jump to the matching
    ''' tab page, and the mail column starts a mail to the same row's E_MAIL1 address. Other keys do
    ''' nothing. The Finally block resets the cursor in every case, even though only the mail branch
    ''' changes it.
    ''' </summary>
    Private Sub ugAdressen_ClickCellButton(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) _
        Handles ugAdressen.ClickCellButton

        Try

            Select Case e.Cell.Column.Key.ToUpper

                Case "XANZ_GLFREISTELLUNG"
                    ' Setting Active alone only moves the focus highlight; setting Selected on the
                    ' now-active tab is what brings its page into view.
                    utcPGM.Tabs("FS").Active = True
                    utcPGM.ActiveTab.Selected = True

                Case "XANZ_UST1TG"
                    utcPGM.Tabs("UST1TG").Active = True
                    utcPGM.ActiveTab.Selected = True

                Case "XANZ_GLBESCHEINIGUNG"
                    utcPGM.Tabs("SB").Active = True
                    utcPGM.ActiveTab.Selected = True

                Case "XE_MAIL1"
                    Me.Cursor = Cursors.WaitCursor
                    ' Pumps the message queue so the wait cursor is actually drawn before the mail
                    ' call runs.
                    Application.DoEvents()
                    ' iBSStr converts the cell value before the call; the remaining two arguments
                    ' are passed as empty strings.
                    Rufe_MailTo(iBSStr(e.Cell.Row.Cells("E_MAIL1").Value), "", "")

            End Select


        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New StackTrace(), ex, False, "")

        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' On a right click, makes the row under the pointer the active and selected row, so that any
    ''' code reading ugAdressen's active or selected row afterwards works on the row that was
    ''' clicked.
    ''' </summary>
    Private Sub ugAdressen_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ugAdressen.MouseDown
        If (e.Button = Windows.Forms.MouseButtons.Right) Then

            Dim ue As Infragistics.Win.UIElement =
                ugAdressen.DisplayLayout.UIElement.ElementFromPoint(New System.Drawing.Point(e.X, e.Y))

            If ue IsNot Nothing Then
                ' Passing True lets GetContext search the parent elements as well, so a click
                ' anywhere inside a cell resolves to its row. A click on a header or on blank
                ' space yields Nothing.
                Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow =
                    TryCast(ue.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow), True),
                            Infragistics.Win.UltraWinGrid.UltraGridRow)

                ' if a row is not empty
                If row IsNot Nothing AndAlso
                Not row.IsEmptyRow AndAlso
                Not row.IsSummaryRow Then
                    ' Empty placeholder rows and summary rows are skipped because they carry no
                    ' data record.
                    row.Activated = True
                    row.Selected = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets up the company combo's drop-down with the description first and the company number
    ''' second, both visible with headers.
    ''' </summary>
    Private Sub ucboFS_FIRMA_InitializeLayout(ByVal sender As System.Object,
                                              ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
        Handles ucboFS_FIRMA.InitializeLayout

        With e.Layout
            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            .Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            .Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
            .Bands(0).SortedColumns.Add("FIRMA", False)

        End With


        With e.Layout.Bands(0)

            For Each col In .Columns

                Select Case col.Key.ToUpper
                    Case "FIRMA"
                        col.Header.Caption = "Firma"
                        col.Width = 50
                        col.MinWidth = col.Width
                        col.MaxWidth = col.Width
                        ' The number is zero-padded to three digits, so 7 is displayed as "007".
                        col.Format = "000"
                        col.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                        col.CellAppearance.TextHAlign = HAlign.Center
                        col.Header.Appearance.TextHAlign = HAlign.Center

                    Case "BEZ1"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 1
                        col.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left

                    Case Else
                        col.Hidden = True

                End Select

            Next

            Dim i As Int32 = 0

            ' BEZ1 is moved to position 0 even though the list is sorted by FIRMA.
            .Columns("BEZ1").Header.VisiblePosition = i
            i += 1
            .Columns("FIRMA").Header.VisiblePosition = i
            i += 1

        End With

    End Sub

    ''' <summary>
    ''' Opens GLAbfrageEIBE in query mode, seeded with the current record's identifier, state, and
    ''' trimmed tax and security numbers, plus the EIBE credentials from the program parameters. The
    ''' dialog is modal, and the Finally block closes and disposes it however the dialog ends. If
    ''' the constructor throws, Abfrage stays Nothing and nothing is disposed.
    ''' </summary>
    Private Sub btnEIBE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEIBE.Click

        Dim Abfrage As GLAbfrageEIBE = Nothing

        Try

            Abfrage = New GLAbfrageEIBE
            Abfrage.EinAufrufArt = GLAbfrageEIBE.enumAufurfArt.Abfrage
            ' iBSLng and iBSInt convert the raw control values.
            Abfrage.EinIDENT = iBSLng(uneIDENT.Value)
            Abfrage.EinBundesland = iBSInt(ucboFS_BUNDESLAND.Value)
            Abfrage.EinSteuerNr = uteFS_STEUER_NR.Text.Trim
            Abfrage.EinSicherheitsNr = uteFS_SICHERHEITS_NR.Text.Trim
            Abfrage.EinEIBE_user = PAR_EIBE_user
            Abfrage.EinEIBE_key = PAR_EIBE_key
            ' Tells the dialog which program is calling it.
            Abfrage.EinAufrufendesProgramm = "GLSUBVERW"
            Abfrage.ShowDialog()

        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New StackTrace(), ex, False, "")

        Finally
            If Not Abfrage Is Nothing Then
                Abfrage.Close()
                Abfrage.Dispose()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Sets up the allowance combo's drop-down: only the T_FREIBETRAG text is visible, and the
    ''' headers are hidden.
    ''' </summary>
    Private Sub ucboFS_FREIBETRAG_InitializeLayout(ByVal sender As Object,
                                                   ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) _
        Handles ucboFS_FREIBETRAG.InitializeLayout

        With e.Layout
            .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            .Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            .Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
            .Bands(0).ColHeadersVisible = False
            .Bands(0).HeaderVisible = False
            .Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
            ' The sort uses the hidden FREIBETRAG column rather than the displayed text, so the
            ' entries appear in key order and not in alphabetical order.
            .Bands(0).SortedColumns.Add("FREIBETRAG", False)

        End With


        With e.Layout.Bands(0)

            For Each col In .Columns

                Select Case col.Key.ToUpper
                    Case "T_FREIBETRAG"
                        col.Width = 1
                        col.PerformAutoResize(PerformAutoSizeType.VisibleRows)
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.Header.Appearance.TextHAlign = HAlign.Left

                    Case Else
                        col.Hidden = True

                End Select

            Next

            Dim i As Int32 = 0

            .Columns("T_FREIBETRAG").Header.VisiblePosition = i
            i += 1

        End With

    End Sub

    ''' <summary>
    ''' Opens the program-parameter dialog only at level 1; at any other level the method returns at
    ''' once, and the Finally block finds nothing to dispose.
    ''' </summary>
    Private Sub tsmiProgrammParameter_Click(sender As Object, e As EventArgs) Handles tsmiProgrammParameter.Click
        Dim Abfrage As PAR_GLSUBVERW = Nothing

        Try

            If iBSEbene <> 1 Then
                Return
            End If

            Abfrage = New PAR_GLSUBVERW

            Abfrage.ShowDialog()

            ' Parameters are reloaded whatever result the dialog returns, so changed values such
            ' as PAR_EIBE_user and PAR_EIBE_key take effect without reopening the form.
            LeseProgrammParameter()

        Catch ex As Exception
            Dim neuFehler As New Fehlermeldung(New StackTrace(), ex, False, "")

        Finally
            If Not Abfrage Is Nothing Then
                Abfrage.Close()
                Abfrage.Dispose()
            End If

        End Try
    End Sub

#End Region

#End Region

End Class
