' Deletes a group record of the type selected in DD_TYP from KASGEW, switches the form between
' list mode (ebene 1) and edit mode, and handles the number field that decides whether a record is
' created or shown. Deleting runs in a fixed order: confirmation, then a check that no row in the
' dependent table for that type still uses the group, then the DELETE, then removal of the grid
' row. Typing a number and pressing Enter runs a KASGEW lookup and then focuses BEZ1. That focus
' raises BEZ1's Enter handler, which moves ebene to 2 and locks the list controls through
' L_SCHALTEN. DollarStatus carries the dialog answer from ASK back to the caller, and ASKText
' holds the dialog content.
Imports GL
Imports Infragistics

Partial Friend Class KASGW006
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Every stage that stops (cancel, failed query, references found, zero rows deleted, DELETE
    ''' error) leaves the method at once, so no later stage runs.
    ''' </summary>
    Private Sub L_LOESCHEN()

        Dim SNR As String
        ' SNR is read once and used in three places: as the group key in the reference query, as
        ' NUMMER in the DELETE, and for the grid match. All three therefore compare the same text.
        SNR = CStr(H_NUMMER.Value)

        'Erst mal fragen ob auch gewünscht....
        Dim trt As String
        ' Dialogs are built as keyed items in ASKText and shown by ASK(). T0–T5 are text lines,
        ' B0–B5 are button captions, and BI takes a different value per dialog. Unused slots are
        ' set to empty strings.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der Satz mit der Nummer")
        ' With SNR "12" the dialog reads: Soll der Satz mit der Nummer / '12' / gelöscht werden?
        trt = "'" & SNR & "'"
        PutItemID(ASKText, "T1", trt)
        PutItemID(ASKText, "T2", "gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")

        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "Satz löschen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        ' DollarStatus is reset before ASK so that a stale value is not mistaken for an answer.
        ' Here 1 means the cancel choice.
        DollarStatus = 0
        ASK()

        'Wenn CANCEL gewählt, dann Abbruch
        If DollarStatus = 1 Then
            Exit Sub
        End If

        ' Only one of the four type branches uses this command. Its Using block disposes the
        ' command when the branch ends.
        Dim EXCMD As New Odbc.OdbcCommand

        ' 2017-01-23:  TFS-Client

        If DirectCast(DD_TYP, Win.UltraWinGrid.UltraCombo).Value = "G" Then

            ' 2017-01-23:  TFS-Client
            '' 2019-09-12 auf End Using umgestellt
            With EXCMD
                .Parameters.Clear()
                Using EXCMD
                    Try
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND GRUPPE = ? ORDER BY NUMMER"
                        ' ODBC "?" placeholders are bound by position, not by name. The Add order
                        ' must therefore match the order of the placeholders in the SQL text.
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GE_FIRMA
                        .Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = SNR
                        .CommandType = System.Data.CommandType.Text

                        daKASGER.SelectCommand = EXCMD
                        dtKASGER = New DataTable
                        ' Fill loads every referencing row. Below, only the row count and the
                        ' NUMMER and GRUPPE columns are used.
                        daKASGER.Fill(dtKASGER)
                    Catch Excep As Exception
                        Dim MyTrace As New StackTrace
                        Dim ausgabe As String = ""
                        Dim Fehler As New Fehlermeldung(MyTrace, Excep, False, ausgabe)
                        Exit Sub
                    End Try
                End Using
            End With
            ' A single referencing row blocks the delete. With 3 rows the dialog says "Es
            ' existieren noch '3' Sätze…" and the protocol lists those 3.
            If dtKASGER.Rows.Count > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Gerätegruppe '" & SNR & "' kann nicht gelöscht werden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", CStr("Es existieren noch '" & dtKASGER.Rows.Count & "' Sätze mit dieser Gerätegruppe!"))
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK und anzeigen")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")

                ' The answer from this dialog is not evaluated; it offers a single button. The
                ' protocol is written and opened whatever happens here.
                DollarStatus = 0
                ASK()

                Dim I As Integer
                dtPROTO = New DataTable("PROTO")
                dtPROTO.Columns.Add("TEXT", GetType(String))
                With dtKASGER
                    For I = 0 To .Rows.Count - 1
                        drPROTO = dtPROTO.NewRow
                        ' Each protocol line is "NUMMER - GRUPPE" with both values trimmed. For
                        ' example, NUMMER "  17 " and GRUPPE "G1 " give "17 - G1".
                        drPROTO("TEXT") = iBSStr(dtKASGER.Rows(I)("NUMMER")).Trim & " - " & iBSStr(dtKASGER.Rows(I)("GRUPPE")).Trim
                        dtPROTO.Rows.Add(drPROTO)
                    Next
                End With

                'Proto ausgeben......
                Dim PPFN As String = TMPDIR & "\GW006_" & AppVar.BENUTZER & ".txt"
                Dim MyFile2 As IO.StreamWriter
                ' CreateText overwrites an existing file. All four branches write to the same
                ' per-user file in TMPDIR, so only the last blocked delete is kept.
                MyFile2 = IO.File.CreateText(PPFN)
                Dim vr As DataRow
                For Each vr In dtPROTO.Rows
                    MyFile2.Write(vr("TEXT") & ControlChars.CrLf)
                Next
                MyFile2.Close()

                ' The protocol opens in Notepad. The method then exits before the DELETE, so the
                ' group record stays.
                Process.Start("notepad.exe", PPFN)
                Exit Sub
            End If

        ElseIf DirectCast(DD_TYP, Win.UltraWinGrid.UltraCombo).Value = "W" Then

            ' 2017-01-23:  TFS-Client
            '' 2019-09-12 auf End Using umgestellt
            With EXCMD
                .Parameters.Clear()
                Using EXCMD
                    Try

                        .Connection = cnnPGMKAIBS
                        ' Type "W" is checked against KASMAT column WG for company MA_FIRMA. The
                        ' second parameter is named "GRUPPE" but binds to WG by position.
                        .CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND WG = ? ORDER BY NUMMER"

                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                        .Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = SNR
                        .CommandType = System.Data.CommandType.Text

                        daKASMAT.SelectCommand = EXCMD
                        dtKASMAT = New DataTable
                        daKASMAT.Fill(dtKASMAT)


                    Catch Excep As Exception
                        Dim MyTrace As New StackTrace
                        Dim ausgabe As String = ""
                        Dim Fehler As New Fehlermeldung(MyTrace, Excep, False, ausgabe)
                        Exit Sub
                    End Try
                End Using
            End With
            ' This uses the same blocking rule as the "G" branch: one KASMAT row with this WG is
            ' enough to stop the delete.
            If dtKASMAT.Rows.Count > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Warengruppe '" & SNR & "' kann nicht gelöscht werden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", CStr("Es existieren noch '" & dtKASMAT.Rows.Count & "' Sätze mit dieser Warengruppe!"))
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK und anzeigen")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")

                DollarStatus = 0
                ASK()

                Dim I As Integer

                dtPROTO = New DataTable("PROTO")
                dtPROTO.Columns.Add("TEXT", GetType(String))
                With dtKASMAT
                    For I = 0 To .Rows.Count - 1
                        drPROTO = dtPROTO.NewRow
                        ' The second part of each protocol line comes from WG here, because KASMAT
                        ' has no GRUPPE column in this query.
                        drPROTO("TEXT") = iBSStr(dtKASMAT.Rows(I)("NUMMER")).Trim & " - " & iBSStr(dtKASMAT.Rows(I)("WG")).Trim
                        dtPROTO.Rows.Add(drPROTO)
                    Next
                End With

                'Proto ausgeben......
                Dim PPFN As String = TMPDIR & "\GW006_" & AppVar.BENUTZER & ".txt"
                Dim MyFile2 As IO.StreamWriter
                MyFile2 = IO.File.CreateText(PPFN)
                Dim vr As DataRow
                For Each vr In dtPROTO.Rows
                    MyFile2.Write(vr("TEXT") & ControlChars.CrLf)
                Next
                MyFile2.Close()

                Process.Start("notepad.exe", PPFN)
                Exit Sub
            End If

        ElseIf DirectCast(DD_TYP, Win.UltraWinGrid.UltraCombo).Value = "L" Then

            ' 2017-01-23:  TFS-Client
            '' 2019-09-12 auf End Using umgestellt
            With EXCMD
                .Parameters.Clear()
                Using EXCMD
                    Try
                        .Connection = cnnPGMKAIBS
                        ' Type "L" is checked against KASLON.GRUPPE for company LO_FIRMA.
                        .CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND GRUPPE = ? ORDER BY NUMMER"
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
                        .Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = SNR
                        .CommandType = System.Data.CommandType.Text

                        daKASLON.SelectCommand = EXCMD
                        dtKASLON = New DataTable
                        daKASLON.Fill(dtKASLON)
                    Catch Excep As Exception
                        Dim MyTrace As New StackTrace
                        Dim ausgabe As String = ""
                        Dim Fehler As New Fehlermeldung(MyTrace, Excep, False, ausgabe)
                        Exit Sub
                    End Try
                End Using
            End With
            ' Referencing KASLON rows block the delete and are written to the shared protocol
            ' file.
            If dtKASLON.Rows.Count > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Lohngruppe '" & SNR & "' kann nicht gelöscht werden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", CStr("Es existieren noch '" & dtKASLON.Rows.Count & "' Sätze mit dieser Lohngruppe!"))
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK und anzeigen")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")

                DollarStatus = 0
                ASK()

                Dim I As Integer

                dtPROTO = New DataTable("PROTO")
                dtPROTO.Columns.Add("TEXT", GetType(String))
                With dtKASLON
                    For I = 0 To .Rows.Count - 1
                        drPROTO = dtPROTO.NewRow
                        drPROTO("TEXT") = iBSStr(dtKASLON.Rows(I)("NUMMER")).Trim & " - " & iBSStr(dtKASLON.Rows(I)("GRUPPE")).Trim
                        dtPROTO.Rows.Add(drPROTO)
                    Next
                End With

                'Proto ausgeben......
                Dim PPFN As String = TMPDIR & "\GW006_" & AppVar.BENUTZER & ".txt"
                Dim MyFile2 As IO.StreamWriter
                MyFile2 = IO.File.CreateText(PPFN)
                Dim vr As DataRow
                For Each vr In dtPROTO.Rows
                    MyFile2.Write(vr("TEXT") & ControlChars.CrLf)
                Next
                MyFile2.Close()

                Process.Start("notepad.exe", PPFN)
                Exit Sub
            End If

        ElseIf DirectCast(DD_TYP, Win.UltraWinGrid.UltraCombo).Value = "S" Then

            ' 2017-01-23:  TFS-Client
            '' 2019-09-12 auf End Using umgestellt
            With EXCMD
                .Parameters.Clear()
                Using EXCMD
                    Try
                        .Connection = cnnPGMKAIBS
                        ' Type "S" is checked against KASTL.GRUPPE for company TL_FIRMA.
                        .CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND GRUPPE = ? ORDER BY NUMMER"
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = TL_FIRMA
                        .Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = SNR
                        .CommandType = System.Data.CommandType.Text

                        daKASTL.SelectCommand = EXCMD
                        dtKASTL = New DataTable
                        daKASTL.Fill(dtKASTL)
                    Catch Excep As Exception
                        Dim MyTrace As New StackTrace
                        Dim ausgabe As String = ""
                        Dim Fehler As New Fehlermeldung(MyTrace, Excep, False, ausgabe)
                        Exit Sub
                    End Try
                End Using
            End With
            ' Referencing KASTL rows block the delete and are written to the shared protocol file.
            If dtKASTL.Rows.Count > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die TL-Gruppe '" & SNR & "' kann nicht gelöscht werden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", CStr("Es existieren noch '" & dtKASTL.Rows.Count & "' Sätze mit dieser TL-Gruppe!"))
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK und anzeigen")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "!")

                DollarStatus = 0
                ASK()

                Dim I As Integer

                dtPROTO = New DataTable("PROTO")
                dtPROTO.Columns.Add("TEXT", GetType(String))
                With dtKASTL
                    For I = 0 To .Rows.Count - 1
                        drPROTO = dtPROTO.NewRow
                        drPROTO("TEXT") = iBSStr(dtKASTL.Rows(I)("NUMMER")).Trim & " - " & iBSStr(dtKASTL.Rows(I)("GRUPPE")).Trim
                        dtPROTO.Rows.Add(drPROTO)
                    Next
                End With

                'Proto ausgeben......
                Dim PPFN As String = TMPDIR & "\GW006_" & AppVar.BENUTZER & ".txt"
                Dim MyFile2 As IO.StreamWriter
                MyFile2 = IO.File.CreateText(PPFN)
                Dim vr As DataRow
                For Each vr In dtPROTO.Rows
                    MyFile2.Write(vr("TEXT") & ControlChars.CrLf)
                Next
                MyFile2.Close()

                Process.Start("notepad.exe", PPFN)
                Exit Sub
            End If

        End If

        ' This point is reached only after confirmation, with no referencing rows found, or when
        ' the type has no check. The key is GW_FIRMA, the current DD_TYP value and SNR.
        Using LOESCH_CMD As New Odbc.OdbcCommand

            Try
                LOESCH_CMD.Connection = cnnPGMKAIBS

                LOESCH_CMD.Parameters.Clear()
                LOESCH_CMD.CommandText = "DELETE FROM KASGEW WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
                LOESCH_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
                LOESCH_CMD.Parameters.Add("TYP", Odbc.OdbcType.Char).Value = DirectCast(DD_TYP, Win.UltraWinGrid.UltraCombo).Value
                LOESCH_CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = SNR
                LOESCH_CMD.CommandType = CommandType.Text
                Dim ergebnis As Integer
                ' ExecuteNonQuery returns the number of rows the DELETE removed.
                ergebnis = LOESCH_CMD.ExecuteNonQuery

                ' Zero means no KASGEW row matched company, type and number. The method then
                ' leaves silently, with no message, and the grid is left unchanged.
                If ergebnis = 0 Then
                    'Irgendwie geht's nicht, aber sind ja nicht die Chefs.........
                    Exit Sub
                End If
            Catch EX4 As Exception
                ' A database error shows only a fixed failure text, with no exception detail, and
                ' then ends the method.
                ASKText = ""
                PutItemID(ASKText, "T0", "Löschen fehlgeschlagen!")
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
                Exit Sub
            End Try
        End Using

        'Satz in der Anzeige markieren und löschen

        F5.PerformClick()

        ' Removes the deleted group from the grid without reloading it. The grid row is only
        ' removed when ExecuteNonQuery succeeded and affected a row.
        Dim ROW As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each ROW In GWANZ.Rows
            ' The cell value is trimmed but SNR is compared as read from H_NUMMER. Only the first
            ' matching row is removed. Delete(False) stops the grid from showing its own
            ' confirmation prompt.
            If iBSStr(ROW.Cells("GNR").Value).Trim = SNR Then
                ROW.Delete(False)
                Exit For
            End If
        Next

        ' Returning focus to the number field runs its Enter and GotFocus handlers. These
        ' highlight the field and show the new-entry hint.
        H_NUMMER.Focus()

    End Sub
    ''' <summary>
    ''' Enables or locks controls by ebene. Ebene 1 is the list and selection mode. Any other value
    ''' is edit mode, which shows the record and locks the grid, the type combo, search, Excel
    ''' export and navigation.
    ''' </summary>
    Private Sub L_SCHALTEN()
        ' Both controls are enabled first. The edit branch then disables them again, so after this
        ' method only ebene 1 leaves them usable.
        H_NUMMER.Enabled = True
        GWANZ.Enabled = True

        If ebene = 1 Then
            F7.Text = "F7: Ende"
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False
            F11.Enabled = True
            F11.Enabled = True
            F12.Enabled = True
            DD_TYP.Enabled = True
            GWANZ.Show()
            SUEIN.Enabled = True
            B_SUCH.Enabled = True
            B_EXCEL.Enabled = True
        Else
            ' L_ANZ runs before the controls are locked.
            L_ANZ()
            GWANZ.Enabled = False
            DD_TYP.Enabled = False
            SUEIN.Enabled = False
            B_SUCH.Enabled = False
            B_EXCEL.Enabled = False
            ' In edit mode F7 is relabelled as cancel, and F8 is enabled. F8 is disabled in list
            ' mode.
            F7.Text = "F7: Abbruch"
            H_NUMMER.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F7.Enabled = True
            F8.Enabled = True
            F11.Enabled = False
            F11.Enabled = False
            F12.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' GotFocus and Enter do the same work, so the reset and highlight happen whichever event
    ''' arrives. DollarStatus is cleared so that an earlier dialog answer does not carry over.
    ''' </summary>
    Private Sub H_NUMMER_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.GotFocus
        DollarStatus = 0
        H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
        H_NUMMER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.")
        Refresh()
    End Sub

    Private Sub H_NUMMER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Enter
        DollarStatus = 0
        H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
        H_NUMMER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Neuanlage: Neue Nummer eingeben, dann mit Enter auslösen.")
        Refresh()
    End Sub

    Private Sub H_NUMMER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_NUMMER.KeyDown

        Dim X As Integer

        ' 27 and 118 are the Windows virtual key codes for Escape and F7. Both trigger the F7
        ' button. The code then checks the Enter branch and the navigation keys, and neither
        ' matches these codes.
        If e.KeyValue = 27 Or e.KeyValue = 118 Then F7.PerformClick()

        ' 13 (Enter) and 9 (Tab) start the number lookup. All other keys fall to the navigation
        ' cases below.
        If e.KeyValue = 13 Or e.KeyValue = 9 Then

            Dim SNR As String
            ' SNR is read from the row loaded before the query below replaces dtKASGEW, so it is
            ' the previously loaded record, not the typed one, that L_ANL_NEU copies; with none
            ' loaded (a type without entries) it copies the template "0".
            SNR = "0"
            If dtKASGEW.Rows.Count > 0 Then SNR = CType(dtKASGEW.Rows(0)("NUMMER"), String).Trim

            'Jetzt Anhand der NUMMER prüfen ob bereits vorhanden....

            ' 2017-01-23:  TFS-Client
            '' 2019-09-12 auf End Using umgestellt
            Dim EXCMD As New Odbc.OdbcCommand
            With EXCMD
                .Parameters.Clear()
                Using EXCMD
                    Try
                        .Connection = cnnPGMKAIBS

                        ' The lookup is narrowed to company GW_FIRMA and the selected type, so the
                        ' same number can exist under another type.
                        .CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"

                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GW_FIRMA
                        .Parameters.Add("TYP", Odbc.OdbcType.Char).Value = DirectCast(DD_TYP, Win.UltraWinGrid.UltraCombo).Value
                        .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
                        .CommandType = System.Data.CommandType.Text

                        daKASGEW.SelectCommand = EXCMD
                        dtKASGEW = New DataTable
                        dtKASGEW.Clear()
                        daKASGEW.Fill(dtKASGEW)
                        ' If nothing is found, a new record is prepared by L_ANL_NEU, based on
                        ' SNR. If the number exists, L_ANZ shows it.
                        If dtKASGEW.Rows.Count = 0 Then
                            L_ANL_NEU(SNR)
                        Else
                            L_ANZ()
                        End If
                    Catch Excep As Exception
                        Dim MyTrace As New StackTrace
                        Dim ausgabe As String = ""
                        Dim Fehler As New Fehlermeldung(MyTrace, Excep, False, ausgabe)
                    End Try
                End Using
            End With
            ' BEZ1 is focused even after a failed lookup. Focusing BEZ1 raises BEZ1_Enter, which
            ' on ebene 1 switches the form into edit mode.
            BEZ1.Focus()
        Else
            ' 38 and 40 are the up and down arrows, which trigger F5 and F6. 33 and 34 are PageUp
            ' and PageDown, which trigger them six times (X = 0 To 5). e.Handled stops the number
            ' field from also handling the key.
            Select Case e.KeyValue
                Case 38
                    F5.PerformClick()
                    e.Handled = True
                Case 33
                    For X = 0 To 5
                        F5.PerformClick()
                    Next X
                    e.Handled = True
                Case 40
                    F6.PerformClick()
                    e.Handled = True
                Case 34
                    For X = 0 To 5
                        F6.PerformClick()
                    Next X
                    e.Handled = True
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Leaving the field restores the FARBE_WIF colours and clears the status text that GotFocus
    ''' and Enter set.
    ''' </summary>
    Private Sub H_NUMMER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Leave
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    ''' <summary>
    ''' The first entry into BEZ1 while in list mode changes ebene to 2. This is where the form
    ''' switches to edit mode. Later entries only highlight the field and set AKT_FELD.
    ''' </summary>
    Private Sub BEZ1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEZ1.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "BEZ1"
        BEZ1.Appearance.ForeColor = FARBE_AKT_V
        BEZ1.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    ''' <summary>
    ''' Up keeps the focus on BEZ1, while Down and Return move it to BEZ2. Code 127 triggers F7. The
    ''' other listed keys have empty cases, so they do nothing here.
    ''' </summary>
    Private Sub BEZ1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles BEZ1.KeyDown
        Select Case e.KeyValue
            Case 38 'SK_RAUF
                BEZ1.Focus()
            Case 40 'SK_RUNTER
                BEZ2.Focus()
            Case 39 'SK_RECHTS
            Case 37 'SK_LINKS
            Case 34 'SK_PGDOWN
            Case 36 'SK_POS1
            Case 13 'SK_RETURN
                BEZ2.Focus()
            Case 127 'SK_DELETE
                F7.PerformClick()
            Case 35 'SK_END
        End Select
    End Sub
End Class
