' Prepares and shows a supplement dialog, and loads project-specific records into this form, all
' through the shared ODBC connection cnnPGMKAIBS, keyed by PR_FIRMA and PROJEKT_NR. L_NR checks
' that the record is not archived and that CB_EP is checked with no PAUSU value, then calls
' L_KA_UP to zero the cost-type figures. It then fills the shared Nachtrag and Position range
' fields, shows KABNR220 modally, and clears those fields again. L_HOLE_BA reads or creates the
' project's single KABPRZ row, whose DATEN string holds keyed items, and pushes text, file path
' and addresses into controls. L_HOLE_PT loads the stored opening and closing texts from KABPRN
' into H_ANFANG and H_ENDE.
Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_NR()

        Try
            ' Any error here is swallowed, for example when dtKASPST has no rows, so the archive
            ' check is skipped and the method goes on; only an ARCHIV value of "T" stops it.
            If iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then Exit Sub
        Catch ex As Exception
        End Try

        ' Not binds to the comparison only, so this exits when CB_EP is unchecked or when PAUSU
        ' holds a positive amount; Or evaluates both sides.
        If Not CB_EP.Checked = True Or iBSDec(PAUSU.Value) > 0 Then Exit Sub

        ' Zeroing happens before the dialog opens, so the KABKOA figures stay zeroed even if the
        ' dialog later fails.
        L_KA_UP()

        ' Non-positive spin values leave the fields as they are, which after the reset at the end
        ' of this method is normally 0.
        If SB_NRVON.Value > 0 Then Nachtrag_Von = SB_NRVON.Value
        If SB_NRBIS.Value > 0 Then Nachtrag_Bis = SB_NRBIS.Value

        ' The range runs from the first marked row to the last marked row in grid order, ignoring
        ' gaps: marked OZ__ values "01.02", "01.05", "02.01" give Von "01.02" and Bis "02.01". A
        ' single marked row sets both ends to the same value. Rows whose MARK cell cannot be read
        ' as True are skipped by the catch.
        If P_TRE = False Then
            Position_Von = ""
            Position_Bis = ""
            For Each ZE As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                Try
                    If ZE.Cells("MARK").Value = True Then
                        If Position_Von = "" Then
                            Position_Von = ZE.Cells("OZ__").Value
                            Position_Bis = ZE.Cells("OZ__").Value
                        Else
                            Position_Bis = ZE.Cells("OZ__").Value
                        End If
                    End If
                Catch ex As Exception
                End Try

            Next
        End If

        Dim frmNACHTR As New KABNR220
        With frmNACHTR
            .ShowInTaskbar = False
            ' The owner is disabled while the modal dialog runs; Finally re-enables it and
            ' disposes the dialog even when ShowDialog throws.
            Try
                Me.Enabled = False
                .ShowDialog()
            Catch ex As Exception
                Dim f As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                ' Exiting here still runs Finally, but skips the reset below, so the range fields
                ' keep their values.
                Exit Sub
            Finally
                Me.Enabled = True
                .Dispose()
            End Try
        End With

        ' Clearing the shared range fields keeps a later caller from inheriting this run's
        ' selection.
        Nachtrag_Von = 0
        Nachtrag_Bis = 0

        Position_Von = ""
        Position_Bis = ""

    End Sub

    Public Sub L_KA_UP()

        iBS_SetStatusText("Nullsetzen der Kostenarten aktiv...")
        ' Refresh repaints the status text before the blocking database work starts.
        Me.Refresh()

        Dim cmd As New OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS

            cmd.CommandText = "SELECT * FROM KABKOA " & _
                              "WHERE FIRMA = ? AND " & _
                              "PROJEKT = ? " & _
                              "ORDER BY NUMMER"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text

            ' The adapter keeps this command as its SelectCommand; the adapter's other commands
            ' are not set here.
            daKABKOA.SelectCommand = cmd
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            ' With no cost types the user gets a one-line message with a single OK button (T0 and
            ' B0 set, the other slots blank), and nothing is zeroed or written.
            If dtKABKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
            End If

        Catch ex As Exception
            Dim f As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
        ' Sixteen cost and hour columns are set to 0 in memory, which marks each row as modified
        ' for the Update below.
        For Index1 As Integer = 0 To dtKABKOA.Rows.Count - 1
            dtKABKOA.Rows(Index1).Item("KOS_D") = 0
            dtKABKOA.Rows(Index1).Item("KOS_I") = 0
            dtKABKOA.Rows(Index1).Item("KOS_U") = 0
            dtKABKOA.Rows(Index1).Item("KOS_F") = 0
            dtKABKOA.Rows(Index1).Item("KOS_V") = 0
            dtKABKOA.Rows(Index1).Item("KOS_NEP") = 0
            dtKABKOA.Rows(Index1).Item("KOS_VA") = 0
            dtKABKOA.Rows(Index1).Item("KOS_FA") = 0
            dtKABKOA.Rows(Index1).Item("KOS_GS") = 0
            dtKABKOA.Rows(Index1).Item("KOS_IST") = 0
            dtKABKOA.Rows(Index1).Item("STUNDEN") = 0
            dtKABKOA.Rows(Index1).Item("STUNDEN_F") = 0
            dtKABKOA.Rows(Index1).Item("STD_VA") = 0
            dtKABKOA.Rows(Index1).Item("STD_FA") = 0
            dtKABKOA.Rows(Index1).Item("STD_GS") = 0
            dtKABKOA.Rows(Index1).Item("STD_IST") = 0
        Next

        Try
            ' One Update call writes all zeroed rows back; a failure is reported and the status
            ' text is left as it was.
            daKABKOA.Update(dtKABKOA)
        Catch ex As Exception
            Dim f As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub L_HOLE_BA()

        ' BA_ANZ stays hidden unless a usable BAUAKTE entry is found below.
        BA_ANZ.Hide()

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS

            cmd.CommandText = "SELECT * FROM KABPRZ " & _
                              "WHERE FIRMA = ? AND " & _
                              "PROJEKT = ?"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = cmd
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)


            ' The command builder derives insert, update and delete statements from the select;
            ' passing True names their parameters after the columns.
            Dim cBd As New OdbcCommandBuilder(daKABPRZ)

            daKABPRZ.InsertCommand = cBd.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cBd.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cBd.GetDeleteCommand(True)

            Dim BETR As String = ""
            ' A missing project row is created with six empty keyed items and saved at once, so
            ' the reads of Rows(0) below always find a row.
            If dtKABPRZ.Rows.Count = 0 Then
                Dim rowX As DataRow
                rowX = dtKABPRZ.NewRow

                PutItemID(BETR, "BAUAKTE", "")
                PutItemID(BETR, "TEXT_250", "")
                PutItemID(BETR, "ANSCHRIFT_AG_250", "")
                PutItemID(BETR, "ANSCHRIFT_PL_250", "")
                PutItemID(BETR, "ANSCHRIFT_AG_350", "")
                PutItemID(BETR, "ANSCHRIFT_PL_350", "")

                rowX.Item("DATEN") = BETR
                rowX.Item("FIRMA") = PR_FIRMA
                rowX.Item("PROJEKT") = PROJEKT_NR
                dtKABPRZ.Rows.Add(rowX)
                daKABPRZ.Update(dtKABPRZ)
            Else
                BETR = dtKABPRZ.Rows(0).Item("DATEN")
            End If

            ' An empty stored text leaves H_TEXT unchanged instead of clearing it.
            If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "TEXT_250")).Trim = "" Then
            Else
                H_TEXT.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "TEXT_250")).Trim
            End If

            BAUAKTE_PROJEKT = ""
            If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim <> "" Then
                Dim BAUAKTE_ID As String = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim
                ' The stored ID must be longer than four characters; otherwise BAUAKTE_PROJEKT
                ' stays empty and BA_ANZ hidden. With BAUAKTE "Root" and ID "AB12345", the path is
                ' "Root\AB12345" when BAUAKTE_PR is blank, or "Root\AB12345\Sub" when BAUAKTE_PR
                ' is "Sub".
                If BAUAKTE_ID.Length > 4 Then
                    If iBSStr(BAUAKTE_PR).Trim = "" Then
                        BAUAKTE_PROJEKT = BAUAKTE & "\" & iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim
                    Else
                        BAUAKTE_PROJEKT = BAUAKTE & "\" & iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim & "\" & BAUAKTE_PR
                    End If
                    BA_ANZ.Value = BAUAKTE_PROJEKT
                    BA_ANZ.Show()
                End If
            End If

            ' When tsm_BAUHERR is checked, BAUHERR and PLANER are not touched. Otherwise each is
            ' filled from its stored address, and an empty address keeps the control's current
            ' value.
            If tsm_BAUHERR.Checked Then
            Else
                If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "ANSCHRIFT_AG_250")).Trim = "" Then
                Else
                    BAUHERR.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "ANSCHRIFT_AG_250")).Trim
                End If
                If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "ANSCHRIFT_PL_250")).Trim = "" Then
                Else
                    PLANER.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "ANSCHRIFT_PL_250")).Trim
                End If
            End If
        Catch ex As Exception
            Dim f As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub

    Private Sub L_HOLE_PT()

        Dim P_TEXT As String = ""

        Dim UPD As Boolean = True
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS

            cmd.CommandText = "SELECT * FROM KABPRN " & _
                              "WHERE FIRMA = ? AND " & _
                              "PROJEKT = ? AND NUMMER = ?"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' NUMMER "250A" holds the opening text; the second query uses "250E" for the closing
            ' text.
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = "250A"
            cmd.CommandType = CommandType.Text

            daKABPRN.SelectCommand = cmd
            dtKABPRN = New DataTable
            daKABPRN.Fill(dtKABPRN)

            If dtKABPRN.Rows.Count > 0 Then
                ' With RTF_AKTIV the RTF column is tried first; if assigning it throws, for
                ' example on a null value, the plain TEXT column is used instead. In every branch,
                ' a non-empty loaded text locks the editor and its buttons.
                If RTF_AKTIV Then
                    Try
                        H_ANFANG.Rtf = dtKABPRN.Rows(0).Item("RTF_TEXT")
                        If iBSStr(H_ANFANG.Text).Trim <> "" Then
                            H_ANFANG.Enabled = False
                            B_ANFANG.Enabled = False
                            B_ALOE.Enabled = False
                            B_ELOE.Enabled = False
                        End If
                    Catch ex As Exception
                        H_ANFANG.Text = iBSStr(dtKABPRN.Rows(0).Item("TEXT")).Trim
                        If iBSStr(H_ANFANG.Text).Trim <> "" Then
                            H_ANFANG.Enabled = False
                            B_ANFANG.Enabled = False
                            B_ALOE.Enabled = False
                            B_ELOE.Enabled = False
                        End If
                    End Try

                Else
                    H_ANFANG.Text = iBSStr(dtKABPRN.Rows(0).Item("TEXT")).Trim
                    If iBSStr(H_ANFANG.Text).Trim <> "" Then
                        H_ANFANG.Enabled = False
                        B_ANFANG.Enabled = False
                        B_ALOE.Enabled = False
                        B_ELOE.Enabled = False
                    End If
                End If
            End If
        Catch ex As Exception
            Dim f As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' Finally is empty in this block, so the command is disposed here before leaving, and
            ' the closing text is not loaded.
            If cmd IsNot Nothing Then cmd.Dispose()
            Exit Sub
        Finally
        End Try

        ' The same command object is reused; clearing its parameters prevents the three new ones
        ' from being added after the old three.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS

            cmd.CommandText = "SELECT * FROM KABPRN " & _
                              "WHERE FIRMA = ? AND " & _
                              "PROJEKT = ? AND NUMMER = ?"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = "250E"
            cmd.CommandType = CommandType.Text

            daKABPRN.SelectCommand = cmd
            dtKABPRN = New DataTable
            daKABPRN.Fill(dtKABPRN)

            If dtKABPRN.Rows.Count > 0 Then
                If RTF_AKTIV Then
                    Try
                        H_ENDE.Rtf = dtKABPRN.Rows(0).Item("RTF_TEXT")
                        If iBSStr(H_ENDE.Text).Trim <> "" Then
                            H_ENDE.Enabled = False
                            B_ENDE.Enabled = False
                        End If
                    Catch ex As Exception
                        H_ENDE.Text = iBSStr(dtKABPRN.Rows(0).Item("TEXT")).Trim
                        If iBSStr(H_ENDE.Text).Trim <> "" Then
                            H_ENDE.Enabled = False
                            B_ENDE.Enabled = False
                        End If
                    End Try
                Else
                    H_ENDE.Text = iBSStr(dtKABPRN.Rows(0).Item("TEXT")).Trim
                    If iBSStr(H_ENDE.Text).Trim <> "" Then
                        H_ENDE.Enabled = False
                        B_ENDE.Enabled = False
                    End If
                End If
            End If
        Catch ex As Exception
            Dim f As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' This Finally disposes the reused command after the second query, whether or not it
            ' succeeded.
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub

End Class
