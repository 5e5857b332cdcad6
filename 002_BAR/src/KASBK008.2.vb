' Creates, deletes and edits Belegkreis records in KASBKR for the current firm, using H_JAHR and
' H_BKR as the key fields and BEZ, RNR and RNR15 as the detail fields. Leaving H_BKR with Enter,
' Tab or Down looks up the entered key. When the key is missing, L_ANL_NEU clones the firm's first
' KASBKR row under that key, saves it, and redraws the display through L_HOLE_BK and L_ANZ.
' L_LOESCHEN removes the range held in row 0 of dtKASBKR after one or two confirmations, deleting
' from KABRDA, then KABRKO, then KASBKR. The shared ebene field switches the form: entering BEZ,
' RNR or RNR15 raises it from 1 to 2, and L_SCHALTEN then locks the key fields and grid, disables
' the navigation buttons and enables F8, while dialogs are built in ASKText and answered through
' DollarStatus.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KASBK008
    Inherits iBSForm

#Region "Declarations"
#End Region

    ''' <summary>
    ''' The new key is read from the H_JAHR and H_BKR fields. If the firm has no KASBKR rows at all,
    ''' the method only seeds a year 0 / range 0 record and returns, so the requested range is
    ''' created only by a later call.
    ''' </summary>
    Public Sub L_ANL_NEU(ByVal _jahr As Integer, ByVal _bkr As Integer)

        'Neuanlage eines Jahrs, wenn csurec den Status = nicht gefunden zurückgibt

        Dim pgmcmd2 As New OdbcCommand
        Try
            pgmcmd2.Connection = cnnPGMKAIBS
            pgmcmd2.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR >= ?"
            pgmcmd2.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            ' Binding 0 to JAHR >= ? matches every non-negative year, so this fill loads all of
            ' the firm's ranges as template candidates.
            pgmcmd2.Parameters.Add("JAHR", OdbcType.Int).Value = 0
            pgmcmd2.CommandType = CommandType.Text
            daKASBKR.SelectCommand = pgmcmd2
            ' Assigning a fresh DataTable to the shared field means any earlier reference to
            ' dtKASBKR keeps the old rows and does not see this fill.
            dtKASBKR = New DataTable
            daKASBKR.Fill(dtKASBKR)
            If dtKASBKR.Rows.Count = 0 Then
                Dim neurow As DataRow = dtKASBKR.NewRow
                neurow("FIRMA") = AppVar.FIRMA
                neurow("JAHR") = 0
                neurow("BKR") = 0
                neurow("RNR") = 0
                neurow("BEZ") = "???"
                neurow("FINR") = 0
                neurow("RNR_VON") = 0
                ' 9,999,999,999 is larger than Integer's maximum of 2,147,483,647, so VB types
                ' this literal as Long.
                neurow("RNR_BIS") = 9999999999
                neurow("BEREICH") = "B"
                neurow("KOM") = ""
                dtKASBKR.Rows.Add(neurow)
                ' Update inserts the added row through daKASBKR. An exception here is caught by
                ' the outer Catch, which shows the error and ends the method.
                daKASBKR.Update(dtKASBKR)
                ASKText = ""
                ' T0 to T5 are the message lines and B0 to B5 the button captions, and BI takes a
                ' one-letter code. Every slot is written, so nothing left over in ASKText from an
                ' earlier dialog appears.
                PutItemID(ASKText, "T0", "Der Belegkreis '0' wurde neu angelegt!")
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
                ' DollarStatus is cleared before ASK, so afterwards it holds only this dialog's
                ' result.
                DollarStatus = 0
                ASK()

                ' Returns right after seeding: no range is built for the entered key and the grid
                ' is not refreshed.
                Exit Sub
            End If
        Catch ex As Exception
            '"Handle all error that weren't trapped earlier
            Dim st As StackTrace = New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

            ' The Finally block disposes the command on every path, including the Exit Sub inside
            ' the Try and the Catch.
            If Not pgmcmd2 Is Nothing Then
                pgmcmd2.Dispose()
            End If
        End Try

        ' Reached only when the lookup returned rows. The new
        ' range copies every column of the first row returned, then JAHR, BKR and BEZ are
        ' overwritten.
        Dim rowSATZ As DataRow = dtKASBKR.Rows(0)
        Dim rowSATZ_neu As DataRow = dtKASBKR.NewRow
        Dim column As DataColumn
        For Each column In dtKASBKR.Columns
            rowSATZ_neu(column.ColumnName) = rowSATZ(column.ColumnName)
        Next

        Try
            ' Example: if the first row returned is 2023/1 "Kasse" and the fields hold 2024 and 3,
            ' the new row becomes 2024/3 "????", with RNR, RNR_VON, RNR_BIS, BEREICH and KOM taken
            ' from 2023/1.
            rowSATZ_neu("JAHR") = iBSInt(H_JAHR.Value)
            rowSATZ_neu("BKR") = iBSInt(H_BKR.Value)
            rowSATZ_neu("BEZ") = "????"
            dtKASBKR.Rows.Add(rowSATZ_neu)
            Try
                daKASBKR.Update(dtKASBKR)
            Catch ex As Exception
                ' A failed save discards the new row, shows the error and returns without refreshing the screen.
                dtKASBKR.Rows.Remove(rowSATZ_neu)
                Dim st As StackTrace = New StackTrace()
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

        Catch All As Exception
            '"Handle all error that weren't trapped earlier
            Dim st As StackTrace = New StackTrace()
            Dim fm As New Fehlermeldung(st, All, False, "")
            Exit Sub
        Finally
        End Try

        ' StartMerker is True while L_HOLE_BK and L_ANZ run and is reset once they return.
        StartMerker = True
        ' The entered key is saved before L_HOLE_BK and written back after it. L_ANZ and the grid
        ' search below therefore use the key just created, even if the reload changes the fields.
        Dim HWert_Jahr As Integer = iBSInt(H_JAHR.Value)
        Dim HWert_BKR As Integer = iBSInt(H_BKR.Value)

        L_HOLE_BK()

        H_JAHR.Value = HWert_Jahr
        H_BKR.Value = HWert_BKR

        'Sub L_ANZ wird aufgerufen:
        L_ANZ(HWert_Jahr, HWert_BKR)
        StartMerker = False
        ' Rows before the match are deactivated, the match is activated and the loop stops, so
        ' later rows are left as they were. If no row matches, every row ends up deactivated.
        For Each row As UltraGridRow In BKANZ.Rows
            If iBSInt(row.Cells("JAHR").Value) = HWert_Jahr And iBSInt(row.Cells("BKR").Value) = HWert_BKR Then
                row.Activated = True
                Exit For
            Else
                row.Activated = False
            End If
        Next

        H_JAHR.Focus()

    End Sub


    ''' <summary>
    ''' The range to delete is taken from row 0 of dtKASBKR, so that table must currently hold the
    ''' intended range first. With an empty table these reads throw before any dialog is shown.
    ''' </summary>
    Private Sub L_LOESCHEN()

        Dim HWert_Jahr As Integer = iBSInt(dtKASBKR.Rows(0).Item("JAHR"))
        Dim HWert_BKR As Integer = iBSInt(dtKASBKR.Rows(0).Item("BKR"))

        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der Belegkreis")
        PutItemID(ASKText, "T1", "'" & CStr(HWert_Jahr) & "." & CStr(HWert_BKR) & "'")
        PutItemID(ASKText, "T2", " der Firma '" & AppVar.FIRMA & " - " & AppVar.BEZ_FIRMA & "' gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "Achtung: Alle darin enthaltenen Rechnungen... werden ebenfalls gelöscht!")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "Belegkreis löschen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        ' A DollarStatus of 1 after the confirmation ends the method before any query is sent.
        If DollarStatus = 1 Then Exit Sub

        Dim pgmcmd As New OdbcCommand
        Try
            pgmcmd.Connection = cnnPGMKAIBS
            pgmcmd.Parameters.Clear()
            ' KABRKO and KABRDA are keyed by BAR_Global.ALF_FNR, whereas the KASBKR delete further
            ' down uses AppVar.FIRMA.
            pgmcmd.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"
            pgmcmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ALF_FNR
            pgmcmd.Parameters.Add("JAHR", OdbcType.Int).Value = HWert_Jahr
            pgmcmd.Parameters.Add("BKR", OdbcType.Int).Value = HWert_BKR
            pgmcmd.CommandType = CommandType.Text
            daKABRKO.SelectCommand = pgmcmd
            ' Fill appends rows to the existing table, so it is cleared first; the count then
            ' covers only this range.
            dtKABRKO.Clear()
            daKABRKO.Fill(dtKABRKO)
            If dtKABRKO.Rows.Count > 0 Then
                ASKText = ""
                ' Example: with 12 matching rows the message reads "In diesem Belegkreis sind '12'
                ' Rechnungen... vorhanden!", and a second DollarStatus of 1 still cancels the
                ' delete.
                PutItemID(ASKText, "T0", "In diesem Belegkreis sind '" & CStr(dtKABRKO.Rows.Count) & "' Rechnungen... vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Abbrechen")
                PutItemID(ASKText, "B1", "Trotzdem löschen")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                ASK()
                If DollarStatus = 1 Then Exit Sub
            End If
        Catch ex As Exception
            '"Handle all error that weren't trapped earlier
            Dim st As StackTrace = New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not pgmcmd Is Nothing Then
                pgmcmd.Dispose()
            End If
        End Try

        Dim pgmcmd2 As New OdbcCommand
        Try
            pgmcmd2.Connection = cnnPGMKAIBS
            pgmcmd2.Parameters.Clear()
            ' The deletes run in the order KABRDA, KABRKO, KASBKR. An exception in either of the
            ' first two shows the error and returns, leaving the later tables untouched.
            pgmcmd2.CommandText = "DELETE FROM KABRDA WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"
            pgmcmd2.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ALF_FNR
            pgmcmd2.Parameters.Add("JAHR", OdbcType.Int).Value = HWert_Jahr
            pgmcmd2.Parameters.Add("BKR", OdbcType.Int).Value = HWert_BKR
            pgmcmd2.CommandType = CommandType.Text
            Dim lngResult As Integer
            lngResult = pgmcmd2.ExecuteNonQuery()
            If lngResult = 0 Then
            End If
        Catch ex As Exception
            '"Handle all error that weren't trapped earlier
            Dim st As StackTrace = New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not pgmcmd2 Is Nothing Then
                pgmcmd2.Dispose()
            End If
        End Try

        Try
            pgmcmd.Connection = cnnPGMKAIBS
            pgmcmd.Parameters.Clear()
            pgmcmd.CommandText = "DELETE FROM KABRKO WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"
            pgmcmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ALF_FNR
            pgmcmd.Parameters.Add("JAHR", OdbcType.Int).Value = HWert_Jahr
            pgmcmd.Parameters.Add("BKR", OdbcType.Int).Value = HWert_BKR
            pgmcmd.CommandType = CommandType.Text
            Dim lngResult As Integer
            lngResult = pgmcmd.ExecuteNonQuery()
            If lngResult = 0 Then
            End If
        Catch ex As Exception
            '"Handle all error that weren't trapped earlier
            Dim st As StackTrace = New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not pgmcmd Is Nothing Then
                pgmcmd.Dispose()
            End If
        End Try

        Dim pgmcmd1 As New OdbcCommand
        Try
            'Jahr löschen
            pgmcmd1.Connection = cnnPGMKAIBS
            pgmcmd1.Parameters.Clear()
            ' Removes the range record itself, keyed by AppVar.FIRMA together with the year and
            ' range taken from row 0.
            pgmcmd1.CommandText = "DELETE FROM KASBKR WHERE FIRMA = ?  AND JAHR = ? AND BKR = ?"
            pgmcmd1.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            pgmcmd1.Parameters.Add("JAHR", OdbcType.Int).Value = HWert_Jahr
            pgmcmd1.Parameters.Add("BKR", OdbcType.Int).Value = HWert_BKR
            pgmcmd1.CommandType = CommandType.Text
            Dim lngResult As Integer
            lngResult = pgmcmd1.ExecuteNonQuery()
            If lngResult = 0 Then
            End If
        Catch ex As Exception
            ' A failure at this step shows its own message instead of Fehlermeldung and does not
            ' return, so the reload below still runs.
            ASKText = ""
            PutItemID(ASKText, "T0", "Löschen Belegkreis fehlgeschlagen!")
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
        Finally
            If Not pgmcmd1 Is Nothing Then
                pgmcmd1.Dispose()
            End If
        End Try

        ' Reloads the ranges so the display reflects the deletion.
        L_HOLE_BK()
        H_JAHR.Focus()

    End Sub

    ''' <summary>
    ''' Sets the enabled state of the key fields, grid and function buttons to match ebene.
    ''' </summary>
    Private Sub L_SCHALTEN()

        H_JAHR.Enabled = True
        H_BKR.Enabled = True
        BKANZ.Enabled = True

        ' Level 1 is the browsing state: the key fields and grid are usable, F7 ends the form and
        ' F8 is disabled.
        If ebene = 1 Then
            F1.Enabled = True
            F7.Text = "F7: Ende"
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False
            F11.Enabled = True
            F12.Enabled = True
        Else
            Dim HWert_Jahr As Integer = iBSInt(H_JAHR.Value)
            Dim HWert_BKR As Integer = iBSInt(H_BKR.Value)

            ' Before locking the form, L_ANZ shows the record for the current key, so the detail
            ' fields being edited belong to that key.
            L_ANZ(HWert_Jahr, HWert_BKR)

            ' At level 2 the key fields and grid are locked and only F7 (Abbruch) and F8 remain
            ' among the buttons this method sets, so the key cannot change mid-edit.
            BKANZ.Enabled = False
            F7.Text = "F7: Abbruch"

            H_JAHR.Enabled = False
            H_BKR.Enabled = False

            F1.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F7.Enabled = True
            F8.Enabled = True
            F11.Enabled = False
            F12.Enabled = False

        End If

    End Sub


    ''' <summary>
    ''' Clears DollarStatus, colours the field as active and shows the entry hint for a new year.
    ''' </summary>
    Private Sub H_JAHR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_JAHR.Enter

        DollarStatus = 0

        H_JAHR.Appearance.ForeColor = FARBE_AKT_V
        H_JAHR.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Neuanlage: Neues Jahr eingeben, dann mit Enter auslösen.")
        Refresh()


    End Sub

    Private Sub H_JAHR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_JAHR.KeyDown

        ' Up (38) and Page Up (33) click F5, Down (40) and Page Down (34) click F6, Enter moves to
        ' H_BKR, and key value 127 clicks F7. The Right, Left, Home and End cases are empty and do
        ' nothing.
        Select Case e.KeyValue

            Case 38  'Pfeil Hoch
                F5.PerformClick()

            Case 33  'Bild Hoch
                F5.PerformClick()

            Case 40  'Pfeil Runter
                F6.PerformClick()

            Case 34  'Bild Runter
                F6.PerformClick()

            Case 39  'Pfeil Rechts

            Case 37  'Pfeil Links

            Case 36  'Pos 1

            Case 13  'Enter
                H_BKR.Focus()

            Case 127
                F7.PerformClick()

            Case 35  'Ende

        End Select

    End Sub

    ''' <summary>
    ''' Restores the inactive colours and clears the status line.
    ''' </summary>
    Private Sub H_JAHR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_JAHR.Leave

        H_JAHR.Appearance.ForeColor = FARBE_WIF_V
        H_JAHR.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub H_BKR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BKR.Enter

        DollarStatus = 0

        H_BKR.Appearance.ForeColor = FARBE_AKT_V
        H_BKR.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Neuanlage: Neuen Belegkreis eingeben, dann mit Enter auslösen.")
        Refresh()


    End Sub

    ''' <summary>
    ''' The Select Case contains only empty branches. The actions come from the two If checks below
    ''' it, which are evaluated independently.
    ''' </summary>
    Private Sub H_BKR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_BKR.KeyDown

        Select Case e.KeyValue


            Case 39  'Pfeil Rechts


            Case 37  'Pfeil Links


            Case 36  'Pos 1


            Case 35  'Ende


        End Select

        ' In the Keys enumeration 27 is Escape and 118 is the F7 key, and both are routed to the
        ' F7 button.
        If e.KeyValue = 27 Or e.KeyValue = 118 Then F7.PerformClick()

        ' Enter, Tab or Down starts the existence check for the entered year and range.
        If e.KeyValue = 13 Or e.KeyValue = 9 Or e.KeyValue = 40 Then
            'Neuanlage der Belegkreises wenn nicht vorhanden:
            Dim HWert_Jahr As Integer = iBSInt(dtKASBKR.Rows(0).Item("JAHR"))
            Dim HWert_BKR As Integer = iBSInt(dtKASBKR.Rows(0).Item("BKR"))

            Dim pgmcmd2 As New OdbcCommand
            Try
                pgmcmd2.Connection = cnnPGMKAIBS
                pgmcmd2.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"
                pgmcmd2.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                pgmcmd2.Parameters.Add("JAHR", OdbcType.Int).Value = iBSInt(H_JAHR.Value)
                pgmcmd2.Parameters.Add("BKR", OdbcType.Int).Value = iBSInt(H_BKR.Value)
                pgmcmd2.CommandType = CommandType.Text
                daKASBKR.SelectCommand = pgmcmd2
                ' The table now holds only rows for the exact key. When there are none, L_ANL_NEU
                ' refills it with all of the firm's ranges before cloning.
                dtKASBKR = New DataTable
                daKASBKR.Fill(dtKASBKR)
                If dtKASBKR.Rows.Count = 0 Then
                    ' If the firm had no ranges at all, this call only seeds the year 0 record,
                    ' and L_ANZ then shows the entered key without a stored row.
                    L_ANL_NEU(HWert_Jahr, HWert_BKR)
                    L_ANZ(iBSInt(H_JAHR.Value), iBSInt(H_BKR.Value))
                End If
            Catch ex As Exception
                Dim st As StackTrace = New StackTrace()
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                If Not pgmcmd2 Is Nothing Then pgmcmd2.Dispose()
            End Try

            ' Focus moves to BEZ after the check; if the check throws, the error is shown and
            ' focus stays.
            BEZ.Focus()
        End If

    End Sub

    Private Sub H_BKR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BKR.Leave

        H_BKR.Appearance.ForeColor = FARBE_WIF_V
        H_BKR.Appearance.BackColor = FARBE_WIF_H

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Entering the field while at level 1 raises ebene to 2 once and calls L_SCHALTEN, which locks
    ''' the key fields and grid. AKT_FELD records which detail field is current.
    ''' </summary>
    Private Sub BEZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "BEZ"
        BEZ.Appearance.ForeColor = FARBE_AKT_V
        BEZ.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up keeps focus on BEZ because it is the first detail field; Down or Enter moves to RNR, and
    ''' key value 127 clicks F7.
    ''' </summary>
    Private Sub BEZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BEZ.KeyDown
        Select Case e.KeyValue
            Case 38  'Pfeil Hoch
                BEZ.Focus()
            Case 40  'Pfeil Runter
                RNR.Focus()
            Case 39  'Pfeil Rechts

            Case 37  'Pfeil Links

            Case 34  'Bild Runter

            Case 36  'Pos 1

            Case 13  'Enter
                RNR.Focus()

            Case 127
                F7.PerformClick()

            Case 35  'Ende

        End Select


    End Sub

    Private Sub BEZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ.Leave
        ' Leaving BEZ sets the FARBE_ANZ colours, whereas the other fields here use FARBE_WIF.
        BEZ.Appearance.ForeColor = FARBE_ANZ_V
        BEZ.Appearance.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Follows the same level rule as BEZ_Enter, so the form locks on whichever detail field is
    ''' entered first.
    ''' </summary>
    Private Sub RNR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RNR.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "RNR"

        RNR.Appearance.ForeColor = FARBE_AKT_V
        RNR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up returns to BEZ, Down or Enter moves to RNR15, and key value 127 clicks F7.
    ''' </summary>
    Private Sub RNR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RNR.KeyDown

        Select Case e.KeyValue
            Case 38  'Pfeil Hoch
                BEZ.Focus()
            Case 40  'Pfeil Runter
                RNR15.Focus()
            Case 39  'Pfeil Rechts

            Case 37  'Pfeil Links

            Case 34  'Bild Runter

            Case 36  'Pos 1

            Case 13  'Enter
                RNR15.Focus()

            Case 127
                F7.PerformClick()

            Case 35  'Ende

        End Select


    End Sub

    Private Sub RNR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RNR.Leave

        RNR.Appearance.ForeColor = FARBE_WIF_V
        RNR.Appearance.BackColor = FARBE_WIF_H
        ' The ten-digit hint is shown as focus leaves RNR.
        iBS_SetStatusText("Basisrechnungsnummer. Max. Länge = 10 Stellen")
        Me.Refresh()

        ' The entered value is converted with iBSLng when leaving the field.
        RNR.Value = iBSLng(RNR.Value)

    End Sub

    ''' <summary>
    ''' Follows the same level rule as the other detail fields and shows the fifteen-digit hint
    ''' while the field is active.
    ''' </summary>
    Private Sub RNR15_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RNR15.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "RNR15"

        RNR15.Appearance.ForeColor = FARBE_AKT_V
        RNR15.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Basisrechnungsnummer. Max. Länge = 15 Stellen")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Up returns to RNR and Down or Enter moves to BKR_FIBU_R, which continues the chain BEZ, RNR,
    ''' RNR15, BKR_FIBU_R.
    ''' </summary>
    Private Sub RNR15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RNR15.KeyDown

        Select Case e.KeyValue
            Case 38  'Pfeil Hoch
                RNR.Focus()
            Case 40  'Pfeil Runter
                BKR_FIBU_R.Focus()
            Case 39  'Pfeil Rechts

            Case 37  'Pfeil Links

            Case 34  'Bild Runter

            Case 36  'Pos 1

            Case 13  'Enter
                BKR_FIBU_R.Focus()

            Case 127
                F7.PerformClick()

            Case 35  'Ende

        End Select

    End Sub

    ''' <summary>
    ''' Restores the inactive colours and clears the status line before the value is converted.
    ''' </summary>
    Private Sub RNR15_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RNR15.Leave

        RNR15.Appearance.ForeColor = FARBE_WIF_V
        RNR15.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()

        ' RNR15 goes through iBSLng, as RNR does. A 15-digit number exceeds
        ' Integer (max 2,147,483,647, 10 digits) but fits Long (max 9,223,372,036,854,775,807, 19
        ' digits).
        RNR15.Value = iBSLng(RNR15.Value)

    End Sub

End Class
