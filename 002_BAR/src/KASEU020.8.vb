' Imports a range of Excel rows into the KASMAT material catalog table when NEU_OK is clicked. The
' handler first asks for confirmation, then checks the input file, the row range and the column
' letters, stopping at the first failed check. It starts Excel through late-bound COM and opens
' the workbook read-only. For each row in the range it reads the configured cells, deletes any
' KASMAT entry with the same firm, catalog and number, and adds a new row that is saved at once
' through daKASMAT. A closing message reports the count, and the Finally block closes the workbook
' and quits Excel on every exit from the Try, including the early Exit Sub calls.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
Imports System.Data
Imports GL
Partial Friend Class KASEU020
    Inherits CYLARIA.ENTW.iBS.iBSForm
    Private Sub NEU_OK_Click(sender As System.Object, e As System.EventArgs) Handles NEU_OK.Click

        ' Flashes the button in F8Farbe for 200 ms. Each Refresh forces a repaint, so the color
        ' change is visible even though Sleep blocks the UI thread.
        NEU_OK.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(200)
        NEU_OK.BackColor = F8_FARBE_H
        Me.Refresh()

        '****************************ASK
        If True Then
            ' ASKText is rebuilt from empty for each dialog: the T keys carry text lines and the B
            ' keys carry button captions. DollarStatus is reset to 0 before ASK so a result from
            ' an earlier dialog cannot carry over.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die Daten der eingegebenen Exceltabelle jetzt in den Katalog:")
            PutItemID(ASKText, "T1", "'" & DD_KT.Text & "'")
            PutItemID(ASKText, "T2", "eingelesen werden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' Any status above 1 ends the handler before the file is touched; a status of 1 or
            ' below continues with the checks.
            If DollarStatus > 1 Then Exit Sub
        End If
        '****************************ASK

        ' test ob Eingabedatei vorhanden
        If System.IO.File.Exists(NEU_EIN.Value) = False Then

            '********************************************
            '****************************ASK
            If True Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Eingabedatei '" & NEU_EIN.Value & "' existiert nicht!.")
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
            End If
            '****************************ASK
            NEU_EIN.Focus()
            ' Returns with focus on the path field so it can be corrected; Excel has not been
            ' started at this point.
            Exit Sub
        End If

        ' This only looks for "xls" anywhere in the path, so both .xls and .xlsx pass.
        ' The check ignores letter case.
        If NEU_EIN.Text.ToLower.IndexOf("xls") < 0 Then

            '********************************************
            '****************************ASK
            If True Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Eingabedatei ist keine Exceldatei!")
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
            End If
            '****************************ASK
            NEU_EIN.Focus()
            Exit Sub
        End If

        ' Excel rows are numbered from 1, so a start row that converts to 0 would build cell
        ' addresses such as "A0".
        If iBSInt(NEU_ZVON.Value) = 0 Then

            '********************************************
            '****************************ASK
            If True Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die (Excel) Zeile '0' ist nicht definiert!")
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
            End If
            '****************************ASK
            NEU_ZVON.Focus()
            ' After the warning the start row is reset to 1, so the next click can proceed from
            ' the first sheet row.
            NEU_ZVON.Value = "1"
            Exit Sub
        End If

        ' The end row must also be non-zero. If the start row is above the end row, the For loop
        ' runs zero times and the no-data message is shown.
        If iBSInt(NEU_ZBIS.Value) = 0 Then

            '********************************************
            '****************************ASK
            If True Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die (Excel) Zeile 'Bis' ist nicht definiert!")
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
            End If
            '****************************ASK
            NEU_ZBIS.Focus()
            Exit Sub
        End If

        ' Column 1 holds the material number, which keys both the delete and the insert, so it is
        ' mandatory.
        If NEU_SP1.Value = "" Then

            '********************************************
            '****************************ASK
            If True Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Spalte für die Materialnummer darf nicht leer sein!")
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
            End If
            '****************************ASK
            NEU_SP1.Focus()
            Exit Sub
        End If


        If NEU_SP1.Value = "" And NEU_SP2.Value = "" And NEU_SP3.Value = "" And NEU_SP4.Value = "" And NEU_SP5.Value = "" And NEU_SP6.Value = "" Then

            '********************************************
            '****************************ASK
            If True Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Eingabe ist nicht plausibel!")
                PutItemID(ASKText, "T1", "Es muß wenigsten eine Spalte aktiviert sein!")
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
            End If
            '****************************ASK
            NEU_SP1.Focus()
            Exit Sub
        End If
        Dim myObjEX As Object = Nothing
        Dim mySheet As Object = Nothing
        ' SP_B is the 1-based worksheet index passed to worksheets(). It stays 1 unless NEU_NR
        ' converts to a positive number.
        Dim SP_B As Integer = 1 'Beginn Worksheet
        Dim Z As Integer = 1 'Beginn Zeile


        If iBSInt(NEU_NR.Value) > 0 Then
            SP_B = iBSInt(NEU_NR.Value)
        End If

        ' Starts the progress display; UPB.PerformStep then advances it once per loop pass,
        ' including skipped rows.
        L_PB_ANZ("EIN", iBSInt(NEU_ZBIS.Value) - iBSInt(NEU_ZVON.Value))

        Dim NR_KmatIMPORT As Integer = 0

        ' The cell buffers live outside the loop. xlZ2 to xlZ4 and xlZ10 are assigned only when
        ' their column is set, so an unset column leaves them empty for every row. xlZ5 to xlZ9
        ' are reassigned on every pass.
        Dim xlZ1 As String = ""
        Dim xlZ2 As String = ""
        Dim xlZ3 As String = ""
        Dim xlZ4 As String = ""
        Dim xlZ5 As String = ""
        Dim xlZ6 As String = ""
        Dim xlZ7 As Integer = 0
        Dim xlZ8 As Integer = 0
        Dim xlZ9 As Integer = 0
        Dim xlZ10 As String = ""



        Try
            Cursor.Current = Cursors.WaitCursor
            iBS_SetStatusText("Öffnen des Excelsheets aktiv...")
            Me.Refresh()

            ' The Object-typed variables make calls such as WorkBooks.Open late-bound, so they are
            ' resolved at runtime against the Excel installed on the machine.
            myObjEX = CreateObject("Excel.Application")
            ' The third argument of Workbooks.Open is ReadOnly. mySheet holds the whole workbook,
            ' and individual sheets are reached through its worksheets collection.
            mySheet = myObjEX.WorkBooks.Open(NEU_EIN.Value, , True)
            ' Z is declared outside the loop, so its final value is still available for HITS after
            ' the loop ends.
            For Z = iBSInt(NEU_ZVON.Value) To iBSInt(NEU_ZBIS.Value)
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen aus Excel '" & Z & "' aktiv...")
                Me.Refresh()

                Try
                    ' Addresses are built as column letter plus row number; for example, NEU_SP1
                    ' "B" with Z 7 gives range "B7". Only this first read is guarded. A failure is
                    ' reported as a missing worksheet and ends the import, while rows already
                    ' saved stay in the table.
                    xlZ1 = iBSStr(mySheet.worksheets(SP_B).range(NEU_SP1.Value & Z).value)
                Catch ex As Exception
                    '********************************************
                    '****************************ASK
                    If True Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler beim Lesen des Excel Arbeitsblattes!")
                        PutItemID(ASKText, "T1", "Das Arbeitsblatt '" & NEU_NR.Value & "' ist nicht vorhanden!")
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
                    End If
                    '****************************ASK
                    L_PB_ANZ("AUS", 0)
                    Cursor.Current = Cursors.Default
                    NEU_EIN.Focus()
                    Exit Sub
                End Try

                ' Rows with an empty number or the header text "Nummer" (in any case) are skipped
                ' and not counted. For example, a header row at the start of the range is passed
                ' over.
                If xlZ1 = "" Or xlZ1.ToLower = "nummer" Then
                    Continue For ' erste Zeile nicht einlesen
                End If

                If NEU_SP2.Value <> "" Then xlZ2 = iBSStr(mySheet.worksheets(SP_B).range(NEU_SP2.Value & Z).value)
                If NEU_SP3.Value <> "" Then xlZ3 = iBSStr(mySheet.worksheets(SP_B).range(NEU_SP3.Value & Z).value)
                If NEU_SP4.Value <> "" Then xlZ4 = iBSStr(mySheet.worksheets(SP_B).range(NEU_SP4.Value & Z).value)
                ' When no column is given for WG or KA, the values selected in DD_WG and DD_KA are
                ' used for every row.
                If NEU_SP5.Value <> "" Then xlZ5 = iBSStr(mySheet.worksheets(SP_B).range(NEU_SP5.Value & Z).value) Else xlZ5 = DD_WG.Value
                If NEU_SP6.Value <> "" Then xlZ6 = iBSStr(mySheet.worksheets(SP_B).range(NEU_SP6.Value & Z).value) Else xlZ6 = DD_KA.Value

                ' The numeric columns default to 0 when unset; cell contents are converted through
                ' iBSInt.
                If NEU_SP7.Value <> "" Then xlZ7 = iBSInt(mySheet.worksheets(SP_B).range(NEU_SP7.Value & Z).value) Else xlZ7 = 0
                If NEU_SP8.Value <> "" Then xlZ8 = iBSInt(mySheet.worksheets(SP_B).range(NEU_SP8.Value & Z).value) Else xlZ8 = 0
                If NEU_SP9.Value <> "" Then xlZ9 = iBSInt(mySheet.worksheets(SP_B).range(NEU_SP9.Value & Z).value) Else xlZ9 = 0
                If NEU_SP2L.Value <> "" Then xlZ10 = iBSStr(mySheet.worksheets(SP_B).range(NEU_SP2L.Value & Z).value)

                ' Deleting any entry with the same firm, catalog and number before inserting makes
                ' a re-import replace rows instead of adding second copies. A failed delete is
                ' caught without a message, and the insert still runs.
                Using MyKMAT_DEL As New OdbcCommand
                    Try
                        MyKMAT_DEL.Connection = cnnPGMKAIBS
                        MyKMAT_DEL.Parameters.Clear()
                        MyKMAT_DEL.CommandText = "DELETE FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                        MyKMAT_DEL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = MA_FIRMA
                        ' ODBC binds ? markers by position, so the parameters must be added in the
                        ' order they appear in the SQL; the parameter names play no part in the
                        ' matching.
                        MyKMAT_DEL.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KT.Value
                        MyKMAT_DEL.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = xlZ1
                        MyKMAT_DEL.CommandType = CommandType.Text
                        MyKMAT_DEL.ExecuteNonQuery()
                    Catch ex As Exception
                    End Try
                End Using

                Dim NR_row As DataRow
                ' The new row takes its schema from dtKASMAT. FIRMA, KATALOG and NUMMER get the
                ' same values used in the delete above.
                NR_row = dtKASMAT.NewRow
                NR_row("FIRMA") = MA_FIRMA
                NR_row("KATALOG") = DD_KT.Value()
                NR_row("NUMMER") = xlZ1
                NR_row("KBEZ") = xlZ2
                ' ME keeps at most the first four characters, trimmed: "Stück" becomes "Stüc", and
                ' "kg " becomes "kg".
                If xlZ3.Length > 4 Then
                    NR_row("ME") = iBSStr(xlZ3.Substring(0, 4)).Trim
                Else
                    NR_row("ME") = iBSStr(xlZ3).Trim
                End If
                NR_row("MEI") = 0
                ' The current and old prices both start from the same imported value, and
                ' KPREIS_VOM records today's date.
                NR_row("KPREIS") = iBSDec(xlZ4)
                NR_row("KPREIS_ALT") = iBSDec(xlZ4)
                NR_row("MEI") = 0
                NR_row("WG") = xlZ5
                NR_row("KA") = xlZ6
                Try
                    NR_row("KPREIS_VOM") = iBSDate(Date.Today)
                Catch ex As Exception
                    NR_row("KPREIS_VOM") = DBNull.Value
                End Try

                ' Each optional field is set inside its own Try. A value the column rejects leaves
                ' that field at its default instead of stopping the row.
                Try
                    NR_row("SAKO") = xlZ7
                Catch ex As Exception
                    xlZ7 = 0
                End Try

                Try
                    NR_row("ELKO") = xlZ8
                Catch ex As Exception
                    xlZ8 = 0
                End Try

                Try
                    NR_row("KOST") = xlZ9
                Catch ex As Exception
                    xlZ9 = 0
                End Try

                Try
                    NR_row("TEXT") = xlZ10
                Catch ex As Exception
                    xlZ10 = ""
                End Try

                ' The row is added and daKASMAT.Update is called on every pass, so each row is
                ' written as soon as it is read. On a save error the message is shown and the
                ' handler exits, keeping the earlier rows; Finally then closes Excel.
                dtKASMAT.Rows.Add(NR_row)
                Try
                    daKASMAT.Update(dtKASMAT)
                Catch ex As Exception
                    Dim st As New StackTrace()
                    Dim F1 As New Fehlermeldung(st, ex, False)
                    Exit Sub
                End Try
                ' Counts only rows that reached a successful save; skipped rows are not included.
                NR_KmatIMPORT += 1
            Next

            ' Closes the progress display before the summary dialog.
            L_PB_ANZ("AUS", 0)

            ' A zero count shows a hint that the wrong worksheet index may have been chosen,
            ' instead of the row total.
            If NR_KmatIMPORT > 0 Then
                '********************************************
                '****************************ASK
                If True Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Es wurden '" & NR_KmatIMPORT & "' Excelzeilen eingelesen.")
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
                End If
                '****************************ASK
            Else

                '********************************************
                '****************************ASK
                If True Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Es wurden keine Materialdaten gefunden!")
                    PutItemID(ASKText, "T1", "Eventuell wurde das falsche Arbeitsblatt (1,2,...) eingelesen?")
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
                End If
                '****************************ASK
            End If

            ' Raises the click of NEU_AB through PerformClick after the summary has been
            ' confirmed.
            NEU_AB.PerformClick()

            ' After a loop that runs to the end, Z is one past NEU_ZBIS, so HITS equals the end
            ' row. For example, a range of 2 to 50 leaves Z at 51 and HITS at 50.
            HITS = Z - 1

        Catch ex As Exception
            ' Any other error, including failure to start Excel or open the file, is passed to
            ' Fehlermeldung together with the current stack trace.
            Dim st As New StackTrace()
            Dim F1 As New Fehlermeldung(st, ex, False)
        Finally


            ' The workbook is closed before Excel quits. Close(False) sits in its own Try, so a
            ' failing close still lets the COM reference be released. ReleaseComObject drops the
            ' runtime callable wrapper so the Excel process can end.
            If Not mySheet Is Nothing Then
                Try
                    mySheet.Close(False)
                Catch ex As Exception
                End Try
                If System.Runtime.InteropServices.Marshal.IsComObject(mySheet) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(mySheet)
            End If
            mySheet = Nothing
            ' Quit ends the Excel instance started by CreateObject; it is reached only when
            ' CreateObject returned an object.
            If Not myObjEX Is Nothing Then
                myObjEX.Quit()
                If System.Runtime.InteropServices.Marshal.IsComObject(myObjEX) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(myObjEX)
            End If
            myObjEX = Nothing

        End Try

    End Sub

End Class
