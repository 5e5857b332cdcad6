' Handles focus, key navigation and colouring for the input fields AG_ORT, KDNR, SAKO, PROZENT, ZB
' and ZB_SR, and loads and browses the KTANZ grid. Each Enter handler paints its field with the
' active colours, sets a status hint and records the field in AKT_FELD. Each Leave handler
' restores the display colours and clears the status text. The KeyDown handlers move focus along a
' fixed chain on arrow up, arrow down and Enter, and click F7 on key value 127. ZB and ZB_SR are
' checked against the rows of ZBANZ when focus leaves them. L_HOLE_KT fills dtKABKTR and binds it
' to KTANZ, and activating a KTANZ row copies its NUMMER into H_NUMMER and calls L_ANZ.
Option Strict Off
Option Explicit On

Imports [GL]
Imports [GL].GLModule
Imports [GL].Fehlermeldung

Partial Friend Class KABKT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub AG_ORT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_ORT.Enter

        ' Entering AG_ORT, KDNR or PROZENT while ebene is 1 raises it to 2 and calls L_SCHALTEN.
        ' Later entries skip this because ebene is then no longer 1. SAKO, ZB and ZB_SR never
        ' change ebene.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' AKT_FELD holds a name for the field that currently has focus. Fields write it either
        ' before or after repainting.
        AKT_FELD = "AG_ORT"

        AG_ORT.Appearance.ForeColor = FARBE_AKT_V
        AG_ORT.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub AG_ORT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_ORT.KeyDown

        ' Cases without statements leave e.Handled unset, so the control still applies its own
        ' handling to those keys.
        Select Case e.KeyValue

            Case 38 ' Pfeil hoch
                AG_PLZ.Focus()

            Case 40 ' Pfeil runter
                KDNR.Focus()

            Case 39 ' Pfeil rechts
            Case 37 ' Pfeil links
            Case 34 ' Bild ab
            Case 36 ' Pos1
            Case 13 ' Enter
                KDNR.Focus()
            ' Key value 127 clicks F7 from any of these fields, so it acts the same wherever the
            ' cursor is.
            Case 127
                F7.PerformClick()
            Case 35 ' Ende
        End Select

    End Sub

    Private Sub AG_ORT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_ORT.Leave

        AG_ORT.Appearance.ForeColor = FARBE_ANZ_V
        AG_ORT.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub KDNR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles KDNR.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "KDNR"

        KDNR.Appearance.ForeColor = FARBE_AKT_V
        KDNR.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Kundennummer der Finanzbuchhaltung")
        Refresh()

    End Sub

    Private Sub KDNR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KDNR.KeyDown

        Select Case e.KeyValue

            Case 38 ' Pfeil hoch
                AG_ORT.Focus()

            Case 40 ' Pfeil runter
                SAKO.Focus()

            Case 39 ' Pfeil rechts
            Case 37 ' Pfeil links
            Case 34 ' Bild ab
            Case 36 ' Pos1
            Case 13 ' Enter
                SAKO.Focus()
            Case 127
                F7.PerformClick()
            Case 35 ' Ende

        End Select

    End Sub

    Private Sub KDNR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles KDNR.Leave

        KDNR.Appearance.ForeColor = FARBE_ANZ_V
        KDNR.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub SAKO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SAKO.Enter

        SAKO.Appearance.ForeColor = FARBE_AKT_V
        SAKO.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Sachkonto des Kostenträgers")
        Refresh()

        ' SAKO sets AKT_FELD only after Refresh, unlike AG_ORT and KDNR, and it does not touch
        ' ebene.
        AKT_FELD = "SAKO"

    End Sub

    Private Sub SAKO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SAKO.KeyDown

        Select Case e.KeyValue

            Case 38 ' Pfeil hoch
                KDNR.Focus()

            Case 40 ' Pfeil runter
                ZB.Focus()

            Case 39 ' Pfeil rechts
            Case 37 ' Pfeil links
            Case 34 ' Bild ab
            Case 36 ' Pos1
            Case 13 ' Enter
                ZB.Focus()
            Case 127
                F7.PerformClick()
            Case 35 ' Ende

        End Select

    End Sub

    Private Sub SAKO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SAKO.Leave

        SAKO.Appearance.ForeColor = FARBE_ANZ_V
        SAKO.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub PROZENT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PROZENT.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' PROZENT records "FAKTOR" in AKT_FELD, not its own control name.
        AKT_FELD = "FAKTOR"

        PROZENT.Appearance.ForeColor = FARBE_AKT_V
        PROZENT.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Bei der Rechnungsschreibung wird von der ermittelten Gesamtmenge der Position die Teilmenge dieses Prozentsatzes ausgewiesen.")
        Refresh()

    End Sub

    ''' <summary>
    ''' Arrow up goes to KDNR and arrow down goes to ZB. Enter leaves the chain and goes to
    ''' Leitweg_ID instead.
    ''' </summary>
    Private Sub PROZENT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PROZENT.KeyDown

        Select Case e.KeyValue

            Case 38 ' Pfeil hoch
                KDNR.Focus()

            Case 40 ' Pfeil runter
                ZB.Focus()

            Case 39 ' Pfeil rechts
            Case 37 ' Pfeil links
            Case 34 ' Bild ab
            Case 36 ' Pos1
            Case 13 ' Enter
                Leitweg_ID.Focus()
            Case 127
                F7.PerformClick()
            Case 35 ' Ende

        End Select

    End Sub

    Private Sub PROZENT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PROZENT.Leave

        ' Rewrites the entered value through iBSDec with the pattern "#0.00", which always shows
        ' at least one integer digit and two decimals. For example, 0.5 becomes "0.50" and 7
        ' becomes "7.00", using the current culture's decimal separator.
        PROZENT.Value = iBSDec(PROZENT.Value).ToString("#0.00")

        PROZENT.Appearance.ForeColor = FARBE_ANZ_V
        PROZENT.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub ZB_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZB.Enter

        ' ZBANZ is shown and BAANZ hidden while ZB or ZB_SR has focus, so the user sees the list
        ' the value is checked against.
        ZBANZ.Visible = True
        BAANZ.Visible = False

        ZB.Appearance.ForeColor = FARBE_AKT_V
        ZB.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Schlüssel Zahlungsbedinung")
        Refresh()

        AKT_FELD = "ZB"

        ' With no value in ZB, there is no row to preselect, so the search is skipped.
        If ZB.Value = Nothing Then Exit Sub

        ' The search compares ZB with the "ZB" cell of each ZBANZ row as text and activates the
        ' first match. Because the comparison is on text, "3" matches a cell showing "3" but not
        ' one showing "03".
        For Each item As Infragistics.Win.UltraWinGrid.UltraGridRow In ZBANZ.Rows
            If item.Cells("ZB").Value.ToString = ZB.Value.ToString Then
                item.Activated = True
                Exit For
            End If
        Next

    End Sub

    Private Sub ZB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZB.KeyDown

        Select Case e.KeyValue

            Case 38 ' Pfeil hoch
                PROZENT.Focus()

            Case 40 ' Pfeil runter
                ZB_SR.Focus()

            Case 39 ' Pfeil rechts
            Case 37 ' Pfeil links
            Case 34 ' Bild ab
            Case 36 ' Pos1
            Case 13 ' Enter
                ZB_SR.Focus()
            Case 127
                F7.PerformClick()
            Case 35 ' Ende

        End Select

    End Sub

    Private Sub ZB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZB.Leave

        ZB.Appearance.ForeColor = FARBE_ANZ_V
        ZB.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

        ' The comparison with Nothing runs inside Try. If it throws, ZB is set to 0 and the
        ' handler ends without checking the list or showing a message.
        Try
            If ZB.Value = Nothing Then Exit Sub
        Catch ex As Exception
            ZB.Value = 0
            Exit Sub
        End Try

        ' A matching row is activated and the handler ends at once, so a valid key never reaches
        ' the message below.
        For Each item As Infragistics.Win.UltraWinGrid.UltraGridRow In ZBANZ.Rows
            If item.Cells("ZB").Value.ToString = ZB.Value.ToString Then
                item.Activated = True
                Exit Sub
            End If
        Next

        ' ASKText is rebuilt from scratch as keyed items: T0 carries the message, T1 to T5 are
        ' blank, B0 is the single "OK" button, B1 to B5 are blank and BI is "F". DollarStatus is
        ' reset to 0 before ASK is called.
        ASKText = ""

        PutItemID(ASKText, "T0", "Der eingegebene Zahlungsbedingungsschlüssel ist nicht vorhanden")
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

        ' After the message, the unknown key is cleared and focus is put back into ZB.
        ZB.Value = Nothing
        ZB.Focus()

    End Sub

    ''' <summary>
    ''' Works the same as ZB_Enter but for ZB_SR, preselecting the matching row in the same ZBANZ
    ''' list.
    ''' </summary>
    Private Sub ZB_SR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZB_SR.Enter

        ZBANZ.Visible = True
        BAANZ.Visible = False

        ZB_SR.Appearance.ForeColor = FARBE_AKT_V
        ZB_SR.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Schlüssel Zahlungsbedinung bei Schlußrechnungen")
        Refresh()

        AKT_FELD = "ZB_SR"

        If ZB_SR.Value = Nothing Then Exit Sub

        For Each item As Infragistics.Win.UltraWinGrid.UltraGridRow In ZBANZ.Rows
            If item.Cells("ZB").Value.ToString = ZB_SR.Value.ToString Then
                item.Activated = True
                Exit For
            End If
        Next

    End Sub

    Private Sub ZB_SR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ZB_SR.KeyDown

        Select Case e.KeyValue

            Case 38 ' Pfeil hoch
                ZB.Focus()

            Case 40 ' Pfeil runter
                F8.Focus()

            Case 39 ' Pfeil rechts
            Case 37 ' Pfeil links
            Case 34 ' Bild ab
            Case 36 ' Pos1
            ' Enter jumps back to PROZENT, while arrow down goes on to F8, so the two keys lead to
            ' different fields here.
            Case 13 ' Enter
                PROZENT.Focus()
            Case 127
                F7.PerformClick()
            Case 35 ' Ende

        End Select

    End Sub

    ''' <summary>
    ''' Validates ZB_SR exactly as ZB_Leave validates ZB. It compares against the same "ZB" column
    ''' of ZBANZ and shows the same message before clearing the field.
    ''' </summary>
    Private Sub ZB_SR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZB_SR.Leave

        ZB_SR.Appearance.ForeColor = FARBE_ANZ_V
        ZB_SR.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

        Try
            If ZB_SR.Value = Nothing Then Exit Sub
        Catch ex As Exception
            ZB_SR.Value = 0
            Exit Sub
        End Try

        For Each item As Infragistics.Win.UltraWinGrid.UltraGridRow In ZBANZ.Rows
            If item.Cells("ZB").Value.ToString = ZB_SR.Value.ToString Then
                item.Activated = True
                Exit Sub
            End If
        Next

        ASKText = ""

        PutItemID(ASKText, "T0", "Der eingegebene Zahlungsbedingungsschlüssel ist nicht vorhanden")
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

        ZB_SR.Value = Nothing
        ZB_SR.Focus()

    End Sub

    ''' <summary>
    ''' Unbinding KTANZ first means the grid stays empty if the query finds no rows.
    ''' </summary>
    Private Sub L_HOLE_KT()

        KTANZ.DataSource = Nothing

        Dim objCommand As New System.Data.Odbc.OdbcCommand
        objCommand.Parameters.Clear()

        Try

            objCommand.Connection = cnnPGMKAIBS
            ' The ODBC placeholders are filled by position, not by name, so FIRMA must be added
            ' before PROJEKT to match the two question marks. Rows come back sorted ascending by
            ' NUMMER.
            objCommand.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER ASC"
            objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            objCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            objCommand.CommandType = CommandType.Text
            daKABKTR.SelectCommand = objCommand

            dtKABKTR = New DataTable
            daKABKTR.Fill(dtKABKTR)

            ' Exit Sub inside the Try still runs the Finally block, which disposes the command.
            ' With no rows, H_NUMMER and the KTANZ binding are left as they were.
            If dtKABKTR.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            ' All error handling here is the construction of a Fehlermeldung from the current
            ' stack trace and the exception. Execution then carries on after the Try block.
            Dim objFehlermeldung As New Fehlermeldung(New StackTrace, ex)
        Finally
            If Not objCommand Is Nothing Then objCommand.Dispose()
            objCommand = Nothing
        End Try

        ' H_NUMMER starts at the first row's NUMMER, the lowest one given the sort order, with
        ' spaces trimmed.
        H_NUMMER.Value = iBSStr(dtKABKTR.Rows(0).Item("NUMMER")).Trim

        KTANZ.DataSource = dtKABKTR

    End Sub

    Private Sub KTANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KTANZ.KeyDown

        ' While StartMerker is set, key handling in KTANZ is skipped entirely.
        If StartMerker Then Exit Sub

        Select Case e.KeyValue

            ' Each navigation key is mapped to one grid action and marked handled, so the grid
            ' does not also apply its default movement for that key.
            Case 38 ' Pfeil hoch
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True

            Case 40 ' Pfeil runter
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True

            Case 39 ' Pfeil rechts
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True

            Case 37 ' Pfeil links
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True

            Case 34 ' Bild ab
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
                e.Handled = True

            Case 33 ' Bild auf
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
                e.Handled = True

            Case 36 ' Pos1
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInRow, False, False)
                e.Handled = True

            Case 35 ' Ende
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInRow, False, False)
                e.Handled = True

            ' Enter takes no grid action and is not marked handled.
            Case 13 ' Enter
                Exit Select

        End Select

    End Sub

    Private Sub KTANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles KTANZ.AfterRowActivate

        ' Grid activations are ignored while StartMerker is set or when no row is active.
        If StartMerker Then Exit Sub

        If KTANZ.ActiveRow Is Nothing Then Exit Sub

        ' Copies the trimmed NUMMER of the newly active row into H_NUMMER and then calls L_ANZ,
        ' keeping the two in step.
        Try
            H_NUMMER.Value = iBSStr(KTANZ.ActiveRow.Cells("NUMMER").Value).Trim
            L_ANZ()
        Catch ex As Exception
            ' If reading the row fails, an expanded row moves the active cell back one tab stop.
            ' Otherwise the cell moves one tab stop forward and one row down, and NUMMER is read
            ' again and L_ANZ called for the new active row.
            If KTANZ.ActiveRow.Expanded = True Then
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
            Else
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                H_NUMMER.Value = iBSStr(KTANZ.ActiveRow.Cells("NUMMER").Value).Trim
                L_ANZ()
            End If
        End Try

    End Sub

End Class
