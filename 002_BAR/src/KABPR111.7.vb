' Shows two KABPRN text entries for the current project and lets the user open or delete entries
' from the building file (Bauakte) folder. L_ANZ_AT runs the same parameterized ODBC query twice
' over the shared connection cnnPGMKAIBS, adapter daKABPRN and table dtKABPRN: once for NUMMER
' "250A" into A250/A250U and once for "250E" into E250/E250U. L_ANZ_BA takes the active row of the
' BAANZ grid and builds the path BAUAKTE\H_BAUAKTE\BEZ. Depending on whether that path is a
' folder, which button the user picks and the file extension, it starts Explorer, Word, Notepad,
' Excel or a PDF viewer, or deletes the file. Every prompt is built in the shared ASKText string
' and shown by ASK, with DollarStatus reset to 0 before each call.
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports CYLARIA.ENTW.iBS
Imports System.IO
Imports GL

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ' Definitionen allgemein

#Region "Anzeige der Positionen aus KABPRN"
    ''' <summary>
    ''' Loads the two KABPRN texts "250A" and "250E" for firm PR_FIRMA and project H_NUMMER and
    ''' shows each twice: trimmed in the first control, and with a leading line break in its "U"
    ''' counterpart. Both lookups reuse one command object, so its parameters are cleared before
    ''' each run.
    ''' </summary>
    Public Sub L_ANZ_AT()
        Dim cmdDB As New ODBC.ODBCCommand
        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS
            ' The "?" markers are ODBC positional placeholders, so the parameters must be added in
            ' the order FIRMA, PROJEKT, NUMMER; their names do not bind them.
            cmdDB.CommandText = "SELECT * FROM KABPRN WHERE FIRMA = ? AND " &
                                "PROJEKT = ? AND NUMMER = ?"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "250A"
            cmdDB.CommandType = CommandType.Text
            daKABPRN.SelectCommand = cmdDB
            ' The shared table is emptied and then replaced by a new one, so Fill starts without
            ' rows or columns left over from an earlier KABPRN query.
            dtKABPRN.Clear()
            dtKABPRN = New DataTable
            daKABPRN.Fill(dtKABPRN)
            ' When no entry exists, only the values are blanked; the colours keep whatever they
            ' were last set to. When several rows match, only the first row is shown.
            If dtKABPRN.Rows.Count = 0 Then
                A250.Value = ""
                A250U.Text = ""
            Else
                A250.Appearance.ForeColor = FARBE_ANZ_V
                A250.Appearance.BackColor = FARBE_ANZ_H
                A250.Value = iBSStr(dtKABPRN.Rows(0).Item("TEXT")).Trim
                A250U.Appearance.ForeColor = FARBE_ANZ_V
                A250U.Appearance.BackColor = FARBE_ANZ_H
                A250U.Text = vbNewLine & iBSStr(dtKABPRN.Rows(0).Item("TEXT")).Trim
            End If
        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False)
            ' Leaving here after a failed first query means the "250E" lookup is not attempted at
            ' all.
            Exit Sub
        Finally

        End Try
        ' Second lookup: identical to the first except NUMMER "250E" and the E250/E250U targets.
        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABPRN WHERE FIRMA = ? AND " &
                                "PROJEKT = ? AND NUMMER = ?"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "250E"
            cmdDB.CommandType = CommandType.Text
            daKABPRN.SelectCommand = cmdDB
            dtKABPRN.Clear()
            dtKABPRN = New DataTable
            daKABPRN.Fill(dtKABPRN)
            If dtKABPRN.Rows.Count = 0 Then
                E250.Value = ""
                E250U.Text = ""
            Else
                E250.Appearance.ForeColor = FARBE_ANZ_V
                E250.Appearance.BackColor = FARBE_ANZ_H
                E250.Value = iBSStr(dtKABPRN.Rows(0).Item("TEXT")).Trim
                E250U.Appearance.ForeColor = FARBE_ANZ_V
                E250U.Appearance.BackColor = FARBE_ANZ_H
                E250U.Text = vbNewLine & iBSStr(dtKABPRN.Rows(0).Item("TEXT")).Trim
            End If
        Catch ex As Exception
            Dim objError As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            ' The Finally block disposes the command once the second lookup is done.
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try
    End Sub
