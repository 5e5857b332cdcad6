' Sets up the POANZ grid so that it shows only three read-only columns in a fixed order, and fills
' the first empty row of the TLEIN grid from a stored record. POANZ_InitializeLayout styles the
' grid, hides every column except POV, BEZ and ANS, and then applies active-row colours and
' translation. L_TL_KOPIE either hands off to L_TL_KOPIE_EKT when tsm_EKT is checked, or reads one
' KABTL record and its KABEKT rows through the shared cnnPGMKAIBS connection. It loads them into
' the form-level tables dtKABTL and dtKABEKT, then copies their values into TLEIN. Errors in
' either method are reported through GL.Fehlermeldung and end the method early.
Imports System.Data.Odbc
Imports GL.GLModule
Imports GL.UFModule
Imports GL.iBSTranslate
Imports Infragistics.Win.UltraWinGrid

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when POANZ binds its data source, and only band 0 is styled column by column. If the
    ''' first Try fails, the method exits before the active-row colours and iBSTranslateGrid are
    ''' applied, so the grid stays untranslated.
    ''' </summary>
    Private Sub POANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles POANZ.InitializeLayout

        'allgemeines ( siehe GWD_InitializeLayout )
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)
            Dim angezeigt As Integer
            ' Every column is put into group T1 on level 0, a single-row header layout;
            ' GroupHeadersVisible hides the group's own header.
            band.LevelCount = 1
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")
            band.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' Caps row selection at 100 rows; with CellClickAction RowSelect a click selects the
            ' whole row rather than a cell.
            e.Layout.Override.MaxSelectedRows = 100
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

            'für die Zellenzeile
            POANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            POANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            'Spalten
            Dim col As UltraGridColumn
            ' Walks every column of band 0, so columns added to the data source later are also
            ' handled; anything not matched below is hidden.
            Dim colenum As ColumnEnumerator = band.Columns.GetEnumerator
            Do While colenum.MoveNext = True
                col = colenum.Current

                With col
                    ' All columns start editable, but each of the three visible cases sets NoEdit
                    ' again, so in practice none of the shown cells can be edited.
                    .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    .Group = band.Groups("T1")
                End With

                ' The key is lowercased, so POV, Pov and pov all match the same case.
                Select Case col.Key.ToLower
                    Case "pov"
                        With col
                            .Header.Caption = "TL"
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            .Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            .Width = 35
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        End With
                    Case "bez"
                        With col
                            .Header.Caption = "Referenzposition"
                            .Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            .Width = 200
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                            .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        End With

                    Case "ans"
                        With col
                            .Header.Caption = "Ansatz €"
                            .Header.ToolTipText = "Rechtsklick: Wahlweise Spalten ausgeblenden oder nach horizontale Änderungen speichern"
                            .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                            .Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            .Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            .Width = 100
                            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                            .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            .CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                            .CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            .Level = 0

                        End With


                    ' Hidden columns are also excluded from the column chooser, so users cannot
                    ' bring them back through the row-selector header button.
                    Case Else
                        With col
                            .Hidden = True
                            .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                        End With
                End Select

            Loop
            ' Positions are set after the loop so that the order is POV=0, BEZ=1, ANS=2 regardless
            ' of the order of columns in the source; angezeigt ends at 3.
            angezeigt = 0

            e.Layout.Bands(0).Columns("POV").Header.VisiblePosition = angezeigt
            angezeigt = angezeigt + 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = angezeigt
            angezeigt = angezeigt + 1
            e.Layout.Bands(0).Columns("ANS").Header.VisiblePosition = angezeigt
            angezeigt = angezeigt + 1

        Catch ex As Exception
            ' The error is reported and the method leaves, skipping the remaining Try blocks.
            Dim ST As New Diagnostics.StackTrace(True)
            Dim FEHLER As New GL.Fehlermeldung(ST, ex, False)
            Exit Sub

        End Try

        ' Applies the same active-row fore and back colours to every band, not just band 0.
        Try
            Dim bands As BandsCollection = POANZ.DisplayLayout.Bands
            Dim band As UltraGridBand
            Dim ov As UltraGridOverride
            For Each band In bands
                ov = band.Override
                ov.ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                ov.ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                ov = Nothing
            Next band
        Catch ex As Exception
            Dim ST As New Diagnostics.StackTrace(True)
            Dim FEHLER As New GL.Fehlermeldung(ST, ex, False)
            Exit Sub
        End Try


        'Übersetzung aller Forms dieses Programmes
        '-----------------------------------------
        iBSTranslateGrid(POANZ)

    End Sub

    ''' <summary>
    ''' Copies one KABTL record, selected by PR_FIRMA, pr_ref, _oz and _tl, into the first empty
    ''' TLEIN row, together with its cost values from KABEKT. The parameters are ByRef but are only
    ''' read here.
    ''' </summary>
    Private Sub L_TL_KOPIE(ByRef pr_ref As String, ByRef _oz As String, ByRef _tl As Integer)
        ' When tsm_EKT is checked, the whole copy is handed to L_TL_KOPIE_EKT and nothing below
        ' runs.
        If tsm_EKT.Checked Then
            L_TL_KOPIE_EKT(pr_ref, _oz, _tl)
            Exit Sub
        End If

        Dim command As New OdbcCommand
        Try
            command.Parameters.Clear()
            command.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by the order of Parameters.Add, not by name, so the
            ' four Adds must stay in the order FIRMA, PROJEKT, OZ, NR.
            command.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
            command.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            command.Parameters.Add("PROJEKT", OdbcType.Char).Value = pr_ref
            command.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            command.Parameters.Add("NR", OdbcType.Int).Value = _tl
            command.CommandType = CommandType.Text
            daKABTL.SelectCommand = command
            ' The old table is emptied before the field is pointed at a new one, so any other
            ' holder of the old reference sees it empty; Fill then builds the columns from the
            ' query result.
            dtKABTL.Clear()
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

        Catch ex As Exception
            Dim ST As New Diagnostics.StackTrace(True)
            Dim FEHLER As New GL.Fehlermeldung(ST, ex, False)
            Exit Sub
        Finally
            If Not command Is Nothing Then
                command.Dispose()
            End If
        End Try

        ' xxx collects the text of the row's thirteen input cells (BEZ, ME_, KA1 to KA9, RAF, RAL)
        ' to decide whether the row is still blank.
        Dim xxx As String = ""
        Try
            For Each ROW As UltraGridRow In TLEIN.Rows
                xxx = ROW.Cells("BEZ").Value & ROW.Cells("ME_").Value & ROW.Cells("KA1").Value & ROW.Cells("KA2").Value & ROW.Cells("KA3").Value & ROW.Cells("KA4").Value & ROW.Cells("KA5").Value & ROW.Cells("KA6").Value & ROW.Cells("KA7").Value & ROW.Cells("KA8").Value & ROW.Cells("KA9").Value & ROW.Cells("RAF").Value & ROW.Cells("RAL").Value
                ' Only a row whose thirteen cells concatenate to an empty string is filled, and
                ' Exit For stops after the first such row. If TLEIN has no blank row, nothing is
                ' copied.
                If xxx = "" Then
                    ' Only the first KABTL row is used. If the query returned no row, Rows(0)
                    ' throws, the outer Catch reports it and nothing is written.
                    ROW.Cells("SNR").Value = iBSStr(dtKABTL.Rows(0).Item("STAMM")).Trim()
                    ROW.Cells("BEZ").Value = iBSStr(dtKABTL.Rows(0).Item("BEZ")).Trim()
                    ROW.Cells("ME_").Value = iBSStr(dtKABTL.Rows(0).Item("ME")).Trim()
                    ROW.Cells("RAF").Value = iBSStr(dtKABTL.Rows(0).Item("RAF")).Trim()
                    ROW.Cells("RAL").Value = iBSStr(dtKABTL.Rows(0).Item("RAL")).Trim()
                    ' FAK and LEI are stored as decimals, while the text fields are trimmed
                    ' strings.
                    ROW.Cells("FAK").Value = iBSDec(dtKABTL.Rows(0).Item("FAK"))
                    ROW.Cells("LEI").Value = iBSDec(dtKABTL.Rows(0).Item("LEI"))

                    'Kosten/Erlösansätze übernehmen
                    '------------------------------
                    Dim command2 As New OdbcCommand
                    Try
                        command2.Parameters.Clear()
                        command2.Connection = cnnPGMKAIBS
                        ' ORDER BY NR sets the processing order. When several rows carry the same
                        ' KA code, the last one written (highest NR) wins.
                        command2.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? ORDER BY NR"
                        command2.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        command2.Parameters.Add("PROJEKT", OdbcType.Char).Value = pr_ref
                        command2.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                        command2.Parameters.Add("TL", OdbcType.Int).Value = _tl
                        command2.CommandType = CommandType.Text
                        daKABEKT.SelectCommand = command2
                        dtKABEKT.Clear()
                        dtKABEKT = New DataTable
                        daKABEKT.Fill(dtKABEKT)

                        If dtKABEKT.Rows.Count > 0 Then
                            Dim idx As Integer
                            Dim k As String
                            ' Each KABEKT row's KA code picks the target cell. Code 1 takes hours
                            ' from STD with four decimals, and codes 2 to 9 take KOS with two
                            ' decimals.
                            For idx = 0 To dtKABEKT.Rows.Count - 1
                                k = iBSStr(dtKABEKT.Rows(idx).Item("KA")).Trim
                                If k = "1" Then
                                    ' The value is stored as formatted text in the current
                                    ' culture. For example, 1234.5 becomes 1,234.5000 under an
                                    ' English culture or 1.234,5000 under German.
                                    ROW.Cells("KA1").Value = iBSDec(dtKABEKT.Rows(idx).Item("STD")).ToString("###,###,##0.0000")
                                ElseIf k = "2" Then
                                    ROW.Cells("KA2").Value = iBSDec(dtKABEKT.Rows(idx).Item("KOS")).ToString("###,###,##0.00")
                                ElseIf k = "3" Then
                                    ROW.Cells("KA3").Value = iBSDec(dtKABEKT.Rows(idx).Item("KOS")).ToString("###,###,##0.00")
                                ElseIf k = "4" Then
                                    ROW.Cells("KA4").Value = iBSDec(dtKABEKT.Rows(idx).Item("KOS")).ToString("###,###,##0.00")
                                ElseIf k = "5" Then
                                    ROW.Cells("KA5").Value = iBSDec(dtKABEKT.Rows(idx).Item("KOS")).ToString("###,###,##0.00")
                                ElseIf k = "6" Then
                                    ROW.Cells("KA6").Value = iBSDec(dtKABEKT.Rows(idx).Item("KOS")).ToString("###,###,##0.00")
                                ElseIf k = "7" Then
                                    ROW.Cells("KA7").Value = iBSDec(dtKABEKT.Rows(idx).Item("KOS")).ToString("###,###,##0.00")
                                ElseIf k = "8" Then
                                    ROW.Cells("KA8").Value = iBSDec(dtKABEKT.Rows(idx).Item("KOS")).ToString("###,###,##0.00")
                                ElseIf k = "9" Then
                                    ROW.Cells("KA9").Value = iBSDec(dtKABEKT.Rows(idx).Item("KOS")).ToString("###,###,##0.00")
                                Else
                                    ' Any KA code outside 1 to 9 builds a message in ASKText with
                                    ' one OK button and icon code W, then calls ASK. The loop then
                                    ' continues with the next KABEKT row.
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Unbekannte Kostenansatz [=" & k & "] gefunden!")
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
                                    ' DollarStatus is reset to 0 before ASK is called.
                                    DollarStatus = 0
                                    ASK()
                                End If
                            Next idx
                        End If
                    Catch ex As Exception
                        Dim ST As New Diagnostics.StackTrace(True)
                        Dim FEHLER As New GL.Fehlermeldung(ST, ex, False)
                        ' Leaving here keeps the SNR, BEZ, ME_, RAF, RAL, FAK and LEI values
                        ' already written to the row, without any cost values.
                        Exit Sub
                    Finally
                        If Not command2 Is Nothing Then
                            command2.Dispose()
                        End If
                    End Try
                    'Kosten/Erlösansätze übernehmen
                    '------------------------------

                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim ST As New Diagnostics.StackTrace(True)
            Dim FEHLER As New GL.Fehlermeldung(ST, ex, False)
            ' Also reached when the TLEIN cell lookups fail, for example when one of the thirteen
            ' named columns is missing from the grid.
            Exit Sub
        Finally
            If Not command Is Nothing Then
                command.Dispose()
            End If
        End Try
    End Sub

End Class
