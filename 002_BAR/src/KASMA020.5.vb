' Manages material records in a form that switches between a browse level (ebene = 1) and an edit
' level, with function keys F1–F12 and the grids MAANZ and XXANZ enabled or locked to match.
' L_LOESCHEN deletes the current material number from KASMAT, but only after two dependency checks
' (devices in KASGER and master-part services in KASEKT) find nothing; otherwise it writes the
' blocking rows to a text file and opens it. Every dialog goes through the same protocol: ASKText
' is filled with T0–T5 text lines, B0–B5 button captions and a BI icon code, DollarStatus is reset
' to 0, and ASK() is called, after which DollarStatus holds the answer. Entering any edit field
' while at level 1 raises ebene to 2 and calls L_SCHALTEN, so focus changes alone switch the form
' into edit mode. The key handlers move focus from H_NUMMER through KBEZ and KPREIS to H_ME and
' forward other keys to the F5, F6 and F7 buttons.
Imports VB = Microsoft.VisualBasic
Imports GL
Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Friend Class KASMA020
	Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_LOESCHEN()
        '----------------------------------------------------------------------------------------------------
        'Löschen des aktuellen Satzes
        '----------------------------------------------------------------------------------------------------

        Dim NRSTR As String
        ' The number is taken from the entry field, not from the grid, so the record deleted is
        ' whatever H_NUMMER currently shows.
        NRSTR = H_NUMMER.Value

        'Prüfen ob evt. Geräte existieren

        Try
            ' First guard: count the devices (KASGER) that still reference this material through
            ' MA_GRU, filtered by GE_FIRMA.
            Dim myCommand As New Odbc.OdbcCommand

            myCommand.Parameters.Clear()

            Try
                myCommand.Connection = cnnPGMKAIBS

                myCommand.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND MA_GRU = ?"

                myCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GE_FIRMA
                ' The value is trimmed for the lookup, whereas the DELETE further down binds NRSTR
                ' as it is.
                myCommand.Parameters.Add("MA_GRU", Odbc.OdbcType.Char).Value = GL.iBSStr(NRSTR).Trim

                myCommand.CommandType = CommandType.Text

                daKASGER.SelectCommand = myCommand

                dtKASGER = New DataTable

                dtKASGER.Clear()
                daKASGER.Fill(dtKASGER)

            Catch ex As Exception

                ' A failed query reports the error and leaves the method, so nothing can be
                ' deleted unless the check itself has succeeded.
                Dim blubb As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                Exit Sub


            Finally
                If Not myCommand Is Nothing Then myCommand.Dispose()
            End Try

            ' Any referencing device blocks the delete. The user gets an information dialog with a
            ' single OK button, then a numbered list of those devices.
            If dtKASGER.Rows.Count > 0 Then
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Der Materialsatz kann nicht gelöscht werden.")
                UFModule.PutItemID(ASKText, "T1", "Es existieren noch '" & CStr(dtKASGER.Rows.Count) & "' Geräte mit diesem Material!")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "Nach dem Bestätigen mit OK werden diese Geräte angezeigt!")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "!")

                DollarStatus = 0
                ASK()

                dtPROTO = New DataTable("PROTO")
                dtPROTO.Columns.Add("TEXT", GetType(String))

                For M1 As Integer = 0 To dtKASGER.Rows.Count - 1
                    drPROTO = dtPROTO.NewRow()
                    ' Each line is a three-digit running number, the device NUMMER and the trimmed
                    ' BEZ; the first row becomes "001: <NUMMER> | <BEZ>" and the twelfth "012: …".
                    drPROTO("TEXT") = (M1 + 1).ToString("000") & ": " & dtKASGER.Rows(M1).Item("NUMMER") & " | " & GL.iBSStr(dtKASGER.Rows(M1).Item("BEZ")).Trim
                    dtPROTO.Rows.Add(drPROTO)
                Next

                Dim fullFilename As String
                Dim sr As System.IO.StreamWriter

                ' The file name depends only on TMPDIR and BENUTZER, for example
                ' TMPDIR\020_<BENUTZER>.txt, so each run overwrites the previous list; the KASEKT
                ' branch below writes to the same file.
                fullFilename = TMPDIR & "\" & "020" & "_" & BENUTZER & ".txt"

                sr = System.IO.File.CreateText(fullFilename)
                sr.Write("Protokoll der Geräte mit der Materialnummer '" & NRSTR & "' " & Date.Now & " von: " & BENUTZERNAME & vbNewLine & vbNewLine)
                For Each drPROTO As DataRow In dtPROTO.Rows
                    sr.Write(drPROTO("TEXT") & vbNewLine)
                Next
                sr.Close()
                ' The list is shown in Notepad, and Exit Sub ends the method without offering the
                ' delete.
                Process.Start("notepad.exe", fullFilename)

                Exit Sub


            End If

        Catch ex As Exception


        End Try

        'Prüfen ob evt. Stammteile existieren

        Try
            ' Second guard: master-part services in KASEKT with ART "M" whose STAMM equals this
            ' number, filtered by TL_FIRMA rather than GE_FIRMA.
            Dim myCommand As New Odbc.OdbcCommand

            myCommand.Parameters.Clear()

            Try
                myCommand.Connection = cnnPGMKAIBS

                myCommand.CommandText = "SELECT * FROM KASEKT WHERE FIRMA = ? AND ART = ? AND STAMM = ?"

                myCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
                myCommand.Parameters.Add("ART", Odbc.OdbcType.Char).Value = "M"
                myCommand.Parameters.Add("STAMM", Odbc.OdbcType.Char).Value = GL.iBSStr(NRSTR).Trim

                myCommand.CommandType = CommandType.Text

                daKASEKT.SelectCommand = myCommand

                dtKASEKT = New DataTable

                dtKASEKT.Clear()
                daKASEKT.Fill(dtKASEKT)

            Catch ex As Exception

                ' Same rule as for the device check: if this query fails, the method ends before
                ' the confirmation dialog.
                Dim blubb As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                Exit Sub


            Finally
                If Not myCommand Is Nothing Then myCommand.Dispose()
            End Try

            ' This branch mirrors the device branch, with the same dialog layout, the same file
            ' and the same Notepad display, but lists KASEKT rows.
            If dtKASEKT.Rows.Count > 0 Then
                ASKText = ""
                UFModule.PutItemID(ASKText, "T0", "Der Materialsatz kann nicht gelöscht werden.")
                UFModule.PutItemID(ASKText, "T1", "Es existieren noch '" & CStr(dtKASEKT.Rows.Count) & "' Stammteilleistungen mit diesem Material!")
                UFModule.PutItemID(ASKText, "T2", "")
                UFModule.PutItemID(ASKText, "T3", "Nach dem Bestätigen mit OK werden diese Stammteilleistungen angezeigt!")
                UFModule.PutItemID(ASKText, "T4", "")
                UFModule.PutItemID(ASKText, "T5", "")
                UFModule.PutItemID(ASKText, "B0", "OK")
                UFModule.PutItemID(ASKText, "B1", "")
                UFModule.PutItemID(ASKText, "B2", "")
                UFModule.PutItemID(ASKText, "B3", "")
                UFModule.PutItemID(ASKText, "B4", "")
                UFModule.PutItemID(ASKText, "B5", "")
                UFModule.PutItemID(ASKText, "BI", "!")

                DollarStatus = 0
                ASK()

                dtPROTO = New DataTable("PROTO")
                dtPROTO.Columns.Add("TEXT", GetType(String))

                For M1 As Integer = 0 To dtKASEKT.Rows.Count - 1
                    drPROTO = dtPROTO.NewRow()
                    drPROTO("TEXT") = (M1 + 1).ToString("000") & ": " & dtKASEKT.Rows(M1).Item("NUMMER") & " | " & GL.iBSStr(dtKASEKT.Rows(M1).Item("BEZ")).Trim
                    dtPROTO.Rows.Add(drPROTO)
                Next

                Dim fullFilename As String
                Dim sr As System.IO.StreamWriter

                fullFilename = TMPDIR & "\" & "020" & "_" & BENUTZER & ".txt"

                sr = System.IO.File.CreateText(fullFilename)
                sr.Write("Protokoll der Stammteilleistungen mit der Materialnummer '" & NRSTR & "' " & Date.Now & " von: " & BENUTZERNAME & vbNewLine & vbNewLine)
                For Each drPROTO As DataRow In dtPROTO.Rows
                    sr.Write(drPROTO("TEXT") & vbNewLine)
                Next
                sr.Close()
                Process.Start("notepad.exe", fullFilename)

                Exit Sub


            End If

        Catch ex As Exception


        End Try

        'Abfrage löschen

        ASKText = ""
        ' Both checks are clear, so the user is asked to confirm. B0 is "Abbrechen" and B1 is
        ' "Satz löschen".
        UFModule.PutItemID(ASKText, "T0", "Soll der Materialsatz mit der Nummer")
        UFModule.PutItemID(ASKText, "T1", "'" & NRSTR & "'")
        UFModule.PutItemID(ASKText, "T2", "gelöscht werden?")
        UFModule.PutItemID(ASKText, "T3", "")
        UFModule.PutItemID(ASKText, "T4", "")
        UFModule.PutItemID(ASKText, "T5", "")
        UFModule.PutItemID(ASKText, "B0", "Abbrechen")
        UFModule.PutItemID(ASKText, "B1", "Satz löschen")
        UFModule.PutItemID(ASKText, "B2", "")
        UFModule.PutItemID(ASKText, "B3", "")
        UFModule.PutItemID(ASKText, "B4", "")
        UFModule.PutItemID(ASKText, "B5", "")
        UFModule.PutItemID(ASKText, "BI", "?")

        DollarStatus = 0
        ASK()

        ' A DollarStatus of 1 after ASK ends the method with the record untouched; any other value
        ' goes on to the DELETE.
        If DollarStatus = 1 Then Exit Sub


        Dim myCommandDel As New OdbcCommand

        Try
            myCommandDel.Connection = cnnPGMKAIBS
            myCommandDel.Parameters.Clear()

            ' The delete is keyed by MA_FIRMA, the catalogue currently selected in DD_KAT, and the
            ' number, so the same number in another catalogue is kept.
            myCommandDel.CommandText = "DELETE FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"

            myCommandDel.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
            myCommandDel.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            myCommandDel.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = NRSTR

            myCommandDel.CommandType = CommandType.Text
            myCommandDel.ExecuteNonQuery()

        Catch ex As Exception

            ' On a database error the user only sees a generic failure dialog (icon "F"), and the
            ' grid is left unchanged because the method exits here.
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Löschen fehlgeschlagen!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "F")

            DollarStatus = 0
            ASK()
            Exit Sub


        Finally
            If Not myCommandDel Is Nothing Then
                myCommandDel.Dispose()
            End If
        End Try

        ' If the deleted number is the grid's first row nothing extra happens; otherwise F5 is
        ' clicked, the same button the Up key triggers in H_NUMMER.
        If GL.iBSStr(MAANZ.Rows(0).Cells("MNR").Value).Trim = NRSTR Then
            'alten satz einlesen
        Else
            F5.PerformClick()
        End If

        ' The deleted material is also removed from MAANZ locally, so the grid matches the table
        ' without a reload. Only the first matching row is removed, and the False argument
        ' suppresses the grid's own delete prompt.
        For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In MAANZ.Rows
            If GL.iBSStr(ROW.Cells("MNR").Value).Trim = NRSTR Then
                ROW.Delete(False)
                Exit For
            End If
        Next

        ' Focus returns to the number field, whose Enter handler restores its highlight and status
        ' text.
        H_NUMMER.Focus()


    End Sub

    ''' <summary>
    ''' This is the only place that enables or disables the function keys, so any new control whose
    ''' availability depends on the mode should be switched here as well.
    ''' </summary>
    Private Sub L_SCHALTEN()
        '----------------------------------------------------------------------------------------------------
        ' Steuren der funktionstasten
        ' kann als einziger dieses Reglers die Funktionstasten
        ' aktiv berühren. Zu divergenz kann es kommen, wenn mann an
        ' einer programmpassage abbricht, und in replace "tritt von selbst"
        ' ebene 0 enthält immer die standardtasten Abbruch, Ende, Sich
        '----------------------------------------------------------------------------------------------------

        If F2.Text = "F2: Struktur Aus" Then
            'Menü blockieren bei aktiver Strukturliste
            ASKText = ""
            ' While the structure list is active (the F2 caption reads "F2: Struktur Aus"),
            ' switching is refused with an information dialog and every control keeps its state
            ' until F2 is pressed.
            UFModule.PutItemID(ASKText, "T0", "Sie haben noch den 'Strukturtest' aktiviert!")
            UFModule.PutItemID(ASKText, "T1", "Bitte 'F2' zum Ausschalten drücken.")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' These three are re-enabled first on every call; the edit branch below then disables them
        ' again.
        H_NUMMER.Enabled = True
        MAANZ.Enabled = True
        XXANZ.Enabled = True

        ' Level 1 is browsing: the catalogue, search, Excel, copy and delete controls are
        ' available, F8 (accept) is off, and the side grids KAANZ, WGANZ and MWANZ are hidden.
        If ebene = 1 Then    'Einstellungen für "1" --> Auswahlfeld
            F7.Text = "F7: Ende"

            F1.Enabled = True
            F2.Enabled = True
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False                   ' F8 = Übernehmen
            F11.Enabled = True
            F12.Enabled = True
            DD_KAT.Enabled = True
            KAANZ.Hide()
            WGANZ.Hide()
            MWANZ.Hide()
            SUEIN.Enabled = True
            B_SUCH.Enabled = True
            B_EXCEL.Enabled = True
            If F2.Text = "F2: Struktur Aus" Then XXANZ.Show()
            ' The material grid is shown only when the F2 caption reads "F2: Struktur Ein".
            If F2.Text = "F2: Struktur Ein" Then MAANZ.Show()
            H_COPY.Enabled = True
            CB_LOE.Enabled = True

        Else
            ' Any level other than 1 is editing. L_ANZ runs first, then everything is locked
            ' except F7 (now relabelled "Abbruch") and F8, so the only ways out are cancel or
            ' accept.
            L_ANZ()
            MAANZ.Enabled = False
            XXANZ.Enabled = False
            DD_KAT.Enabled = False
            SUEIN.Enabled = False
            B_SUCH.Enabled = False
            B_EXCEL.Enabled = False
            F7.Text = "F7: Abbruch"              ' F7 = Abbrechen

            H_NUMMER.Enabled = False
            H_COPY.Enabled = False
            CB_LOE.Enabled = False

            F1.Enabled = False
            F2.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F7.Enabled = True                    ' F7 = Abbrechen
            F8.Enabled = True                    ' F8 = Übernehmen
            F11.Enabled = False
            F12.Enabled = False

        End If

    End Sub

    Private Sub H_NUMMER_Enter(sender As Object, e As EventArgs) Handles H_NUMMER.Enter
        '    focus
        '----------------------------------------------------------------------------------------------------

        DollarStatus = 0


        ' Active-field colours plus a status hint mark the field for entering a new number.
        H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
        H_NUMMER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.")
        Refresh()

        ' The copy and delete controls are hidden as soon as a number is being typed, so they
        ' cannot act on a half-entered value.
        H_COPY.Visible = False
        CB_LOE.Visible = False


    End Sub


    Private Sub H_NUMMER_KeyDown(sender As Object, e As KeyEventArgs) Handles H_NUMMER.KeyDown
        '*	principal actions for key up/down events
        '----------------------------------------------------------------------------------------------------

        Select Case e.KeyValue
            Case vbKeyEnd
                'ENDE

        End Select

        ' Escape and F7 both act as the F7 button. Because neither is Return or Tab, execution
        ' then falls into the navigation branch and ends there.
        If e.KeyValue = vbKeyEscape Or e.KeyValue = vbKeyF7 Then F7.PerformClick()

        ' Return and Tab run the lookup below; every other key is navigation or is ignored.
        If (e.KeyValue = vbKeyReturn Or e.KeyValue = vbKeyTab) Then
        Else
            'start	handling keyup/keydown
            Select Case e.KeyValue
                Case vbKeyUp
                    F5.PerformClick()
                    e.Handled = True
                Case vbKeyPageUp
                    ' The loop runs for tally 0 to 5, so PageUp clicks F5 six times. PageDown does
                    ' the same with F6.
                    For tally As Integer = 0 To 5
                        F5.PerformClick()
                    Next tally
                    e.Handled = True
                Case vbKeyDown
                    F6.PerformClick()
                    e.Handled = True
                Case vbKeyPageDown
                    For tally As Integer = 0 To 5
                        F6.PerformClick()
                    Next tally
                    e.Handled = True
            End Select
            'end handling keyup/keydown
            Exit Sub
        End If

        'start	handling enter
        If H_NUMMER.Value = "" Then
            ' An empty number is rejected with an error dialog. DollarStatus is then set to -1,
            ' the previous number (NummerAlt) is put back, and focus stays in the field.
            ASKText = ""
            UFModule.PutItemID(ASKText, "T0", "Sie haben keine Materialnummer eingegeben!")
            UFModule.PutItemID(ASKText, "T1", "")
            UFModule.PutItemID(ASKText, "T2", "")
            UFModule.PutItemID(ASKText, "T3", "")
            UFModule.PutItemID(ASKText, "T4", "")
            UFModule.PutItemID(ASKText, "T5", "")
            UFModule.PutItemID(ASKText, "B0", "OK")
            UFModule.PutItemID(ASKText, "B1", "")
            UFModule.PutItemID(ASKText, "B2", "")
            UFModule.PutItemID(ASKText, "B3", "")
            UFModule.PutItemID(ASKText, "B4", "")
            UFModule.PutItemID(ASKText, "B5", "")
            UFModule.PutItemID(ASKText, "BI", "F")

            DollarStatus = 0
            ASK()
            DollarStatus = -1
            H_NUMMER.Value = NummerAlt
            H_NUMMER.Focus()

        Else
            'Alte Nummer ist für den Eintrag wichtig
            Dim NummerH As String = NummerAlt

            'Neuanlage Materialnummer prüfen
            Dim myCommand As New Odbc.OdbcCommand
            ' The entered number is looked up in KASMAT for MA_FIRMA and the catalogue in DD_KAT.
            ' The number is bound untrimmed, so it must match the stored value exactly.
            myCommand.Parameters.Clear()

            Try
                myCommand.Connection = cnnPGMKAIBS

                myCommand.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER"

                myCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                myCommand.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
                myCommand.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value

                myCommand.CommandType = CommandType.Text

                daKASMAT.SelectCommand = myCommand

                dtKASMAT = New DataTable

                dtKASMAT.Clear()
                daKASMAT.Fill(dtKASMAT)

                ' No matching record means a new one is created: L_ANL_NEU receives the previous
                ' number NummerH. A DollarStatus below zero afterwards means the creation was
                ' cancelled; the status is reset to 0 and the method ends without moving focus.
                If dtKASMAT.Rows.Count = 0 Then
                    L_ANL_NEU(NummerH)
                    'Abbrechen plus F7
                    '------------------------------------------------------------------------------------------------
                    If DollarStatus < 0 Then
                        DollarStatus = 0
                        Exit Sub
                    End If
                Else
                    ' An existing number is displayed through L_ANZ instead of being created
                    ' again.
                    L_ANZ()
                End If

            Catch ex As Exception

                ' A failed lookup is reported, but execution still continues, so focus still moves
                ' to KBEZ.
                Dim blubb As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

            Finally
                If Not myCommand Is Nothing Then
                    myCommand.Dispose()
                End If
            End Try

            ' Moving focus to KBEZ fires KBEZ_Enter, which switches the form into edit mode
            ' through L_SCHALTEN.
            KBEZ.Focus()

        End If
        'Ende handling enter


    End Sub

    Private Sub H_NUMMER_Leave(sender As Object, e As EventArgs) Handles H_NUMMER.Leave
        ' gesicherte original Farben Darstellen
        '----------------------------------------------------------------------------------------------------

        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        ' Leaving the number field restores the FARBE_WIF colours, unlike the edit fields, which
        ' return to the FARBE_ANZ colours.
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub KBEZ_Enter(sender As Object, e As EventArgs) Handles KBEZ.Enter
        '----------------------------------------------------------------------------------------------------

        ' Kurzbezeichnung

        If ebene = 1 Then
            ' The first edit field entered at level 1 raises the form to level 2; later focus
            ' changes skip L_SCHALTEN because ebene is already 2.
            ebene = 2
            L_SCHALTEN()
        End If

        ' AKT_FELD records which edit field currently has focus.
        AKT_FELD = "KBEZ"

        KBEZ.Appearance.ForeColor = FARBE_AKT_V
        KBEZ.Appearance.BackColor = FARBE_AKT_H

        iBS_SetStatusText("")
        Refresh()

    End Sub
    Private Sub KBEZ_KeyDown(sender As Object, e As KeyEventArgs) Handles KBEZ.KeyDown
        '*	principal actions for key up/down events
        '----------------------------------------------------------------------------------------------------

        'start	handling keyup/keydown
        Select Case e.KeyValue
            ' KBEZ is the first edit field, so Up keeps focus in it, while Down and Return both
            ' move on to KPREIS.
            Case vbKeyUp
                KBEZ.Focus()
            Case vbKeyDown
                KPREIS.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                KPREIS.Focus()

            ' A key value of 127 triggers the F7 button, the same as in KPREIS.
            Case 127
                F7.PerformClick()

            ' End, like Right, Left, PageDown and Home, is listed but does nothing in this field.
            Case vbKeyEnd

        End Select


    End Sub

    Private Sub KBEZ_Leave(sender As Object, e As EventArgs) Handles KBEZ.Leave
        ' gesicherte original Farben Darstellen
        '----------------------------------------------------------------------------------------------------

        KBEZ.Appearance.ForeColor = FARBE_ANZ_V
        ' Display colours replace the highlight once focus leaves the short description.
        KBEZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()


    End Sub

    Private Sub KPREIS_Enter(sender As Object, e As EventArgs) Handles KPREIS.Enter

        '----------------------------------------------------------------------------------------------------

        ' EK

        If ebene = 1 Then
            ' Entering KPREIS directly at level 1 switches to edit mode in the same way KBEZ does.
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "KPREIS"

        KPREIS.Appearance.ForeColor = FARBE_AKT_V
        KPREIS.Appearance.BackColor = FARBE_AKT_H

        ' The hint tells the user that the price is a purchase price per unit of quantity in
        ' euros.
        iBS_SetStatusText("Einkaufspreis €/Mengeneinheit")
        Refresh()

    End Sub
    Private Sub KPREIS_KeyDown(sender As Object, e As KeyEventArgs) Handles KPREIS.KeyDown
        '*	principal actions for key up/down events
        '----------------------------------------------------------------------------------------------------

        'start	handling keyup/keydown
        Select Case e.KeyValue
            ' Up goes back to KBEZ; Down and Return advance to H_ME, the next field in the
            ' sequence.
            Case vbKeyUp
                KBEZ.Focus()
            Case vbKeyDown
                H_ME.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyReturn
                H_ME.Focus()

            ' A key value of 127 clicks F7, so the same key behaves the same way in both fields.
            Case 127
                F7.PerformClick()

            Case vbKeyEnd

        End Select

    End Sub

    Private Sub KPREIS_Leave(sender As Object, e As EventArgs) Handles KPREIS.Leave
        ' EK

        KPREIS.Appearance.ForeColor = FARBE_ANZ_V
        ' The price field returns to display colours and clears the status line on leave.
        KPREIS.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()

    End Sub

    Private Sub H_ME_Enter(sender As Object, e As EventArgs) Handles H_ME.Enter

        '----------------------------------------------------------------------------------------------------

        If ebene = 1 Then
            ' H_ME follows the same rule: entering it at level 1 moves the form to level 2 before
            ' the field is highlighted.
            ebene = 2
            L_SCHALTEN()
        End If

        ' The unit field is registered in AKT_FELD under its control name "H_ME".
        AKT_FELD = "H_ME"

        H_ME.Appearance.ForeColor = FARBE_AKT_V
        H_ME.Appearance.BackColor = FARBE_AKT_H
        ' The status line names the field as the unit of quantity that the purchase price refers
        ' to.
        iBS_SetStatusText("Mengeneinheit")
        Refresh()

    End Sub

End Class
