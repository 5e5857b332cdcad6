' Menu handlers on the KABPR111 form each open one other program form as a modal dialog. When
' tsm_Programmauswahl is checked, a handler first fills ASKText through PutItemID and calls ASK.
' If DollarStatus then equals 2, it deletes the KAVOR row for the current user (AppVar.BENUTZER)
' and that handler's program name, using the shared cnnPGMKAIBS connection. The dialog then opens
' while this form is disabled, and a Finally block re-enables the form. DollarStatus is shared
' state: it is cleared before ASK, read right after it, and in most handlers read again after the
' dialog, where a negative value skips the follow-up steps.
Imports GL

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens KASST007. Unlike the other handlers, it also calls L_HOLE_ST after the dialog and
    ''' before focusing H_NUMMER.
    ''' </summary>
    Private Sub tsm_KASST007_Click(sender As Object, e As System.EventArgs) Handles tsm_KASST007.Click
        ' The wait cursor is set here, and this method does not restore it.
        Cursor.Current = Cursors.WaitCursor

        Dim apgm As KASST007

        ' The prompt and the possible delete run only when tsm_Programmauswahl is checked.
        ' Otherwise the handler goes straight to creating the dialog, and DollarStatus keeps
        ' whatever value it held before this click.
        If tsm_Programmauswahl.Checked = True Then
            ' ASKText is emptied first so that the PutItemID calls build this prompt from a blank
            ' item string rather than adding to one left over from an earlier prompt.
            ASKText = ""
            ' The T keys carry the message text, with the user name built into T2. The B keys
            ' carry the button captions, and the unused slots are set to empty strings.
            PutItemID(ASKText, "T0", "Das Programm 'KASST007' wird jetzt aktiv!")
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

            ' DollarStatus is cleared before ASK, so the check below does not see a value left
            ' over from earlier code.
            DollarStatus = Nothing
            ASK()
            ' Only a DollarStatus of 2 triggers the delete. Any other value leaves the KAVOR row
            ' untouched, and the dialog opens anyway.
            If DollarStatus = 2 Then
                ' Using disposes the command when the block ends, whether the delete succeeds or
                ' throws. Disposing a command does not close cnnPGMKAIBS.
                Using SELCMD As New Odbc.OdbcCommand
                    Try
                        With SELCMD
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            ' The WHERE clause limits the delete to rows matching both this user
                            ' and the program name 'KASST007', so other users' rows and other
                            ' programs' rows stay in KAVOR.
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            ' ODBC binds ? placeholders by position, not by parameter name, so
                            ' BENUTZER must be added before PROGRAMM to match the order in the
                            ' WHERE clause.
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASST007"
                            .CommandType = CommandType.Text
                            ' Any failure here, including a closed connection, is caught and
                            ' reported, and the dialog still opens.
                            .ExecuteNonQuery()
                        End With
                    Catch sqlEX As Exception
                        ' The stack trace and exception are handed to a Fehlermeldung that is not
                        ' used further. The Catch swallows the exception, so the handler goes on
                        ' to open the dialog.
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, sqlEX, False, "")
                    End Try
                End Using
            End If
        End If
        ' A new form instance is created on every click, so nothing carries over from a previous
        ' run of KASST007 in this process.
        apgm = New KASST007
        ' Keeping the dialog out of the taskbar leaves this form as the only taskbar entry while
        ' the dialog is open.
        apgm.ShowInTaskbar = False
        Try
            ' This form is disabled before ShowDialog. The Finally block re-enables it on both the
            ' normal and the exception path, including the Exit Sub in the Catch.
            Me.Enabled = False
            apgm.ShowDialog()
            ' The dialog is disposed after ShowDialog returns, because a form shown with
            ' ShowDialog is hidden rather than disposed when it closes.
            apgm.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
            ' After a failure in the dialog the handler leaves here, so L_HOLE_ST and the focus
            ' step are skipped. Finally still runs first and re-enables the form.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        'Schnellabbruchprüfung 
        If DollarStatus < 0 Then Exit Sub

        ' L_HOLE_ST runs only when DollarStatus is not negative after the dialog. If the prompt
        ' was skipped, that value is whatever DollarStatus held before this click.
        L_HOLE_ST()
        ' Focus goes back to H_NUMMER only after L_HOLE_ST has returned.
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Opens KASBK008 with the same prompt, delete and dialog steps as the KASST007 handler, but
    ''' without calling L_HOLE_ST afterwards.
    ''' </summary>
    Private Sub tsm_KASBK008_Click(sender As Object, e As System.EventArgs) Handles tsm_KASBK008.Click
        Cursor.Current = Cursors.WaitCursor

        Dim apgm As KASBK008

        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KASBK008' wird jetzt aktiv!")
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

            DollarStatus = Nothing
            ASK()
            If DollarStatus = 2 Then
                Using SELCMD As New Odbc.OdbcCommand
                    Try
                        With SELCMD
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            ' This uses the same two-placeholder delete. The PROGRAMM value below
                            ' must match this handler's program name, or the prompt would delete
                            ' the user's row for a different program.
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASBK008"
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch sqlEX As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, sqlEX, False, "")
                    End Try
                End Using
            End If
        End If
        apgm = New KASBK008
        apgm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            apgm.ShowDialog()
            apgm.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
            ' Leaving here skips the negative-status check and the focus step. Finally still
            ' re-enables the form.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        'Schnellabbruchprüfung 
        If DollarStatus < 0 Then Exit Sub

        ' This line is reached only when the dialog returned normally and DollarStatus is not
        ' negative.
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Opens KASTX009. It differs from the other handlers in switching RTF_AKTIV on and in having
    ''' no early exit after the dialog.
    ''' </summary>
    Private Sub tsm_KASTX009_Click(sender As Object, e As System.EventArgs) Handles tsm_KASTX009.Click
        Cursor.Current = Cursors.WaitCursor

        Dim apgm As KASTX009

        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KASTX009' wird jetzt aktiv!")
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

            DollarStatus = Nothing
            ASK()
            If DollarStatus = 2 Then
                Using SELCMD As New Odbc.OdbcCommand
                    Try
                        With SELCMD
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASTX009"
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch sqlEX As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, sqlEX, False, "")
                    End Try
                End Using
            End If
        End If
        apgm = New KASTX009
        apgm.ShowInTaskbar = False
        ' RTF_AKTIV is only ever set to True here, never back to False. Once tsm_RTF is checked at
        ' one launch, RTF_AKTIV stays True for later launches even if tsm_RTF is unchecked again.
        If tsm_RTF.Checked = True And RTF_AKTIV = False Then RTF_AKTIV = True
        Try
            Me.Enabled = False
            apgm.ShowDialog()
            apgm.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            ' The exception is passed on, but there is no Exit Sub and no DollarStatus check.
            ' H_NUMMER therefore gets focus after both success and failure.
            Dim f As New Fehlermeldung(st, ex, False, "")
        Finally
            Me.Enabled = True
        End Try

        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Opens KASGW006 following the KASBK008 pattern: prompt, optional delete, modal dialog, then
    ''' focus on H_NUMMER unless the dialog threw or DollarStatus is negative.
    ''' </summary>
    Private Sub tsm_KASGW006_Click(sender As Object, e As System.EventArgs) Handles tsm_KASGW006.Click
        Cursor.Current = Cursors.WaitCursor

        Dim apgm As KASGW006

        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KASGW006' wird jetzt aktiv!")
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

            DollarStatus = Nothing
            ASK()
            If DollarStatus = 2 Then
                Using SELCMD As New Odbc.OdbcCommand
                    Try
                        With SELCMD
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            ' PROGRAMM is 'KASGW006' here, matching the dialog class created
                            ' below.
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASGW006"
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch sqlEX As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, sqlEX, False, "")
                    End Try
                End Using
            End If
        End If
        apgm = New KASGW006
        apgm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            apgm.ShowDialog()
            apgm.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
            ' This exit skips the focus step below. Finally re-enables the form before the method
            ' returns.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        'Schnellabbruchprüfung 
        If DollarStatus < 0 Then Exit Sub

        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Opens KASSA012 with the same prompt, delete, dialog and focus steps as the KASGW006 handler.
    ''' </summary>
    Private Sub tsm_KASSA012_Click(sender As Object, e As System.EventArgs) Handles tsm_KASSA012.Click
        Cursor.Current = Cursors.WaitCursor

        Dim apgm As KASSA012

        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KASSA012' wird jetzt aktiv!")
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

            DollarStatus = Nothing
            ASK()
            If DollarStatus = 2 Then
                Using SELCMD As New Odbc.OdbcCommand
                    Try
                        With SELCMD
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASSA012"
                            .CommandType = CommandType.Text
                            ' The row count returned by ExecuteNonQuery is ignored. Deleting zero
                            ' rows, because no KAVOR row exists for this user and program, is
                            ' treated the same as deleting one.
                            .ExecuteNonQuery()
                        End With
                    Catch sqlEX As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, sqlEX, False, "")
                    End Try
                End Using
            End If
        End If
        apgm = New KASSA012
        apgm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            apgm.ShowDialog()
            apgm.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        'Schnellabbruchprüfung 
        If DollarStatus < 0 Then Exit Sub

        ' This line is reached only when the dialog returned normally and DollarStatus is not
        ' negative.
        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Opens KASKA010 with the same steps as the KASGW006 handler, with 'KASKA010' as the program
    ''' key for the delete.
    ''' </summary>
    Private Sub tsm_KASKA010_Click(sender As Object, e As System.EventArgs) Handles tsm_KASKA010.Click
        Cursor.Current = Cursors.WaitCursor

        Dim apgm As KASKA010

        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KASKA010' wird jetzt aktiv!")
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

            DollarStatus = Nothing
            ASK()
            If DollarStatus = 2 Then
                Using SELCMD As New Odbc.OdbcCommand
                    Try
                        With SELCMD
                            ' The command is attached to the shared cnnPGMKAIBS connection. This
                            ' method neither opens nor closes it, so it depends on the
                            ' connection's existing state.
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASKA010"
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch sqlEX As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, sqlEX, False, "")
                    End Try
                End Using
            End If
        End If
        apgm = New KASKA010
        apgm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            apgm.ShowDialog()
            apgm.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
            ' A failed dialog ends the handler here, so H_NUMMER does not get focus.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        'Schnellabbruchprüfung 
        If DollarStatus < 0 Then Exit Sub

        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Opens KASSM025. This handler sets no ShowInTaskbar value, and it ends after re-enabling the
    ''' form, with no DollarStatus check and no focus change.
    ''' </summary>
    Private Sub tsm_KASSM025_Click(sender As Object, e As System.EventArgs) Handles tsm_KASSM025.Click
        Cursor.Current = Cursors.WaitCursor

        Dim apgm As KASSM025

        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KASSM025' wird jetzt aktiv!")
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

            DollarStatus = Nothing
            ASK()
            If DollarStatus = 2 Then
                Using SELCMD As New Odbc.OdbcCommand
                    Try
                        With SELCMD
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASSM025"
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch sqlEX As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, sqlEX, False, "")
                    End Try
                End Using
            End If
        End If
        ' ShowInTaskbar is left at the form's own setting here, unlike in the other handlers.
        apgm = New KASSM025
        Try
            Me.Enabled = False
            apgm.ShowDialog()
            apgm.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
            ' Exit Sub here has the same effect as falling through, since nothing follows the Try
            ' block. In both cases Finally re-enables the form.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Opens KASKT015 with the same prompt, delete, dialog and focus steps as the KASGW006 handler.
    ''' </summary>
    Private Sub tsm_KASKT015_Click(sender As Object, e As System.EventArgs) Handles tsm_KASKT015.Click
        Cursor.Current = Cursors.WaitCursor
        Dim apgm As KASKT015

        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KASKT015' wird jetzt aktiv!")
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

            DollarStatus = Nothing
            ASK()
            ' The value compared here is the one DollarStatus holds after this ASK call, since it
            ' was cleared just before.
            If DollarStatus = 2 Then
                Using SELCMD As New Odbc.OdbcCommand
                    Try
                        With SELCMD
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            ' PROGRAMM is 'KASKT015', so only this program's KAVOR row for the
                            ' user is deleted.
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KASKT015"
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch sqlEX As Exception
                        Dim st As New StackTrace()
                        Dim f As New Fehlermeldung(st, sqlEX, False, "")
                    End Try
                End Using
            End If
        End If
        ' As in the other handlers, a fresh instance is created on each click and disposed after
        ' its dialog closes.
        apgm = New KASKT015
        apgm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            apgm.ShowDialog()
            apgm.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        'Schnellabbruchprüfung 
        If DollarStatus < 0 Then Exit Sub

        ' Focus returns to H_NUMMER only when the dialog returned normally and DollarStatus is not
        ' negative.
        H_NUMMER.Focus()
    End Sub

End Class
