' Handles the edit, key, click, sort and scroll events of the ADANZ grid on the KABAD310 form.
' Edits in the TEX column are checked for row type and length and then passed to L_UP_ADR. Edits
' in the ADV and ADN columns are confirmed through ASK and written straight into the KABMED table
' over cnnPGMKAIBS. The scroll handlers set ScrollenAktiv, and the edit-exit and double-click
' handlers clear it and skip their work once. A double-click returns the row's OZ_ and BNR values
' through VerbindungsOffizier and closes the form.
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABAD310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Die vor dem Ändern markierte TEXT-Zeile

    Private Sub ADANZ_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADANZ.AfterExitEditMode
        ' Nothing is validated or saved while StartMerker is set. After a scroll, ScrollenAktiv
        ' makes this handler skip exactly one edit-exit and resets the flag, so the next edit-exit
        ' is processed normally.
        If StartMerker Then Exit Sub
        '!!!!! siehe ADAND 253

        If ScrollenAktiv Then
            ScrollenAktiv = False
            Exit Sub
        End If

        ' All four cell values are read through iBSStr and trimmed, so the comparisons below
        ' ignore surrounding blanks.
        Dim KZ_ As String = iBSStr(ADANZ.ActiveRow.Cells("KZ_").Value).Trim
        Dim ADRX As String = iBSStr(ADANZ.ActiveRow.Cells("ADR").Value).Trim
        Dim TEX_ As String = iBSStr(ADANZ.ActiveRow.Cells("TEX").Value).Trim
        Dim AKZ_ As String = iBSStr(ADANZ.ActiveRow.Cells("AKZ").Value).Trim

        ' This check runs before the column switch, so it also stops ADV and ADN edits whenever
        ' the row's TEX still equals TermOrg.
        If TermOrg = TEX_ Then Exit Sub

        Dim FN As Integer = iBSInt(ADANZ.ActiveRow.Cells("FNR").Value)
        ' The active column decides the path: TEX is checked and handed to L_UP_ADR, while ADV and
        ' ADN are confirmed and written to KABMED.
        Select Case ADANZ.ActiveCell.Column.Key
            Case "TEX"
                ' A row whose KZ_ is "*" is a free comment line. It accepts up to 56 characters:
                ' 56 passes the < 57 test, and 57 shows the message.
                If KZ_ = "*" Then '<-- TEXTZEILE
                    If TEX_.Length < 57 Then
                        Call L_UP_ADR(ADRX, KZ_, TEX_)
                        Exit Sub
                    End If

                    ASKText = ""
                    ' Each ASK prompt fills six text slots (T0 to T5), six button slots (B0 to B5)
                    ' and an icon slot (BI) in ASKText. DollarStatus is reset to 0 before every
                    ' ASK call.
                    PutItemID(ASKText, "T0", "Die max. Länge der Kommentarzeile [=56 Stellen] ist überschritten!")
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
                    PutItemID(ASKText, "BI", "I")

                    DollarStatus = 0
                    Call ASK()

                    ' After the message, the cell is cut to its first 55 characters instead of
                    ' being reset. L_UP_ADR is not called on this path.
                    ADANZ.ActiveRow.Cells("TEX").Value = TEX_.Substring(0, 55)

                ElseIf FN <> 91 Then '<-- TEXTZEILE?

                    ASKText = ""
                    ' Any row that is not a "*" line and has an FNR other than 91 is rejected. The
                    ' cell keeps the typed text because nothing is written back.
                    PutItemID(ASKText, "T0", "Sie können hier nur die Formel '91' [einzeilig] ändern!")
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

                    DollarStatus = 0
                    Call ASK()

                    Exit Sub

                ElseIf AKZ_ <> "" Then ' <-- einzeilige FO AUCH 54?

                    ASKText = ""
                    ' A formula 91 row is rejected when AKZ_ is not empty.
                    PutItemID(ASKText, "T0", "Sie können hier nur einzeilige Formeln ändern!")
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

                    DollarStatus = 0
                    Call ASK()

                    Exit Sub


                ElseIf TEX_.Length < 39 Then

                    Call L_UP_ADR(ADRX, KZ_, TEX_)
                Else

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die max. Länge des Ansatzes [=38 Stellen] ist überschritten!")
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
                    PutItemID(ASKText, "BI", "I")

                    DollarStatus = 0
                    Call ASK()

                    ADANZ.ActiveRow.Cells("TEX").Value = TermOrg

                End If

            Case "ADV"
                ' The value is compared with AdresseVor, so the prompt appears only when the
                ' address in the ADV column really changed.
                If iBSStr(ADANZ.ActiveRow.Cells("ADV").Value).Trim <> AdresseVor Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die Adresse '" & AdresseVor & "' durch die Adresse '" & iBSStr(ADANZ.ActiveRow.Cells("ADV").Value).Trim & "' ersetzt werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Ja")
                    PutItemID(ASKText, "B1", "Nein")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")

                    DollarStatus = 0
                    ASK()

                    ' KABMED is updated only when ASK leaves DollarStatus at 1. In every other
                    ' case the grid keeps the typed value and the table stays unchanged.
                    If DollarStatus = 1 Then

                        Using cmdKABMED As New Odbc.OdbcCommand
                            Try

                                'ANTWORT:
                                With cmdKABMED
                                    .Connection = cnnPGMKAIBS
                                    .Parameters.Clear()
                                    ' ODBC binds "?" placeholders by position, not by the
                                    ' parameter name, so the Add calls below must stay in the same
                                    ' order as the placeholders.
                                    .CommandText = "UPDATE KABMED SET ADRVOR = ? " & _
                                    "WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"

                                    ' The new value is taken from the cell's Text, while the key
                                    ' address is taken from the ADR cell's Value.
                                    .Parameters.Add("ADRVOR", Odbc.OdbcType.Char).Value = iBSStr(ADANZ.ActiveRow.Cells("ADV").Text).Trim
                                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                    .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                    .Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = iBSStr(ADANZ.ActiveRow.Cells("ADR").Value).Trim
                                    .CommandType = CommandType.Text
                                    .ExecuteNonQuery()
                                End With

                            Catch ex As Exception
                                ' A database error is passed to Fehlermeldung and not thrown
                                ' again. The grid still shows the new address.
                                Dim SF As New StackTrace
                                Dim F As New Fehlermeldung(SF, ex, False, "")

                            End Try
                        End Using
                    End If
                End If

            Case "ADN"
                ' This is the same confirm-and-update flow as ADV, but it compares against
                ' AdresseNae and writes the ADRNAE column.
                If iBSStr(ADANZ.ActiveRow.Cells("ADN").Value).Trim <> AdresseNae Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die Adresse '" & AdresseNae & "' durch die Adresse '" & iBSStr(ADANZ.ActiveRow.Cells("ADN").Value).Trim & "' ersetzt werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Ja")
                    PutItemID(ASKText, "B1", "Nein")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")

                    DollarStatus = 0
                    ASK()

                    If DollarStatus = 1 Then

                        Using cmdKABMED As New Odbc.OdbcCommand
                            Try

                                'ANTWORT:
                                With cmdKABMED
                                    .Connection = cnnPGMKAIBS
                                    .Parameters.Clear()
                                    ' The placeholder order is ADRNAE, FIRMA, PROJEKT, ADRESSE.
                                    ' The parameters below are added in that same order.
                                    .CommandText = "UPDATE KABMED SET ADRNAE = ? " & _
                                    "WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"

                                    .Parameters.Add("ADRNAE", Odbc.OdbcType.Char).Value = iBSStr(ADANZ.ActiveRow.Cells("ADN").Text).Trim
                                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                    .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                    .Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = iBSStr(ADANZ.ActiveRow.Cells("ADR").Value).Trim
                                    .CommandType = CommandType.Text
                                    .ExecuteNonQuery()
                                End With

                            Catch ex As Exception
                                Dim SF As New StackTrace
                                Dim F As New Fehlermeldung(SF, ex, False, "")

                            End Try
                        End Using
                    End If
                End If

        End Select
    End Sub

    Private Sub ADANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ADANZ.KeyDown

        Dim R_ADANZ As Infragistics.Win.UltraWinGrid.UltraGridRow = ADANZ.ActiveRow
        ' Shift+Tab runs a sequence of grid navigation actions and marks the key as handled. It
        ' always ends with the "tex" cell of the active row in edit mode.
        If e.KeyCode = Keys.Tab AndAlso e.Modifiers = Keys.Shift Then
            Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
            '!!!! GRID-KBR
            If Not e.Handled Then
                Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, True, True)
                Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
            End If
            '!!!! ende GRID-KBR
            e.Handled = True
            '!!!! GRID-KBR
            Me.ADANZ.ActiveCell = Me.ADANZ.ActiveRow.Cells("tex")
            Me.ADANZ.ActiveCell.Selected = True
            Me.ADANZ.ActiveCell.Activated = True
            Call Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, True, True)
        End If
        '!!!! ende GRID-KBR


        '!!!! GRID-KBR
        Select Case e.KeyValue

            Case Keys.Space
                ' Space flips the row's MAR mark, steps back one cell, and stops the grid from
                ' handling the key itself.
                If Me.ADANZ.ActiveRow.Cells("MAR").Value = True Then
                    Me.ADANZ.ActiveRow.Cells("MAR").Value = False
                Else
                    Me.ADANZ.ActiveRow.Cells("MAR").Value = True
                End If

                Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, False, False)
                e.Handled = True

            ' Up and Down issue mirrored BelowCell/PrevCell sequences. Both then put the "tex"
            ' cell of the active row into edit mode.
            Case Keys.Up
                Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                If Not e.Handled Then
                    Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, True, True)
                    Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                End If
                e.Handled = True
                Me.ADANZ.ActiveCell = Me.ADANZ.ActiveRow.Cells("tex")
                Me.ADANZ.ActiveCell.Selected = True
                Me.ADANZ.ActiveCell.Activated = True
                Call Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, True, True)
            Case Keys.Down
                Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, False, False)
                If Not e.Handled Then
                    Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, True, True)
                    Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, True, True)
                End If
                e.Handled = True
                Me.ADANZ.ActiveCell = Me.ADANZ.ActiveRow.Cells("tex")
                Me.ADANZ.ActiveCell.Selected = True
                Me.ADANZ.ActiveCell.Activated = True
                Call Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, True, True)
            Case Keys.Enter
                ' Enter is routed by the header caption. "Neu" goes to the "nad" cell, and
                ' "Ansatz/Kommentar" goes to the "tex" cell. On any other column the key is
                ' swallowed.
                If Me.ADANZ.ActiveCell.Column.Header.Caption = "Neu" Then
                    Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, True, True)
                    Me.ADANZ.ActiveCell = Me.ADANZ.ActiveRow.Cells("nad")
                    Me.ADANZ.ActiveCell.Selected = True
                    Me.ADANZ.ActiveCell.Activated = True
                    Call Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, True, True)
                ElseIf Me.ADANZ.ActiveCell.Column.Header.Caption = "Ansatz/Kommentar" Then
                    Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, True, True)
                    Me.ADANZ.ActiveCell = Me.ADANZ.ActiveRow.Cells("tex")
                    Me.ADANZ.ActiveCell.Selected = True
                    Me.ADANZ.ActiveCell.Activated = True
                    Call Me.ADANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, True, True)

                Else
                    e.Handled = True
                End If

        End Select
        '!!!! ende GRID-KBR
        Exit Sub

    End Sub


    Private Sub ADANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles ADANZ.ClickCell

    End Sub

    Private Sub ADANZ_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles ADANZ.CellChange

        Select Case Me.ADANZ.ActiveCell.Column.Key

            Case "MAR" 'Markieren/Demarkieren eines einzelnen Datensatzes
                Try
                    ' Any change in the MAR cell inverts its value. Errors during the toggle are
                    ' ignored without a message.
                    If Me.ADANZ.ActiveRow.Cells("MAR").Value = True Then
                        Me.ADANZ.ActiveRow.Cells("MAR").Value = False
                    Else

                        Me.ADANZ.ActiveRow.Cells("MAR").Value = True

                    End If
                Catch ex As Exception
                End Try

        End Select

    End Sub
    Private Sub ADANZ_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ADANZ.DoubleClick
        ' The first double-click after a scroll only clears ScrollenAktiv. The form stays open and
        ' nothing is handed back.
        If ScrollenAktiv Then
            ScrollenAktiv = False
            Exit Sub
        End If

        ' The OZ_ and BNR values of the active row are stored under the keys "OZ" and "BL" in
        ' VerbindungsOffizier before the form closes.
        PutItemID(VerbindungsOffizier, "OZ", CType(ADANZ.ActiveRow.Cells("OZ_").Value, String))
        PutItemID(VerbindungsOffizier, "BL", CType(ADANZ.ActiveRow.Cells("BNR").Value, String))

        Me.Close()

    End Sub


    Private Sub ADANZ_BeforeSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles ADANZ.BeforeSortChange
        Try
            '!!! NUR auf Band 0
            If e.Band.Index > 0 Then Exit Sub

            Dim MeinGrid As Infragistics.Win.UltraWinGrid.UltraGrid = sender

            '!!! NUR bei der ersten Spalte
            '!!! Markierung demakieren bzw in umgekehrter Form markieren
            '!!! * Zeilen immer markieren
            '!!! A Zeilen demarkieren
            If e.SortedColumns.Count > 0 Then
                Dim MeinBFeld As String = ""
                ' A sort click on the MAR column inverts the mark of every row in the grid. For
                ' example, rows marked True, False become False, True.
                If e.SortedColumns(0).Key.ToUpper = "MAR" Then

                    For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.ADANZ.Rows
                        If r.Cells("MAR").Value = True Then
                            r.Cells("MAR").Value = False
                        Else
                            r.Cells("MAR").Value = True
                        End If
                    Next

                    ' The caption of B_MARK follows the new state of the first row. With an empty
                    ' grid, Rows(0) raises an error, which goes to Fehlermeldung and ends the
                    ' handler before the colour step.
                    If Me.ADANZ.Rows(0).Cells("MAR").Value = False Then
                        Me.B_MARK.Text = "Alle Markieren"
                    Else
                        Me.B_MARK.Text = "Alle Demarkieren"
                    End If
                End If
            End If
        Catch ex As Exception
            Dim SF As New StackTrace
            Dim F As New Fehlermeldung(SF, ex, False, "")
            Exit Sub
        End Try

        '!!!!!!!!!!!!!!!!!!!!!!! 09:27 21.10.02
        If ZEBRA_EIN = True Then

            'Mit Einschalten einer aktiven Zeile liegt die Farbe [schwarz auf weiß] der
            'Selectierten Zeile auf den markierten Bereich [blau-schwarz]
            'deshalb Sonderbehandlung
            '
            Try
                For Each ub As Infragistics.Win.UltraWinGrid.UltraGridBand In Me.ADANZ.DisplayLayout.Bands
                    With ub.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next
            Catch ex As Exception
                Dim SF As New StackTrace
                Dim F As New Fehlermeldung(SF, ex, False, "")
                Exit Sub
            End Try
        End If

    End Sub


    Private Sub ADANZ_AfterColRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.ColScrollRegionEventArgs) Handles ADANZ.AfterColRegionScroll
        ' Horizontal scrolling sets ScrollenAktiv, which the next edit-exit or double-click clears
        ' and skips on.
        ScrollenAktiv = True
    End Sub

    Private Sub ADANZ_AfterRowRegionScroll(sender As Object, e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles ADANZ.AfterRowRegionScroll
        ' Vertical scrolling sets the same ScrollenAktiv flag as horizontal scrolling.
        ScrollenAktiv = True
    End Sub


End Class
