' Menu handlers of the KABPR111 form that start other program variants, either as modal dialogs
' opened here or by name through L_AUFRUF. When the program-selection menu item is checked,
' several handlers first ask through ASK whether to delete the user's stored default record in
' KAVOR for the target program. The shared Dollarstatus field carries the pressed button back from
' ASK and from the opened dialogs. Each modal launch disables this form and re-enables it in a
' Finally block. Exceptions are handed to Fehlermeldung together with a stack trace instead of
' being rethrown.
Option Explicit On

Imports GL
Imports System.Nullable
Imports System.Windows.Forms

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens KABKO111 modally, then reloads the user's current project and redraws the project
    ''' display. Dollarstatus is cleared first, so the later checks only see values set during this
    ''' call.
    ''' </summary>
    Private Sub tsm_KABKO111_Click(sender As Object, e As EventArgs) Handles tsm_KABKO111.Click
        Cursor.Current = Cursors.WaitCursor

        Dollarstatus = 0

        Dim frm11 As KABKO111

        ' The offer to delete the KAVOR default record appears only in program-selection mode;
        ' otherwise the dialog opens straight away.
        If tsm_Programmauswahl.Checked = True Then
            ' ASKText is emptied and then filled entry by entry: T0–T5 hold the message lines,
            ' B0–B5 the button captions and BI one further setting. Blank entries are still
            ' written explicitly.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KABKO111' wird jetzt aktiv!")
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

            Dollarstatus = 0
            ASK()
            ' 2 is the value checked for the delete choice, which is the second caption (B1, "Ja
            ' (Löschen)"); any other answer leaves KAVOR untouched.
            If Dollarstatus = 2 Then
                Using cmd As New Odbc.OdbcCommand
                    Try
                        With cmd
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            ' ODBC binds "?" placeholders by position, not by name, so BENUTZER
                            ' must be added before PROGRAMM to match the WHERE clause.
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABKO111"
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim fm As New Fehlermeldung(st, ex, False, "")
                    End Try
                End Using
            End If
        End If


        frm11 = New KABKO111

        With frm11
            .ShowInTaskbar = False

            Try
                ' Disabling this form while the dialog runs keeps it from taking input, and the
                ' Finally block re-enables it even when Exit Sub leaves from the Catch.
                Me.Enabled = False

                .ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' explicitly once the dialog returns.
                .Dispose()

            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End With

        ' A negative Dollarstatus after the dialog ends the handler before any data is reloaded.
        If Dollarstatus < 0 Then
            Exit Sub
        End If

        ' The reload question is asked only when the company name contains a particular substring,
        ' compared in lower case. For every other company the reload runs without asking.
        If AppVar.BEZ_FIRMA.ToLower.IndexOf("nordevio") >= 0 Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen jetzt alle Projekte wieder eingelesen werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Nein")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")

            Dollarstatus = 0
            ASK()
            ' B0 ("OK") continues with the reload, while a higher value, such as the one checked
            ' for "Nein", stops here.
            If Dollarstatus > 1 Then
                Exit Sub
            End If
        End If

        ' Reads the user's KAUSER row to find the project number. If no row exists, Rows(0)
        ' throws, the error is reported and the handler exits without redrawing.
        Using cmd As New Odbc.OdbcCommand
            Try
                With cmd
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
                    .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                    .CommandType = CommandType.Text
                    daKAUSER.SelectCommand = cmd
                    daKAUSER.Fill(dtKAUSER)
                    ' PROJEKT_NR is taken from the first row's PROJEKT column, converted by iBSStr
                    ' and trimmed, because the KABPRO lookup below compares on it.
                    PROJEKT_NR = iBSStr(dtKAUSER.Rows(0)("PROJEKT")).Trim
                    ' The command builder derives insert, update and delete statements from the
                    ' SELECT just set, so daKAUSER can later write dtKAUSER changes back. Passing
                    ' True makes it use column names for parameter names.
                    Dim cbKAUSER As New Odbc.OdbcCommandBuilder(daKAUSER)
                    daKAUSER.InsertCommand = cbKAUSER.GetInsertCommand(True)
                    daKAUSER.UpdateCommand = cbKAUSER.GetUpdateCommand(True)
                    daKAUSER.DeleteCommand = cbKAUSER.GetDeleteCommand(True)
                End With
            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
        End Using

        ' Loads the project row for company PR_FIRMA and number PROJEKT_NR into dtKABPRO.
        Using cmd = New Odbc.OdbcCommand
            Try

                With cmd
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                    .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    daKABPRO.SelectCommand = cmd
                    daKABPRO.Fill(dtKABPRO)
                    ' When no project matches, a message is shown but the handler does not exit,
                    ' so the display below is still refreshed.
                    If dtKABPRO.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Projekt '" & PROJEKT_NR & "' nicht gefunden !")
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

                        Dollarstatus = 0
                        ASK()
                    End If
                End With
            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
            End Try
        End Using


        ' The display mode follows the menu checks in this order: tsm_ANZ_ST first, then
        ' tsm_ANZ_AG, otherwise the list view. L_ANZ_PRO runs after any of the three.
        If tsm_ANZ_ST.Checked Then
            L_PR_ST()
        ElseIf tsm_ANZ_AG.Checked Then
            L_PR_AG()
        Else
            L_PR_LIST()
        End If
        L_ANZ_PRO(PROJEKT_NR)
    End Sub

    ''' <summary>
    ''' Switches on RTF output when the RTF menu item is checked and it is not yet active. This
    ''' handler never switches it off.
    ''' </summary>
    Private Sub tsm_KABPO113_Click(sender As Object, e As EventArgs) Handles tsm_KABPO113.Click

        If tsm_RTF.Checked And RTF_AKTIV = False Then
            RTF_AKTIV = True
        End If

        ' L_AUFRUF starts the variant by its program name. Focus then goes back to the number
        ' field H_NUMMER so input can continue there.
        L_AUFRUF("KABPO113")

        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KABKA215_Click(sender As Object, e As EventArgs) Handles tsm_KABKA215.Click


        ' Like the other L_AUFRUF handlers, the only difference here is the program name passed.
        L_AUFRUF("KABKA215")


        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KABKO113_Click(sender As Object, e As EventArgs) Handles tsm_KABKO113.Click

        L_AUFRUF("KABKO113")

        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KABUP113_Click(sender As Object, e As EventArgs) Handles tsm_KABUP113.Click

        L_AUFRUF("KABUP113")

        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KABNL113_Click(sender As Object, e As EventArgs) Handles tsm_KABNL113.Click

        L_AUFRUF("KABNL113")

        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KABDD113_Click(sender As Object, e As EventArgs) Handles tsm_KABDD113.Click

        L_AUFRUF("KABDD113")

        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KABGL113_Click(sender As Object, e As EventArgs) Handles tsm_KABGL113.Click

        L_AUFRUF("KABGL113")

        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KABSA113_Click(sender As Object, e As EventArgs) Handles tsm_KABSA113.Click
        ' The program name string must match what L_AUFRUF expects for this variant.
        L_AUFRUF("KABSA113")

        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KABVA220_Click(sender As Object, e As EventArgs) Handles tsm_KABVA220.Click
        L_AUFRUF("KABVA220")

        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KAL113_Click(sender As Object, e As EventArgs) Handles tsm_KAL113.Click

        ' Same pattern as the other L_AUFRUF handlers: launch by name, then return focus to
        ' H_NUMMER.
        L_AUFRUF("KAL113")

        H_NUMMER.Focus()
    End Sub
    Private Sub tsm_KAL280_Click(sender As Object, e As EventArgs) Handles tsm_KAL280.Click

        L_AUFRUF("KAL280")

        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KAL285_Click(sender As Object, e As EventArgs) Handles tsm_KAL285.Click

        L_AUFRUF("KAL285")

        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Opens KABPS115 modally, with the same optional KAVOR reset as the other direct launches.
    ''' </summary>
    Private Sub tsm_KABPS115_Click(sender As Object, e As EventArgs) Handles tsm_KABPS115.Click

        ' While StartMerker is set, the click is ignored entirely.
        If StartMerker = True Then Exit Sub

        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KABPS115' wird jetzt aktiv!")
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

            Dollarstatus = 0
            ASK()
            ' As in the other handlers, only the answer checked as 2 ("Ja (Löschen)") deletes the
            ' default record for KABPS115.
            If Dollarstatus = 2 Then
                Using cmd As New Odbc.OdbcCommand
                    Try
                        With cmd
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABPS115"
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim fm As New Fehlermeldung(st, ex, False, "")
                    End Try
                End Using
            End If
        End If

        Try
            Dim frm14 As New Form
            ' KABPS115 is used through its default form instance. Disposing it after the dialog
            ' means the next access to KABPS115 yields a fresh instance.
            frm14 = KABPS115

            With frm14
                Try
                    Me.Enabled = False
                    ' AutoScroll is switched on before showing, so content larger than the dialog
                    ' can be scrolled.
                    .AutoScroll = True
                    .ShowInTaskbar = False
                    .ShowDialog()
                    .Dispose()
                Catch ex As Exception
                    Dim st As New StackTrace
                    Dim fm As New Fehlermeldung(st, ex, False, "")
                    Exit Sub
                Finally
                    Me.Enabled = True
                End Try
            End With
        Catch ex As Exception
        End Try

    End Sub

    Private Sub tsm_GLADRESSEN_Click(sender As Object, e As EventArgs) Handles tsm_GLADRESSEN.Click
        ' When "002" occurs in VerboteneVarianten, PASUCH is shown modally in place of GLADRESSEN.
        ' The handler then resets Dollarstatus and exits without changing LetzteVariante.
        If VerboteneVarianten.IndexOf("002") >= 0 Then
            Cursor.Current = Cursors.WaitCursor

            Dim frm As PASUCH
            frm = New PASUCH

            With frm
                .ShowInTaskbar = False

                Try
                    Me.Enabled = False
                    .ShowDialog()
                    .Dispose()
                Catch ex As Exception
                    Dim st As New StackTrace
                    Dim fm As New Fehlermeldung(st, ex, False, "")
                    Exit Sub
                Finally
                    Me.Enabled = True
                End Try
            End With
            Dollarstatus = 0
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        ' GLADRESSEN opens without a dialog loop through Show. This form stays enabled and the new
        ' window gets its own taskbar entry, so it is not disposed here.
        Dim frm1 As GLADRESSEN
        frm1 = New GLADRESSEN

        With frm1
            .ShowInTaskbar = True


            Try
                .Show()
                .Activate()
            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
            End Try
        End With
        ' Records variant 3 as the last one used, and the KABKA215 toolbar tooltip shows that
        ' number.
        LetzteVariante = 3
        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante
    End Sub


    ''' <summary>
    ''' Opens KABA8730 modally, with the optional KAVOR reset, and afterwards records it as the last
    ''' variant.
    ''' </summary>
    Private Sub tsm_KABA8730_Click(sender As Object, e As EventArgs) Handles tsm_KABA8730.Click

        Cursor.Current = Cursors.WaitCursor

        Dim frm3 As KABA8730

        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KABA8730' wird jetzt aktiv!")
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

            Dollarstatus = 0
            ASK()
            ' The delete targets only the KAVOR row for this user and program KABA8730.
            If Dollarstatus = 2 Then
                Using cmd As New Odbc.OdbcCommand
                    Try
                        With cmd
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABA8730"
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim fm As New Fehlermeldung(st, ex, False, "")
                    End Try
                End Using
            End If
        End If

        ' A new KABA8730 instance is created on each click and disposed after its dialog closes.
        frm3 = New KABA8730
        With frm3
            .ShowInTaskbar = False
            Try
                Me.Enabled = False
                .ShowDialog()
                .Dispose()

            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End With

        ' LetzteVariante is set only after the dialog returns normally; the Exit Sub in the Catch
        ' skips it.
        LetzteVariante = 730

        H_NUMMER.Focus()

    End Sub

    Private Sub tsm_KABSK210_Click(sender As Object, e As EventArgs) Handles tsm_KABSK210.Click
        ' Same launch-by-name pattern through L_AUFRUF, followed by returning focus to H_NUMMER.
        L_AUFRUF("KABSK210")

        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KABKK213_Click(sender As Object, e As EventArgs) Handles tsm_KABKK213.Click
        L_AUFRUF("KABKK213")

        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KABTK215_Click(sender As Object, e As EventArgs) Handles tsm_KABTK215.Click
        L_AUFRUF("KABTK215")

        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KABEN220_Click(sender As Object, e As EventArgs) Handles tsm_KABEN220.Click
        L_AUFRUF("KABEN220")

        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Opens the KAL250 program modally and then refreshes the current project display.
    ''' </summary>
    Private Sub tsm_KAL250_Click(sender As Object, e As EventArgs) Handles tsm_KAL250.Click

        Cursor.Current = Cursors.WaitCursor

        ' At level 2, F8 is clicked programmatically before anything else happens, so its handler
        ' runs ahead of the KAL250 launch.
        If ebene = 2 Then
            F8.PerformClick()
        End If

        Dim frm3 As KAL250

        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KAL250' wird jetzt aktiv!")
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

            Dollarstatus = 0
            ASK()
            ' As in the other handlers, only the answer checked as 2 deletes the KAL250 default
            ' record; a failed delete is reported and the launch continues.
            If Dollarstatus = 2 Then
                Using cmd As New Odbc.OdbcCommand
                    Try
                        With cmd
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KAL250"
                            .CommandType = CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim fm As New Fehlermeldung(st, ex, False, "")
                    End Try
                End Using
            End If
        End If

        frm3 = New KAL250
        With frm3
            .ShowInTaskbar = False
            Try
                Me.Enabled = False
                .ShowDialog()
                .Dispose()

            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End With

        ' Stores KAL250 as the last print program and 250 as the last variant, then updates the
        ' toolbar tooltip to show the new number.
        LetztesDruckProgramm = "KAL250"
        LetzteVariante = 250
        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante

        ' Redraws the project for the number currently in H_NUMMER, so changes made in KAL250
        ' become visible.
        L_ANZ_PRO(H_NUMMER.Value)

        H_NUMMER.Focus()

    End Sub

End Class
