' Deletes marked entries and copies master data from one company number to another, with the grid
' PPANZ showing the protocol table dtPROTO. The F12 handler asks for confirmation and deletes rows
' from GLADRES, ADPROTO or KAVOR depending on PrüfArt. It then reloads the grid through the
' matching button. L_STAMM checks the source and target company numbers, rebuilds dtPROTO and runs
' the copy steps in a fixed order starting with L_GLFIRMA. It binds the collected protocol to
' PPANZ. Dialogs are built by filling ASKText through PutItemID and calling ASK(), and the chosen
' button is read back from the shared DollarStatus.
Imports System.Windows.Forms
Imports GL
Imports GL.User

Partial Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Deletes the entries marked in column MAR. The kind of data is chosen by PrüfArt ("Adressen",
    ''' "ADPROTO" or "KAVOR"), and the handler stops early with a message on each failed
    ''' precondition.
    ''' </summary>
    Private Sub F12_Click(sender As Object, e As EventArgs) Handles F12.Click
        'Adressen oder ADPROTO löschen.
        If dtPROTO.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Protkolldatei ist nicht vorhanden!")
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

        Dim I, A, B As Integer
        Dim WorkText As String

        A = 0
        ' Counts the marked rows in the grid. This count A goes into the confirmation text, while
        ' the delete loop below walks dtPROTO itself.
        For I = 0 To PPANZ.Rows.Count - 1
            If PPANZ.Rows(I).Cells("MAR").Value = True Then
                A = A + 1
            End If
        Next I

        WorkText = ""
        ' The message is chosen before testing A. For any other PrüfArt value it stays empty.
        If PrüfArt = "Adressen" Then
            WorkText = "Es sind keine Adressen zum Löschen markiert!"
        ElseIf PrüfArt = "ADPROTO" Then
            WorkText = "Es sind keine Protokollsätze zum Löschen markiert!"
        ElseIf PrüfArt = "KAVOR" Then
            WorkText = "Es sind keine Maskenvorgaben zum Löschen markiert!"
        End If
        ' Example: three rows loaded and none ticked gives A = 0, so the "nothing marked" message
        ' appears and nothing is deleted.
        If A = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", WorkText)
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

        If PrüfArt = "Adressen" Then
            WorkText = "markierten Adressen gelöscht werden?"
        ElseIf PrüfArt = "KAVOR" Then
            WorkText = "markierte Maskenvorgaben gelöscht werden?"
        ElseIf PrüfArt = "ADPROTO" Then
            ' Only protocol records need administrator rights. Addresses and mask defaults go
            ' straight to the confirmation.
            If AppVar.ADMINISTRATOR = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Zum Löschen dieser Daten benötigen Sie 'Administrator' Rechte!")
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
                PutItemID(ASKText, "BI", "?")
                ASK()
                Exit Sub
            Else
                WorkText = "markierten Protokollsätze gelöscht werden?"
            End If
        End If

        ASKText = ""
        ' The confirmation spreads over T0, T2 and T4. With A = 3 and PrüfArt "Adressen" it reads
        ' "Sollen die", "3", "markierten Adressen gelöscht werden?".
        PutItemID(ASKText, "T0", "Sollen die")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", CStr(A))
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", WorkText)
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch und markierte Zeilen entfernen")
        PutItemID(ASKText, "B2", "Abbruch und markierte Zeilen 'nicht' entfernen")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        B = 0
        ASK()
        ' DollarStatus is read after ASK(). Value 2 clears both the selection and the MAR tick.
        ' Value 3 clears only the selection, so the marks survive for a later attempt. Any other
        ' value falls through to the deletion.
        If DollarStatus = 2 Then 'Abbruch
            For I = 0 To PPANZ.Rows.Count - 1
                If PPANZ.Rows(I).Cells("MAR").Value = True Then
                    PPANZ.Rows(I).Selected = False
                    PPANZ.Rows(I).Cells("MAR").Value = False
                End If
            Next I
            Exit Sub
        ElseIf DollarStatus = 3 Then 'Nichts löschen! alles bleibt stehen.
            For I = 0 To PPANZ.Rows.Count - 1
                If PPANZ.Rows(I).Cells("MAR").Value = True Then
                    PPANZ.Rows(I).Selected = False
                End If
            Next I
            Exit Sub
        End If

        'Löschen.
        B = 0
        ' B counts each marked dtPROTO row as it is reached. Exceptions from the DELETE are caught
        ' with no action, so a failed delete still adds to B and to the reported total.
        For I = 0 To dtPROTO.Rows.Count - 1
            If dtPROTO.Rows(I).Item("MAR") = True Then
                B = B + 1
                If PrüfArt = "Adressen" Then
                    Dim objcommand As New Odbc.OdbcCommand

                    Try
                        With objcommand
                            .Connection = cnnPGMDBIBS
                            .Parameters.Clear()
                            ' For addresses the KEY column carries the numeric IDENT, converted
                            ' through iBSInt before binding.
                            .CommandText = "DELETE FROM GLADRES WHERE IDENT = ?"
                            .Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = iBSInt(dtPROTO.Rows(I).Item("KEY"))
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception

                    Finally
                        objcommand.Dispose()
                    End Try

                ElseIf PrüfArt = "ADPROTO" Then
                    Dim objcommand As New Odbc.OdbcCommand
                    Try
                        With objcommand
                            .Connection = cnnPGMDBIBS
                            .Parameters.Clear()
                            ' A protocol record is identified by five values: the current company
                            ' from AppVar.FIRMA, the fixed procedure code "KA", the trimmed table
                            ' name, the timestamp and the sequence number from the TAB, DAT and
                            ' LNR columns.
                            .CommandText = "DELETE ADPROTO WHERE FIRMA = ? AND VERFAHREN = ? AND TABNAME = ? AND DATZEIT = ? AND LFDNR = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                            .Parameters.Add("VERFAHREN", Odbc.OdbcType.Char).Value = "KA"
                            .Parameters.Add("TABNAME", Odbc.OdbcType.Char).Value = iBSStr(dtPROTO.Rows(I).Item("TAB")).Trim
                            .Parameters.Add("DATZEIT", Odbc.OdbcType.DateTime).Value = dtPROTO.Rows(I).Item("DAT")
                            .Parameters.Add("LFDNR", Odbc.OdbcType.Int).Value = iBSInt(dtPROTO.Rows(I).Item("LNR"))
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception

                    Finally
                        objcommand.Dispose()
                    End Try

                ElseIf PrüfArt = "KAVOR" Then
                    Dim objcommand As New Odbc.OdbcCommand
                    Try
                        With objcommand
                            ' Mask defaults live behind cnnPGMKAIBS rather than cnnPGMDBIBS. They
                            ' are matched by the user chosen in DD_USER and the program name held
                            ' in KEY.
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = DD_USER.Value
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = iBSStr(dtPROTO.Rows(I).Item("KEY")).Trim
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception

                    Finally
                        objcommand.Dispose()
                    End Try
                End If
            End If
        Next I
        ' The result text uses B, the number of marked rows processed, rather than A from the grid
        ' count.
        If PrüfArt = "Adressen" Then
            WorkText = "Es wurden '" & CStr(B) & "' Adressen gelöscht!"
        ElseIf PrüfArt = "ADPROTO" Then
            WorkText = "Es wurden '" & CStr(B) & "' Protokollsätze gelöscht!"
        ElseIf PrüfArt = "KAVOR" Then
            WorkText = "Es wurden '" & CStr(B) & "' Maskenvorgaben gelöscht!"
        End If
        ' The summary appears only when DollarStatus is still 1 after the confirmation. The reload
        ' below runs in every case that reaches this point.
        If DollarStatus = 1 Then 'nur OK da
            ASKText = ""
            PutItemID(ASKText, "T0", WorkText)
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
        ' Clicking the load button for the same PrüfArt refills the grid, so the deleted rows
        ' disappear from view.
        If PrüfArt = "Adressen" Then
            F7.PerformClick()
        ElseIf PrüfArt = "ADPROTO" Then
            B_ADPROTO.PerformClick()
        ElseIf PrüfArt = "KAVOR" Then
            B_KAVOR.PerformClick()
        End If


    End Sub

    Private Sub B_STAMM_Click(sender As Object, e As EventArgs) Handles B_STAMM.Click

        L_STAMM()

    End Sub

    ''' <summary>
    ''' Copies master data from the company in QFIRMA to the company in ZFIRMA. Each step adds its
    ''' outcome to dtPROTO, and AnzFeh counts the records created.
    ''' </summary>
    Private Sub L_STAMM()
        ' Both numbers must be non-zero and different. Example: QFIRMA 5 with ZFIRMA 0 is
        ' rejected, as is 5 with 5. Only 5 with 7 passes.
        If iBSInt(QFIRMA.Value) = 0 Or iBSInt(ZFIRMA.Value) = 0 Or iBSInt(QFIRMA.Value) = iBSInt(ZFIRMA.Value) Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Quellfirma/Zielfirmennummer eingegeben oder Quellfirma = Zielfirma.")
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
            QFIRMA.Focus()
            Exit Sub
        End If

        'Stammdaten
        ASKText = ""
        PutItemID(ASKText, "T0", "Stammdatenerzeugung Quellfirma-->Zielfirma.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Quellfirma: " & QFIRMA.Value)
        PutItemID(ASKText, "T3", "Zielfirma: " & ZFIRMA.Value)
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()
        ' Any DollarStatus above 1 cancels. Values 0 and 1 continue with the copy.
        If DollarStatus > 1 Then Exit Sub

        ' A fresh protocol table replaces the previous one, so earlier results and marks are
        ' discarded. L_GLFIRMA fills only MAR and BEZ of its rows.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("MAR", GetType(Boolean))
        dtPROTO.Columns.Add("BEZ", GetType(String))
        dtPROTO.Columns.Add("TYP", GetType(String))
        dtPROTO.Columns.Add("KEY", GetType(String))
        dtPROTO.Columns.Add("KOM", GetType(String))

        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' AnzFeh must be zeroed before the steps, because the closing message reports its total.
        AnzFeh = 0
        L_GLFIRMA()
        L_GLZB()
        L_GLSL_UST()
        L_KASFIT()
        L_KASPOA()
        L_KASGEW()
        L_KASBKR()
        L_KASKAT()
        L_KASKOA()
        L_KASKOE()
        L_KASPST()
        L_KASSDA()
        L_KASTEX()

        L_KASULV()
        If CB_KASMAT.Checked = True Then

        End If
        If CB_KASGER.Checked = True Then

        End If
        If CB_KASLON.Checked = True Then

        End If
        If CB_KASTL.Checked = True Then

        End If
        Windows.Forms.Cursor.Current = Cursors.Arrow
        iBS_SetStatusText("")
        Me.Refresh()

        ' The grid is bound only after all steps finish, so it shows the complete protocol at
        ' once.
        PPANZ.DataSource = dtPROTO

        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & AnzFeh & "' neue Sätze erzeugt.")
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
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()
    End Sub

    ''' <summary>
    ''' Copies the GLFIRMA record of the source company to the target company number. It writes one
    ''' protocol row per outcome and stops early on errors or a missing source.
    ''' </summary>
    Private Sub L_GLFIRMA()
        'GLFIRMA
        'Firma Anlegen
        iBS_SetStatusText("GLFIRMA...")
        Me.Refresh()

        Dim objcommand As New Odbc.OdbcCommand

        objcommand.Parameters.Clear()
        'Datadapter leeren..bzw einrichten
        Try
            With objcommand
                .Connection = cnnPGMDBIBS
                ' Asking for company -1 loads just the column layout with no rows, assuming no
                ' such company exists. The command builder below needs this layout to derive its
                ' commands.
                .CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daGLFIRMA.SelectCommand = objcommand
                dtGLFIRMA = New DataTable
                daGLFIRMA.Fill(dtGLFIRMA)
            End With
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        Try
            'Sonstige Eigenschaften der Adapter
            cbGLFIRMA = New Odbc.OdbcCommandBuilder(daGLFIRMA)
            ' Passing True makes the generated commands name their parameters after the columns.
            ' The insert command is what the Update call further down uses for the copied row.
            daGLFIRMA.InsertCommand = cbGLFIRMA.GetInsertCommand(True)
            daGLFIRMA.UpdateCommand = cbGLFIRMA.GetUpdateCommand(True)
            daGLFIRMA.DeleteCommand = cbGLFIRMA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try

        'Quellfirma lesen
        Try
            ' The same command object is reused for the real read, so its old parameters are
            ' cleared first. It is then bound to the source company number.
            objcommand.Parameters.Clear()
            With objcommand
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = iBSInt(QFIRMA.Value)
                .CommandType = CommandType.Text
                daGLFIRMA.SelectCommand = objcommand
                dtGLFIRMA.Clear()
                dtGLFIRMA = New DataTable
                daGLFIRMA.Fill(dtGLFIRMA)
                ' Without a source record, the protocol gets one "nicht vorhanden" row and nothing
                ' is copied. AnzFeh stays unchanged.
                If dtGLFIRMA.Rows.Count = 0 Then
                    'KEine Quellfirma vorhanden.
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("MAR") = False
                    drPROTO.Item("BEZ") = "GLFIRMA mit der Firmennummer: '" & iBSInt(QFIRMA.Value) & "' nicht vorhanden!"
                    dtPROTO.Rows.Add(drPROTO)
                    Exit Sub
                End If

            End With
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            objcommand.Dispose()
        End Try

        'Zielfirma firmenstammsatz (Firma wird gesetzt)
        Dim I As Integer
        Dim WorkRowA, WorkRowN As DataRow

        ' VB evaluates the loop bound once, so the rows added inside the loop are not visited
        ' again.
        For I = 0 To dtGLFIRMA.Rows.Count - 1
            WorkRowA = dtGLFIRMA.Rows(I)
            WorkRowN = dtGLFIRMA.NewRow
            ' Copies every column by name, so the new row matches the source row except for the
            ' company number set next.
            For Each col As System.Data.DataColumn In dtGLFIRMA.Columns
                WorkRowN(col.ColumnName) = WorkRowA(col.ColumnName)
            Next col
            Try
                WorkRowN("FIRMA") = iBSInt(ZFIRMA.Value)
                dtGLFIRMA.Rows.Add(WorkRowN)
                Try
                    ' Update sends only rows in the Added state. The source row loaded by Fill is
                    ' unchanged, so only the copy is inserted.
                    daGLFIRMA.Update(dtGLFIRMA)
                    'Protokollsatz mit Status.
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("MAR") = False
                    drPROTO.Item("BEZ") = "GLFIRMA mit der Firmennummer: '" & iBSInt(ZFIRMA.Value) & "' erzeugt."
                    dtPROTO.Rows.Add(drPROTO)
                    ' AnzFeh rises only after a successful Update. A failed insert writes a "nicht
                    ' erzeugt" protocol row instead.
                    AnzFeh += 1
                Catch ex As Exception
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("MAR") = False
                    drPROTO.Item("BEZ") = "GLFIRMA mit der Firmennummer: '" & iBSInt(ZFIRMA.Value) & "' wurde 'nicht' erzeugt!"
                    dtPROTO.Rows.Add(drPROTO)
                End Try

            Catch ex As Exception

            Finally
            End Try
        Next I

    End Sub

End Class
