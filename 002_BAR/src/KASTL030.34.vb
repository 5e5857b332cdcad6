' Configures this form's grids and menus and reacts to what the user does in them. The DRANZ
' layout handler styles the grid, shows five columns in a fixed order and hides the rest, then
' loads the saved layout and translates the grid. The info menu item reads the global settings row
' from KAVOR and stores the info directory in BAR_Global.PROGRAMM_INFO just before it opens the
' ANZINFO window. The EKANZ handlers keep KOF in step with MAR and, on each cell activation, set
' status text, leave edit mode and fill or remember values, with StartMerker set to True while
' that runs.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports GL
Imports GL.UFModule
Imports GL.GLModule
Imports Infragistics.Excel

Imports Infragistics.Win.UltraWinTabControl
Imports bsd.Winforms.Controls.NavigationFormsng

Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm



    Private Sub DRANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DRANZ.InitializeLayout

        ' With ZEBRA_EIN on, the colours come from iBSuGrid_InitFarben with the POANZ colour
        ' pairs. Otherwise only solid borders and middle vertical text alignment are set here.
        If BAR_Global.ZEBRA_EIN = True Then
            Call BAR_Subs.iBSuGrid_InitFarben(DRANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            DRANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            DRANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        Try
            ' If sender cannot be converted to iBSuGrid, the assignment throws and the Catch
            ' leaves the handler. Saved layout loading and translation at the end are then skipped
            ' as well.
            Dim Grid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
            Grid = sender
            With Grid.DisplayLayout.Bands(0)
                .ColHeadersVisible = True

                .Layout.Appearance.ForeColor = TLANZ_FARBE_V
                .Layout.Appearance.BackColor = TLANZ_FARBE_H

                e.Layout.EmptyRowSettings.ShowEmptyRows = True
                e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                e.Layout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button
                ' These Silver border colours are overwritten further down by TLANZ_FARBE_H, which
                ' is what the grid ends up with.
                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver
                e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                e.Layout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle
                e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
                e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True
                e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H


                ' Two border styles are assigned in a row; Solid, the later one, is the one in
                ' effect.
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4Thick
                e.Layout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
                e.Layout.Override.MaxSelectedRows = 0

                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.ExitEditMode _
                  Or RowLayoutCellNavigation.NextVisibleCellInScrollDirection

                e.Layout.Bands(0).Override.HeaderPlacement = HeaderPlacement.FixedOnTop

                Me.DRANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                Me.DRANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                Me.DRANZ.DisplayLayout.Override.DefaultRowHeight = 25

                ' The first checked menu item in the order 9, 10, 11, 12 sets the cell font size,
                ' and 8 points is used when none is checked. For example, with both tsm_11 and
                ' tsm_12 checked the size is 11.
                If Me.tsm_09.Checked = True Then
                    Me.DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
                ElseIf Me.tsm_10.Checked = True Then
                    Me.DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
                ElseIf Me.tsm_11.Checked = True Then
                    Me.DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
                ElseIf Me.tsm_12.Checked = True Then
                    Me.DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
                Else
                    Me.DRANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
                End If

                Me.DRANZ.AllowDrop = False

                Dim coli As Int32
                ' Every column is first made NoEdit. The five known keys, compared in lower case,
                ' then become ActivateOnly, so their cells can be activated but not edited. Any
                ' other column is hidden.
                For Each Col As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    Col.CellActivation = Activation.NoEdit
                    Select Case Col.Key.ToLower

                        Case "tnr"
                            Col.Header.Caption = "Nummer"
                            Col.Width = 100
                            Col.CellAppearance.TextHAlign = HAlign.Left
                            Col.Header.Appearance.TextHAlign = HAlign.Left
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.CellActivation = Activation.ActivateOnly
                            Col.CellClickAction = CellClickAction.EditAndSelectText
                            Col.AllowRowFiltering = DefaultableBoolean.False

                        Case "bez"
                            Col.Header.Caption = "Bezeichnung"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = HAlign.Left
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Width = 200
                            Col.SortIndicator = SortIndicator.Descending
                            Col.CellActivation = Activation.ActivateOnly
                            Col.CellClickAction = CellClickAction.EditAndSelectText
                            Col.CellAppearance.TextHAlign = HAlign.Left
                            Col.AllowRowFiltering = DefaultableBoolean.False
                            Col.Level = 0
                            Col.SortIndicator = SortIndicator.Descending

                        Case "me_"
                            Col.Header.Caption = "ME"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = HAlign.Left
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Width = 40
                            Col.SortIndicator = SortIndicator.Descending
                            Col.CellActivation = Activation.ActivateOnly
                            Col.CellClickAction = CellClickAction.EditAndSelectText
                            Col.CellAppearance.TextHAlign = HAlign.Left
                            Col.AllowRowFiltering = DefaultableBoolean.False
                            Col.Level = 0
                            Col.SortIndicator = SortIndicator.Descending

                        Case "std"
                            Col.Header.Caption = "h"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = HAlign.Right
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Width = 80
                            Col.SortIndicator = SortIndicator.Descending
                            Col.CellActivation = Activation.ActivateOnly
                            Col.CellClickAction = CellClickAction.EditAndSelectText
                            Col.CellAppearance.TextHAlign = HAlign.Right
                            Col.AllowRowFiltering = DefaultableBoolean.False
                            Col.Level = 0
                            Col.SortIndicator = SortIndicator.Descending

                        Case "ep_"
                            Col.Header.Caption = "€"
                            Col.Header.ToolTipText = ""
                            Col.Header.Appearance.TextHAlign = HAlign.Right
                            Col.Header.Appearance.BackColor = HeaderFarbe
                            Col.Width = 80
                            Col.SortIndicator = SortIndicator.Descending
                            Col.CellActivation = Activation.ActivateOnly
                            Col.CellClickAction = CellClickAction.EditAndSelectText
                            Col.CellAppearance.TextHAlign = HAlign.Right
                            Col.AllowRowFiltering = DefaultableBoolean.False
                            Col.Level = 0
                            Col.SortIndicator = SortIndicator.Descending

                        Case Else
                            Col.Hidden = True

                    End Select

                Next

                ' Fixes the display order to TNR, BEZ, ME_, STD, EP_ at positions 0 to 4. If one
                ' of these columns is missing from the band, the lookup throws and the Catch
                ' exits, so layout loading and translation do not run.
                coli = 0
                .Columns("TNR").Header.VisiblePosition = coli
                coli = coli + 1
                .Columns("BEZ").Header.VisiblePosition = coli
                coli = coli + 1
                .Columns("ME_").Header.VisiblePosition = coli
                coli = coli + 1
                .Columns("STD").Header.VisiblePosition = coli
                coli = coli + 1
                .Columns("EP_").Header.VisiblePosition = coli
                coli = coli + 1

            End With
        Catch ex As Exception
            Exit Sub
        End Try


        ' Runs only when all the setup above finished without an exception. The stored layout is
        ' loaded after the defaults have been applied, and then the grid is passed to the
        ' translation routine.
        If DRANZ.iBSLayoutVerwalten = True Then DRANZ.iBSLayoutLaden()
        iBSTranslate.iBSTranslateGrid(DRANZ)
    End Sub

    ''' <summary>
    ''' Re-shows the options menu and the export-type submenu after the PDF item is clicked, so the
    ''' user stays in the menu.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        Me.tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        ' The tooltip component's Enabled flag follows the checked state of the menu item.
        ' Afterwards the options menu is opened again.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        ' The command is created outside the Try so that the Finally block can dispose it on every
        ' path, including the early Exit Sub statements.
        Dim ODBC_CMD As New Odbc.OdbcCommand

        ODBC_CMD.Parameters.Clear()

        Try

            ODBC_CMD.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, not by name, so the order of the two
            ' Parameters.Add calls must match PROGRAMM, then BENUTZER.
            ODBC_CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            ODBC_CMD.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            ODBC_CMD.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            ODBC_CMD.CommandType = CommandType.Text

            daKAVOR.SelectCommand = ODBC_CMD

            ' Clearing first makes sure the table holds only the rows of this query, so Rows(0)
            ' below is the global settings row.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim drvor As String = ""

            ' With no global settings row, a message is built in ASKText from tagged items, T0 to
            ' T5 for text and B0 to B5 for buttons, with a single OK button. It is shown via ASK,
            ' and the window is not opened.
            If dtKAVOR.Rows.Count = 0 Then

                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")

                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")

                PutItemID(BAR_Global.ASKText, "BI", "F")

                BAR_Global.DollarStatus = 0

                Call ASK()

                Exit Sub

            End If

            ' A DBNull DRVOR cannot be converted to String, so it throws here and ends in the
            ' Catch, which reports the error and exits.
            drvor = dtKAVOR.Rows(0).Item("DRVOR")

            ' The INFO item is taken from the DRVOR string, trimmed, and the program folder is
            ' appended. For example, an INFO value of " D " gives "D\030 Stammteilleistungen".
            BAR_Global.PROGRAMM_INFO = GL.GLModule.iBSStr(GetItemID(drvor, "INFO")).Trim & "\030 Stammteilleistungen"

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            ' The Finally block also runs when the Try is left through Exit Sub, so the command is
            ' disposed whether the query succeeded, found no row or failed.
            Dim pufferReset = ODBC_CMD
            pufferReset.Dispose()
        End Try


        ' Exceptions in the query are reported and the window is not opened.
        Dim frm = New BAR.ANZINFO()
        ' As an owned form, the info window stays in front of this form and is minimized and
        ' closed together with it.
        AddOwnedForm(frm)
        frm.ShowInTaskbar = True
        frm.Text = "Stammteilleistungen"

        Try
            ' Show is non-modal, so this handler returns at once. Errors while showing or
            ' activating are reported through Fehlermeldung.
            frm.Show()
            frm.Activate()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        Finally

        End Try

    End Sub

    Private Sub AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles EKANZ.AfterRowActivate
    End Sub


    Private Sub EKANZ_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles EKANZ.CellChange

        ' The MAR cell's text is converted implicitly to Boolean. When it reads true, KOF is set
        ' to an empty string; otherwise KOF is set to 0.
        If EKANZ.ActiveCell.Column.Key = "MAR" Then
            If EKANZ.ActiveCell.Text Then
                EKANZ.ActiveRow.Cells("KOF").Value = ""
            Else
                EKANZ.ActiveRow.Cells("KOF").Value = 0
            End If
        End If

    End Sub

    Private Sub EKANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles EKANZ.AfterCellActivate

        ' The F7 caption is set on every cell activation, even when there is no active column.
        F7.Text = "F7: Abbruch"

        Try
            ' With no active cell, reading Column throws, and the Catch leaves the handler before
            ' StartMerker is touched.
            If EKANZ.ActiveCell.Column.Key = Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        Finally

        End Try
        ' StartMerker is True while the Select runs and is set back to False only when the Select
        ' completes. The early Exit Sub in the KA_ case leaves it True.
        StartMerker = True

        Select Case EKANZ.ActiveCell.Column.Key

            Case "ART"
                iBS_SetStatusText("Stammdatenart")

                ' Each handled column leaves edit mode right after activation, so the cell is only
                ' activated and not opened for editing.
                EKANZ.PerformAction(UltraGridAction.ExitEditMode)
                ' ArtOrg keeps the ART value the cell had on activation. A blank cell leaves the
                ' earlier ArtOrg unchanged.
                If iBSStr(EKANZ.ActiveCell.Value).Trim <> "" Then ArtOrg = iBSStr(EKANZ.ActiveCell.Value).Trim

            Case "SNR"

            Case "BEZ"
                iBS_SetStatusText("Bezeichnung")

                EKANZ.PerformAction(UltraGridAction.ExitEditMode)

            Case "ME_"
                iBS_SetStatusText("Mengeneinheit")

                EKANZ.PerformAction(UltraGridAction.ExitEditMode)

            Case "KA_"

                Try
                    ' For table type "G", a row whose SNR is non-blank and does not start with "#"
                    ' sends the cursor to the cell above, out of KA_. For example, SNR "#12" stays
                    ' on KA_, while SNR "12" is moved up. The blank check before it keeps
                    ' Substring(0, 1) in range, and any exception here is ignored.
                    If AusTabelle = "G" And iBSStr(EKANZ.ActiveRow.Cells("SNR").Value).Trim <> "" Then
                        If iBSStr(EKANZ.ActiveRow.Cells("SNR").Value).Trim.Substring(0, 1) <> "#" Then
                            EKANZ.PerformAction(UltraGridAction.AboveCell, True, True)
                            EKANZ.PerformAction(UltraGridAction.ExitEditMode)
                            Exit Sub
                        End If
                    End If
                Catch ex As Exception
                End Try
                ' An empty cost type is filled with letzte_ka, so a new row takes over the last
                ' cost type used.
                If iBSStr(EKANZ.ActiveCell.Value) = "" Then
                    EKANZ.ActiveRow.Cells("KA_").Value = letzte_ka
                End If
                iBS_SetStatusText("Kostenart")
                EKANZ.PerformAction(UltraGridAction.ExitEditMode)

            Case "EIN"
                iBS_SetStatusText("Eingabe")
                EKANZ.PerformAction(UltraGridAction.ExitEditMode)

            Case "RAF"
                iBS_SetStatusText("Rechenansatz für den Faktor")
                EKANZ.PerformAction(UltraGridAction.ExitEditMode)

            Case "RAL"
                iBS_SetStatusText("Rechenansatz für die Leistung")
                EKANZ.PerformAction(UltraGridAction.ExitEditMode)
        End Select

        StartMerker = False

    End Sub


End Class
