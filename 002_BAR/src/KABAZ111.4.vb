' Handles the invoice-number field and the first detail fields of a form that keeps invoices in
' table KABPRA, where firm, project, KTR and the number AZNR together identify a record. Pressing
' Enter, Tab or Down in NUMMER loads that record into dtKABPRA through daKABPRA. A number that is
' not found can be created by L_ANL_NEU, which writes a default row through the same adapter. The
' form runs at two levels held in ebene: level 1 for choosing a number, and level 2 once a detail
' field gets focus, with L_SCHALTEN setting which controls and function keys are usable at each
' level. L_LOESCHEN deletes the current invoice with its own ODBC command, and every dialog is
' built in ASKText and shown by ASK, whose answer comes back in DollarStatus.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Set by L_ANL_NEU when the new invoice could not be stored.
    Private AnlageFehler As Boolean

    ''' <summary>
    ''' Creates the invoice for the current key fields. It needs dtKABPRA to be the table that
    ''' NUMMER_KeyDown has just filled for this key, because the new row is added to that table and
    ''' written with daKABPRA.Update. On any failure AnlageFehler is set and nothing after the outer
    ''' Try runs.
    ''' </summary>
    Sub L_ANL_NEU()

        Dim DtZeile As DataRow
        ' Holds the entered number while L_HOLE_AZ runs, so it can be put back afterwards.
        Dim IAZ As Integer '     Merker für Aztragsnummer

        ' NewRow takes its columns from the current dtKABPRA, so every column name set below must
        ' exist in that table.
        DtZeile = dtKABPRA.NewRow
        ' Reset first so that the caller sees only the outcome of this call.
        AnlageFehler = False

        Try
            ' These four key fields come from the form and match the WHERE clauses of the SELECT
            ' in NUMMER_KeyDown and the DELETE in L_LOESCHEN.
            DtZeile.Item("FIRMA") = PR_FIRMA
            DtZeile.Item("PROJEKT") = PROJEKT_AKT
            DtZeile.Item("KTR") = DD_KTR.Value
            DtZeile.Item("AZNR") = NUMMER.Value

            ' Every other column gets a neutral starting value: numbers as "0", which is converted
            ' to the column's type on assignment, texts as empty strings and dates as
            ' Date.MinValue.
            DtZeile.Item("JAHR") = "0"
            DtZeile.Item("BKR") = "0"
            DtZeile.Item("BNR") = ""
            DtZeile.Item("KTO") = "0"
            DtZeile.Item("KOSTENSTELLE") = "0"
            DtZeile.Item("ZSUM") = "0"
            DtZeile.Item("ZSUM_E") = "0"
            DtZeile.Item("ZSUM_1") = "0"
            DtZeile.Item("ZSUM_2") = "0"
            DtZeile.Item("ZSUM_3") = "0"
            DtZeile.Item("ZSUM_4") = "0"
            DtZeile.Item("ZSUM_5") = "0"
            DtZeile.Item("SSUM") = "0"
            DtZeile.Item("SSUM_E") = "0"
            DtZeile.Item("SSUM_1") = "0"
            DtZeile.Item("SSUM_2") = "0"
            DtZeile.Item("SSUM_3") = "0"
            DtZeile.Item("SSUM_4") = "0"
            DtZeile.Item("SSUM_5") = "0"
            DtZeile.Item("RSUM") = "0"
            DtZeile.Item("RSUM_E") = "0"
            DtZeile.Item("RVOM") = Date.MinValue
            DtZeile.Item("ZVOM") = Date.MinValue
            DtZeile.Item("ZVOM_1") = Date.MinValue
            DtZeile.Item("ZVOM_2") = Date.MinValue
            DtZeile.Item("ZVOM_3") = Date.MinValue
            DtZeile.Item("ZVOM_4") = Date.MinValue
            DtZeile.Item("ZVOM_5") = Date.MinValue
            DtZeile.Item("MWST") = "0"
            DtZeile.Item("SL_UST") = "0"
            DtZeile.Item("ART") = ""
            DtZeile.Item("TEXT") = ""
            DtZeile.Item("BLVON") = ""
            DtZeile.Item("BLBIS") = ""
            DtZeile.Item("MKZ") = "0"
            DtZeile.Item("GEWERK_NR") = ""
            DtZeile.Item("ABRECH_NR") = ""
            DtZeile.Item("KZ_WAEHR") = "E"
            ' Left empty, so the "B" check in L_LOESCHEN does not block deleting a new invoice.
            DtZeile.Item("KZ_STORNO") = ""
            DtZeile.Item("BENUTZER") = AppVar.BENUTZER
            DtZeile.Item("DATUM") = Date.Today
            DtZeile.Item("LSTAND") = "0"
            ' The row is added in the Added state, so Update sends it as an insert.
            dtKABPRA.Rows.Add(DtZeile)

            Try
                daKABPRA.Update(dtKABPRA)

            Catch ex As Exception
                Dim ST As New Diagnostics.StackTrace
                ' The error is reported through GL.Fehlermeldung with the current stack trace.
                Dim FM As New GL.Fehlermeldung(ST, ex, False, "")
                ' Tells NUMMER_KeyDown to stop before it moves focus to BNR.
                AnlageFehler = True
                Return
            End Try

        Catch ex As Exception
            ' Catches errors that occur while the row is being filled, for example a column name
            ' that dtKABPRA does not have.
            Dim ST As New Diagnostics.StackTrace
            Dim FM As New GL.Fehlermeldung(ST, ex, False, "")
            AnlageFehler = True
            Return
        Finally
        End Try

        ' StartMerker stays True only while L_HOLE_AZ runs. L_HOLE_AZ may change NUMMER, so the
        ' number saved in IAZ is written back afterwards.
        StartMerker = True
        IAZ = NUMMER.Value
        L_HOLE_AZ()
        NUMMER.Value = IAZ
        StartMerker = False

        L_ANZ(iBSInt(NUMMER.Value))

        ' Activates the grid row whose AZNR equals the new number. Rows before it are deactivated,
        ' the loop stops at the match, and rows after it are left as they were.
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In AZANZ.Rows

            If iBSInt(row.Cells("AZNR").Value) = NUMMER.Value Then
                row.Activated = True
                Exit For
            Else
                row.Activated = False
            End If
        Next

        NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Deletes the current invoice after the user confirms. An invoice whose KZ_STORNO is "B" is
    ''' refused with a notice only.
    ''' </summary>
    Private Sub L_LOESCHEN()

        Dim Ant As String

        If KZ_STORNO.Value = "B" Then

            ' Each dialog is built item by item with PutItemID: T0–T5 for the text lines, B0–B5
            ' for the button captions and BI for the symbol. Every dialog in this class uses the
            ' same layout.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Rechnung kann nicht gelöscht werden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Grund: Sie ist als Gebucht markiert!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")

            ' DollarStatus is cleared before ASK, so the value read after ASK is the answer to
            ' this dialog.
            DollarStatus = 0
            ASK()
            Exit Sub

        End If

        ' The number shown in the prompt comes from the first row of dtKABPRA, so an invoice must
        ' already be loaded by NUMMER_KeyDown. The DELETE itself uses NUMMER.Value and the other
        ' key fields on the form.
        Ant = iBSInt(dtKABPRA.Rows(0).Item("AZNR"))

        ASKText = ""
        PutItemID(ASKText, "T0", "Soll die Rechnung")
        PutItemID(ASKText, "T1", "'" & Ant & "'")
        PutItemID(ASKText, "T2", "gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "Rechnung löschen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        DollarStatus = 0
        ASK()

        ' An answer of 1 leaves without deleting. Any other answer goes on to the DELETE.
        If DollarStatus = 1 Then
            Exit Sub
        End If

        ' Using disposes the command on every path, including after the error dialog.
        Using DBZugriff As New OdbcCommand

            Try
                DBZugriff.Connection = cnnPGMKAIBS
                DBZugriff.Parameters.Clear()
                ' ODBC binds the "?" placeholders by position, so the parameters must be added in
                ' the same order as the placeholders; their names play no part.
                DBZugriff.CommandText = "DELETE FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND AZNR = ?"

                DBZugriff.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                DBZugriff.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
                DBZugriff.Parameters.Add("KTR", OdbcType.Char).Value = DD_KTR.Value
                DBZugriff.Parameters.Add("AZNR", OdbcType.Int).Value = NUMMER.Value

                DBZugriff.CommandType = CommandType.Text

                ' A key that matches no row leaves result at 0 and ends the same way as a
                ' successful deletion.
                Dim result As Integer = DBZugriff.ExecuteNonQuery()

            Catch AlleExc As Exception

                ' A failure only shows this dialog; the method then continues with the reload
                ' below.
                ASKText = ""
                PutItemID(ASKText, "T0", "Löschen der Rechnung fehlgeschlagen !")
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

            End Try

        End Using

        ' The list is reloaded after every confirmed attempt, whether the deletion succeeded or
        ' not.
        L_HOLE_AZ()
        NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Sets which controls are usable for the current ebene. Level 2 shows the invoice, locks the
    ''' number, the grid, KTR, F5, F6 and F12, and turns F7 into "Abbruch" with F8 enabled. Level 1
    ''' does not touch F7.Enabled, so F7 keeps whatever state it had.
    ''' </summary>
    Private Sub L_SCHALTEN()

        ' Both controls are enabled first for either level; the level-2 branch then disables them
        ' again.
        NUMMER.Enabled = True
        AZANZ.Enabled = True

        If ebene = 1 Then

            F7.Text = "F7: Ende"
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False
            F12.Enabled = True
            DD_KTR.Enabled = True

        Else

            ' The displayed invoice is refreshed before its selection controls are locked.
            L_ANZ(iBSInt(NUMMER.Value))

            AZANZ.Enabled = False
            DD_KTR.Enabled = False
            F7.Text = "F7: Abbruch"

            NUMMER.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F7.Enabled = True
            F8.Enabled = True
            F12.Enabled = False

        End If


    End Sub


    ''' <summary>
    ''' Clears DollarStatus, highlights the field and shows the input hint. Refresh repaints the
    ''' form at once.
    ''' </summary>
    Private Sub NUMMER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUMMER.Enter

        DollarStatus = 0
        NUMMER.Appearance.ForeColor = FARBE_AKT_V
        NUMMER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Lfd. Nummer der Rechnung (1,2,3...). Zum Anlegen einer neuen Rechnung: Nummer eingeben und mit 'Enter' auslösen!")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Runs on every key press. Only Enter, Tab and Down go on to the lookup, and all other keys
    ''' stop after the checks below.
    ''' </summary>
    Private Sub NUMMER_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NUMMER.KeyDown

        Dim DBZugriff As OdbcCommand

        Try

            ' Key presses are ignored while iBS_GridButtonClick is set.
            If iBS_GridButtonClick Then
                Exit Sub
            End If

            ' This check runs before the key is tested, so any key press with an out-of-range
            ' value shows the message. The accepted range is 0 to 999 inclusive: 0 passes and 1000
            ' is rejected.
            If NUMMER.Value < 0 Or NUMMER.Value > 999 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Geben Sie bitte eine Zahl zwischen 1 und 999 ein!")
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
                ASK()

                Exit Sub

            End If

        Catch AlleExc As Exception

            ' Reached when NUMMER.Value cannot be compared with a number. After the message the
            ' field is reset to 1.
            ASKText = ""
            PutItemID(ASKText, "T0", "Geben Sie bitte eine Zahl zwischen 1 und 999 ein!")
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
            ASK()
            NUMMER.Value = 1
            Exit Sub

        End Try

        ' Escape and F7 both trigger the F7 button. Execution then continues and stops at the key
        ' test below, because neither key is Enter, Tab or Down.
        If e.KeyValue = Keys.Escape Or e.KeyValue = Keys.F7 Then  'Esc 
            F7.PerformClick()
        End If


        If e.KeyValue = Keys.Enter Or e.KeyValue = Keys.Tab Or e.KeyValue = Keys.Down Then '                                    Enter Or         Pfeil runter
            '
        Else
            Exit Sub
        End If


        ' The same range is checked again, now only for Enter, Tab and Down.
        If NUMMER.Value < 0 Or NUMMER.Value > 999 Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Geben Sie bitte eine Zahl zwischen 0 und 999 ein!")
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
            ASK()

            Exit Sub
        End If

        If NUMMER.Value = "" Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Rechnungsnummer eingegeben!")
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
            ASK()

            Exit Sub

        End If

        ' This command is disposed in the Finally block, whichever way the Try ends.
        DBZugriff = New OdbcCommand

        Try

            DBZugriff.Connection = cnnPGMKAIBS
            DBZugriff.CommandText = "SELECT * FROM KABPRA WHERE FIRMA = ? AND PROJEKT = ? AND KTR = ? AND AZNR = ?"

            DBZugriff.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            DBZugriff.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            DBZugriff.Parameters.Add("KTR", OdbcType.Char).Value = DD_KTR.Value
            DBZugriff.Parameters.Add("AZNR", OdbcType.Int).Value = NUMMER.Value

            DBZugriff.CommandType = CommandType.Text
            ' The command becomes daKABPRA's SelectCommand and dtKABPRA is replaced by a new
            ' table. L_ANZ, L_ANL_NEU and L_LOESCHEN then work only on the rows for this key.
            daKABPRA.SelectCommand = DBZugriff
            dtKABPRA = New DataTable
            daKABPRA.Fill(dtKABPRA)

            ' When no row is found, the user is offered the choice of creating the invoice.
            If dtKABPRA.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Rechnung '" & NUMMER.Value & "' ist nicht vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Anlegen")
                PutItemID(ASKText, "B1", "Abbruch")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")

                DollarStatus = 0
                ASK()

                ' An answer of 2 abandons: the number is shown with L_ANZ and focus returns to
                ' NUMMER. Any other answer creates the invoice.
                If DollarStatus = 2 Then
                    L_ANZ(iBSInt(NUMMER.Value))
                    NUMMER.Focus()
                    Exit Sub
                Else
                    L_ANL_NEU() '     Rechnung anlegen
                    ' After a failed creation the method stops here, so focus stays on NUMMER
                    ' instead of moving to BNR.
                    If AnlageFehler Then
                        NUMMER.Focus()
                        Exit Sub
                    End If
                End If
            Else
                L_ANZ(iBSInt(NUMMER.Value)) ' Schon vorhanden
            End If

        Catch AlleExc As Exception
            ' Errors from the lookup or from creation are reported here and keep focus on NUMMER.
            Dim ST As New Diagnostics.StackTrace
            Dim FM As New GL.Fehlermeldung(ST, AlleExc, False, "")
            NUMMER.Focus()
            Exit Sub

        Finally

            DBZugriff.Dispose()

        End Try

        ' This runs after a found lookup and after a newly created invoice, so focus then ends on
        ' BNR, overriding the NUMMER.Focus() at the end of L_ANL_NEU;
        ' entering BNR switches to level 2.
        BNR.Focus()

    End Sub

    ''' <summary>
    ''' Returns the field to the FARBE_WIF colours and clears the status text.
    ''' </summary>
    Private Sub NUMMER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUMMER.Leave

        NUMMER.Appearance.ForeColor = FARBE_WIF_V
        NUMMER.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' The first time a detail field gets focus at level 1, the form switches to level 2. The ebene
    ''' check makes the switch happen only once. AKT_FELD records which field is active.
    ''' </summary>
    Private Sub BNR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BNR.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If


        AKT_FELD = "BNR"
        BNR.Appearance.ForeColor = FARBE_AKT_V
        BNR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Down and Enter move to RSUM_E, and Up keeps focus on BNR as the first field. Key value 127
    ''' clicks F7, and the other listed keys do nothing.
    ''' </summary>
    Private Sub BNR_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles BNR.KeyDown

        If e.KeyValue = Keys.Down Then
            '                                            Pfeil runter

            RSUM_E.Focus()

        ElseIf e.KeyValue = Keys.Up Then
            '                                              Pfeil hoch

            BNR.Focus()

        ElseIf e.KeyValue = Keys.Right Then
            '                                              Pfeil rechts

        ElseIf e.KeyValue = Keys.Left Then
            '                                              Pfeil links

        ElseIf e.KeyValue = Keys.PageDown Then
            '                                              page down

        ElseIf e.KeyValue = Keys.Home Then
            '                                              home

        ElseIf e.KeyValue = Keys.Enter Then
            '                                              Enter

            RSUM_E.Focus()

        ElseIf e.KeyValue = 127 Then


            ' F7 carries the "Abbruch" label at level 2, as set by L_SCHALTEN.
            F7.PerformClick()

            Exit Sub


        ElseIf e.KeyValue = Keys.End Then
            '                                        End

        End If

    End Sub

    ''' <summary>
    ''' Returns the field to the FARBE_ANZ display colours.
    ''' </summary>
    Private Sub BNR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BNR.Leave

        BNR.Appearance.ForeColor = FARBE_ANZ_V
        BNR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Repeats the level switch, so reaching any detail field directly still moves the form to
    ''' level 2.
    ''' </summary>
    Private Sub RSUM_E_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RSUM_E.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "RSUM_E"
        RSUM_E.Appearance.ForeColor = FARBE_AKT_V
        RSUM_E.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Rechnungssumme in € [Inkl. Umsatzsteuer!].")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Down and Enter move to RVOM, Up moves back to BNR, and key value 127 clicks F7.
    ''' </summary>
    Private Sub RSUM_E_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles RSUM_E.KeyDown

        If e.KeyValue = Keys.Down Then
            '                                            Pfeil runter

            RVOM.Focus()

        ElseIf e.KeyValue = Keys.Up Then
            '                                              Pfeil hoch

            BNR.Focus()

        ElseIf e.KeyValue = Keys.Right Then
            '                                              Pfeil rechts

        ElseIf e.KeyValue = Keys.Left Then
            '                                              Pfeil links

        ElseIf e.KeyValue = Keys.PageDown Then
            '                                              page down

        ElseIf e.KeyValue = Keys.Home Then
            '                                              home

        ElseIf e.KeyValue = Keys.Enter Then
            '                                              Enter

            RVOM.Focus()

        ElseIf e.KeyValue = 127 Then
            '                                              Entfg

            F7.PerformClick()

        ElseIf e.KeyValue = Keys.End Then
            '                                        End

        End If

    End Sub

    Private Sub RSUM_E_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RSUM_E.Leave

        ' Rewrites the value as text with group separators and two decimals in the current
        ' culture. Under en-US, 1234.5 becomes "1,234.50", and 0.5 becomes "0.50" because of the
        ' "0" placed before the decimal point.
        RSUM_E.Value = iBSDec(RSUM_E.Value).ToString("###,###,##0.00")
        RSUM_E.Appearance.ForeColor = FARBE_ANZ_V
        RSUM_E.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Same level switch and highlighting as the other detail fields. AKT_FELD is set to "RVOM".
    ''' </summary>
    Private Sub RVOM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RVOM.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "RVOM"
        RVOM.Appearance.ForeColor = FARBE_AKT_V
        RVOM.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Down and Enter move to ZSUM_E, Up moves back to RSUM_E, and key value 127 clicks F7.
    ''' </summary>
    Private Sub RVOM_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles RVOM.KeyDown

        If e.KeyValue = Keys.Down Then
            '                                            Pfeil runter

            ZSUM_E.Focus()

        ElseIf e.KeyValue = Keys.Up Then
            '                                              Pfeil hoch

            RSUM_E.Focus()

        ElseIf e.KeyValue = Keys.Right Then
            '                                              Pfeil rechts

        ElseIf e.KeyValue = Keys.Left Then
            '                                              Pfeil links

        ElseIf e.KeyValue = Keys.PageDown Then
            '                                              page down

        ElseIf e.KeyValue = Keys.Home Then
            '                                              home

        ElseIf e.KeyValue = Keys.Enter Then
            '                                              Enter

            ZSUM_E.Focus()

        ElseIf e.KeyValue = 127 Then
            '                                              Entfg

            F7.PerformClick()

        ElseIf e.KeyValue = Keys.End Then
            '                                        End

        End If

    End Sub

End Class
