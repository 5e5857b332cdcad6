' Event handlers of the KABRK300 form for the search box and its history, the record-count menu
' options, preset list buttons, and deleting the current document with F12. Every listing path
' ends in L_RK_LIST. The preset buttons write a fixed keyword into SUEIN and click B_SUCH, with
' rkanz_mit_summe raised only while that click runs. Dialogs go through BAR_Subs.ASK, set up by
' key/value entries in BAR_Global.ASKText (T0–T5 text lines, B0–B5 button captions, BI), with the
' result read back from BAR_Global.DollarStatus. Deletion removes rows from KABRDA and then
' KABRKO, writes an ADPROTO protocol row and updates the in-memory list dtRKO, and most handlers
' do nothing while StartMerker is set.
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '======================================================================================================
    Private Sub SUEIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Enter
        '======================================================================================================
        Me.iBS_SetStatusText("Den gewünschten Suchbegriff eingeben, dann mit 'Enter' auslösen.")
        ' Refresh repaints the form at once, so the new status text is visible before typing
        ' starts.
        Me.Refresh()
        ' Both branches set the same active colours and lower-case input, so the result does not
        ' depend on SUEIN_AKTIV. Typed letters become lower case, the same case as the keywords
        ' the preset buttons write.
        If BAR_Global.SUEIN_AKTIV Then
            Me.SUEIN.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
            Me.SUEIN.Appearance.BackColor = BAR_Global.FARBE_AKT_H
            Me.SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            Me.SUEIN.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
            Me.SUEIN.Appearance.BackColor = BAR_Global.FARBE_AKT_H
            Me.SUEIN.CharacterCasing = CharacterCasing.Lower
        End If
    End Sub
    '======================================================================================================
    Private Sub SUEIN_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown
        '======================================================================================================
        If StartMerker Then Exit Sub
        ' Only Enter has an action. The other listed keys fall into empty cases, and e.Handled is
        ' never set, so the control still handles those keys itself.
        Select Case e.KeyValue
            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Enter
                ' Enter runs exactly the same path as a mouse click on the search button, through
                ' B_SUCH_Click.
                Me.B_SUCH.PerformClick()
            Case Keys.End
        End Select
    End Sub
    '======================================================================================================
    Private Sub SUEIN_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Leave
        '======================================================================================================
        Me.SUEIN.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ' Restores the display colours replacing the active ones set in SUEIN_Enter.
        Me.SUEIN.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        Me.B_SUCH.Focus()
    End Sub
    '======================================================================================================
    Private Sub B_SUCH_Click(sender As Object, e As EventArgs) Handles B_SUCH.Click
        '======================================================================================================
        If StartMerker Then Exit Sub

        ' An empty search rebuilds the list and leaves the history dropdown unchanged.
        If Me.SUEIN.Value = "" Then

            L_RK_LIST()
        Else
            ' The dropdown items serve as a search history. A term is added only if no item's text
            ' equals it exactly, and the comparison is case-sensitive.
            Dim AKT_SUEIN As String
            AKT_SUEIN = Me.SUEIN.Value

            ' The loop stops at the first match, so entering "storno" twice adds it once. Preset
            ' keywords written by the buttons pass through here as well and so also join the
            ' history.
            Dim gefunden As Boolean = False

            For index = 0 To Me.SUEIN.Items.Count - 1
                If Me.SUEIN.Items.All(index).ToString() = AKT_SUEIN Then
                    gefunden = True
                    Exit For
                End If
            Next

            If Not gefunden Then
                Me.SUEIN.Items.Add(AKT_SUEIN)
            End If

            ' Both branches rebuild the list with L_RK_LIST while SUEIN.Value still holds the
            ' search term.
            L_RK_LIST()
        End If
    End Sub

    '======================================================================================================
    Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        '======================================================================================================
        If Me.tsm_EXART_PDF.Checked And Me.tsm_EXART_EXCEL.Checked Then
            ' The export entry's caption follows the export-type options each time the menu is
            ' entered. With both options checked it reads Excel+PDF. With neither checked, the
            ' previous caption stays.
            Me.tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf Me.tsm_EXART_PDF.Checked Then
            Me.tsm_EXCEL.Text = "Export --> PDF"
        ElseIf Me.tsm_EXART_EXCEL.Checked Then
            Me.tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub
    '======================================================================================================
    Private Sub tsm_ALLES_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ALLES.Click
        '======================================================================================================
        If StartMerker Then Exit Sub
        ' tsm_ALLES, tsm_100 and tsm_1000 behave as a one-of-three choice. If the clicked item
        ' reads unchecked here, it is only checked again and no reload happens. Otherwise the
        ' other two are cleared, the search text is emptied so the old filter is gone, and the
        ' list is rebuilt. Setting Checked in code does not raise Click, so there is no re-entry.
        If Not Me.tsm_ALLES.Checked Then
            Me.tsm_ALLES.Checked = True
        Else
            Me.tsm_100.Checked = False
            Me.tsm_1000.Checked = False
            Me.SUEIN.Value = ""
            L_RK_LIST()
        End If
    End Sub
    '======================================================================================================
    Private Sub tsm_100_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_100.Click
        '======================================================================================================
        If StartMerker Then Exit Sub
        ' Same one-of-three handling as tsm_ALLES_Click, with this item as the chosen one.
        If Not Me.tsm_100.Checked Then
            Me.tsm_100.Checked = True
        Else
            Me.tsm_ALLES.Checked = False
            Me.tsm_1000.Checked = False
            Me.SUEIN.Value = ""
            L_RK_LIST()
        End If
    End Sub

    '======================================================================================================
    Private Sub tsm_1000_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_1000.Click
        '======================================================================================================
        If StartMerker Then Exit Sub
        ' Same one-of-three handling as tsm_ALLES_Click, with this item as the chosen one.
        If Not Me.tsm_1000.Checked Then
            Me.tsm_1000.Checked = True
        Else
            Me.tsm_ALLES.Checked = False
            Me.tsm_100.Checked = False
            Me.SUEIN.Value = ""
            L_RK_LIST()
        End If
    End Sub

    '======================================================================================================
    Private Sub B_ALLES_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_ALLES.Click
        '======================================================================================================
        If StartMerker Then Exit Sub
        ' Clearing the search text first makes L_RK_LIST build the unfiltered list. SUEIN_AKTIV is
        ' reset only after that call has returned.
        Me.SUEIN.Value = ""
        L_RK_LIST()
        BAR_Global.SUEIN_AKTIV = False

    End Sub
    '======================================================================================================
    Private Sub B_UM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_UM.Click
        '======================================================================================================
        If StartMerker Then Exit Sub

        ' Pattern shared by the preset buttons: clear SUEIN_AKTIV, raise rkanz_mit_summe, write a
        ' fixed keyword and run the search synchronously with PerformClick. The flag is lowered
        ' right after, so it is True only during that one search.
        BAR_Global.SUEIN_AKTIV = False
        rkanz_mit_summe = True
        ' The keyword "um liste" goes through B_SUCH_Click like typed text. It ends up both in
        ' SUEIN.Value and in the history dropdown.
        Me.SUEIN.Value = "um liste"
        B_SUCH.PerformClick()
        rkanz_mit_summe = False

    End Sub
    '======================================================================================================
    Private Sub B_OP_Click(sender As Object, e As EventArgs) Handles B_OP.Click
        '======================================================================================================
        If StartMerker Then Exit Sub

        ' The hint text depends on tsm_OP_BKR. When it is checked, the hint says only the open
        ' items of the current document series are listed. Otherwise it says several series may
        ' appear and names the 'A' button for returning to the full list.
        If Me.tsm_OP_BKR.Checked Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Hinweis: Es werden nur die 'Offenen Posten' des gerade angezeigten Belegkreises aufgelistet!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "Abbrechen")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "?")
            ' DollarStatus is zeroed before ASK, so the value tested afterwards comes from this
            ' dialog. A result of 2 leaves the handler without listing.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            If BAR_Global.DollarStatus = 2 Then Exit Sub
        Else
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Hinweis: Die Anzeige der Offenen Posten kann u.U. mehrere Belegkreise umfassen!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "Nach der Anzeige der Offenen Posten bzw. der Ausgabe dieser nach Excel können Sie anschließend")
            PutItemID(BAR_Global.ASKText, "T3", "über die Schaltfläche 'A' (oder Strg+A) wieder alle Rechnungen im gewünschten Belegkreis anzeigen!")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "Abbrechen")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "?")
            ' Same reset and test as in the other branch: a result of 2 ends the handler, and any
            ' other value continues to the listing.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            If BAR_Global.DollarStatus = 2 Then Exit Sub
        End If


        ' After the dialog, the same preset pattern as B_UM_Click runs, here with the keyword "op
        ' liste".
        BAR_Global.SUEIN_AKTIV = False
        rkanz_mit_summe = True
        Me.SUEIN.Value = "op liste"
        B_SUCH.PerformClick()
        rkanz_mit_summe = False
    End Sub
    '======================================================================================================
    Private Sub B_OP_MouseHover(sender As Object, e As EventArgs) Handles B_OP.MouseHover
        '======================================================================================================
        Me.B_OP.BackColor = Color.LightSkyBlue
    End Sub
    '======================================================================================================
    Private Sub B_OP_MouseLeave(sender As Object, e As EventArgs) Handles B_OP.MouseLeave
        '======================================================================================================
        Me.B_OP.BackColor = CNormal
    End Sub

    '======================================================================================================
    Private Sub B_STORNO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_STORNO.Click
        '======================================================================================================
        If StartMerker Then Exit Sub
        ' Same preset pattern as B_UM_Click, with the keyword "storno".
        BAR_Global.SUEIN_AKTIV = False
        rkanz_mit_summe = True
        Me.SUEIN.Value = "storno"
        B_SUCH.PerformClick()
        rkanz_mit_summe = False
    End Sub
    '======================================================================================================
    Private Sub B_MOKZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_MOKZ.Click
        '======================================================================================================
        If StartMerker Then Exit Sub
        ' Same preset pattern as B_UM_Click, with the keyword "monat".
        BAR_Global.SUEIN_AKTIV = False
        rkanz_mit_summe = True
        Me.SUEIN.Value = "monat"
        B_SUCH.PerformClick()
        rkanz_mit_summe = False
    End Sub

    '======================================================================================================
    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click
        '======================================================================================================
        Dim nummer As Long = iBSLng(Me.H_RNR.Value)

        ' Unlike the listing handlers, F12 has no StartMerker check. ASKText starts empty for each
        ' dialog built below.
        BAR_Global.ASKText = ""
        ' This is a text comparison, so only the exact text "0" is caught, and e.g. "00" is not.
        ' This case only shows a message with a single OK and deletes nothing.
        If Me.H_RNR.Value = "0" Then
            PutItemID(BAR_Global.ASKText, "T0", "Die Nummer '0' = Vorgabe kann nicht gelöscht werden!")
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
            PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        Else
            Dim iFIRMA As Integer = 0
            Dim iSNRNR As Integer = 0

            If Me.DD_TYP.Value = "R" Then
                ' For type R, DD_BKR holds two numbers joined by a dot, e.g. "1.20" gives iFIRMA 1
                ' and iSNRNR 20. A value without a dot leaves wort(1) out of range and throws.
                Dim wort As String() = Me.DD_BKR.Value.split("."c)
                iFIRMA = iBSInt(wort(0))
                iSNRNR = iBSInt(wort(1))
            End If


            If Me.DD_TYP.Value = "R" Then
                ' Invoices with KZ D or B first get a warning. DollarStatus is preset to 301. If
                ' ASK leaves it at 301, it is reset to 0 and the normal confirmation follows. Any
                ' other result ends the handler.
                If Me.KZ.Value = "D" Or Me.KZ.Value = "B" Then
                    PutItemID(BAR_Global.ASKText, "T0", "Die Rechnung '" & Me.H_RNR.Value & "' (" & _
                                                       "Kennzeichen = " & Me.KZ.Value & _
                                                       ") kann nicht gelöscht werden!")
                    PutItemID(BAR_Global.ASKText, "T1", "")
                    PutItemID(BAR_Global.ASKText, "T2", "Sie ist entweder schon gedruckt (Kz=D) oder gebucht (Kz=B) worden.")
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")
                    PutItemID(BAR_Global.ASKText, "B0", "Abbruch")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")
                    PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 301
                    BAR_Subs.ASK()
                    If BAR_Global.DollarStatus = 301 Then
                        BAR_Global.DollarStatus = 0
                    Else
                        Exit Sub
                    End If
                End If
            End If

            ' ASKText is emptied again so no key from the warning carries over. T0 names the
            ' document kind from DD_TYP: R, A, or any other value as Wartesaal.
            BAR_Global.ASKText = ""
            If Me.DD_TYP.Value = "R" Then
                PutItemID(BAR_Global.ASKText, "T0", "Soll die komplette Rechnung:")
            ElseIf Me.DD_TYP.Value = "A" Then
                PutItemID(BAR_Global.ASKText, "T0", "Soll das komplette Angebot:")
            Else
                PutItemID(BAR_Global.ASKText, "T0", "Soll die komplette Wartesaalrechnung:")
            End If
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "'" & Me.H_RNR.Value & "'")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "gelöscht werden?")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "Nein")
            PutItemID(BAR_Global.ASKText, "B1", "OK")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "?")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            ' A result of 1 ends the handler before anything is deleted. Any other result proceeds
            ' to the deletes.
            If BAR_Global.DollarStatus = 1 Then
                Exit Sub
            End If

            ' Both deletes match on firm BAR_Global.ALF_FNR, TYP and the number as text, on
            ' cnnPGMKAIBS, which must already be open. They share no transaction: if this first
            ' one fails nothing is deleted, but if the KABRKO delete fails, the KABRDA rows are
            ' already gone.
            Dim cmdKABRKADel As New System.Data.Odbc.OdbcCommand
            Try


                With cmdKABRKADel

                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABRDA WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"

                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.ALF_FNR
                    .Parameters.Add("TYP", Odbc.OdbcType.Char).Value = Me.DD_TYP.Value
                    .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = Me.H_RNR.Value

                    .CommandType = CommandType.Text
                    ' A row count of 0, meaning no matching row, is not treated as an error.
                    Dim iRowCount As Integer = .ExecuteNonQuery()
                    If iRowCount = 0 Then
                    End If
                End With
            Catch ex As Exception
                ' Fehlermeldung receives the stack trace and the exception, then the handler
                ' stops. In that case no protocol row is written and dtRKO is unchanged.
                Dim ST As New StackTrace
                Dim FM As New Fehlermeldung(ST, ex, False, "")
                Exit Sub
            Finally
                If Not cmdKABRKADel Is Nothing Then cmdKABRKADel.Dispose()
            End Try

            ' KABRKO is deleted with the same three keys after KABRDA has succeeded. On failure
            ' here, the same error handling applies.
            Dim cmdKABRKODel As New System.Data.Odbc.OdbcCommand
            Try


                With cmdKABRKODel

                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "DELETE FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"

                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.ALF_FNR
                    .Parameters.Add("TYP", Odbc.OdbcType.Char).Value = Me.DD_TYP.Value
                    .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = Me.H_RNR.Value

                    .CommandType = CommandType.Text
                    Dim iRowCount As Integer = .ExecuteNonQuery()
                    If iRowCount = 0 Then
                    End If
                End With
            Catch ex As Exception
                Dim ST As New StackTrace
                Dim FM As New Fehlermeldung(ST, ex, False, "")
                Exit Sub
            Finally
                If Not cmdKABRKODel Is Nothing Then cmdKABRKODel.Dispose()
            End Try

            ' ADPROTO is read over the other connection, cnnPGMDBIBS. The filter FIRMA = -1 loads
            ' the table's column layout into dtADPROTO, plus any rows that have that firm value.
            Dim odbcCMD_DB As New Odbc.OdbcCommand
            odbcCMD_DB.Parameters.Clear()
            odbcCMD_DB.Connection = Me.cnnPGMDBIBS

            '-------------------------------------------------------------------------------------------------
            odbcCMD_DB.CommandText = "SELECT * FROM ADPROTO WHERE FIRMA = -1"
            '------------------------------------------------------------------------------------------------------

            odbcCMD_DB.CommandType = CommandType.Text
            Me.daADPROTO.SelectCommand = odbcCMD_DB

            ' Clearing first means the fill does not mix in rows left in dtADPROTO from an earlier
            ' deletion.
            Me.dtADPROTO.Clear()
            Me.daADPROTO.Fill(Me.dtADPROTO)

            ' The command builder derives the insert, update and delete commands from the select
            ' above. Passing True names their parameters after the columns.
            Dim icb_ADPROTO As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(Me.daADPROTO)

            Me.daADPROTO.InsertCommand = icb_ADPROTO.GetInsertCommand(True)
            Me.daADPROTO.UpdateCommand = icb_ADPROTO.GetUpdateCommand(True)
            Me.daADPROTO.DeleteCommand = icb_ADPROTO.GetDeleteCommand(True)
            '-------------------------------------------------------------------------------------------


            Dim PROTO As String = ""
            ' PROTO is a keyed string whose BEZ entry is a sentence with the document number, the
            ' DD_BKR value and the user AppVar.BENUTZER.
            If Me.DD_TYP.Value = "R" Then
                PutItemID(PROTO, "BEZ", "Die Rechnung '" & _H_RNR.Value & "' " & _
                                        "im Belegkreis '" & Me.DD_BKR.Value & "' wurde von '" &
                                         AppVar.BENUTZER & "' gelöscht.")
            ElseIf Me.DD_TYP.Value = "A" Then
                PutItemID(PROTO, "BEZ", "Das Angebot '" & _H_RNR.Value & "' " & _
                                        "im Belegkreis '" & Me.DD_BKR.Value & "' wurde von '" &
                                         AppVar.BENUTZER & "' gelöscht.")
            Else
                PutItemID(PROTO, "BEZ", "Die Wartesaalrechnung '" & _H_RNR.Value & "' " & _
                                        "im Belegkreis '" & Me.DD_BKR.Value & "' wurde von '" &
                                         AppVar.BENUTZER & "' gelöscht.")
            End If

            ' The new row records firm AppVar.FIRMA, not the ALF_FNR used in the deletes, plus
            ' procedure "KA", table KABRKO, the current time, LFDNR always 1, the user and the
            ' program name. This part has no Try, so a database error here escapes the handler
            ' after the deletes have already run.
            Dim NewRow As System.Data.DataRow = Me.dtADPROTO.NewRow
            NewRow.Item("DATEN") = PROTO
            NewRow.Item("FIRMA") = AppVar.FIRMA
            NewRow.Item("VERFAHREN") = "KA"
            NewRow.Item("TABNAME") = "KABRKO"
            NewRow.Item("DATZEIT") = System.DateTime.Now
            NewRow.Item("LFDNR") = 1
            NewRow.Item("BENUTZER") = AppVar.BENUTZER
            NewRow.Item("PROGRAMM") = "KABRK300"
            Me.dtADPROTO.Rows.Add(NewRow)
            ' Update sends the added row to ADPROTO through the generated insert command.
            Me.daADPROTO.Update(Me.dtADPROTO)

            BAR_Global.ASKText = ""
            ' Only invoices get a success message. Offers and waiting-room invoices are deleted
            ' without one.
            If Me.DD_TYP.Value = "R" Then
                PutItemID(BAR_Global.ASKText, "T0", "Die Rechnung '" & Me.H_RNR.Value & "' wurde gelöscht!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "(Das Löschen wurde protokolliert [-->ADPROTO]!)")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "?")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
            End If

            If Me.DD_TYP.Value = "R" Then
                ' Only for invoices, L_BASIS_RNR receives the two numbers parsed from DD_BKR
                ' earlier.
                L_BASIS_RNR(iFIRMA, iSNRNR)
            End If

            ' The deleted number is removed from the in-memory list dtRKO. Only the first matching
            ' row is handled, then the loop exits.
            For index = 0 To Me.dtRKO.Rows.Count - 1
                If Me.dtRKO.Rows(index)("RENR") = Me.H_RNR.Value Then
                    Me.dtRKO.Rows(index).Delete()
                    ' If the match was the first row, H_RNR is taken from row 0 and shown through
                    ' L_ANZ_RK. If reading that value throws, "0" is used instead.
                    If index = 0 Then
                        Try
                            Me.H_RNR.Value = iBSStr(Me.dtRKO.Rows(0)("RENR")).Trim
                        Catch ex As Exception
                            Me.H_RNR.Value = "0"
                        End Try
                        L_ANZ_RK(Me.H_RNR.Value)
                    End If
                    Exit For
                End If
            Next
            ' Reassigning the DataSource rebinds the grid RKANZ to the changed table.
            Me.RKANZ.DataSource = Me.dtRKO
            Me.H_RNR.Focus()
        End If
    End Sub
    '======================================================================================================
    Private Sub B_NEU_Click(sender As Object, e As EventArgs)
        '======================================================================================================
        '========> Auslösen der F3-Routine 
        Me.F3.Focus()
        ' Focus moves to F3 before its click is raised. So the Leave handler of whichever control
        ' had focus runs first, then the F3 routine.
        Me.F3.PerformClick()
    End Sub
End Class
