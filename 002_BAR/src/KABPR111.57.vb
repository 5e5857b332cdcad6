' Menu click handlers of the KABPR111 form, which start other programs and adjust options. The
' handlers for KADFA900, KADGL920, KADPP995 and FTP999 share one pattern: when tsm_Programmauswahl
' is checked, ASK offers to delete the current user's KAVOR row for that program; then the program
' opens modally while this form is disabled. Afterwards the KADFA900 handler reloads user
' settings, the active list view, display colours and data, and the KADGL920 handler reloads
' global data. ASKText and DollarStatus are shared with ASK, and all database work goes through
' cnnPGMKAIBS. The remaining handlers pass a program name to L_AUFRUF or toggle options.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports GL

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub tsm_KADFA900_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KADFA900.Click
        Cursor.Current = Cursors.WaitCursor

        Dim aktPunktanzahl As Integer = PunktAnzahl


        If tsm_Programmauswahl.Checked Then
            ' ASKText is cleared so that no entries from an earlier prompt carry over into this
            ' one. It is then filled with keyed entries T0–T5 and B0–B5, with unused keys set to
            ' empty strings.
            ASKText = ""

            PutItemID(ASKText, "T0", "Das Programm 'KADFA900' wird jetzt aktiv!")
            PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "Ja (Löschen)")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")

            ' DollarStatus is reset before ASK so a value left over from an earlier dialog cannot
            ' trigger the delete. Only the value 2 leads to the delete.
            DollarStatus = 0

            ASK()

            If DollarStatus = 2 Then
                Dim cmd As New OdbcCommand

                ' A failed delete is reported, and the sub-program still opens with its existing
                ' settings.
                Try
                    cmd.Connection = cnnPGMKAIBS
                    cmd.Parameters.Clear()

                    ' The WHERE clause matches both user and program, so only this user's defaults
                    ' for KADFA900 are removed and other users and programs keep theirs.
                    cmd.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                    cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                    cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KADFA900"
                    cmd.CommandType = CommandType.Text
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

                Finally
                    ' The command is disposed whether or not the delete succeeded.
                    cmd?.Dispose()

                End Try

            End If
        End If
        Dim f As New KADFA900()
        f.ShowInTaskbar = False

        Try
            ' This form stays disabled while the modal program runs, and the Finally block
            ' re-enables it even when the Catch block leaves through Exit Sub.
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' If the dialog fails, none of the reload steps below run.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' When DollarStatus holds -1 after the dialog, the handler returns and skips every reload
        ' below.
        If DollarStatus = -1 Then Exit Sub

        Call LADE_USER()

        If aktPunktanzahl <> PunktAnzahl Then PALAB(Me)

        Call L_HOLE_BM()                            'Mandat/Mandantin - Bezeichnung

        Call L_HOLE_PR()

        ' Only one view is built. ST wins when both ST and AG are checked, and the plain list is
        ' the fallback.
        If tsm_ANZ_ST.Checked Then

            Call L_PR_ST()


        ElseIf tsm_ANZ_AG.Checked Then
            Call L_PR_AG()

        Else

            Call L_PR_LIST()

        End If

        Dim cmd2 As New OdbcCommand

        cmd2.Parameters.Clear()
        cmd2.Connection = cnnPGMKAIBS
        ' PROGRAMM is Me.Name, so this reads this form's own KAVOR row for the user, not the row
        ' of the program that was just closed.
        cmd2.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
        cmd2.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
        cmd2.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
        cmd2.CommandType = CommandType.Text
        daKAVOR.SelectCommand = cmd2
        ' The table is cleared before Fill so the old row is replaced rather than added to, which
        ' keeps Rows(0) the current row.
        dtKAVOR.Clear()
        daKAVOR.Fill(dtKAVOR)

        ' Row 0 is read without a count check, so a KAVOR row for this form and user must exist at
        ' this point.
        Dim drvor As String = CStr(dtKAVOR.Rows(0).Item("DRVOR"))

        SAANZ_HR = iBSInt(GetItemID(drvor, "SAANZ_HR"))

        ' A component read as 0 is replaced by a default, so a stored 0 cannot take effect. For
        ' example, values 0, 0 and 180 give the colour (255, 255, 180).
        If SAANZ_HR = 0 Then SAANZ_HR = 255

        SAANZ_HG = iBSInt(GetItemID(drvor, "SAANZ_HG"))

        If SAANZ_HG = 0 Then SAANZ_HG = 255

        SAANZ_HB = iBSInt(GetItemID(drvor, "SAANZ_HB"))

        If SAANZ_HB = 0 Then SAANZ_HB = 215

        ' Alpha is fixed at 255, so the colour is opaque. Color.FromArgb throws if any stored
        ' component lies outside 0–255.
        SAANZ_BC = Color.FromArgb(255, SAANZ_HR, SAANZ_HG, SAANZ_HB)

        PVANZ_HR = iBSInt(GetItemID(drvor, "PVANZ_HR"))

        If PVANZ_HR = 0 Then PVANZ_HR = 200

        PVANZ_HG = iBSInt(GetItemID(drvor, "PVANZ_HG"))

        If PVANZ_HG = 0 Then PVANZ_HG = 255

        PVANZ_HB = iBSInt(GetItemID(drvor, "PVANZ_HB"))

        If PVANZ_HB = 0 Then PVANZ_HB = 200

        ' The same 0-means-default rule applies here, with defaults 200, 255 and 200. For example,
        ' stored values 0, 0 and 0 give (200, 255, 200).
        PVANZ_BC = Color.FromArgb(255, PVANZ_HR, PVANZ_HG, PVANZ_HB)

        ' Sound is switched off only while L_HOLE_SA and L_HOLE_PF run, then restored to the value
        ' it had before.
        Dim sndo As Boolean = SoundOnOff

        SoundOnOff = False

        Call L_HOLE_SA("")

        Call L_HOLE_PF()

        SoundOnOff = sndo

    End Sub

    Private Sub tsm_KADGL920_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KADGL920.Click
        Cursor.Current = Cursors.WaitCursor

        If tsm_Programmauswahl.Checked Then
            ASKText = ""

            PutItemID(ASKText, "T0", "Das Programm 'KADGL920' wird jetzt aktiv!")
            PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "Ja (Löschen)")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0

            ASK()

            ' Same deletion pattern as for KADFA900, keyed to "KADGL920". Here a failed delete is
            ' ignored without a message, and the program still opens.
            If DollarStatus = 2 Then

                Dim cmd As New OdbcCommand

                Try
                    cmd.Connection = cnnPGMKAIBS
                    cmd.Parameters.Clear()

                    cmd.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                    cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                    cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KADGL920"
                    cmd.CommandType = CommandType.Text
                    cmd.ExecuteNonQuery()

                Catch ex As Exception

                Finally
                    cmd?.Dispose()

                End Try


            End If
        End If

        Dim f As New KADGL920()
        f.ShowInTaskbar = False

        Try
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        ' After KADGL920 closes, global data and FM are reloaded. There is no DollarStatus check
        ' here, so these calls run after every dialog that did not throw.
        Call LADE_GLOBAL()
        Call L_HOLE_FM()

    End Sub

    Private Sub tsm_KADPP995_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KADPP995.Click
        Cursor.Current = Cursors.WaitCursor

        If tsm_Programmauswahl.Checked Then
            ASKText = ""

            PutItemID(ASKText, "T0", "Das Programm 'KADPP995' wird jetzt aktiv!")
            PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "Ja (Löschen)")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0

            ASK()

            If DollarStatus = 2 Then

                Dim cmd As New OdbcCommand

                Try
                    cmd.Connection = cnnPGMKAIBS
                    cmd.Parameters.Clear()

                    cmd.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                    cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                    ' The deletion key is "KADPP995". Nothing is reloaded after this program
                    ' closes.
                    cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KADPP995"
                    cmd.CommandType = CommandType.Text
                    cmd.ExecuteNonQuery()

                Catch ex As Exception

                Finally
                    cmd?.Dispose()

                End Try

            End If
        End If
        Dim f As New KADPP995()
        f.ShowInTaskbar = False

        Try
            ' The Catch has no Exit Sub here, but nothing follows the Try block, so the result is
            ' the same as in the other handlers.
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            Me.Enabled = True
        End Try

    End Sub

    Private Sub tsm_FTP_Click(sender As System.Object, e As System.EventArgs) Handles tsm_FTP.Click
        Cursor.Current = Cursors.WaitCursor

        If tsm_Programmauswahl.Checked Then
            ASKText = ""

            PutItemID(ASKText, "T0", "Das Programm 'FTP999' wird jetzt aktiv!")
            PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "Ja (Löschen)")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0

            ASK()

            If DollarStatus = 2 Then

                Dim cmd As New OdbcCommand

                Try
                    cmd.Connection = cnnPGMKAIBS
                    cmd.Parameters.Clear()

                    cmd.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                    cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                    ' The KAVOR key is "FTP999", the same name shown in the prompt, not the menu
                    ' item's name.
                    cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "FTP999"
                    cmd.CommandType = CommandType.Text
                    cmd.ExecuteNonQuery()

                Catch ex As Exception

                Finally
                    cmd?.Dispose()

                End Try

            End If
        End If
        Dim f As New FTP999()
        f.ShowInTaskbar = False

        Try
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

            ' Exit Sub has no further effect here because nothing follows the Try block, and
            ' Finally still re-enables the form.
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

    End Sub
    Private Sub tsm_SAANZ_Click(sender As System.Object, e As System.EventArgs) Handles tsm_SAANZ.Click
        ' SAANZ_ZH is set to 36 only after L_HOLE_SA has run, so the load sees the previous value.
        Call L_HOLE_SA("")
        SAANZ_ZH = 36
    End Sub

    Private Sub tsm_KABOZ111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABOZ111.Click
        ' These handlers pass the program name as a literal string to L_AUFRUF, which does the
        ' actual start. Each name matches its menu item.
        Call L_AUFRUF("KABOZ111")
    End Sub

    Private Sub tsm_KABDT111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABDT111.Click
        Call L_AUFRUF("KABDT111")
    End Sub


    Private Sub tsm_KABEU111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABEU111.Click
        Call L_AUFRUF("KABEU111")
    End Sub

    Private Sub tsm_KABKD111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABKD111.Click
        Call L_AUFRUF("KABKD111")
    End Sub


    Private Sub tsm_KABZG111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABZG111.Click
        Call L_AUFRUF("KABZG111")
    End Sub

    Private Sub tsm_KABKA111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABKA111.Click
        Call L_AUFRUF("KABKA111")
    End Sub

    Private Sub tsm_KABPA111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABPA111.Click
        Call L_AUFRUF("KABPA111")
    End Sub

    Private Sub tsm_KABAT111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABAT111.Click
        ' RTF_AKTIV is only ever set to True here, never reset. Once set, it stays True for later
        ' starts even if tsm_RTF is unchecked.
        If tsm_RTF.Checked And RTF_AKTIV = False Then
            RTF_AKTIV = True
        End If

        Call L_AUFRUF("KABAT111")
    End Sub

    Private Sub tsm_KABEA111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABEA111.Click
        Call L_AUFRUF("KABEA111")
    End Sub

    Private Sub tsm_KABAD111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABAD111.Click
        Call L_AUFRUF("KABAD111")
    End Sub

    Private Sub tsm_KABSB111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABSB111.Click
        Call L_AUFRUF("KABSB111")
    End Sub

    Private Sub tsm_KABAZ111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABAZ111.Click
        Call L_AUFRUF("KABAZ111")
    End Sub

    Private Sub tsm_KABSP111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABSP111.Click
        Call L_AUFRUF("KABSP111")
    End Sub

    Private Sub tsm_KABKT111_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABKT111.Click
        Call L_AUFRUF("KABKT111")
    End Sub

    Private Sub tsm_TT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_TT.Click
        ' Tooltips follow the item's checked state, which the menu item has already toggled before
        ' this handler runs.
        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True

        Else
            UTOOLTIP.Enabled = False
        End If

        ' The Options dropdown is reopened so it stays visible after an option is clicked.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_EXART_PDF_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXART_PDF.Click
        ' The parent menu is opened first so the export submenu has an open menu to drop down
        ' from.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub
End Class
