' Keyboard handling for the RDANZ position grid on the KABRK300 form, which turns keys into row
' insertion, cell navigation and code lookups. Insert rebuilds the grid's data source as a string
' table with one blank row placed at the active row. Arrow, Home and Page keys move the active
' cell and re-enter edit mode; PageUp and PageDown keep the same column. Enter on the article,
' account or cost-centre column copies the active row of the MAANZ, FSANZ or KSANZ grid into the
' cell, calls SUCHEN and highlights the match. When a lookup throws, an ASK dialog reports the
' code as missing and the cell is cleared.
Imports GL.GLModule
Imports GL.UFModule
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Math
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports CYLARIA.ENTW.iBS.FILTER.BAR


Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Tastenfunktionen"

#Region "Maske"

    ''' <summary>
    ''' Each branch that takes over a key sets e.Handled so the grid skips its default action.
    ''' Branches that exit early or leave e.Handled False let the grid or the cell editor handle the
    ''' key normally.
    ''' </summary>
    Private Sub RDANZ_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RDANZ.KeyDown


        ' With no active cell, reading Column throws and the handler quits quietly. In VB a string
        ' compared with Nothing is also equal when it is "", so a column with an empty key exits
        ' here too.
        Try
            If RDANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch Ex As Exception
            Exit Sub
        Finally

        End Try

        ' Select Case runs only the first matching branch. A key with an empty branch, or with no
        ' branch at all, therefore gets no special handling here.
        Select Case e.KeyValue

            Case Windows.Forms.Keys.Insert
                ' The index is read before the data source is replaced, because rebinding discards
                ' the grid's rows and their active state.
                Dim LastActiveRow As Integer = iBSInt(RDANZ.ActiveRow.Index)
                ' Every column in the replacement table is a string except LKZ. After the rebind
                ' the grid shows text values, whatever column types it had before.
                Dim DTZ As New DataTable
                DTZ.Columns.Add("KZ_", GetType(String))
                DTZ.Columns.Add("BNR", GetType(String))     'SAP-Verkaufsbeleg-Nr.
                DTZ.Columns.Add("BDA", GetType(String))     'Vorgang-Datum
                DTZ.Columns.Add("MEN", GetType(String))     'Menge
                DTZ.Columns.Add("ME_", GetType(String))     'MengenEinheit
                DTZ.Columns.Add("BEZ", GetType(String))     'Bezeichnung
                DTZ.Columns.Add("FAK", GetType(String))     'Einheitspreis
                DTZ.Columns.Add("UST", GetType(String))     'Umsatzsteuer
                DTZ.Columns.Add("USB", GetType(String))     'Umsatzsteuer-Betrag
                DTZ.Columns.Add("PRO", GetType(String))     'Bezug von 100% [+ oder -]
                DTZ.Columns.Add("ERG", GetType(String))     'Endsummebrutto
                DTZ.Columns.Add("SAK", GetType(String))     'Erlöskonto
                DTZ.Columns.Add("KST", GetType(String))     'Kostenstelle
                DTZ.Columns.Add("KTR", GetType(String))     'Kostenträger
                DTZ.Columns.Add("ANR", GetType(String))     'Artikel-Nr.
                DTZ.Columns.Add("ST5", GetType(String))     '"Vorhalten-bis-Datum"
                DTZ.Columns.Add("ST4", GetType(String))     '"letztes Lieferdatum"
                DTZ.Columns.Add("ST3", GetType(String))     '"Anzahl Lieferungen"
                DTZ.Columns.Add("ST2", GetType(String))     '"Anzahl GutschriftsPOS"
                DTZ.Columns.Add("ST1", GetType(String))     '"Anzahl RechnungsPOS"
                DTZ.Columns.Add("POS", GetType(String))     'Position
                DTZ.Columns.Add("IND", GetType(String))     'Index

                ' LKZ is the only Boolean column, so the blank row sets it to False explicitly.
                ' All other columns of the blank row stay DBNull.
                DTZ.Columns.Add("LKZ", GetType(Boolean))    'Löschkennzeichen    
                Dim IDX As Integer = 0
                ' The copy keeps the current row order. Example: with rows 0, 1 and 2 and row 1
                ' active, DTZ becomes copy 0, blank, copy 1, copy 2, so the blank row takes index
                ' 1.
                For Each MyRow As UltraGridRow In RDANZ.Rows
                    IDX += 1
                    ' The blank row is added before the active row's copy. The new row therefore
                    ' appears above the row the user was on.
                    If MyRow.Index = LastActiveRow Then
                        Dim drt As DataRow = DTZ.NewRow
                        drt.Item("LKZ") = False
                        DTZ.Rows.Add(drt)
                    End If
                    ' Each cell value goes through iBSStr and Trim before it is stored. Padding
                    ' from fixed-width values is lost in the copy.
                    Dim DR = DTZ.NewRow
                    DR("KZ_") = iBSStr(MyRow.Cells("KZ_").Value).Trim
                    DR("BNR") = iBSStr(MyRow.Cells("BNR").Value).Trim
                    DR("BDA") = iBSStr(MyRow.Cells("BDA").Value).Trim
                    DR("MEN") = iBSStr(MyRow.Cells("MEN").Value).Trim
                    DR("ME_") = iBSStr(MyRow.Cells("ME_").Value).Trim
                    DR("BEZ") = iBSStr(MyRow.Cells("BEZ").Value).Trim
                    DR("FAK") = iBSStr(MyRow.Cells("FAK").Value).Trim
                    DR("UST") = iBSStr(MyRow.Cells("UST").Value).Trim
                    DR("USB") = iBSStr(MyRow.Cells("USB").Value).Trim
                    DR("PRO") = iBSStr(MyRow.Cells("PRO").Value).Trim
                    DR("ERG") = iBSStr(MyRow.Cells("ERG").Value).Trim
                    DR("SAK") = iBSStr(MyRow.Cells("SAK").Value).Trim
                    DR("KST") = iBSStr(MyRow.Cells("KST").Value).Trim
                    DR("KTR") = iBSStr(MyRow.Cells("KTR").Value).Trim
                    DR("ANR") = iBSStr(MyRow.Cells("ANR").Value).Trim
                    DR("ST5") = iBSStr(MyRow.Cells("ST5").Value).Trim
                    DR("ST4") = iBSStr(MyRow.Cells("ST4").Value).Trim
                    DR("ST3") = iBSStr(MyRow.Cells("ST3").Value).Trim
                    DR("ST2") = iBSStr(MyRow.Cells("ST2").Value).Trim
                    DR("ST1") = iBSStr(MyRow.Cells("ST1").Value).Trim
                    DR("POS") = iBSStr(MyRow.Cells("POS").Value).Trim
                    DR("IND") = iBSStr(MyRow.Cells("IND").Value).Trim
                    ' LKZ is a Boolean column, so the trimmed text is converted by the DataRow
                    ' when it is assigned.
                    DR("LKZ") = iBSStr(MyRow.Cells("LKZ").Value).Trim
                    DTZ.Rows.Add(DR)
                Next MyRow
                ' KeineEvents is a form-wide flag. It is True while the data source is swapped and
                ' the new row is activated, and it is reset to False only after edit mode has
                ' started.
                KeineEvents = True
                ' The source is cleared and the value lists are emptied before the new table is
                ' bound. Any value lists the grid layout held are gone after an insert.
                RDANZ.DataSource = Nothing
                RDANZ.DisplayLayout.ValueLists.Clear()
                RDANZ.DataSource = DTZ
                ' After the rebind, LastActiveRow points at the inserted blank row, because the
                ' blank row took the old active row's position. Editing therefore starts in that
                ' row's KZ_ cell.
                RDANZ.Rows(LastActiveRow).Cells("KZ_").Activated = True
                RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                KeineEvents = False


                e.Handled = True

            ' Delete is left to the grid's own handling, since e.Handled stays False.
            Case Windows.Forms.Keys.Delete

                'löschen
                e.Handled = False

            Case Windows.Forms.Keys.Up
                ' In the BEZ description column, Up is not handled here, so the cell editor
                ' receives it.
                If RDANZ.ActiveCell.Column.Key = "BEZ" Then
                    Exit Sub
                End If

                ' AboveCellEditEnter moves to the same column one row up. The explicit
                ' EnterEditMode that follows keeps the cell in edit mode after the move.
                RDANZ.PerformAction(UltraGridAction.AboveCellEditEnter, True, True)
                RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True
            Case Windows.Forms.Keys.Down
                ' Down from ANR, SAK or KST hands focus to the matching lookup grid instead of
                ' moving to the next row. KeineEvents is set True on these paths, and this handler
                ' does not reset it.
                If RDANZ.ActiveCell.Column.Key = "ANR" Then
                    KeineEvents = True
                    ' If both KATALOG and PROJEKT hold values, MAANZ gets focus first and OZANZ
                    ' second, so OZANZ ends up with the focus.
                    If KATALOG.Value <> "" Then
                        MAANZ.Focus()
                    End If
                    If PROJEKT.Value <> "" Then
                        OZANZ.Focus()
                    End If
                    e.Handled = True
                    Exit Sub
                ElseIf RDANZ.ActiveCell.Column.Key = "SAK" Then
                    KeineEvents = True
                    FSANZ.Focus()
                    e.Handled = True
                    Exit Sub
                ElseIf RDANZ.ActiveCell.Column.Key = "KST" Then
                    KeineEvents = True
                    KSANZ.Focus()
                    e.Handled = True
                    Exit Sub
                ElseIf RDANZ.ActiveCell.Column.Key = "BEZ" Then
                    ' In BEZ, Down moves to the next row only when the tsm_BDBEZ menu item is
                    ' checked. Otherwise the key goes to the cell editor unhandled.
                    If tsm_BDBEZ.Checked = True Then
                        RDANZ.PerformAction(UltraGridAction.BelowCellEditEnter, True, True)
                        RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                        e.Handled = True
                    End If
                    Exit Sub
                End If

                ' Any other column moves down one row in the same column and stays in edit mode.
                RDANZ.PerformAction(UltraGridAction.BelowCellEditEnter, True, True)
                RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True
            ' Right, Left and End are not marked handled, so the grid's default movement applies
            ' to them. The End branch does the same whether or not the column is BEZ.
            Case Windows.Forms.Keys.Right

            Case Windows.Forms.Keys.End
                'PRNotWichtig
                If RDANZ.ActiveCell.Column.Key = "BEZ" Then
                    Exit Sub
                End If
                'PRNotWichtig
            Case Windows.Forms.Keys.Left

            Case Windows.Forms.Keys.Home
                'PRNotWichtig
                If RDANZ.ActiveCell.Column.Key = "BEZ" Then
                    Exit Sub
                End If
                ' Home jumps to the first cell of the row, except in BEZ, where the editor
                ' receives Home unhandled.
                RDANZ.PerformAction(UltraGridAction.FirstCellInRow, True, True)
                RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True
                'PRNotWichtig

            Case Windows.Forms.Keys.PageDown
                ' The header caption is saved before paging, because PageDownCell changes the
                ' active cell. The saved caption is used to return to the same column in the row
                ' the page move lands on.
                Dim AKT As String = RDANZ.ActiveCell.Column.Header.Caption
                RDANZ.PerformAction(UltraGridAction.PageDownCell)
                Try

                    ' Captions are matched as text, so this list must match the grid headers
                    ' exactly. Three captions include Kürzel_WE, so those cases depend on its
                    ' value when this code runs.
                    Select Case AKT
                        Case "KZ"
                            RDANZ.ActiveRow.Cells("KZ_").Activated = True
                        Case "Bericht-Nr."
                            RDANZ.ActiveRow.Cells("BNR").Activated = True
                        Case "Datum"
                            RDANZ.ActiveRow.Cells("BDA").Activated = True
                        Case "Artikel-Nr."
                            RDANZ.ActiveRow.Cells("ANR").Activated = True
                        Case "Menge"
                            RDANZ.ActiveRow.Cells("MEN").Activated = True
                        Case "ME"
                            RDANZ.ActiveRow.Cells("ME_").Activated = True
                        Case "Leistungsbeschreibung"
                            RDANZ.ActiveRow.Cells("BEZ").Activated = True
                        Case "EP " & Kürzel_WE
                            RDANZ.ActiveRow.Cells("FAK").Activated = True
                        Case "UST"
                            RDANZ.ActiveRow.Cells("UST").Activated = True
                        Case "US " & Kürzel_WE
                            RDANZ.ActiveRow.Cells("USB").Activated = True
                        Case "% [+/-]"
                            RDANZ.ActiveRow.Cells("PRO").Activated = True
                        Case "GP " & Kürzel_WE
                            RDANZ.ActiveRow.Cells("ERG").Activated = True
                        Case "Erlöskonto"
                            RDANZ.ActiveRow.Cells("SAK").Activated = True
                        Case "Kostenstelle"
                            RDANZ.ActiveRow.Cells("KST").Activated = True
                        Case "Kostenträger"
                            RDANZ.ActiveRow.Cells("KTR").Activated = True
                        ' Any caption not listed, such as those of the ST1–ST5, POS and IND
                        ' columns, sends the cursor to KZ_ in the new row.
                        Case Else
                            RDANZ.ActiveRow.Cells("KZ_").Activated = True
                    End Select
                Catch ex As Exception

                End Try
                ' Exceptions from the reactivation are swallowed, and edit mode is entered on
                ' whatever cell is active afterwards.
                RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            Case Windows.Forms.Keys.PageUp
                ' PageUp mirrors PageDown: it saves the caption, pages up, then reactivates the
                ' same column in the new active row.
                Dim AKT As String = RDANZ.ActiveCell.Column.Header.Caption
                RDANZ.PerformAction(UltraGridAction.PageUpCell)
                Try
                    Select Case AKT

                        Case "KZ"
                            RDANZ.ActiveRow.Cells("KZ_").Activated = True
                        Case "Bericht-Nr."
                            RDANZ.ActiveRow.Cells("BNR").Activated = True
                        Case "Datum"
                            RDANZ.ActiveRow.Cells("BDA").Activated = True
                        Case "Artikel-Nr."
                            RDANZ.ActiveRow.Cells("ANR").Activated = True
                        Case "Menge"
                            RDANZ.ActiveRow.Cells("MEN").Activated = True
                        Case "ME"
                            RDANZ.ActiveRow.Cells("ME_").Activated = True
                        Case "Leistungsbeschreibung"
                            RDANZ.ActiveRow.Cells("BEZ").Activated = True
                        Case "EP " & Kürzel_WE
                            RDANZ.ActiveRow.Cells("FAK").Activated = True
                        Case "UST"
                            RDANZ.ActiveRow.Cells("UST").Activated = True
                        Case "US " & Kürzel_WE
                            RDANZ.ActiveRow.Cells("USB").Activated = True
                        Case "% [+/-]"
                            RDANZ.ActiveRow.Cells("PRO").Activated = True
                        Case "GP " & Kürzel_WE
                            RDANZ.ActiveRow.Cells("ERG").Activated = True
                        Case "Erlöskonto"
                            RDANZ.ActiveRow.Cells("SAK").Activated = True
                        Case "Kostenstelle"
                            RDANZ.ActiveRow.Cells("KST").Activated = True
                        Case "Kostenträger"
                            RDANZ.ActiveRow.Cells("KTR").Activated = True
                        Case Else
                            RDANZ.ActiveRow.Cells("KZ_").Activated = True
                    End Select
                Catch ex As Exception

                End Try
                RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                e.Handled = True

            Case Windows.Forms.Keys.Enter
                'wenn der Fokus in "Beschreibung" ist, dann "Enter" nicht auslösen
                If RDANZ.ActiveCell.Column.Key = "BEZ" And tsm_BDBEZ.Checked = False Then
                    RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                    e.Handled = True
                    Exit Sub
                End If
                ' hier Suche nach Artikel oder WARE geht
                Try

                    ' In ANR, an empty cell, or a cell whose row already has a BEZ value, only
                    ' moves down. The lookup runs only when ANR has text and BEZ is empty.
                    If RDANZ.ActiveCell.Column.Key = "ANR" Then
                        If RDANZ.ActiveCell.Text = "" Then
                            RDANZ.PerformAction(UltraGridAction.BelowCellEditEnter, True, True)
                            RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                            e.Handled = True
                            Exit Sub
                        ElseIf RDANZ.ActiveCell.Text <> "" And iBSStr(RDANZ.ActiveRow.Cells("BEZ").Value) <> "" Then
                            RDANZ.PerformAction(UltraGridAction.BelowCellEditEnter, True, True)
                            RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                            e.Handled = True
                            Exit Sub
                        End If

                        ' With KATALOG empty, no lookup is made and Enter simply moves down.
                        If KATALOG.Value <> "" Then
                            ' The trimmed KATALOG value "GE" selects dvGEART for SUCHEN. Any other
                            ' non-empty KATALOG value falls through to dvKASMAT below.
                            If iBSStr(KATALOG.Value).Trim = "GE" Then
                                Try
                                    ' The cell is overwritten with the OZ of MAANZ's current row
                                    ' before SUCHEN runs, so the typed text is replaced by the
                                    ' code selected in MAANZ. If MAANZ has no active row, reading
                                    ' its cells throws, and the catch below reports the article as
                                    ' missing.
                                    RDANZ.ActiveCell.Value = iBSStr(MAANZ.ActiveRow.Cells("OZ").Value).Trim
                                    ' SUCHEN runs after the cell already holds the copied code,
                                    ' and the loop below reads the cell text only after SUCHEN
                                    ' returns.
                                    Call SUCHEN(dvGEART, "", False)
                                    ' The loop compares OZ as returned by iBSStr with the trimmed
                                    ' cell text. Rows before the first match are deactivated and
                                    ' deselected, and rows after it are left unchanged because of
                                    ' Exit For. With no match, every row is cleared.
                                    For Each ROW As UltraGridRow In MAANZ.Rows
                                        If iBSStr(ROW.Cells("OZ").Value) = iBSStr(RDANZ.ActiveCell.Text).Trim Then
                                            ROW.Activated = True
                                            ROW.Selected = True
                                            MAANZ.ActiveRowScrollRegion.ScrollRowIntoView(MAANZ.ActiveRow)
                                            Exit For
                                        Else
                                            ROW.Activated = False
                                            ROW.Selected = False
                                        End If
                                    Next
                                    ' After a successful lookup the cursor moves one row down in
                                    ' the same column, in edit mode.
                                    RDANZ.PerformAction(UltraGridAction.BelowCellEditEnter, True, True)
                                    RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                                    e.Handled = True
                                    Exit Sub
                                Catch ex As Exception
                                    'Nicht vorhanden
                                    ASKText = ""
                                    ' The dialog text is built key by key in ASKText. T0 holds the
                                    ' message and B0 labels the only button; the other text and
                                    ' button keys are filled with "".
                                    PutItemID(ASKText, "T0", "Der Artikel '" & RDANZ.ActiveCell.Text & "' ist nicht vorhanden!")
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
                                    PutItemID(ASKText, "BI", "F")
                                    ' DollarStatus is reset to 0 immediately before ASK is shown.
                                    DollarStatus = 0
                                    ASK()
                                    ' The cell is cleared after the dialog, and e.Handled stays
                                    ' False on this path.
                                    RDANZ.ActiveCell.Value = ""
                                    Exit Sub
                                End Try
                            End If
                            Try
                                ' This is the same lookup as the GE branch, but it searches
                                ' dvKASMAT. It also copies MAANZ's OZ first and highlights the
                                ' matching MAANZ row.
                                RDANZ.ActiveCell.Value = iBSStr(MAANZ.ActiveRow.Cells("OZ").Value).Trim
                                Call SUCHEN(dvKASMAT, "", False)
                                For Each ROW As UltraGridRow In MAANZ.Rows
                                    If iBSStr(ROW.Cells("OZ").Value) = iBSStr(RDANZ.ActiveCell.Text).Trim Then
                                        ROW.Activated = True
                                        ROW.Selected = True
                                        MAANZ.ActiveRowScrollRegion.ScrollRowIntoView(MAANZ.ActiveRow)
                                        Exit For
                                    Else
                                        ROW.Activated = False
                                        ROW.Selected = False
                                    End If
                                Next
                                RDANZ.PerformAction(UltraGridAction.BelowCellEditEnter, True, True)
                                RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                                e.Handled = True
                                Exit Sub

                            Catch ex As Exception
                                'Nicht vorhanden
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Der Artikel '" & RDANZ.ActiveCell.Text & "' ist nicht vorhanden!")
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
                                PutItemID(ASKText, "BI", "F")
                                DollarStatus = 0
                                ASK()
                                RDANZ.ActiveCell.Value = ""
                                Exit Sub
                            End Try
                        End If

                        ' This line is reached only when ANR has text, BEZ is empty and KATALOG is
                        ' empty. Enter then moves down without any lookup.
                        RDANZ.PerformAction(UltraGridAction.BelowCellEditEnter, True, True)
                        RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                        e.Handled = True
                        Exit Sub
                    ElseIf RDANZ.ActiveCell.Column.Key = "SAK" Then
                        ' An empty SAK cell skips the lookup and just moves down.
                        If RDANZ.ActiveCell.Text = "" Then
                            RDANZ.PerformAction(UltraGridAction.BelowCellEditEnter, True, True)
                            RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                            e.Handled = True
                            Exit Sub
                        End If

                        Try
                            ' The account number is taken from FSANZ's active row (column KTO) and
                            ' checked against FSANZ rows after SUCHEN runs on dvFISACH.
                            RDANZ.ActiveCell.Value = iBSStr(FSANZ.ActiveRow.Cells("KTO").Value).Trim
                            Call SUCHEN(dvFISACH, "", False)
                            For Each ROW As UltraGridRow In FSANZ.Rows
                                If iBSStr(ROW.Cells("KTO").Value) = iBSStr(RDANZ.ActiveCell.Text).Trim Then
                                    ROW.Activated = True
                                    ROW.Selected = True
                                    FSANZ.ActiveRowScrollRegion.ScrollRowIntoView(FSANZ.ActiveRow)
                                    Exit For
                                Else
                                    ROW.Activated = False
                                    ROW.Selected = False
                                End If
                            Next
                            RDANZ.PerformAction(UltraGridAction.BelowCellEditEnter, True, True)
                            RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                            e.Handled = True
                            Exit Sub
                        Catch ex As Exception
                            'Nicht vorhanden
                            ASKText = ""
                            ' A failed account lookup uses the same one-button dialog, then clears
                            ' the SAK cell.
                            PutItemID(ASKText, "T0", "Das Sachkonto '" & RDANZ.ActiveCell.Text & "' ist nicht vorhanden!")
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
                            PutItemID(ASKText, "BI", "F")
                            DollarStatus = 0
                            ASK()
                            RDANZ.ActiveCell.Value = ""
                            Exit Sub
                        End Try
                    ElseIf RDANZ.ActiveCell.Column.Key = "KST" Then
                        ' An empty KST cell skips the lookup and just moves down.
                        If RDANZ.ActiveCell.Text = "" Then
                            RDANZ.PerformAction(UltraGridAction.BelowCellEditEnter, True, True)
                            RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                            e.Handled = True
                            Exit Sub
                        End If
                        Try
                            ' The cost-centre number is taken from KSANZ's active row (column KNR)
                            ' and matched in KSANZ after SUCHEN runs on dvBBKSTK.
                            RDANZ.ActiveCell.Value = iBSStr(KSANZ.ActiveRow.Cells("KNR").Value).Trim
                            Call SUCHEN(dvBBKSTK, "", False)
                            For Each ROW As UltraGridRow In KSANZ.Rows
                                If iBSStr(ROW.Cells("KNR").Value) = iBSStr(RDANZ.ActiveCell.Text).Trim Then
                                    ROW.Activated = True
                                    ROW.Selected = True
                                    KSANZ.ActiveRowScrollRegion.ScrollRowIntoView(KSANZ.ActiveRow)
                                    Exit For
                                Else
                                    ROW.Activated = False
                                    ROW.Selected = False
                                End If
                            Next
                            RDANZ.PerformAction(UltraGridAction.BelowCellEditEnter, True, True)
                            RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                            e.Handled = True
                            Exit Sub
                        Catch ex As Exception
                            'Nicht vorhanden
                            ASKText = ""
                            ' A failed cost-centre lookup reports the value as missing and clears
                            ' the KST cell.
                            PutItemID(ASKText, "T0", "Die Kostenstelle '" & RDANZ.ActiveCell.Text & "' ist nicht vorhanden!")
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
                            PutItemID(ASKText, "BI", "F")
                            DollarStatus = 0
                            ASK()
                            RDANZ.ActiveCell.Value = ""
                            Exit Sub
                        End Try
                    End If
                    ' Every other column, such as KTR, MEN or FAK, moves down one row on Enter.
                    RDANZ.PerformAction(UltraGridAction.BelowCellEditEnter, True, True)
                    RDANZ.PerformAction(UltraGridAction.EnterEditMode)
                    e.Handled = True
                Catch ex As Exception
                    ' An exception outside the inner lookups shows this fixed message and leaves
                    ' e.Handled False.
                    MessageBox.Show("Rike: Zeile = 10661", "", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                End Try
            Case Windows.Forms.Keys.Escape
                ' Escape does the same as clicking the form's F7 button, through F7's click
                ' handler.
                F7.PerformClick()
                e.Handled = True

            ' The Alt keys, the numeric-pad operators and the letters C, B, P and M match empty
            ' branches. They stop here with no action and are not marked handled.
            Case Windows.Forms.Keys.LMenu
            Case Windows.Forms.Keys.RMenu
            Case Windows.Forms.Keys.Multiply
            Case Windows.Forms.Keys.Add
            Case Windows.Forms.Keys.Subtract
            Case Windows.Forms.Keys.Divide
            Case Windows.Forms.Keys.C

            Case Windows.Forms.Keys.B

            Case Windows.Forms.Keys.P

            Case Windows.Forms.Keys.M
        End Select

    End Sub

#End Region

#End Region

End Class
