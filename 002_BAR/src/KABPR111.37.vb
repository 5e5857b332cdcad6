' Each handler opens one program as a modal dialog from this form's menu and first optionally lets
' the user delete that program's saved default record for the current user. While
' tsm_Programmauswahl is checked, a handler fills the shared ASKText with PutItemID and resets
' DollarStatus before calling ASK. It then reads DollarStatus and, on status 2, deletes from KAVOR
' through the form's ODBC connection cnnPGMKAIBS. It then disables this form, shows the dialog and
' re-enables the form. Only after the dialog returns without an exception does it update
' LetzteVariante and the tsb_KABKA215 tooltip, and for KAL350 and KAL370 also
' LetztesDruckProgramm.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports GL

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens KABME310. The steps are: optional F8 click, optional prompt and delete, modal dialog,
    ''' then recording 310 as the last variant and refreshing the number field. The later handlers
    ''' in this file repeat this sequence with their own program name and variant number.
    ''' </summary>
    Private Sub tsm_KABME310_Click(sender As Object, e As EventArgs) Handles tsm_KABME310.Click
        ' Cursor.Current lasts only until the form processes messages again, which the prompt or
        ' the dialog does.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If ebene = 2 Then
            ' At level 2 the F8 click handler runs first, before the prompt and before the program
            ' opens.
            F8.PerformClick()
        End If
        ' The prompt and the delete happen only while the program-selection entry is checked. When
        ' it is unchecked, the program opens directly.
        If tsm_Programmauswahl.Checked = True Then
            ' Cleared so the prompt is built only from the entries set below.
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KABME310' wird jetzt aktiv!")
            PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            ' The current user name is shown in the prompt. The same AppVar.BENUTZER selects the
            ' rows to delete.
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
            ' Reset before ASK so the check below cannot act on a status left over from an earlier
            ' prompt.
            DollarStatus = 0
            ASK()
            ' Only status 2 deletes. Any other result keeps the saved defaults, and the program
            ' opens either way.
            If DollarStatus = 2 Then
                ' The Using block disposes only the command. The connection cnnPGMKAIBS belongs to
                ' the form, is not opened here and must already be open, or ExecuteNonQuery throws
                ' and the Catch below handles it.
                Using cmdTMP As New OdbcCommand
                    Try
                        cmdTMP.Connection = cnnPGMKAIBS
                        cmdTMP.Parameters.Clear()
                        cmdTMP.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        ' ODBC binds "?" markers by position, not by parameter name. BENUTZER must
                        ' therefore be added before PROGRAMM to match the order in the WHERE
                        ' clause.
                        cmdTMP.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        ' This key must match the program name shown in the T0 line, so the user
                        ' deletes exactly the defaults the prompt names.
                        cmdTMP.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABME310"
                        cmdTMP.CommandType = CommandType.Text
                        ' The affected-row count is discarded. Deleting zero rows, for example
                        ' when this user has no saved defaults for KABME310, is not treated as an
                        ' error.
                        cmdTMP.ExecuteNonQuery()
                    Catch ex As Exception
                        ' The exception goes to GL.Fehlermeldung with the current stack trace and
                        ' is not rethrown. A failed delete therefore still falls through to
                        ' opening KABME310.
                        Dim st As New System.Diagnostics.StackTrace()
                        Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                    End Try
                End Using
            End If
        End If

        ' A new instance is created on every click, so nothing carries over from an earlier run of
        ' the same program.
        Dim KABME310 As New KABME310
        ' Keeps the dialog off the taskbar, so it gets no entry separate from the main form.
        KABME310.ShowInTaskbar = False
        Try
            ' The main form stays disabled for the whole dialog. Finally re-enables it whether
            ' ShowDialog returns normally or throws.
            Me.Enabled = False
            KABME310.ShowDialog()
            ' A form shown with ShowDialog is only hidden when it closes, not disposed, so it is
            ' released here.
            KABME310.Dispose()
        Catch ex As Exception

            ' A failure in the dialog uses the same GL.Fehlermeldung pattern as a failure in the
            ' delete, but here the handler stops afterwards instead of continuing.
            Dim st As System.Diagnostics.StackTrace
            st = New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            ' Exit Sub still runs the Finally block, so the main form is re-enabled.
            ' LetzteVariante, the tooltip and the focus keep their earlier values when the dialog
            ' fails.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' Set only after the dialog closed without an exception. With this value the tooltip reads
        ' "Aufrufen der Letzten Programmvariante = 310".
        LetzteVariante = 310

        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante

        ' The number field is refreshed only after KABME310, KAL350 and KAL370. The other handlers
        ' in this file just set the focus.
        L_ANZ_PRO(H_NUMMER.Value)
        ' Focus returns to H_NUMMER after every successful run, so the user can type the next
        ' number without clicking.
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Opens KABKO500 with the same steps as the KABME310 handler. Its prompt and delete key are
    ''' KABKO500 and its recorded variant is 500.
    ''' </summary>
    Private Sub tsm_KABKO500_Click(sender As Object, e As EventArgs) Handles tsm_KABKO500.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If ebene = 2 Then
            F8.PerformClick()
        End If
        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            ' The program name in this T0 line and the PROGRAMM key below are both KABKO500, so
            ' the prompt names exactly the rows the delete removes.
            PutItemID(ASKText, "T0", "Das Programm 'KABKO500' wird jetzt aktiv!")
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
                Using cmdTMP As New OdbcCommand
                    Try
                        cmdTMP.Connection = cnnPGMKAIBS
                        cmdTMP.Parameters.Clear()
                        cmdTMP.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        cmdTMP.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        ' A delete here removes only this user's KAVOR rows for KABKO500. Defaults
                        ' saved for the other programs stay untouched.
                        cmdTMP.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABKO500"
                        cmdTMP.CommandType = CommandType.Text
                        cmdTMP.ExecuteNonQuery()
                    Catch ex As Exception
                        Dim st As New System.Diagnostics.StackTrace()
                        Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                    End Try
                End Using
            End If
        End If

        ' A fresh KABKO500 instance per click, shown modally and disposed after ShowDialog
        ' returns.
        Dim KABKO500 As New KABKO500
        KABKO500.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABKO500.ShowDialog()
            KABKO500.Dispose()
        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace
            st = New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            ' After Exit Sub the Finally re-enables the form, and the variant and tooltip below
            ' are not updated.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' With 500 the tooltip becomes "Aufrufen der Letzten Programmvariante = 500". The &
        ' operator converts the integer to text.
        LetzteVariante = 500

        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante

        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Opens KABNK510 with the same steps. Its prompt and delete key are KABNK510 and its recorded
    ''' variant is 510.
    ''' </summary>
    Private Sub tsm_KABNK510_Click(sender As Object, e As EventArgs) Handles tsm_KABNK510.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If ebene = 2 Then
            F8.PerformClick()
        End If
        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KABNK510' wird jetzt aktiv!")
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
            ' As in the other handlers, any DollarStatus other than 2 skips the delete, and
            ' KABNK510 still opens.
            If DollarStatus = 2 Then
                Using cmdTMP As New OdbcCommand
                    Try
                        cmdTMP.Connection = cnnPGMKAIBS
                        cmdTMP.Parameters.Clear()
                        cmdTMP.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        cmdTMP.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        ' The key matches the T0 text above. Both must change together if the
                        ' program name changes.
                        cmdTMP.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABNK510"
                        cmdTMP.CommandType = CommandType.Text
                        cmdTMP.ExecuteNonQuery()
                    Catch ex As Exception
                        Dim st As New System.Diagnostics.StackTrace()
                        Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                    End Try
                End Using
            End If
        End If

        ' The dialog is created only after the prompt and delete are finished, so it never sees a
        ' half-done delete.
        Dim KABNK510 As New KABNK510
        KABNK510.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABNK510.ShowDialog()
            KABNK510.Dispose()
        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace
            st = New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' 510 is stored only when ShowDialog returned without throwing. Otherwise the previous
        ' variant and tooltip remain.
        LetzteVariante = 510

        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante

        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' The handler and the form it opens are named KABIE790, while the prompt text and the KAVOR
    ''' key use KABBI790. A delete here therefore removes this user's rows stored under KABBI790.
    ''' </summary>
    Private Sub tsm_KABIE790_Click(sender As Object, e As EventArgs) Handles tsm_KABIE790.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If ebene = 2 Then
            F8.PerformClick()
        End If
        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KABBI790' wird jetzt aktiv!")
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
            ' A delete exception is caught inside the Using block, so execution continues to the
            ' dialog below.
            If DollarStatus = 2 Then
                Using cmdTMP As New OdbcCommand
                    Try
                        cmdTMP.Connection = cnnPGMKAIBS
                        cmdTMP.Parameters.Clear()
                        cmdTMP.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        cmdTMP.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        ' The prompt and this key both use "KABBI790". Change them together.
                        cmdTMP.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABBI790"
                        cmdTMP.CommandType = CommandType.Text
                        cmdTMP.ExecuteNonQuery()
                    Catch ex As Exception
                        Dim st As New System.Diagnostics.StackTrace()
                        Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                    End Try
                End Using
            End If
        End If

        ' The form class instantiated is KABIE790, the name used by the handler, not the KABBI790
        ' name from the prompt.
        Dim KABIE790 As New KABIE790
        KABIE790.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABIE790.ShowDialog()
            KABIE790.Dispose()
        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace
            st = New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' 790 comes from this handler's own number. The tooltip then reads "Aufrufen der Letzten
        ' Programmvariante = 790".
        LetzteVariante = 790

        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante


        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Runs the same prompt, delete and dialog as tsm_KABUB795, so both menu entries record 795 as
    ''' the last variant.
    ''' </summary>
    Private Sub tsm_KABUB7951_Click(sender As Object, e As EventArgs) Handles tsm_KABUB7951.Click
        ' This second menu entry forwards to the KABUB795 handler. PerformClick raises nothing
        ' while tsm_KABUB795 is disabled or not available.
        tsm_KABUB795.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens KABUB795 with the same steps, reached either directly or through tsm_KABUB7951. Its
    ''' prompt and delete key are KABUB795 and its recorded variant is 795.
    ''' </summary>
    Private Sub tsm_KABUB795_Click(sender As Object, e As EventArgs) Handles tsm_KABUB795.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If ebene = 2 Then
            F8.PerformClick()
        End If
        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KABUB795' wird jetzt aktiv!")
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
                Using cmdTMP As New OdbcCommand
                    Try
                        cmdTMP.Connection = cnnPGMKAIBS
                        cmdTMP.Parameters.Clear()
                        cmdTMP.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        cmdTMP.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        ' The KAVOR key matches the T0 text, so a delete removes exactly the
                        ' defaults the prompt names for this user.
                        cmdTMP.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABUB795"
                        cmdTMP.CommandType = CommandType.Text
                        cmdTMP.ExecuteNonQuery()
                    Catch ex As Exception
                        Dim st As New System.Diagnostics.StackTrace()
                        Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                    End Try
                End Using
            End If
        End If

        ' A new KABUB795 is created on each click, including a click forwarded from tsm_KABUB7951.
        Dim KABUB795 As New KABUB795
        KABUB795.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KABUB795.ShowDialog()
            KABUB795.Dispose()
        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace
            st = New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            ' Leaving here skips both the LetzteVariante update and the focus call. The Finally
            ' still re-enables this form.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' The tooltip then shows 795, whichever of the two menu entries started the run.
        LetzteVariante = 795

        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante


        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Opens KAL350 with the same prompt, delete and dialog steps. After a dialog that did not
    ''' throw, it records both LetztesDruckProgramm and LetzteVariante and refreshes the number
    ''' field with L_ANZ_PRO.
    ''' </summary>
    Private Sub tsm_KAL350_Click(sender As Object, e As EventArgs) Handles tsm_KAL350.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If ebene = 2 Then
            F8.PerformClick()
        End If
        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KAL350' wird jetzt aktiv!")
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
                Using cmdTMP As New OdbcCommand
                    Try
                        cmdTMP.Connection = cnnPGMKAIBS
                        cmdTMP.Parameters.Clear()
                        cmdTMP.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        cmdTMP.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        ' The key "KAL350" is the same string later stored in
                        ' LetztesDruckProgramm, so prompt, delete and recorded name all agree.
                        cmdTMP.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KAL350"
                        cmdTMP.CommandType = CommandType.Text
                        cmdTMP.ExecuteNonQuery()
                    Catch ex As Exception
                        Dim st As New System.Diagnostics.StackTrace()
                        Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                    End Try
                End Using
            End If
        End If

        ' The dialog is disposed right after ShowDialog returns, before the state below is
        ' updated.
        Dim KAL350 As New KAL350
        KAL350.ShowInTaskbar = False
        Try
            Me.Enabled = False
            KAL350.ShowDialog()
            KAL350.Dispose()
        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace
            st = New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            ' An exception from the dialog leaves LetztesDruckProgramm unchanged as well, so it
            ' still names whichever print program last ran without error.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' Recorded together with LetzteVariante. The other handlers leave the previous value
        ' unchanged.
        LetztesDruckProgramm = "KAL350"
        ' With 350 the tooltip reads "Aufrufen der Letzten Programmvariante = 350".
        LetzteVariante = 350

        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante

        ' L_ANZ_PRO receives the current H_NUMMER value. It runs only on the normal path, after
        ' the variant and tooltip are set, because Exit Sub skips it on a dialog failure.
        L_ANZ_PRO(H_NUMMER.Value)
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Opens KAL370. Like the KAL350 handler, it records both LetztesDruckProgramm and
    ''' LetzteVariante and calls L_ANZ_PRO. Its name and variant are KAL370 and 370.
    ''' </summary>
    Private Sub tsm_KAL370_Click(sender As Object, e As EventArgs) Handles tsm_KAL370.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If ebene = 2 Then
            F8.PerformClick()
        End If
        If tsm_Programmauswahl.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KAL370' wird jetzt aktiv!")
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
                Using cmdTMP As New OdbcCommand
                    Try
                        cmdTMP.Connection = cnnPGMKAIBS
                        cmdTMP.Parameters.Clear()
                        cmdTMP.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                        cmdTMP.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        ' The delete key "KAL370" matches the T0 text and the name later written
                        ' to LetztesDruckProgramm.
                        cmdTMP.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KAL370"
                        cmdTMP.CommandType = CommandType.Text
                        cmdTMP.ExecuteNonQuery()
                    Catch ex As Exception
                        Dim st As New System.Diagnostics.StackTrace()
                        Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                    End Try
                End Using
            End If
        End If

        Dim KAL370 As New KAL370
        KAL370.ShowInTaskbar = False
        Try
            Me.Enabled = False
            ' This form stays disabled until ShowDialog returns or throws. The Finally then turns
            ' it back on.
            KAL370.ShowDialog()
            KAL370.Dispose()
        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace
            st = New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' Overwrites any earlier value such as "KAL350". Only the two KAL handlers write this
        ' field in this file.
        LetztesDruckProgramm = "KAL370"
        ' With 370 the tooltip becomes "Aufrufen der Letzten Programmvariante = 370".
        LetzteVariante = 370

        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante

        ' The refresh uses H_NUMMER as it stands after the dialog closed. It comes before the
        ' focus call, as in the KAL350 and KABME310 handlers.
        L_ANZ_PRO(H_NUMMER.Value)
        H_NUMMER.Focus()
    End Sub

End Class
