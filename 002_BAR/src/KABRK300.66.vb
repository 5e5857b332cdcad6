' Copies the invoices marked in the RKANZ grid to new consecutive document numbers and writes a
' protocol of the run to a text file; when Gutschrift_300 is set, each invoice also gets a
' credit-note copy. One click handler drives the whole flow. It checks the document type and the
' marks, reserves a start number through L_NR_HOCH and asks for confirmation with ASK. It then
' calls L_COPY_RK for each marked row and finally renumbers and refreshes through L_NR_UP,
' L_RK_LIST and L_ANZ_RK. Every dialog uses the form-wide ASKText and DollarStatus: PutItemID
' fills slots T0 to T5, B0 to B5 and BI, DollarStatus is preset before ASK, and afterwards it is
' read as the result.
Imports iBSWindowsControls2
Imports System.Data.Odbc.OdbcCommand
Imports System.Runtime.InteropServices
Imports GL.UFModule
Imports GL.GLModule

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Private Variablen"
#End Region

#Region "Kopiere Rechnung(en)"

    ''' <summary>
    ''' Every early exit clears the marks or returns before anything is copied; after the loop, the
    ''' number display is always renumbered and reloaded.
    ''' </summary>
    Private Sub B_COPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_COPY.Click
        ' Only type "R" goes on to copy; any other type shows the notice and then clears every
        ' mark and row selection.
        If DD_TYP.Value <> "R" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Mit dieser Funktion können nur 'Rechnungen' kopiert werden!")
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
            For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In RKANZ.Rows
                If r.Cells("MARK").Value = True Then
                    r.Selected = False
                    r.Cells("MARK").Value = False
                End If
            Next
        Else
            ASKText = ""
            Dim markiert As Integer = 0
            ' The marked rows are counted first; the count appears in the confirmation text and is
            ' lowered for each failed copy, so the final message reports successes only.
            For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In RKANZ.Rows
                If r.Cells("MARK").Value = True Then
                    markiert += 1
                End If
            Next
            If markiert = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Es sind keine Rechnungen zum Kopieren markiert!")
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
            Dim RENR As Long = 0
            Dim BKR_1 As Integer = 0, BKR_2 As Integer = 0
            ' DD_BKR.Value is expected as two parts joined by a dot, so "12.4" gives BKR_1 = 12
            ' and BKR_2 = 4.
            Dim teil() As String = DD_BKR.Value.Split(CChar("."))
            BKR_1 = iBSInt(teil(0))
            BKR_2 = iBSInt(teil(1))
            ' anlage_auto is set before the number is reserved; L_NR_HOCH returns the start number
            ' in RENR, and a negative DollarStatus ends the method before any dialog is shown.
            anlage_auto = True
            Call L_NR_HOCH(RENR, BKR_1, BKR_2)
            If DollarStatus < 0 Then Exit Sub

            ASKText = ""
            VerbindungsOffizier = iBSStr(RENR).Trim
            BKR_300 = CStr(DD_BKR.Value)
            ' The hint asks the user to fix a different target document circle in this dialog;
            ' BKR_300 is read again only at the end, to pick the circle that is renumbered and
            ' shown.
            PutItemID(ASKText, "T0", "Sollen die '" & markiert & "' markierten Rechnungen jetzt kopiert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Hinweis:")
            PutItemID(ASKText, "T3", "Beim Kopieren in einen anderen Belegkreis, diesen Zielbelegkreis jetzt festlegen!")
            PutItemID(ASKText, "T4", "Hinweis:")
            PutItemID(ASKText, "T5", "Bei Monatsrechnungen wird in den Quellrechnungen dieses Kennzeichen entfernt!")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ' DollarStatus is preset to 300 for this dialog; afterwards any value above 1 counts
            ' as cancel, which clears all marks and leaves without copying.
            DollarStatus = 300
            ASK()
            If DollarStatus > 1 Then
                For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In RKANZ.Rows
                    If r.Cells("MARK").Value = True Then
                        r.Selected = False
                        r.Cells("MARK").Value = False
                    End If
                Next
                Exit Sub
            End If

            iBS_SetStatusText("Die Rechnungen werden kopiert aktiv...")
            Me.Refresh()
            ' dtPROT collects one line per successful copy and is only written to disk after the
            ' loop.
            dtPROT = New DataTable("PROT")
            dtPROT.Columns.Add("TEXT", GetType(String))
            ' A positive RNR_300 replaces the number reserved by L_NR_HOCH, so the copies start
            ' there instead.
            If iBSInt(RNR_300) > 0 Then
                RENR = iBSInt(RNR_300)
            End If
            Dim pos As Integer = 0
            ' gutschriften starts equal to markiert and is lowered only when a credit-note copy
            ' fails.
            Dim gutschriften As Integer = markiert
            For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In RKANZ.Rows
                If r.Cells("MARK").Value = True Then
                    '*** Prüfung auf Gutschrift --------------------------------------------------------------------------
                    If Gutschrift_300 Then
                        ' With Gutschrift_300 set, each marked invoice is first copied with type
                        ' "G" and then copied again normally below, so one row uses two numbers.
                        ' Example: start 5000 and two rows give 5000 (credit note), 5001, 5002
                        ' (credit note), 5003, and H_RNR ends at 5003.
                        Call L_COPY_RK(iBSStr(r.Cells("RENR").Value).Trim, RENR, BKR_1, BKR_2, "G")
                        If DollarStatus < 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Fehler beim Kopieren der Rechnung '" & RENR & "'!")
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
                            ' A failed document does not advance RENR, so the next document reuses
                            ' that number; a failed credit note lowers both counts and skips the copy.
                            markiert = markiert - 1
                            gutschriften = gutschriften - 1
                            Continue For
                        Else
                            '*** Grauhinterlegung der Kopf-Rechnung ---------------------------------------------------------------
                            Dim Info_Anlage As String = "", Hinweis_Bemerkung As String = "", RTF As String = ""


                            ' The remark check reads AG and KD from the first row of dtKABRKO;
                            ' only when AG is positive is FIPERS queried for the debtor account
                            ' ("D") equal to KD in the current company.
                            If dtKABRKO.Rows(0)("AG") > 0 Then
                                Dim cmd As New Odbc.OdbcCommand
                                cmd.Parameters.Clear()
                                Try
                                    cmd.Connection = cnnPGMDBIBS

                                    cmd.CommandText = "SELECT * FROM FIPERS " &
                                                      "WHERE FIRMA = ? " &
                                                      "AND KTOA = ? " &
                                                      "AND KTO = ?"

                                    cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                                    cmd.Parameters.Add("KTOA", Odbc.OdbcType.Char).Value = "D"
                                    cmd.Parameters.Add("KTO", Odbc.OdbcType.Int).Value = dtKABRKO.Rows(0)("KD")

                                    cmd.CommandType = CommandType.Text
                                    daFIPERS.SelectCommand = cmd
                                    daFIPERS.Fill(dtFIPERS)

                                    If dtFIPERS.Rows.Count > 0 Then
                                        For i = 0 To dtFIPERS.Rows.Count - 1
                                            If dtFIPERS.Rows(i)("KTO") = dtKABRKO.Rows(0)("KD") Then
                                                ' BEMERKUNG is loaded as RTF into RichTextBox1, and
                                                ' its plain text decides whether the protocol line
                                                ' gets the remark hint.
                                                RichTextBox1.Rtf = iBSStr(dtFIPERS.Rows(i)("BEMERKUNG")).Trim
                                                If iBSStr(RichTextBox1.Text = "").Trim Then
                                                    Hinweis_Bemerkung = ""
                                                Else
                                                    Hinweis_Bemerkung = "Hinweis: Kundenbemerkung vorhanden!"
                                                End If
                                                ' Only the first row whose KTO equals KD is used.
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Catch ex As Exception

                                Finally
                                    ' A failure in the lookup is caught without a message, so the
                                    ' protocol line is still written, only without the hint; the
                                    ' command is disposed in either case.
                                    If Not cmd Is Nothing Then cmd.Dispose()
                                End Try
                            End If
                            '***--------------------------------------------------------------------------------------------------
                            drPROT = dtPROT.NewRow
                            pos += 1
                            ' Line layout, for example "07) Kopiere '4711' -->'5003' | TE01 |
                            ' AG01": pos is zero-padded to two digits and counts credit notes and
                            ' normal copies together.
                            drPROT("TEXT") = pos.ToString("00") & ") Kopiere '" & iBSStr(r.Cells("RENR").Value).Trim & "' -->'" & RENR & "' | " & iBSStr(r.Cells("TE01").Value).Trim & " | " & iBSStr(r.Cells("AG01").Value).Trim
                            If Hinweis_Bemerkung <> "" Then drPROT("TEXT") = drPROT("TEXT") & "====>" & Hinweis_Bemerkung
                            ' Credit-note lines carry this tag so they can be told apart from the
                            ' normal copies in the protocol.
                            drPROT("TEXT") = drPROT("TEXT") & " (***Gutschrift)"
                            dtPROT.Rows.Add(drPROT)
                            ' RENR moves on only after a successful copy, so the numbers stay
                            ' without gaps.
                            RENR = RENR + 1
                            DollarStatus = 0
                        End If
                    End If
                    '*** Diese Rechnung wird jetzt kopiert -------------------------------------------------------------------
                    Call L_COPY_RK(iBSStr(r.Cells("RENR").Value).Trim, RENR, BKR_1, BKR_2, "")
                    ' A failed normal copy lowers only markiert; a credit note already made for
                    ' this row stays counted in gutschriften.
                    If DollarStatus < 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler beim Kopieren der Rechnung '" & RENR & "'!")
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
                        markiert = markiert - 1
                    Else
                        '*** Grauhinterlegung der Kopf-Rechnung ---------------------------------------------------------------
                        Dim Info_Anlage As String = "", Hinweis_Bemerkung As String = "", RTF As String = ""


                        ' Same remark lookup as for the credit note, run again for the normal copy
                        ' because its result feeds this row's own protocol line.
                        If dtKABRKO.Rows(0)("AG") > 0 Then
                            Dim cmd As New Odbc.OdbcCommand
                            cmd.Parameters.Clear()
                            Try
                                cmd.Connection = cnnPGMDBIBS

                                cmd.CommandText = "SELECT * FROM FIPERS " &
                                                  "WHERE FIRMA = ? " &
                                                  "AND KTOA = ? " &
                                                  "AND KTO = ?"

                                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                                cmd.Parameters.Add("KTOA", Odbc.OdbcType.Char).Value = "D"
                                cmd.Parameters.Add("KTO", Odbc.OdbcType.Int).Value = dtKABRKO.Rows(0)("KD")

                                cmd.CommandType = CommandType.Text
                                daFIPERS.SelectCommand = cmd
                                daFIPERS.Fill(dtFIPERS)

                                If dtFIPERS.Rows.Count > 0 Then
                                    For i = 0 To dtFIPERS.Rows.Count - 1
                                        If dtFIPERS.Rows(i)("KTO") = dtKABRKO.Rows(0)("KD") Then
                                            RichTextBox1.Rtf = iBSStr(dtFIPERS.Rows(i)("BEMERKUNG")).Trim
                                            If iBSStr(RichTextBox1.Text = "").Trim Then
                                                Hinweis_Bemerkung = ""
                                            Else
                                                Hinweis_Bemerkung = "Hinweis: Kundenbemerkung vorhanden!"
                                            End If
                                            Exit For
                                        End If
                                    Next
                                End If
                            Catch ex As Exception

                            Finally
                                If Not cmd Is Nothing Then cmd.Dispose()
                            End Try
                        End If
                        '***--------------------------------------------------------------------------------------------------
                        drPROT = dtPROT.NewRow
                        pos += 1
                        drPROT("TEXT") = pos.ToString("00") & ") Kopiere '" & iBSStr(r.Cells("RENR").Value).Trim & "' -->'" & RENR & "' | " & iBSStr(r.Cells("TE01").Value).Trim & " | " & iBSStr(r.Cells("AG01").Value).Trim
                        If Hinweis_Bemerkung <> "" Then drPROT("TEXT") = drPROT("TEXT") & "====>" & Hinweis_Bemerkung
                        dtPROT.Rows.Add(drPROT)
                        ' Resetting DollarStatus keeps a value left by the copy from affecting the
                        ' next row's check.
                        RENR = RENR + 1
                        DollarStatus = 0
                    End If
                End If
            Next
            ' BKR_300 is saved here and restored after the protocol is written, so the choice of
            ' circle below uses the value present when the loop ended.
            Dim akt_BKR_300 As String = BKR_300
            Dim msg As String = "Es wurden " & markiert & " Rechnungen kopiert!"
            If Gutschrift_300 Then
                ' markiert counts successful copies, gutschriften successful credit notes.
                msg = "Es wurden " & markiert & " Rechnungen kopiert und " & gutschriften & " Gutschriften erzeugt!"
            End If
            ASKText = ""
            PutItemID(ASKText, "T0", msg)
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

            Try
                ' The date string is cleaned of ":" and then "/" so it can sit in a file name; the
                ' name also carries the user name.
                Dim file As String = TMPDIR & "\Kopieren_Rechnungen_" & iBSDate(Date.Now).ToString.Replace(":", "_") & "_" & AppVar.BENUTZER & ".txt"
                file = file.Replace("/", "_")
                Dim sw = IO.File.CreateText(file)
                sw.Write("Protokoll der kopierten Rechnungen: " & iBSDate(Date.Now).ToString & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
                For Each zeile As DataRow In dtPROT.Rows
                    sw.Write(zeile("TEXT") & vbCrLf)
                Next
                sw.Close()
                ' The protocol opens in Notepad; any failure creating, writing or opening it is
                ' ignored, and the renumbering below still runs.
                Process.Start("notepad.exe", file)
            Catch ex As Exception

            End Try
            ' RENR already points one past the last number used, so H_RNR gets the last copied
            ' number.
            H_RNR.Value = RENR - 1
            BKR_300 = akt_BKR_300
            '*** Wird provisorisch im Kopf eingetragen... -----------------------------------------
            If BKR_300 = "" Then
                Call L_NR_UP(iBSLng(H_RNR.Value), BKR_1, BKR_2)
                Call L_RK_LIST()
                Call L_ANZ_RK(CStr(H_RNR.Value))
            Else
                ' Otherwise BKR_300 names the target circle: its two parts replace BKR_1 and
                ' BKR_2, and DD_BKR is rewritten from them while StartMerker is raised only around
                ' that assignment.
                Dim teil1() As String = BKR_300.Split(CChar("."))
                BKR_1 = iBSInt(teil1(0))
                BKR_2 = iBSInt(teil1(1))
                StartMerker = True
                DD_BKR.Value = iBSInt(teil1(0)) & "." & iBSInt(teil1(1))
                StartMerker = False
                Call L_NR_UP(iBSLng(H_RNR.Value), BKR_1, BKR_2)
                Call L_RK_LIST()
                ' H_RNR is set again after L_NR_UP and L_RK_LIST, so L_ANZ_RK gets the last copied
                ' number whatever those calls left in the field.
                H_RNR.Value = RENR - 1
                Call L_ANZ_RK(CStr(H_RNR.Value))
            End If
            '--------------------------------------------------------------------------------------
            Exit Sub
        End If

    End Sub

#End Region
End Class
