' Handles the bidder price-entry panel (PREIN grid) of form KABGO115. The user picks positions in
' the OZANZ grid, adds them to or deletes them from table KABGOZ for the current bidder, and types
' unit prices, discount percentages and comments into PREIN. Editing events normalise each value,
' and L_PREIN_RECHNEN then recomputes net unit prices, totals and group subtotals. PREIN_OK_Click
' writes every row back with UPDATE statements and reloads the price comparison through L_HOLE_BI.
' Dialogs are built as key/value text in ASKText and shown by ASK; the chosen button comes back in
' DollarStatus.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports GL.UFModule
Imports GL.GLModule

Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Deklaration

#Region "E: PREIN"
    ' EINGABE
    ' PREIN_OK_Click, F5
    Private Sub PREIN_OK_Click(sender As System.Object, e As System.EventArgs) Handles PREIN_OK.Click
        ' Green button colour plus Refresh repaints the form before the row-by-row database loop
        ' blocks the UI thread.
        PREIN_OK.BackColor = Color.LightGreen
        Refresh()

        ' Alle Bieterpreise & Komments & Startdaten übertragen
        Dim Summe As Decimal = 0
        ' The grand total is summed from the GP_ cells, which L_PREIN_RECHNEN fills with formatted
        ' strings and leaves blank for zero; iBSDec turns them back into numbers.
        For Each xrow As UltraGridRow In PREIN.Rows
            Summe = Summe + iBSDec(xrow.Cells("GP_").Value)
        Next

        Dim j As Integer = 0
        Dim SummeOK As Decimal = 0
        Dim Fehler As Boolean = False

        ' Each row gets its own UPDATE keyed by firm, project, trade, bidder number (SUB) and
        ' position (OZ_), so the bidder's row in KABGOZ for that position must already exist.
        For Each xrow As UltraGridRow In PREIN.Rows
            ' Sichtbarkeiten richten
            If xrow.Activated Then
                ' Flips the activation and selection of each row as the loop passes it, which
                ' shows progress in the grid.
                xrow.Activated = False
                xrow.Selected = False
            Else
                xrow.Activated = True
                xrow.Selected = True
            End If

            Dim cmdPR As New OdbcCommand
            With cmdPR
                Try
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "UPDATE KABGOZ SET " &
                        "EP = ?, " &
                        "SUMME = ?, " &
                        "NL_P = ?, " &
                        "KOM = ? " &
                        "WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ? AND OZ = ?"

                    .Parameters.Add("EP", OdbcType.Decimal).Value = iBSDec(xrow.Cells("EP1").Value)
                    ' Every row gets the same SUMME, the bidder's grand total over all grid rows,
                    ' as L_HOLE_BI stores it too; the bidders are ranked by it.
                    .Parameters.Add("SUMME", OdbcType.Decimal).Value = Summe
                    ' NL_P takes the discount percentage, not the net price; the net price is only
                    ' shown in EP2 and is not written.
                    .Parameters.Add("NL_P", OdbcType.Decimal).Value = iBSDec(xrow.Cells("PRO").Value)
                    ' The comment is trimmed before it goes into the fixed-width Char column.
                    .Parameters.Add("KOM", OdbcType.Char).Value = iBSStr(xrow.Cells("KOM").Value).Trim
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("GEWERK", OdbcType.Char).Value = GEWERK_NR
                    .Parameters.Add("SUB", OdbcType.Int).Value = bieter_nr
                    .Parameters.Add("OZ", OdbcType.Char).Value = xrow.Cells("OZ_").Value
                    .CommandType = CommandType.Text
                    ' j counts every statement that ran without an exception, even one that
                    ' matched no row. A failing row is noted and the loop goes on.
                    .ExecuteNonQuery()
                    ' Diese Positionen gibt es jetzt im Preisspiegel
                    j = j + 1   ' Anzahl
                    ' SummeOK only adds rows whose UPDATE did not throw, so it can be lower than
                    ' Summe when some rows failed.
                    SummeOK = SummeOK + iBSDec(xrow.Cells("GP_").Value)
                Catch ex As Exception
                    Fehler = True
                End Try
            End With
        Next

        ' ASK
        ASKText = ""
        ' The total is formatted with thousands separators and two decimals, e.g. 1234567.5 shows
        ' as 1,234,567.50.
        PutItemID(ASKText, "T0", "Es wurden '" & j & "' Bieterpreise mit einer Gesamtsumme von " & SummeOK.ToString("###,###,##0.00") & " € geschrieben.")
        PutItemID(ASKText, "T1", If(Fehler, "Nicht alle Bieterpreise konnten gespeichert werden!", ""))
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
        ASK()
        ' On any failed row the panel stays open and the comparison is not reloaded, so the
        ' entered prices remain in the grid for another attempt.
        If Fehler Then Exit Sub

        ' Bestand bzw. Anzahl neue Positionen aktualisieren 
        PREIN_Anzahl = 0

        ' Panel schließen
        PREIN_Panel.Visible = False
        ' Restores the F8 caption used while the panel is closed.
        F8.Text = "F8: Zuordnen"

        ' Preisspiegel leeren und neu holen
        L_HOLE_BI()

    End Sub

    ' PREIN_EF, F9
    Private Sub PREIN_EF_Click(sender As System.Object, e As System.EventArgs) Handles PREIN_EF.Click

        ' Sind Position im LV markiert ?!
        ASKText = ""
        Dim i As Integer = 0

        ' Counts the rows ticked in the MARK column of the position list OZANZ; only the count is
        ' used before the question is asked.
        For Each Zeile As UltraGridRow In OZANZ.Rows
            If Zeile.Cells("MARK").Value = True Then
                i = i + 1
                Zeile.Cells("MARK").Value = True
            End If
        Next

        ' With nothing marked, the user is told to mark a position and the handler ends without
        ' touching the database.
        If i = 0 Then
            ' ASK
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine markierten Positionen gefunden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Bitte markieren Sie eine Position (unten) im Leistungsverzeichnis!")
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
            ASK()
            Exit Sub
        End If

        ASKText = ""
        ' The question names the count and the bidder (bieter_bz); in the reply, B0 gives
        ' DollarStatus 1 (add), B1 gives 2 (delete) and B2 gives 3 (cancel).
        PutItemID(ASKText, "T0", "Sollen die '" & i & "' markierten Positionen jetzt dem Bieter '" & bieter_bz & "' zugeordnet oder gelöscht werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Hinzufügen")
        PutItemID(ASKText, "B1", "Löschen")
        PutItemID(ASKText, "B2", "Abbruch")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        DollarStatus = 0
        ASK()
        If DollarStatus = 3 Then Exit Sub

        For Each Zeile As UltraGridRow In OZANZ.Rows
            If Zeile.Cells("MARK").Value = True Then
                ' Each processed row is unticked, so marks do not carry over to the next run.
                Zeile.Cells("MARK").Value = False

                ' Hinzufügen
                If DollarStatus = 1 Then
                    Try
                        ' L_MACHE_GP is given the position number and the bidder; any exception is
                        ' swallowed and the remaining rows still run.
                        L_MACHE_GP(Zeile.Cells("OZ__").Value, bieter_nr)
                    Catch ex As Exception
                    End Try
                End If

                ' Löschen 
                If DollarStatus = 2 Then
                    Dim cmdPR As New OdbcCommand
                    With cmdPR
                        Try
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            ' Removes this bidder's entry for the position; errors are ignored, so
                            ' a missing entry is not reported.
                            .CommandText = "DELETE FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND " &
                                "GEWERK = ? AND " &
                                "OZ = ? AND " &
                                "SUB = ?"
                            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("GEWERK", OdbcType.Char).Value = GEWERK_NR
                            .Parameters.Add("OZ", OdbcType.Char).Value = Zeile.Cells("OZ__").Value
                            .Parameters.Add("SUB", OdbcType.Int).Value = bieter_nr
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        Catch ex As Exception
                        End Try
                    End With
                End If
            End If
        Next

        ' Bestand bzw. Anzahl neue Positionen aktualisieren 
        L_PREIN_ANZ()

        ' an erste Pos. im PREIN springen
        Try
            ' Puts the cursor into EP1 of the first PREIN row; the Try keeps an empty grid from
            ' raising here.
            PREIN.Focus()
            PREIN.Rows(0).Cells("EP1").Activated = True
            PREIN.PerformAction(UltraGridAction.EnterEditMode)
        Catch ex As Exception
        End Try

    End Sub

    ' PREIN_RECHNEN
    Private Sub L_PREIN_RECHNEN()
        ' PREIN_Anzahl ends as the number of rows with a non-zero unit price EP1.
        PREIN_Anzahl = 0
        Dim Summe As Decimal = 0
        Dim GPneu As Decimal = 0
        Dim EPalt As Decimal = 0
        Dim EPneu As Decimal = 0
        Dim Prozent As Decimal = 0
        Dim LVM As Decimal = 0
        Dim StuMerker As String

        For Each xrow As UltraGridRow In PREIN.Rows
            EPalt = iBSDec(xrow.Cells("EP1").Value)
            If EPalt <> 0 Then PREIN_Anzahl = PREIN_Anzahl + 1
            Prozent = iBSDec(xrow.Cells("PRO").Value)
            LVM = iBSDec(xrow.Cells("LVM").Value)
            ' Net price is EP1 minus PRO percent, rounded to cents away from zero; for example EP1
            ' 12.345 and PRO 10 gives 12.345 - 1.2345 = 11.1105, stored as 11.11.
            EPneu = Math.Round(EPalt - (EPalt * Prozent / 100), 2, MidpointRounding.AwayFromZero)
            ' Rows with a non-empty POA get no total price; otherwise GP = net price times LV
            ' quantity LVM, e.g. 11.11 * 3 = 33.33.
            If xrow.Cells("POA").Value = "" Then
                GPneu = Math.Round(EPneu * LVM, 2, MidpointRounding.AwayFromZero)
                Summe = Summe + GPneu
            Else
                GPneu = 0
            End If
            xrow.Cells("EP2").Value = EPneu.ToString("###,###,##0.00")
            xrow.Cells("GP_").Value = GPneu.ToString("###,###,##0.00")
            ' A zero total is shown as an empty cell, not as 0.00.
            If GPneu = 0 Then xrow.Cells("GP_").Value = ""
        Next

        ' Builds subtotals over runs of consecutive rows with the same STU value; each subtotal is
        ' written into SSU of the last row of its run and all other SSU cells are cleared.
        Dim ZWS As Decimal = 0
        ' Reads the first row directly, so this part expects PREIN to have at least one row.
        StuMerker = iBSStr(PREIN.Rows(0).Cells("STU").Value)
        PREIN.Rows(0).Cells("SSU").Value = ""

        For i = 0 To PREIN.Rows.Count - 1
            If iBSStr(PREIN.Rows(i).Cells("STU").Value) = StuMerker Then
                ZWS = ZWS + iBSDec(PREIN.Rows(i).Cells("GP_").Value)
                PREIN.Rows(i).Cells("SSU").Value = ""
            Else
                ' On a change of STU the finished subtotal goes to the previous row; e.g. STU A,
                ' A, B with totals 10, 20, 5 gives SSU 30.00 on row 2 and, after the loop, 5.00 on
                ' row 3.
                PREIN.Rows(i - 1).Cells("SSU").Value = ZWS.ToString("###,###,##0.00")
                PREIN.Rows(i).Cells("SSU").Value = ""
                StuMerker = PREIN.Rows(i).Cells("STU").Value
                ZWS = iBSDec(PREIN.Rows(i).Cells("GP_").Value)
            End If
        Next
        Try
            ' Closes the last run, which the loop never reaches through the Else branch.
            PREIN.Rows(PREIN.Rows.Count - 1).Cells("SSU").Value = ZWS.ToString("###,###,##0.00")
        Catch ex As Exception
        End Try

    End Sub

    ' PREIN_AfterCellActivate
    Private Sub PREIN_AfterCellActivate(sender As Object, e As System.EventArgs) Handles PREIN.AfterCellActivate
        ' StartMerker suppresses this handler while it is set, so grid activity during that time
        ' does not start syncing or editing.
        If StartMerker = True Then Exit Sub

        Try
            If PREIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally
        End Try

        ' den zugehörigen Eintrag im LV Finden
        Try
            For Each lvzeile As UltraGridRow In OZANZ.Rows
                ' Selects the entry in OZANZ whose OZ__ matches the active row's OZ_, keeping the
                ' position list in step with the price grid.
                If PREIN.ActiveRow.Cells("OZ_").Value = lvzeile.Cells("OZ__").Value Then
                    lvzeile.Activated = True
                    lvzeile.Selected = True
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

        ' in den Einheitspreis springen am Anfang
        Try
            Select Case (PREIN.ActiveCell.Column.Key)
                Case "EP1"
                    ' For the three editable columns the handler sets the status-bar hint and puts
                    ' the cell straight into edit mode; other columns end the handler.
                    iBS_SetStatusText("EP")

                    PREIN.PerformAction(UltraGridAction.FirstCellInRow)
                    PREIN.ActiveRow.Cells("EP1").Activated = True
                    PREIN.PerformAction(UltraGridAction.EnterEditMode)
                    ' epakt keeps the unit price as it was when the EP1 cell was entered.
                    epakt = iBSDec(PREIN.ActiveCell.Value)

                Case "PRO"
                    iBS_SetStatusText("Prozentualer Nachlaß des Bieters")

                    PREIN.PerformAction(UltraGridAction.FirstCellInRow)
                    PREIN.ActiveRow.Cells("PRO").Activated = True
                    PREIN.PerformAction(UltraGridAction.EnterEditMode)

                Case "KOM"
                    iBS_SetStatusText("Kommentar")

                    PREIN.PerformAction(UltraGridAction.FirstCellInRow)
                    PREIN.ActiveRow.Cells("KOM").Activated = True
                    PREIN.PerformAction(UltraGridAction.EnterEditMode)

                Case Else
                    Exit Sub
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ' PREIN_AfterExitEditMode
    Private Sub PREIN_AfterExitEditMode(sender As Object, e As System.EventArgs) Handles PREIN.AfterExitEditMode

        ' Dubletten vermeiden
        If StartMerker = True Then Exit Sub

        Dim Wert As String = ""
        Dim Wert1 As Decimal = 0
        Dim Wert2 As Decimal = 0
        Dim Val_string As String = ""

        ' Only EP1, PRO and KOM lead on to the recalculation; leaving edit mode in any other
        ' column changes nothing.
        Select Case (PREIN.ActiveCell.Column.Key)
            Case "EP1"
                ' Eingabe prüfen
                Try
                    ' Rewrites the typed price in the grid's two-decimal format; if the conversion
                    ' throws, the cell is blanked and Wert1 stays 0.
                    Wert = iBSDec(PREIN.ActiveCell.Value).ToString("###,###,##0.00")
                    Wert1 = iBSDec(PREIN.ActiveCell.Value)
                Catch ex As Exception
                    Wert = ""
                    Wert1 = 0
                Finally
                    PREIN.ActiveCell.Value = Wert
                End Try

            Case "PRO"
                ' Eingabe prüfen
                Try
                    ' The percentage is normalised the same way and shown back to the user in the
                    ' question below.
                    Val_string = iBSDec(PREIN.ActiveCell.Value).ToString("###,###,##0.00")
                    Wert2 = iBSDec(PREIN.ActiveCell.Value)
                Catch ex As Exception
                    Val_string = ""
                    Wert1 = 0
                Finally
                    PREIN.ActiveCell.Value = Val_string
                End Try

                ' sollen wir diesen Wert in alle anderen Positionen übernehmen
                ASKText = ""
                PutItemID(ASKText, "T0", "Soll der eingegebene Nachlaß '" & Val_string & " %' des Bieters in alle Positionen übernommen werden?")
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

                ' Ja (B0, DollarStatus 1) copies the formatted percentage into PRO of every PREIN
                ' row before the recalculation.
                If DollarStatus = 1 Then
                    For Each Zeile As UltraGridRow In PREIN.Rows
                        Zeile.Cells("PRO").Value = Val_string
                    Next
                End If

            Case "KOM"
                ' do nothing

            Case Else
                Exit Sub
        End Select

        ' Only a non-zero price entered in EP1 sets Wert1, so this quantity check runs just after
        ' a price edit.
        If Wert1 <> 0 Then
            If iBSDec(PREIN.ActiveRow.Cells("LVM").Value) = 0 Then
                ' ASK
                ASKText = ""
                PutItemID(ASKText, "T0", "Die LV Menge dieser Position ist Null!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Eventuell ist dies eine Hinweistextposition!")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Auf '0' setzen")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                ' The second button "Auf '0' setzen" returns DollarStatus 2 and blanks the price;
                ' OK (1) keeps it.
                If DollarStatus >= 2 Then Wert1 = 0 : PREIN.ActiveRow.Cells("EP1").Value = ""
            End If
        End If

        ' Every handled column, including KOM, triggers a full recalculation of net prices, totals
        ' and subtotals.
        L_PREIN_RECHNEN()
    End Sub

    ' PREIN_KeyDown
    Private Sub PREIN_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles PREIN.KeyDown
        ' merke marks navigation keys after which the cursor is put into EP1 of the new active
        ' row.
        Dim merke As Boolean = False

        Select Case (e.KeyValue)
            Case Keys.Up
                PREIN.PerformAction(UltraGridAction.AboveCell)
                merke = True
                e.Handled = True

            Case Keys.Down
                ' The extra True arguments to PerformAction are passed for Down and Enter but not
                ' for Up.
                PREIN.PerformAction(UltraGridAction.BelowCell, True, True)
                merke = True
                e.Handled = True

            Case Keys.Right
                ' cursor rechts ohne Funktion

            Case Keys.Left
                ' cursor links ohne Funktion

            Case Keys.PageUp
                PREIN.PerformAction(UltraGridAction.PageUpCell)
                merke = True
                e.Handled = True

            Case Keys.PageDown
                PREIN.PerformAction(UltraGridAction.PageDownCell)
                merke = True
                e.Handled = True

            Case Keys.Enter
                ' Enter moves down, then also performs an up-then-down pair before EP1 of the
                ' resulting row is opened for editing.
                PREIN.PerformAction(UltraGridAction.BelowCell, True, True)
                If Not e.Handled Then
                    PREIN.PerformAction(UltraGridAction.AboveCell, True, True)
                    PREIN.PerformAction(UltraGridAction.BelowCell, True, True)
                End If
                merke = True
                e.Handled = True

            Case Keys.Escape
                ' Escape and F7 both act like the PREIN_AB button, and F8 triggers saving through
                ' PREIN_OK.
                PREIN_AB.PerformClick()

            Case Keys.F7
                PREIN_AB.PerformClick()

            Case Keys.F8
                PREIN_OK.PerformClick()

            Case Else

        End Select
        If merke Then
            ' ins erste Editfeld springen
            Dim ir As UltraGridRow = PREIN.ActiveRow
            ' Uses the row that is active after the move, so editing always starts in the unit
            ' price column whichever column was active before.
            PREIN.ActiveCell = ir.Cells("EP1")
            PREIN.PerformAction(UltraGridAction.EnterEditMode)
        End If

    End Sub

#End Region

End Class
