' Partial form code that sets up the DRANZ grid's look and columns, formats numbers for the Excel
' export, and reacts to three user actions: a toolbar click passed on to a menu item, a font-size
' cycle for OZANZ, and a row-height change in MEANZ. The layout handler takes captions from dtZMA
' and chooses between per-column colours and the zebra colour routine depending on ZEBRA_EIN. It
' loads the saved layout and translates the grid only after all defaults are set. The resize
' handler stores the new height, asks the user through ASKText and ASK, and then sets MEANZ_ME
' before calling L_MEANZ_ZH.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports Infragistics.Shared
Imports System.Threading.Thread
Imports Aloaha_ZUGFeRD
Imports Infragistics.Documents.Excel
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports System.Drawing
Imports System.Drawing.Printing
Imports Ionic.Zip
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Variablen

    Private Sub DRANZ_InitializeLayout(ByVal sender As Object, ByVal e As UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout
        ' Any exception in the setup below leads to the Return in the Catch, so neither the saved
        ' layout nor the translation at the end of this method is applied.
        Try

            Dim dgTMP As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
            ' The sender is converted to the grid type without a check; if it is some other type,
            ' the conversion throws and the handler returns early.
            dgTMP = sender

            Dim bCurrentBand As UltraGridBand

            ' Only the first band is configured, so any child bands keep their defaults.
            bCurrentBand = dgTMP.DisplayLayout.Bands(0)
            bCurrentBand.ColHeadersVisible = True

            bCurrentBand.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            bCurrentBand.Header.Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True


            ' These band-wide default colours are the same ones that the column loop applies again
            ' to each cell when zebra colouring is off.
            bCurrentBand.Layout.Appearance.ForeColor = TLANZ_FARBE_V
            bCurrentBand.Layout.Appearance.BackColor = TLANZ_FARBE_H

            ' müsste Grund der alten Anzeige sein "W13", "Kostenart", "Bez"

            bCurrentBand.Groups.Clear()
            ' The groups are cleared first so that a repeated initialization does not meet an
            ' existing T1. Every visible column is placed in this one group, and its header is
            ' hidden just below.
            bCurrentBand.Groups.Add("T1")

            bCurrentBand.GroupHeadersVisible = False

            e.Layout.EmptyRowSettings.ShowEmptyRows = False

            e.Layout.ScrollBounds = ScrollBounds.ScrollToFill
            e.Layout.UseFixedHeaders = False
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

            e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.None

            e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
            e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle

            e.Layout.Override.CellClickAction = CellClickAction.RowSelect

            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False

            '  Änderungen 01.02.2023: 
            ' ich will nur die Anzahl der Zeilen sehen

            '20.06.2021 neu 
            '  27.06.2023 
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.Resources.filter_aus_16

            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex

            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

            e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.Never
            'ich brauche kein gruping
            e.Layout.GroupByBox.Hidden = True

            ' These border colours replace the Silver set a few lines above, because the later
            ' assignment wins.
            e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.BorderStyle = UIElementBorderStyle.TwoColor

            ' This assignment replaces the TwoColor style on the previous line, so only Solid
            ' takes effect.
            e.Layout.BorderStyle = UIElementBorderStyle.Solid


            e.Layout.Override.MaxSelectedRows = 0

            ' 23.08.2024 neu
            e.Layout.Bands(0).Override.HeaderPlacement = HeaderPlacement.FixedOnTop
            e.Layout.EmptyRowSettings.ShowEmptyRows = False

            DRANZ.AllowDrop = False

            ' VB array bounds are upper bounds, so there is one slot more than there are columns.
            ' With 5 columns the indices run from 0 to 5, and slot 5 stays Nothing.
            Dim arrH(dtZMA.Columns.Count) As String

            ' One Try covers the whole loop. A failure is reported through Fehlermeldung and stops
            ' filling, so later slots stay Nothing and Case Else can give those columns an empty
            ' caption.
            Try
                For i As Integer = 0 To dtZMA.Columns.Count - 1
                    arrH(i) = iBSStr(dtZMA.Columns(i).Caption).Trim
                Next
            Catch ex As Exception
                Dim err = New Fehlermeldung(New StackTrace, ex)
            End Try


            For Each col As UltraGridColumn In bCurrentBand.Columns
                ' Every column, the hidden "oz" one included, is made read-only to the user before
                ' its specific settings are applied.
                col.CellActivation = Activation.ActivateOnly
                ' For each grid column this loop runs once per data table column. Each
                ' pass applies the same Select Case again, and in Case Else the caption comes from
                ' arrH at the index of the data table column whose name matches the key.
                For i As Integer = 0 To dtZMA.Columns.Count - 1
                    ' The key is lowercased, so "DOZ" and "doz" both reach Case "doz". The name
                    ' comparison inside Case Else, however, is case-sensitive.
                    Select Case col.Key.ToLower
                        Case "doz" ' Spaten
                            col.Header.Caption = "OZ"
                            col.Width = 100
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellActivation = Activation.ActivateOnly
                            col.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then  ' 20.10.2023  wenn Zebra aus ist dann die Farbe für die Zeilen abholen
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If

                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            ' Every named case ends by putting the column into the single group
                            ' T1, so it takes part in the grouped layout.
                            col.Group = bCurrentBand.Groups.Item("T1")
                        Case "bez" ' Text
                            col.Header.Caption = "Kurztext"
                            col.Width = 200
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellActivation = Activation.ActivateOnly
                            col.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Group = bCurrentBand.Groups.Item("T1")

                        Case "me"
                            col.Header.Caption = "ME"
                            col.Width = 40
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellActivation = Activation.ActivateOnly
                            col.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Group = bCurrentBand.Groups.Item("T1")

                        Case "std_vor" ' Vorgabe
                            col.Header.Caption = "Vorgabe(h)"
                            col.Width = 80
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellActivation = Activation.ActivateOnly
                            col.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Group = bCurrentBand.Groups.Item("T1")

                        Case "std_ges" ' Einfache Summe
                            col.Header.Caption = "Ist(h)"
                            col.Width = 80
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellActivation = Activation.ActivateOnly
                            col.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Group = bCurrentBand.Groups.Item("T1")

                        Case "oz"
                            ' The "oz" column is only hidden. It gets no caption, width or group,
                            ' and it stays outside T1.
                            col.Hidden = True
                        Case Else
                            ' A caption is taken only on the pass where the data table column name
                            ' equals the key exactly. For example, with columns DOZ, BEZ, KW1, the
                            ' column KW1 gets arrH(2). A grid column with no matching name keeps
                            ' its own caption but still gets width 80 and centred cells.
                            If dtZMA.Columns(i).ColumnName = col.Key Then
                                col.Header.Caption = arrH(i)
                            End If
                            col.Width = 80
                            col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            col.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellActivation = Activation.ActivateOnly
                            col.CellClickAction = CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Group = bCurrentBand.Groups.Item("T1")

                    End Select
                Next
            Next

            ' With zebra on, the alternating colours come from the POANZ palette through
            ' iBSuGrid_InitFarben. With zebra off, the cells already hold the TLANZ colours from
            ' the loop, and only the border style and vertical alignment are set here.
            If ZEBRA_EIN = True Then
                iBSuGrid_InitFarben(dgTMP, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
            Else
                dgTMP.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                dgTMP.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                dgTMP.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
            End If

        Catch ex As Exception
            ' Leaving here skips loading the saved layout and translating the grid.
            Return

        End Try

        ' The saved layout is loaded after all defaults have been applied, and translation runs
        ' last on whichever captions result.
        If DRANZ.iBSLayoutVerwalten Then
            DRANZ.iBSLayoutLaden()
        End If
        iBSTranslate.iBSTranslateGrid(DRANZ)
    End Sub

    ''' <summary>
    ''' This is attached to the Excel exporter, not to the grid. The keys are compared
    ''' case-sensitively in upper case.
    ''' </summary>
    Private Sub DRANZ_InitializeColumn(sender As Object, e As ExcelExport.InitializeColumnEventArgs) Handles UltraGridExcelExporter.InitializeColumn
        Try
            Select Case e.Column.Key
                Case "DOZ"
                Case "BEZ"
                Case "ME"

                Case Else
                    ' Every column except DOZ, BEZ and ME gets thousands grouping and three
                    ' decimals. For example, 1234.5 is exported as 1,234.500, with separators
                    ' following Excel's locale. Errors are swallowed, so a failing column is
                    ' exported with the default format.
                    e.ExcelFormatStr = "###,###,##0.000"

            End Select

        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsb_KAL370_1OZ_Click(sender As Object, e As EventArgs) Handles tsb_KAL370_1OZ.Click
        ' The button is marked checked, and then the menu item's click is raised, so both entries
        ' run the same menu handler.
        tsb_KAL370_1OZ.Checked = True
        tsm_KAL3701.PerformClick()
    End Sub

    Private Sub tsb_FONT_Click(sender As Object, e As EventArgs) Handles tsb_FONT.Click

        KASOUT.SOUND("tick", 0)
        ' The button text records the current size and drives a cycle of 8, 10 and 12 points. For
        ' example, "Font 10" switches OZANZ to 12pt and relabels the button "Font 12".
        If tsb_FONT.Text = "Font 8" Then
            OZANZ.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            tsb_FONT.Text = "Font 10"
        ElseIf tsb_FONT.Text = "Font 10" Then
            OZANZ.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            tsb_FONT.Text = "Font 12"
        ElseIf tsb_FONT.Text = "Font 12" Then
            OZANZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            tsb_FONT.Text = "Font 8"
        Else
            ' Any other label resets the font to 8pt but leaves the text unchanged. The next click
            ' then lands in this branch again unless the text is set to one of the three values
            ' elsewhere.
            OZANZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        End If

    End Sub

    Private Sub MEANZ_AfterRowResize(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles MEANZ.AfterRowResize

        ' While StartMerker is True, a resize is ignored completely: no height is stored and no
        ' question is asked.
        If StartMerker = True Then
            Exit Sub
        End If

        ' The height is read from the resized row, e.Row.
        MEANZ_ZH = e.Row.Height

        ' The dialog text is built as keyed items. The T0 to T5 keys hold message lines, B0 to B5
        ' hold button labels, and BI holds "?". Unused slots are set to empty strings.
        ASKText = ""
        PutItemID(ASKText, "T0", "Sie haben die Zeilenhöhe des Datenrasters geändert!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Sollen mit dieser Zeilenhöhe die Eingabefelder für Kommentar, Faktor, Ansatz... geändert werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Eingabefelder")
        PutItemID(ASKText, "B1", "Standard wieder herstellen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        ' DollarStatus is reset before ASK, so a value left over from an earlier dialog cannot
        ' choose the branch.
        DollarStatus = 0
        ASK()
        ' Only the value 1 selects "E". Every other value, including an untouched 0, selects "I".
        ' Both branches call L_MEANZ_ZH, so it runs after every answer given to the dialog.
        Select Case DollarStatus
            Case 1 ' ohne Prisma 
                MEANZ_ME = "E"
                L_MEANZ_ZH()
            Case Else ' es soll dei Standardhöhe mit Prisma sein
                MEANZ_ME = "I"
                L_MEANZ_ZH()
        End Select

    End Sub

End Class