#End Region
#Region "Anzeige einer Datei der Bauakte"
    ''' <summary>
    ''' Handles the current BAANZ row. Folders open in Explorer. For files, a four-button question
    ''' leads to delete, open in Word/Notepad, cancel, or view by extension. Paths are always
    ''' BAUAKTE, H_BAUAKTE and the row's trimmed BEZ joined with backslashes.
    ''' </summary>
    Private Sub L_ANZ_BA()

        ' While the "complete Bauakte" display option is checked, no single file is opened; the
        ' user is told to switch it off.
        If tsm_ANZ_BA.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Anzeigeoption 'Bauakte komplett' aktiviert!")
            PutItemID(ASKText, "T1", "Zur Anzeige einer PDF muß diese Option deaktiviert sein!")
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
            ' Reopens the tsm_ANZ menu after the message so the option can be unchecked directly.
            tsm_ANZ.ShowDropDown()
            Exit Sub
        End If
        ' Here datei holds only the bare BEZ name, used as the displayed file name in the
        ' question. It is overwritten with the full path after ASK.
        Dim datei As String = iBSStr(BAANZ.ActiveRow.Cells("BEZ").Value).Trim
        Dim verzeichnis As String = BAUAKTE & "\" & H_BAUAKTE.Value & "\" &
                                    iBSStr(BAANZ.ActiveRow.Cells("BEZ").Value).Trim
        If Directory.Exists(verzeichnis) Then
            Dim Prozess As New System.Diagnostics.Process
            Try
                ' Explorer's "/n,/e," switches open the folder in a new window with the tree pane.
                Prozess.StartInfo.FileName = "explorer"
                Prozess.StartInfo.Arguments = "/n,/e," & BAUAKTE & "\" & H_BAUAKTE.Value & "\" &
                                                        iBSStr(BAANZ.ActiveRow.Cells("BEZ").Value).Trim
                Prozess.Start()
            Catch ex As Exception
                Dim objError As New Fehlermeldung(New StackTrace, ex, False)
            End Try
            Exit Sub
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Möchten Sie die Datei:")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", datei)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "Ansehen oder Löschen?")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Ansehen")
            PutItemID(ASKText, "B1", "Löschen")
            PutItemID(ASKText, "B2", "Abbrechen")
            PutItemID(ASKText, "B3", "In WORD (oder Notepad) öffnen")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            ' The branches below treat DollarStatus 3 as cancel (Abbrechen), 2 as delete (Löschen)
            ' and 4 as the Word/Notepad button; any other value, including "Ansehen", falls
            ' through to viewing by extension.
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            If DollarStatus = 3 Then
                Exit Sub
            End If
            datei = BAUAKTE & "\" & H_BAUAKTE.Value & "\" & iBSStr(BAANZ.ActiveRow.Cells("BEZ").Value).Trim
            If DollarStatus = 2 Then
                ' A BEZ entry that is not an existing file is reported as a directory and is not
                ' deleted.
                If File.Exists(datei) = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die gewählte Datei ist ein Verzeichnis und kann nicht gelöscht werden!")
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
                Else
                    Try
                        File.Delete(datei)
                    Catch ex As Exception
                        Dim objError As New Fehlermeldung(New StackTrace, ex, False)
                        Exit Sub
                    Finally
                    End Try
                    ' After deleting, L_HOLE_BA receives the Bauakte folder path rather than the
                    ' deleted file, together with True.
                    Dim bo_BA As Boolean = True
                    datei = BAUAKTE & "\" & H_BAUAKTE.Value
                    L_HOLE_BA(datei, bo_BA)
                End If
                Exit Sub
            End If
            If DollarStatus = 4 Then
                If File.Exists(datei) = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die gewählte Datei ist ein Verzeichnis und kann nicht gelöscht werden!")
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
                Else
                    Try
                        ' IndexOf finds the extension anywhere in the lower-cased path. For
                        ' example, "\Plan.pdf" and "\brief.rtf" go to Word, "\lv.xml" goes to
                        ' Notepad, and every other file also goes to Word.
                        If datei.ToLower.IndexOf(".pdf") >= 0 Or
                   datei.ToLower.IndexOf(".rtf") >= 0 Then
                            ' The path is wrapped in double quotes so names with spaces reach Word
                            ' as one argument.
                            System.Diagnostics.Process.Start("WINWORD.EXE", """" & datei & """")
                        ElseIf datei.ToLower.IndexOf(".xml") >= 0 Then
                            System.Diagnostics.Process.Start("NOTEPAD.EXE", """" & datei & """")
                        Else
                            System.Diagnostics.Process.Start("WINWORD.EXE", """" & datei & """")
                        End If
                    Catch ex As Exception
                        Dim objError As New Fehlermeldung(New StackTrace, ex, False)
                    End Try
                End If
            Else
                ' Anzeige der Datei
                If datei.ToLower.IndexOf(".pdf") >= 0 Then
                    Dim Prozess As New System.Diagnostics.Process
                    Try
                        Prozess.StartInfo.FileName = datei
                        Prozess.Start()
                    Catch ex As Exception
                        Try
                            System.Diagnostics.Process.Start(PDFVIEWER, datei)
                        Catch ex2 As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Datei '" & datei & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & Chr(13) & Chr(10) & PDFVIEWER & Chr(13) & Chr(10) & "eingestellt!")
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
                    End Try
                Else
                    ' The ".xls" test also matches names ending in ".xlsx", so both workbook
                    ' formats are opened in Excel here with the path in quotes.
                    If datei.ToLower.IndexOf(".xls") >= 0 Then
                        Try
                            System.Diagnostics.Process.Start("excel.exe", """" & datei & """")
                        Catch ex As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Die Datei '" & datei & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                    Else
                        If datei.IndexOf(".xlsx") >= 0 Or datei.IndexOf(".XLSX") >= 0 Then
                            Try
                                System.Diagnostics.Process.Start("excel.exe", datei)
                            Catch ex As Exception
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Die Datei '" & datei & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
                        Else
                            ' Here ToLower makes the test case-insensitive, as in the PDF and
                            ' Excel tests above.
                            If datei.ToLower.IndexOf(".xml") >= 0 Or datei.ToLower.IndexOf(".d83") >= 0 Or datei.ToLower.IndexOf(".d84") >= 0 Or
                               datei.ToLower.IndexOf(".d86") >= 0 Or datei.ToLower.IndexOf(".txt") >= 0 Then
                                ' Tries notepad++ first and falls back to notepad without any
                                ' message if that also fails.
                                If AppVar.BENUTZER = "xy" Then ' Nur für einen bestimmten Benutzer
                                    Dim Prozess As New System.Diagnostics.Process
                                    Try
                                        Prozess.StartInfo.FileName = "notepad++"
                                        Prozess.StartInfo.Arguments = datei
                                        Prozess.Start()
                                    Catch ex As Exception
                                        Dim Prozess9 As New System.Diagnostics.Process
                                        Try
                                            Prozess9.StartInfo.FileName = "notepad"
                                            Prozess9.StartInfo.Arguments = datei
                                            Prozess9.Start()
                                        Catch ex0 As Exception
                                        End Try
                                    End Try
                                Else
                                    ' All other users get plain notepad, with the path passed
                                    ' unquoted.
                                    Dim Prozess As New System.Diagnostics.Process
                                    Try
                                        Prozess.StartInfo.FileName = "notepad"
                                        Prozess.StartInfo.Arguments = datei
                                        Prozess.Start()
                                    Catch ex As Exception
                                        Dim objError As New Fehlermeldung(New StackTrace, ex, False)
                                    End Try
                                End If
                            Else
                                ' Any extension not matched above ends in this warning, and
                                ' nothing is opened.
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Die gewählte Datei ist weder eine PDF, eine XML noch eine GAEB Datei!")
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
                        End If
                    End If
                End If
            End If
        End If
    End Sub
#End Region

End Class
