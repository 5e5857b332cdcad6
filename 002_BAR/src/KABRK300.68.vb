' Deletes the rows marked in the RKANZ grid from tables KABRDA and KABRKO, then writes a protocol
' of what was removed. Depending on DD_TYP, the rows are offers, waiting-room invoices or
' invoices. Before anything is deleted, the user must be an administrator and confirm twice. For
' invoices ("R"), the year and BKR are parsed from DD_BKR, and each invoice's KABRKO header is
' checked first, so printed or booked invoices are skipped. Each outcome is gathered in dtPROT,
' written to a text file in TMPDIR and opened in Notepad. L_RK_LIST and L_ANZ_RK then reload the
' grid.
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports AFL = Aloaha_ZUGFeRD.Aloaha_ZUGFeRD
Imports Infragistics.Excel
Imports System.IO
Imports System
Imports System.Windows.Forms

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub B_LOESCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_LOESCH.Click

        ' TYP is the plural noun used in every dialog and in the protocol file name. Any DD_TYP
        ' value other than "A" or "W", including an empty one, is worded as Rechnungen, but the
        ' invoice-only lookups below test for exactly "R".
        Dim TYP As String = ""
        If DD_TYP.Value = "A" Then
            TYP = "Angebote"
        ElseIf DD_TYP.Value = "W" Then
            TYP = "Wartesaalrechnungen"
        Else
            TYP = "Rechnungen"
        End If

        ' Non-administrators only get a message, and nothing else in the method runs.
        If AppVar.ADMINISTRATOR = False Then
            ASKText = ""
            ' ASKText is rebuilt from scratch for every dialog: T0 to T5 are text lines, B0 to B5
            ' are button captions, and unused slots are set to empty strings. BI is "I" for
            ' information dialogs, "?" for questions and "W" for the blocked-invoice warning.
            PutItemID(ASKText, "T0", "Sie benötigen Administratorrechte zum Löschen von " & TYP & "!")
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

            ' DollarStatus is reset before each ASK call, so the value tested afterwards comes
            ' from that dialog alone.
            DollarStatus = 0
            ASK()
        Else
            ' Anz sizes the progress bar, and after the loop it becomes the count shown in the
            ' summary message.
            Dim Anz As Integer = 0
            For Each row As UltraGridRow In RKANZ.Rows
                If row.Cells("MARK").Value = True Then
                    Anz += 1
                End If
            Next

            ' With nothing marked, the user is told so, focus returns to H_RNR, and the method
            ' ends.
            If Anz = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Es sind keine " & TYP & " zum Löschen markiert!")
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
                H_RNR.Focus()
                Exit Sub
            End If


            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die '" & CStr(Anz) & "' markierten " & TYP & " jetzt gelöscht werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Abbruch")
            PutItemID(ASKText, "B1", "OK")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' B0 is the Abbruch button in this dialog, and a DollarStatus of 1 takes the cancel
            ' path. Every marked row is unmarked and deselected, so no marks are left over for a
            ' later click.
            If DollarStatus = 1 Then
                For Each row As UltraGridRow In RKANZ.Rows
                    If row.Cells("MARK").Value = True Then
                        row.Selected = False
                        row.Cells("MARK").Value = False
                    End If
                Next
                Exit Sub
            Else
                ' This second confirmation repeats the same cancel handling and advises exporting
                ' the Belegkreis first.
                ASKText = ""
                PutItemID(ASKText, "T0", "Sind Sie wirklich sicher?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Zur Sicherheit sollten Sie den vorhandenen Belegkreis erst noch exportieren.")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Abbruch")
                PutItemID(ASKText, "B1", "OK")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                If DollarStatus = 1 Then
                    For Each row As UltraGridRow In RKANZ.Rows
                        If row.Cells("MARK").Value = True Then
                            row.Selected = False
                            row.Cells("MARK").Value = False
                        End If
                    Next
                    Exit Sub
                End If

                ' Refresh paints the status text before the long loop starts. L_PB_ANZ("EIN", Anz)
                ' sets up the progress bar for Anz steps, and UPB.PerformStep advances it once per
                ' marked row.
                iBS_SetStatusText("Löschen der  " & TYP & " aktiv...")
                Me.Refresh()
                Cursor.Current = Cursors.WaitCursor
                L_PB_ANZ("EIN", Anz)

                ' dtPROT is a fresh table for each run and holds one text line per processed row,
                ' whether it was deleted or skipped.
                dtPROT = New DataTable("PROT")
                dtPROT.Columns.Add("TEXT", GetType(String))

                Dim Jahr As Integer = 0
                Dim BKR As Integer = 0
                ' DD_BKR holds "Jahr.BKR", so "24.3" gives Jahr 24 and BKR 3. Only invoices use
                ' these values.
                If DD_TYP.Value = "R" Then
                    Dim tMP() As String = DD_BKR.Value.split(CChar("."))
                    Jahr = iBSInt(tMP(0))
                    BKR = iBSInt(tMP(1))
                End If

                ' MARK is cleared as soon as the row is reached, so rows that are skipped or fail
                ' are also unmarked when the grid is next seen.
                For Each row As UltraGridRow In RKANZ.Rows
                    If row.Cells("MARK").Value = True Then
                        row.Selected = True
                        row.Activated = True
                        row.Cells("MARK").Value = False
                        UPB.PerformStep()
                        Dim DELOK As Boolean = True
                        ' For invoices, the header row is read from KABRKO by company ALF_FNR,
                        ' type, year, BKR and the trimmed RENR.
                        If DD_TYP.Value = "R" Then
                            Dim CmdK As New System.Data.Odbc.OdbcCommand
                            Try
                                With CmdK
                                    .Parameters.Clear()
                                    .Connection = cnnPGMKAIBS
                                    .CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER = ?"
                                    .Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                                    .Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                                    .Parameters.Add("JAHR", OdbcType.Char).Value = Jahr
                                    .Parameters.Add("BKR", OdbcType.Char).Value = BKR
                                    .Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(row.Cells("RENR").Value).Trim
                                    .CommandType = CommandType.Text
                                    daKABRKO.SelectCommand = CmdK
                                    dtKABRKO = New DataTable
                                    daKABRKO.Fill(dtKABRKO)
                                    ' When no header row is found, DELOK stays True and the delete
                                    ' statements still run.
                                    If dtKABRKO.Rows.Count > 0 Then
                                        ' Kennzeichen D (printed) or B (booked) blocks deletion. A
                                        ' warning is shown for each such invoice, Anz drops by
                                        ' one, and a protocol line records the skip.
                                        If iBSStr(dtKABRKO.Rows(0)("KZ")).Trim = "D" Or iBSStr(dtKABRKO.Rows(0)("KZ")).Trim = "B" Then
                                            PutItemID(ASKText, "T0", "Die Rechnung '" & iBSStr(dtKABRKO.Rows(0)("NUMMER")).Trim & "' (Kennzeichen = " & iBSStr(dtKABRKO.Rows(0)("KZ")).Trim & ") kann nicht gelöscht werden!")
                                            PutItemID(ASKText, "T1", "")
                                            PutItemID(ASKText, "T2", "Sie ist entweder schon gedruckt (Kz=D) oder gebucht (Kz=B) worden.")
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
                                            DELOK = False
                                            Anz -= 1
                                            drPROT = dtPROT.NewRow
                                            drPROT("TEXT") = "Die Rechnung '" & iBSStr(dtKABRKO.Rows(0)("NUMMER")).Trim & "' wurde nicht gelöscht (Kennzeichen = 'D' oder 'B')!"
                                            dtPROT.Rows.Add(drPROT)
                                        End If
                                    End If
                                End With
                            Catch ex As Exception
                                ' If the lookup fails, the error is reported through
                                ' Fehlermeldung, and the row is neither deleted nor counted.
                                Dim MyStackTrace = New StackTrace()
                                Dim F As New Fehlermeldung(MyStackTrace, ex)
                                DELOK = False
                                Anz -= 1
                            Finally
                                CmdK.Dispose()
                            End Try
                        End If
                        ' Detail rows in KABRDA are deleted before the header in KABRKO. For "R",
                        ' both statements are narrowed by JAHR and BKR; offers and waiting-room
                        ' invoices match on company, type and number only.
                        If DELOK = True Then
                            Dim Cmd As New System.Data.Odbc.OdbcCommand
                            Try
                                With Cmd
                                    .Connection = cnnPGMKAIBS
                                    .Parameters.Clear()
                                    .CommandText = "DELETE FROM KABRDA WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
                                    .Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                                    .Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                                    .Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(row.Cells("RENR").Value).Trim
                                    ' ODBC "?" parameters bind by position, so JAHR and BKR must
                                    ' be added after NUMMER, in the same order as the clauses
                                    ' appended to the SQL.
                                    If DD_TYP.Value = "R" Then
                                        .CommandText &= " AND JAHR = ? AND BKR = ?"
                                        .Parameters.Add("JAHR", OdbcType.Char).Value = Jahr
                                        .Parameters.Add("BKR", OdbcType.Char).Value = BKR
                                    End If
                                    .CommandType = CommandType.Text
                                    .ExecuteNonQuery()
                                End With
                            Catch ex As Exception
                                Dim MyStackTrace = New StackTrace()
                                Dim F As New Fehlermeldung(MyStackTrace, ex)
                                ' An error in either delete reports the exception and leaves the
                                ' method at once. Any remaining marked rows, the summary, the
                                ' protocol file and the list reload are all skipped.
                                Exit Sub
                            Finally
                                Cmd.Dispose()
                            End Try
                            Dim Cmd2 As New System.Data.Odbc.OdbcCommand
                            Try
                                With Cmd2
                                    .Connection = cnnPGMKAIBS
                                    .Parameters.Clear()
                                    .CommandText = "DELETE FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
                                    .Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                                    .Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                                    .Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(row.Cells("RENR").Value).Trim
                                    If DD_TYP.Value = "R" Then
                                        .CommandText &= " AND JAHR = ? AND BKR = ?"
                                        .Parameters.Add("JAHR", OdbcType.Char).Value = Jahr
                                        .Parameters.Add("BKR", OdbcType.Char).Value = BKR
                                    End If
                                    .CommandType = CommandType.Text
                                    .ExecuteNonQuery()
                                End With
                            Catch ex As Exception
                                Dim MyStackTrace = New StackTrace()
                                Dim F As New Fehlermeldung(MyStackTrace, ex)
                                Exit Sub
                            Finally
                                Cmd2.Dispose()
                            End Try
                            ' The protocol line records the invoice number with the TE01 and AG01
                            ' cell values, so deleted rows can be identified later.
                            drPROT = dtPROT.NewRow
                            drPROT("TEXT") = "Löschen von '" & iBSStr(row.Cells("RENR").Value).Trim & "' -->'' /" & iBSStr(row.Cells("TE01").Value).Trim & " /" & iBSStr(row.Cells("AG01").Value).Trim
                            dtPROT.Rows.Add(drPROT)

                        End If
                    End If
                Next
                ' The progress bar is switched off only on this path, after all rows have been
                ' processed.
                L_PB_ANZ("AUS", 0)

                ASKText = ""
                ' Anz now excludes skipped and failed rows. For example, 5 marked invoices with 2
                ' flagged D report "Es wurden '3' Rechnungen gelöscht!".
                PutItemID(ASKText, "T0", "Es wurden '" & CStr(Anz) & "' " & TYP & " gelöscht!")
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


                ' Year and BKR are parsed again from DD_BKR and passed to L_BASIS_RNR, for
                ' invoices only.
                If DD_TYP.Value = "R" Then
                    Dim tMP() As String = DD_BKR.Value.split(CChar("."))
                    Jahr = iBSInt(tMP(0))
                    BKR = iBSInt(tMP(1))
                    L_BASIS_RNR(Jahr, BKR)
                End If

                ' The file name combines type, timestamp and user. Colons in the date text become
                ' underscores because Windows file names cannot contain them.
                Dim Pfad As String = TMPDIR & "\" & "Löschen_" & TYP & "_" & iBSDate(Date.Now).ToString.Replace(":", "_") & "_" & AppVar.BENUTZER & ".txt"

                ' File.CreateText replaces any existing file with the same name.
                Dim PROT As System.IO.StreamWriter = System.IO.File.CreateText(Pfad)

                PROT.Write("Protokoll der gelöschten " & TYP & ": " & iBSDate(Date.Now).ToString & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
                ' Protocol lines are written in processing order, beneath a header naming the
                ' type, the time and the user.
                For Each row As DataRow In dtPROT.Rows
                    PROT.Write(row("TEXT") & vbCrLf)
                Next

                PROT.Close()
                ' Notepad is started without waiting, so the form goes on to reload while the
                ' protocol is open.
                System.Diagnostics.Process.Start("notepad.exe", Pfad)

                ' After L_RK_LIST reloads the grid, the first remaining row's RENR is passed to
                ' L_ANZ_RK. An empty list skips that call.
                L_RK_LIST()
                If RKANZ.Rows.Count > 0 Then
                    L_ANZ_RK(iBSStr(RKANZ.Rows(0).Cells("RENR").value).Trim)
                End If
            End If
        End If
    End Sub


End Class
