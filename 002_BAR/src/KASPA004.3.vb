' Shows, creates and deletes KASPOA records for the firm in PA_FIRMA, keyed by the number typed
' into H_NUMMER, on a form that switches between a browsing level (ebene = 1) and an editing level
' (any other ebene). L_ANZ loads the record into the controls and remembers its number in
' letzte_pa. When the number does not exist, L_ANZ calls L_ANL_NEU, which copies the record named
' by letzte_pa under the new number, inserts it and then calls L_ANZ again, so the two methods
' call each other. dtKASPOA and daKASPOA are shared by every query here and are replaced on each
' load, so row 0 is the most recently loaded record. Confirmation and error dialogs are built by
' resetting ASKText, filling its keys with PutItemID and calling ASK, whose answer is read from
' DollarStatus.
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KASPA004
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads the record for PA_FIRMA and H_NUMMER and fills the controls from row 0. A missing
    ''' number is handed to L_ANL_NEU to create it, and the row check after the Try then runs
    ''' against whatever dtKASPOA holds once that call returns.
    ''' </summary>
    Public Sub L_ANZ()

        Dim cmdKASPOA As New Odbc.OdbcCommand
        Try

            cmdKASPOA.Connection = cnnPGMKAIBS

            cmdKASPOA.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? AND NUMMER = ?"
            cmdKASPOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PA_FIRMA
            cmdKASPOA.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(H_NUMMER.Value)

            cmdKASPOA.CommandType = Data.CommandType.Text

            daKASPOA.SelectCommand = cmdKASPOA

            ' A fresh table per load, so columns and rows from an earlier query never mix with
            ' this one.
            dtKASPOA = New DataTable

            daKASPOA.Fill(dtKASPOA)

            If dtKASPOA.Rows.Count = 0 Then      'KEIN SATZ VORHANDEN
                ' L_ANL_NEU replaces dtKASPOA and ends by calling L_ANZ for the new record, so
                ' this call recurses once when the creation succeeds.
                L_ANL_NEU()

            End If
        Catch Exc As Exception
            Dim st As New StackTrace(True)

            Dim F As New Fehlermeldung(st, Exc)
        Finally
            If Not cmdKASPOA Is Nothing Then cmdKASPOA.Dispose()
        End Try

        ' With no record found or created, the controls keep their previous contents.
        If dtKASPOA.Rows.Count = 0 Then Exit Sub

        ' The number field gets the WIF colours, as in H_NUMMER_Leave, while the data fields below
        ' get the ANZ colours.
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H


        H_NUMMER.Value = iBSStr(dtKASPOA.Rows(0).Item("NUMMER")).Trim
        ' letzte_pa remembers the last record shown, and L_ANL_NEU uses that record as the
        ' template for the next new number. For example, after showing 10, entering 25 creates 25
        ' as a copy of 10.
        letzte_pa = iBSInt(H_NUMMER.Value)


        BEZEICHNUNG.Appearance.ForeColor = FARBE_ANZ_V
        BEZEICHNUNG.Appearance.BackColor = FARBE_ANZ_H
        BEZEICHNUNG.Value = iBSStr(dtKASPOA.Rows(0).Item("BEZEICHNUNG")).Trim

        KURZ.Appearance.ForeColor = FARBE_ANZ_V
        KURZ.Appearance.BackColor = FARBE_ANZ_H
        KURZ.Value = iBSStr(dtKASPOA.Rows(0).Item("KURZ")).Trim

        DRNEP.Appearance.ForeColor = FARBE_ANZ_V
        DRNEP.Appearance.BackColor = FARBE_ANZ_H
        DRNEP.Value = iBSStr(dtKASPOA.Rows(0).Item("DRNEP")).Trim

        GAEB.Appearance.ForeColor = FARBE_ANZ_V
        GAEB.Appearance.BackColor = FARBE_ANZ_H
        GAEB.Value = iBSStr(dtKASPOA.Rows(0).Item("GAEB")).Trim

        ASTRA.Appearance.ForeColor = FARBE_ANZ_V
        ASTRA.Appearance.BackColor = FARBE_ANZ_H
        ASTRA.Value = iBSStr(dtKASPOA.Rows(0).Item("ASTRA")).Trim

        ' The NEP flag sets its checkbox and also decides whether the DRNEP field is visible; the
        ' other flags only set their checkbox.
        If iBSBool(dtKASPOA.Rows(0).Item("NEP")) = True Then
            DRNEP.Show()
            CB_NEP.Checked = True
        Else
            DRNEP.Hide()
            CB_NEP.Checked = False
        End If

        If iBSBool(dtKASPOA.Rows(0).Item("DRUCKBEZ")) = True Then
            CB_DRUCKBEZ.Checked = True
        Else
            CB_DRUCKBEZ.Checked = False
        End If

        If iBSBool(dtKASPOA.Rows(0).Item("NACHTRAG")) = True Then
            CB_NACHTRAG.Checked = True
        Else
            CB_NACHTRAG.Checked = False
        End If

        If iBSBool(dtKASPOA.Rows(0).Item("ENTFAELLT")) = True Then
            CB_ENTFAELLT.Checked = True
        Else
            CB_ENTFAELLT.Checked = False
        End If

        If iBSBool(dtKASPOA.Rows(0).Item("ZULAGE")) = True Then
            CB_ZULAGE.Checked = True
        Else
            CB_ZULAGE.Checked = False
        End If

        If iBSBool(dtKASPOA.Rows(0).Item("NURTEXT")) = True Then
            CB_NURTEXT.Checked = True
        Else
            CB_NURTEXT.Checked = False
        End If

        If iBSBool(dtKASPOA.Rows(0).Item("REGIE")) = True Then
            CB_REGIE.Checked = True
        Else
            CB_REGIE.Checked = False
        End If

        If iBSBool(dtKASPOA.Rows(0).Item("NICHT_UM")) = True Then
            CB_NICHT_UM.Checked = True
        Else
            CB_NICHT_UM.Checked = False
        End If

        If iBSBool(dtKASPOA.Rows(0).Item("FIKTIV")) = True Then
            CB_FIKTIV.Checked = True
        Else
            CB_FIKTIV.Checked = False
        End If

        If iBSBool(dtKASPOA.Rows(0).Item("PAUSCHAL")) = True Then
            CB_PAUSCHAL.Checked = True
        Else
            CB_PAUSCHAL.Checked = False
        End If

        KOMMENTAR.Appearance.ForeColor = FARBE_ANZ_V
        KOMMENTAR.Appearance.BackColor = FARBE_ANZ_H
        KOMMENTAR.Value = iBSStr(dtKASPOA.Rows(0).Item("KOMMENTAR")).Trim

        Dim row As UltraGridRow
        ' The comparison uses the trimmed cell text against H_NUMMER.Value as strings. Only a row
        ' with exactly that text is activated and selected; every other row is deselected.
        For Each row In PAANZ.Rows
            If iBSStr(row.Cells("NUMMER").Value).Trim = H_NUMMER.Value Then
                row.Activated = True
                row.Selected = True
            Else
                row.Activated = False
                row.Selected = False
            End If
        Next

        ' Focus goes back to SUEIN, with the caret at the end, only while it holds text and
        ' SUEIN_AKTIV is set.
        If SUEIN.Value <> "" And SUEIN_AKTIV = True Then
            SUEIN.Focus()
            SUEIN.SelectionStart = SUEIN.TextLength
        Else
            H_NUMMER.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Creates the record for the number in H_NUMMER by copying every column of record letzte_pa
    ''' and overriding NUMMER and KURZ. If that template cannot be read, nothing is created and the
    ''' method returns without a message.
    ''' </summary>
    Public Sub L_ANL_NEU()


        Dim cmdKASPOA As New Odbc.OdbcCommand

        Try


            cmdKASPOA.Parameters.Clear()

            cmdKASPOA.Connection = cnnPGMKAIBS

            cmdKASPOA.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? AND NUMMER = ?"
            cmdKASPOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PA_FIRMA
            cmdKASPOA.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = letzte_pa

            cmdKASPOA.CommandType = Data.CommandType.Text

            daKASPOA.SelectCommand = cmdKASPOA

            dtKASPOA.Clear()
            dtKASPOA = New DataTable

            daKASPOA.Fill(dtKASPOA)

            ' No template record to copy from.
            If dtKASPOA.Rows.Count = 0 Then      'KEIN SATZ VORHANDEN
                Exit Sub
            End If
        Catch Exc As Exception
            Dim st As New StackTrace(True)

            Dim F As New Fehlermeldung(st, Exc)
            Exit Sub
        Finally
            If Not cmdKASPOA Is Nothing Then cmdKASPOA.Dispose()
        End Try


        Dim edr As DataRow
        Dim drNew As DataRow

        edr = dtKASPOA.Rows(0)

        drNew = dtKASPOA.NewRow

        For Each column As DataColumn In dtKASPOA.Columns
            ' Copying by column name carries over every value of the template, FIRMA included,
            ' before the overrides below.
            drNew(column.ColumnName) = edr(column.ColumnName)
        Next

        Try

            ' Example: template 10 and H_NUMMER 25 give a row with NUMMER 25, an empty KURZ and
            ' all other values from 10. Rows.Add marks it as added, so Update writes it as a new
            ' row.
            drNew.Item("NUMMER") = iBSInt(H_NUMMER.Value)
            drNew.Item("KURZ") = ""
            dtKASPOA.Rows.Add(drNew)

            Try
                daKASPOA.Update(dtKASPOA)
            Catch Exc As Exception
                Dim st As New StackTrace(True)

                Dim F As New Fehlermeldung(st, Exc)
                Exit Sub
            End Try
        Catch Exc As Exception
            Dim st As New StackTrace(True)

            Dim F As New Fehlermeldung(st, Exc)
            Exit Sub
        Finally
        End Try


        ' StartMerker is True only while L_HOLE_PA runs. H_NUMMER is saved before that call and
        ' written back afterwards, so L_ANZ reloads the new number rather than whatever L_HOLE_PA
        ' left in the field.
        StartMerker = True

        Dim back_pa As Integer
        back_pa = iBSInt(H_NUMMER.Value)
        L_HOLE_PA()
        H_NUMMER.Value = back_pa

        StartMerker = False

        L_ANZ()

        Dim row As UltraGridRow
        For Each row In PAANZ.Rows
            ' The number is compared as an integer here, and the loop stops at the first match, so
            ' rows after it keep their Activated state.
            If iBSInt(row.Cells("NUMMER").Value) = iBSInt(H_NUMMER.Value) Then
                row.Activated = True
                Exit For
            Else
                row.Activated = False
            End If
        Next

        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the KASPOA row for PA_FIRMA and H_NUMMER. The number
    ''' shown in the prompt comes from dtKASPOA row 0, while the delete key comes from H_NUMMER; the
    ''' two match after L_ANZ has run.
    ''' </summary>
    Private Sub L_LOESCHEN()
        'löschen der Postionsart

        Dim back_num As Integer
        ' The trimmed text is converted implicitly to the Integer variable.
        back_num = iBSStr(dtKASPOA.Rows(0).Item("NUMMER")).Trim


        ' Clearing ASKText drops keys from an earlier dialog. T0–T5 are text lines and B0–B5
        ' button captions, with empty strings for unused ones.
        ASKText = ""

        PutItemID(ASKText, "T0", "Soll die Positionsart")
        PutItemID(ASKText, "T1", "'" & back_num & "'")
        PutItemID(ASKText, "T2", "gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")

        '1234567890123456789012345678901234567890
        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "Positionsart löschen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")

        PutItemID(ASKText, "BI", "?")

        ' DollarStatus is reset before ASK so the test reads only this dialog's answer; a value of
        ' 1 ends the method without deleting.
        DollarStatus = 0
        ASK()
        If DollarStatus = 1 Then
            Exit Sub
        End If


        Dim cmdDeletePosart As New Odbc.OdbcCommand
        Try

            cmdDeletePosart.Connection = cnnPGMKAIBS
            cmdDeletePosart.Parameters.Clear()

            cmdDeletePosart.CommandText = "DELETE FROM KASPOA WHERE FIRMA = ? AND NUMMER = ?"
            cmdDeletePosart.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PA_FIRMA
            cmdDeletePosart.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(H_NUMMER.Value)
            cmdDeletePosart.CommandType = Data.CommandType.Text

            ' A delete that affects zero rows goes unreported.
            If cmdDeletePosart.ExecuteNonQuery = 0 Then
                'FEHLERMELDUNG DATENSATZ NICHT GEFUNDEN
            End If

        Catch iBSExc As Exception

            ' A failed delete shows a one-button message and then still falls through to the list
            ' reload below.
            ASKText = ""
            PutItemID(ASKText, "T0", "Löschen der Positionsart fehlgeschlagen!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '1234567890123456789012345678901234567890
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()

        Finally
            If Not cmdDeletePosart Is Nothing Then cmdDeletePosart.Dispose()
        End Try

        ' The list is reloaded whether or not the delete succeeded.
        L_HOLE_PA()

        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Sets the controls for the current ebene. Level 1 frees the number field and grid and labels
    ''' F7 "Ende" without changing its Enabled state. Every other level reloads the record through
    ''' L_ANZ, locks the number field and grid, and leaves only F7 ("Abbruch") and F8 enabled among
    ''' the function keys.
    ''' </summary>
    Private Sub L_SCHALTEN()

        H_NUMMER.Enabled = True

        PAANZ.Enabled = True

        If ebene = 1 Then


            F1.Enabled = True
            F7.Text = "F7: Ende"
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False
            F11.Enabled = True
            F12.Enabled = True

        Else

            L_ANZ()
            PAANZ.Enabled = False

            F7.Text = "F7: Abbruch"
            H_NUMMER.Enabled = False
            F1.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F7.Enabled = True
            F8.Enabled = True
            F11.Enabled = False
            F12.Enabled = False

        End If

    End Sub

    Private Sub H_NUMMER_Enter(sender As Object, e As EventArgs) Handles H_NUMMER.Enter

        DollarStatus = 0
        H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
        H_NUMMER.Appearance.BackColor = FARBE_AKT_H
        ' The hint tells the user that a new number followed by Enter creates a record.
        iBS_SetStatusText("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.")
        Me.Refresh()

    End Sub

    Private Sub H_NUMMER_KeyDown(sender As Object, e As KeyEventArgs) Handles H_NUMMER.KeyDown

        ' Escape (27) and F7 (118) click F7 first. Neither key matches the branches below, so
        ' nothing else happens for them.
        If e.KeyValue = 27 Or e.KeyValue = 118 Then F7.PerformClick()

        ' Enter or Tab loads the typed number, or creates it when it is missing. A number that
        ' iBSInt reads as 0 only produces a warning.
        If e.KeyValue = 13 Or e.KeyValue = 9 Then       'ENTER

            If iBSInt(H_NUMMER.Value) = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Positionsartennummer muß größer '0' sein!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                '1234567890123456789012345678901234567890
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()

            Else


                Dim cmdKASPOA As New Odbc.OdbcCommand
                Try

                    cmdKASPOA.Connection = cnnPGMKAIBS

                    cmdKASPOA.CommandText = "SELECT * FROM KASPOA WHERE FIRMA = ? AND NUMMER = ?"
                    cmdKASPOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PA_FIRMA
                    cmdKASPOA.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(H_NUMMER.Value)

                    cmdKASPOA.CommandType = Data.CommandType.Text

                    daKASPOA.SelectCommand = cmdKASPOA

                    ' As in L_ANZ, a fresh table receives the result.
                    dtKASPOA = New DataTable

                    daKASPOA.Fill(dtKASPOA)

                    ' A missing number goes to L_ANL_NEU, which itself ends in L_ANZ; an existing
                    ' one is shown directly.
                    If dtKASPOA.Rows.Count = 0 Then      'KEIN SATZ VORHANDEN
                        L_ANL_NEU()
                    Else

                        L_ANZ()
                    End If

                Catch Exc As Exception
                    Dim st As New StackTrace(True)

                    Dim F As New Fehlermeldung(st, Exc)
                    Exit Sub
                Finally
                    If Not cmdKASPOA Is Nothing Then cmdKASPOA.Dispose()
                End Try


                ' Focusing BEZEICHNUNG fires its Enter handler, which switches level 1 to level 2.
                ' This also happens when L_ANL_NEU created nothing; only a query exception skips
                ' it.
                BEZEICHNUNG.Focus()

            End If

        ElseIf e.KeyValue = 38 Then     'Pfeiltaste nach oben
            F5.PerformClick()
            e.Handled = True
        ElseIf e.KeyValue = 33 Then
            ' The loop runs from 0 to 5, so Page Up clicks F5 six times. Setting Handled keeps the
            ' editor from also processing the key.
            For i As Integer = 0 To 5
                F5.PerformClick()
            Next
            e.Handled = True

        ElseIf e.KeyValue = 40 Then     'Pfeiltaste nach unten
            F6.PerformClick()
            e.Handled = True
        ElseIf e.KeyValue = 34 Then
            ' Page Down clicks F6 six times, the same way as Page Up.
            For i As Integer = 0 To 5
                F6.PerformClick()
            Next
            e.Handled = True

        End If


    End Sub

    Private Sub H_NUMMER_Leave(sender As Object, e As EventArgs) Handles H_NUMMER.Leave

        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Entering the first edit field from level 1 switches to level 2, and L_SCHALTEN then reloads
    ''' the record and locks H_NUMMER and the grid. AKT_FELD records which field is active.
    ''' </summary>
    Private Sub BEZEICHNUNG_Enter(sender As Object, e As EventArgs) Handles BEZEICHNUNG.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "BEZEICHNUNG"

        BEZEICHNUNG.Appearance.ForeColor = FARBE_AKT_V
        BEZEICHNUNG.Appearance.BackColor = FARBE_AKT_H


        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub BEZEICHNUNG_KeyDown(sender As Object, e As KeyEventArgs) Handles BEZEICHNUNG.KeyDown

        ' Up stays on BEZEICHNUNG, the first field in the chain. Down and Enter move to
        ' CB_DRUCKBEZ, and key value 127 clicks F7. The other listed keys match but do nothing
        ' here.
        Select Case e.KeyValue
            Case Is = 38                    'pfeiltaste nach oben
                BEZEICHNUNG.Focus()

            Case Is = 40
                CB_DRUCKBEZ.Focus()
            Case Is = 39
            Case Is = 37
            Case Is = 34
            Case Is = 36
            Case Is = 13            'ENTER
                CB_DRUCKBEZ.Focus()
            Case Is = 127
                F7.PerformClick()
            Case Is = 35
        End Select

    End Sub

    Private Sub BEZEICHNUNG_Leave(sender As Object, e As EventArgs) Handles BEZEICHNUNG.Leave

        BEZEICHNUNG.Appearance.ForeColor = FARBE_ANZ_V
        BEZEICHNUNG.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub CB_DRUCKBEZ_Enter(sender As Object, e As EventArgs) Handles CB_DRUCKBEZ.Enter

        ' This handler uses the same level switch as BEZEICHNUNG_Enter, so whichever edit field is
        ' entered first performs the switch.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If


        AKT_FELD = "CB_DRUCKBEZ"
        iBS_SetStatusText("Aktiviert: Die Bezeichnung der Positionsart wird in den Listen angedruckt.")
        Me.Refresh()

        CB_DRUCKBEZ.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_DRUCKBEZ_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRUCKBEZ.KeyDown

        ' Up returns to BEZEICHNUNG, and Down or Enter moves on to CB_NEP.
        Select Case e.KeyValue
            Case Is = 38                    'pfeiltaste nach oben
                BEZEICHNUNG.Focus()

            Case Is = 40
                CB_NEP.Focus()
            Case Is = 39
            Case Is = 37
            Case Is = 34
            Case Is = 36
            Case Is = 13            'ENTER
                CB_NEP.Focus()
            Case Is = 127
                F7.PerformClick()
            Case Is = 35
        End Select

    End Sub

    Private Sub CB_DRUCKBEZ_Leave(sender As Object, e As EventArgs) Handles CB_DRUCKBEZ.Leave

        iBS_SetStatusText("")
        Me.Refresh()
        ' Restores a fixed opaque ARGB colour rather than a FARBE_ constant.
        CB_DRUCKBEZ.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Follows the same pattern as CB_DRUCKBEZ_Enter: level switch, AKT_FELD, hint text and
    ''' highlight with FARBE_AKT_H.
    ''' </summary>
    Private Sub CB_NEP_Enter(sender As Object, e As EventArgs) Handles CB_NEP.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "CB_NEP"
        iBS_SetStatusText("Aktiviert: NEP Positionsart")
        Me.Refresh()

        CB_NEP.BackColor = FARBE_AKT_H
    End Sub


End Class
