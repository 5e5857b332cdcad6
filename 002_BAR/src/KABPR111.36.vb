' Click handlers for menu items that each open one sub-program form as a modal dialog, optionally
' after offering to delete the user's stored default record for that program. Every handler runs
' the same steps in the same order. First it sets the wait cursor and clicks F8 when ebene is 2.
' If tsm_Programmauswahl is checked, it fills the shared BAR_Global.ASKText with prompt lines and
' button captions, resets BAR_Global.DollarStatus, calls BAR_Subs.ASK, and deletes the matching
' KAVOR row when DollarStatus is 2 afterwards. Only when ShowDialog ends without an exception does
' a handler record its number in BAR_Global.LetzteVariante and show it in the tsb_KABKA215
' tooltip; the first four also set LetztesDruckProgramm, and all but KABGO115 call L_ANZ_PRO.
Option Explicit On
Option Strict Off

Imports GL

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens KABUR255. The default-record prompt and the delete happen before the form is created,
    ''' so a deleted record is already gone when KABUR255 starts. After a dialog that ended without
    ''' an exception, the handler records 255 as the last variant.
    ''' </summary>
    Private Sub tsm_KABUR255_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABUR255.Click

        ' The wait cursor is set before the F8 click and the prompt, so it covers all the work
        ' that runs before the dialog appears.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' PerformClick raises F8's Click event synchronously, so whatever that handler does has
        ' finished before the prompt below is built. When ebene has any other value, this step is
        ' skipped.
        If Me.ebene = 2 Then
            Me.F8.PerformClick()
        End If

        'wenn der Vorgabesatz gelöscht werden soll
        If Me.tsm_Programmauswahl.Checked = True Then
            '-----------------------------------------------
            'Parameter setzen für den Fehlerfall
            BAR_Global.ASKText = ""
            ' ASKText was cleared just above, so it carries only this prompt's entries. Judging by
            ' their values, the T keys hold text lines and the B keys button captions. Unused
            ' slots are set to empty strings rather than left out.
            PutItemID(BAR_Global.ASKText, "T0", "Das Programm 'KABUR255' wird jetzt aktiv!")
            PutItemID(BAR_Global.ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            ' The user name in the prompt text is the same AppVar.BENUTZER value that the delete
            ' below filters on.
            PutItemID(BAR_Global.ASKText, "T2", "für den Benutzer '" & Me.AppVar.BENUTZER & "' löschen!")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "Nein")
            PutItemID(BAR_Global.ASKText, "B1", "Ja (Löschen)")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            '-----------------------------------------------
            BAR_Global.DollarStatus = 0
            ' DollarStatus was set to 0 just before this call, so a value left from an earlier
            ' prompt cannot reach 2 and trigger the delete. Only the value after ASK returns
            ' decides.
            Call BAR_Subs.ASK()
            '-----------------------------------------------
            'Kontrolle:
            If BAR_Global.DollarStatus = 2 Then
                'Vorgabesatz löschen
                Dim Del As New System.Data.Odbc.OdbcCommand

                ' Any failure of the delete, including an unopened cnnPGMKAIBS, is reported in the
                ' Catch. The sub-program then opens anyway with whatever defaults are still
                ' stored.
                Try
                    ' Only the command is disposed in Finally. The shared connection cnnPGMKAIBS
                    ' is neither opened nor closed in this handler.
                    Del.Connection = cnnPGMKAIBS
                    Del.Parameters.Clear()
                    ' ODBC binds "?" placeholders by position, not by name. The BENUTZER parameter
                    ' must therefore be added before PROGRAMM to match the order in the WHERE
                    ' clause.
                    Del.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                    Del.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                    ' This literal must match the program being opened. For example, if BENUTZER
                    ' is "ABC", only the KAVOR row with BENUTZER "ABC" and PROGRAMM "KABUR255" is
                    ' removed, and that user's rows for other programs stay.
                    Del.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABUR255"          'Name zur erkennung ob alles geklappt hat

                    Del.CommandType = CommandType.Text
                    ' The affected-row count is ignored. If no default record exists, zero rows
                    ' are deleted, no exception is raised, and the handler continues in the same
                    ' way.
                    Del.ExecuteNonQuery()

                Catch ex As Exception
                    ' The exception is handed to Fehlermeldung together with a fresh StackTrace
                    ' and is not rethrown. Control then leaves the Try block.
                    Dim frmF As New Fehlermeldung(New StackTrace, ex, False, "")
                Finally
                    If Not Del Is Nothing Then
                        Del.Dispose()
                    End If
                End Try

            End If

        End If

        '-----------------------------------------------

        Dim frm As KABUR255

        ' A new form instance is created on each click, so no state carries over from a previous
        ' run of the sub-program.
        frm = New KABUR255()

        frm.ShowInTaskbar = False
        Try
            ' This form stays disabled for as long as the dialog is open. The Finally block
            ' re-enables it on every path out of the Try, including the Exit Sub in the Catch.
            Me.Enabled = False
            frm.ShowDialog()
            ' A form shown with ShowDialog is only hidden when it closes, not disposed. It is
            ' therefore disposed explicitly once ShowDialog returns.
            frm.Dispose()

        Catch ex As Exception
            Dim frmF As New Fehlermeldung(New StackTrace, ex, False, "")
            ' Exit Sub skips the bookkeeping below, so a run that raised an exception leaves
            ' LetztesDruckProgramm and LetzteVariante at their previous values. The Finally block
            ' still runs first.
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        ' LetztesDruckProgramm is set only on the path without an exception, directly after the
        ' dialog closes.
        Me.LetztesDruckProgramm = "KABUR255"  'Um bei Fehler und Repeat Info zu geben!
        ' The variant number is the numeric part of the program name: KABUR255 gives 255.
        BAR_Global.LetzteVariante = 255

        ' With LetzteVariante at 255, the tooltip reads "Aufrufen der Letzten Programmvariante =
        ' 255".
        Me.tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & CStr(BAR_Global.LetzteVariante)

        ' L_ANZ_PRO is called only after the sub-program has closed, using the value H_NUMMER
        ' holds at that moment.
        Me.L_ANZ_PRO(Me.H_NUMMER.Value)
        Me.H_NUMMER.Focus()

    End Sub
    ''' <summary>
    ''' Opens KAL265 with the same order of steps as the KABUR255 handler. The prompt, the delete
    ''' and the bookkeeping use "KAL265" and the number 265.
    ''' </summary>
    Private Sub tsm_KAL265_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KAL265.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If Me.ebene = 2 Then
            Me.F8.PerformClick()
        End If

        'wenn der Vorgabesatz gelöscht werden soll
        If Me.tsm_Programmauswahl.Checked = True Then
            '-----------------------------------------------
            'Parameter setzen für den Fehlerfall
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Das Programm 'KAL265' wird jetzt aktiv!")
            PutItemID(BAR_Global.ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            ' The prompt names the user whose KAVOR row for KAL265 would be deleted.
            PutItemID(BAR_Global.ASKText, "T2", "für den Benutzer '" & Me.AppVar.BENUTZER & "' löschen!")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "Nein")
            PutItemID(BAR_Global.ASKText, "B1", "Ja (Löschen)")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            '-----------------------------------------------
            BAR_Global.DollarStatus = 0
            ' As in every handler, only a DollarStatus of 2 after this call leads to the delete,
            ' since the value was reset to 0 just before.
            Call BAR_Subs.ASK()
            '-----------------------------------------------
            'Kontrolle:
            If BAR_Global.DollarStatus = 2 Then
                'Vorgabesatz löschen
                Dim Del As New System.Data.Odbc.OdbcCommand

                Try
                    Del.Connection = cnnPGMKAIBS
                    Del.Parameters.Clear()
                    ' The placeholders are positional, so the order in which the two parameters
                    ' are added must stay BENUTZER, then PROGRAMM.
                    Del.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                    Del.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                    ' The literal matches the program name in prompt line T0. If the two differ,
                    ' the row deleted would not belong to the program that is opened.
                    Del.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KAL265"          'Name zur erkennung ob alles geklappt hat

                    Del.CommandType = CommandType.Text
                    Del.ExecuteNonQuery()

                Catch ex As Exception
                    ' A failed delete does not stop the handler: KAL265 is still opened below.
                    Dim frmF As New Fehlermeldung(New StackTrace, ex, False, "")
                Finally
                    If Not Del Is Nothing Then
                        Del.Dispose()
                    End If
                End Try

            End If

        End If

        '-----------------------------------------------

        Dim frm As KAL265

        frm = New KAL265()

        frm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            ' The dialog blocks this handler until KAL265 is closed, so the bookkeeping below runs
            ' afterwards.
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            Dim frmF As New Fehlermeldung(New StackTrace, ex, False, "")
            ' Because of Exit Sub, an exception from KAL265 leaves the previous last variant in
            ' place.
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        Me.LetztesDruckProgramm = "KAL265"  'Um bei Fehler und Repeat Info zu geben!
        ' 265 here and "KAL265" in LetztesDruckProgramm are set together, so both name the same
        ' program after a run without an exception.
        BAR_Global.LetzteVariante = 265

        Me.tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & CStr(BAR_Global.LetzteVariante)

        ' After KAL265 closes, L_ANZ_PRO is called with the current value of H_NUMMER, and focus
        ' then returns to that field.
        Me.L_ANZ_PRO(Me.H_NUMMER.Value)
        Me.H_NUMMER.Focus()

    End Sub
    ''' <summary>
    ''' Opens KAL266. The steps match the KAL265 handler, with "KAL266" in the prompt and the
    ''' delete, and 266 as the recorded variant.
    ''' </summary>
    Private Sub tsm_KAL266_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KAL266.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If Me.ebene = 2 Then
            Me.F8.PerformClick()
        End If

        'wenn der Vorgabesatz gelöscht werden soll
        If Me.tsm_Programmauswahl.Checked = True Then
            '-----------------------------------------------
            'Parameter setzen für den Fehlerfall
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Das Programm 'KAL266' wird jetzt aktiv!")
            PutItemID(BAR_Global.ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(BAR_Global.ASKText, "T2", "für den Benutzer '" & Me.AppVar.BENUTZER & "' löschen!")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "Nein")
            PutItemID(BAR_Global.ASKText, "B1", "Ja (Löschen)")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            '-----------------------------------------------
            BAR_Global.DollarStatus = 0
            ' The delete below runs only when DollarStatus is 2 after ASK returns. Any other value
            ' opens KAL266 with the stored defaults untouched.
            Call BAR_Subs.ASK()
            '-----------------------------------------------
            'Kontrolle:
            If BAR_Global.DollarStatus = 2 Then
                'Vorgabesatz löschen
                Dim Del As New System.Data.Odbc.OdbcCommand

                Try
                    Del.Connection = cnnPGMKAIBS
                    Del.Parameters.Clear()
                    Del.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                    Del.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                    ' Only the row for this user and "KAL266" is deleted. Zero affected rows
                    ' counts as success.
                    Del.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KAL266"          'Name zur erkennung ob alles geklappt hat

                    Del.CommandType = CommandType.Text
                    Del.ExecuteNonQuery()

                Catch ex As Exception
                    Dim frmF As New Fehlermeldung(New StackTrace, ex, False, "")
                Finally
                    If Not Del Is Nothing Then
                        Del.Dispose()
                    End If
                End Try

            End If

        End If

        '-----------------------------------------------

        Dim frm As KAL266

        frm = New KAL266()

        frm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            ' This form was disabled on the line above and is re-enabled in Finally, whether or
            ' not ShowDialog throws.
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            Dim frmF As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        Me.LetztesDruckProgramm = "KAL266"  'Um bei Fehler und Repeat Info zu geben!
        ' A run of KAL266 without an exception overwrites whatever variant an earlier handler
        ' recorded, for example 265.
        BAR_Global.LetzteVariante = 266

        Me.tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & CStr(BAR_Global.LetzteVariante)

        ' The refresh through L_ANZ_PRO happens only on the path without an exception, as in the
        ' previous handlers.
        Me.L_ANZ_PRO(Me.H_NUMMER.Value)
        Me.H_NUMMER.Focus()

    End Sub
    ''' <summary>
    ''' Opens KAL268 with the same prompt, optional delete, modal dialog and bookkeeping as the
    ''' handlers above. It is the last handler that also sets LetztesDruckProgramm.
    ''' </summary>
    Private Sub tsm_KAL268_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KAL268.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If Me.ebene = 2 Then
            Me.F8.PerformClick()
        End If

        'wenn der Vorgabesatz gelöscht werden soll
        If Me.tsm_Programmauswahl.Checked = True Then
            '-----------------------------------------------
            'Parameter setzen für den Fehlerfall
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Das Programm 'KAL268' wird jetzt aktiv!")
            PutItemID(BAR_Global.ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(BAR_Global.ASKText, "T2", "für den Benutzer '" & Me.AppVar.BENUTZER & "' löschen!")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "Nein")
            PutItemID(BAR_Global.ASKText, "B1", "Ja (Löschen)")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            '-----------------------------------------------
            BAR_Global.DollarStatus = 0
            ' If tsm_Programmauswahl is unchecked, this prompt is never shown and KAL268 opens
            ' with the stored defaults.
            Call BAR_Subs.ASK()
            '-----------------------------------------------
            'Kontrolle:
            If BAR_Global.DollarStatus = 2 Then
                'Vorgabesatz löschen
                Dim Del As New System.Data.Odbc.OdbcCommand

                Try
                    Del.Connection = cnnPGMKAIBS
                    Del.Parameters.Clear()
                    Del.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                    Del.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                    ' The value must stay in step with T0 and with LetztesDruckProgramm below; all
                    ' three name KAL268.
                    Del.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KAL268"          'Name zur erkennung ob alles geklappt hat

                    Del.CommandType = CommandType.Text
                    Del.ExecuteNonQuery()

                Catch ex As Exception
                    Dim frmF As New Fehlermeldung(New StackTrace, ex, False, "")
                Finally
                    If Not Del Is Nothing Then
                        Del.Dispose()
                    End If
                End Try

            End If

        End If

        '-----------------------------------------------

        Dim frm As KAL268

        frm = New KAL268()

        frm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            ' ShowDialog returns only after KAL268 closes. Until then this form stays disabled.
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            Dim frmF As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        ' This is the last handler that sets LetztesDruckProgramm. The handlers below leave it
        ' unchanged.
        Me.LetztesDruckProgramm = "KAL268"  'Um bei Fehler und Repeat Info zu geben!
        ' With 268 stored here, the tooltip below reads "Aufrufen der Letzten Programmvariante =
        ' 268".
        BAR_Global.LetzteVariante = 268

        Me.tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & CStr(BAR_Global.LetzteVariante)

        Me.L_ANZ_PRO(Me.H_NUMMER.Value)
        Me.H_NUMMER.Focus()

    End Sub
    ''' <summary>
    ''' Same prompt and delete as the other handlers, for KABGO115. This handler does not set
    ''' LetztesDruckProgramm, and does not call L_ANZ_PRO.
    ''' </summary>
    Private Sub tsm_KABGO115_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABGO115.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If Me.ebene = 2 Then
            Me.F8.PerformClick()
        End If

        'wenn der Vorgabesatz gelöscht werden soll
        If Me.tsm_Programmauswahl.Checked = True Then
            '-----------------------------------------------
            'Parameter setzen für den Fehlerfall
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Das Programm 'KABGO115' wird jetzt aktiv!")
            PutItemID(BAR_Global.ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(BAR_Global.ASKText, "T2", "für den Benutzer '" & Me.AppVar.BENUTZER & "' löschen!")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "Nein")
            PutItemID(BAR_Global.ASKText, "B1", "Ja (Löschen)")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            '-----------------------------------------------
            BAR_Global.DollarStatus = 0
            Call BAR_Subs.ASK()
            '-----------------------------------------------
            'Kontrolle:
            If BAR_Global.DollarStatus = 2 Then
                'Vorgabesatz löschen
                Dim Del As New System.Data.Odbc.OdbcCommand

                Try
                    Del.Connection = cnnPGMKAIBS
                    Del.Parameters.Clear()
                    Del.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                    Del.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                    ' The literal matches the program name in T0, so the prompt and the delete
                    ' refer to the same record.
                    Del.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABGO115"          'Name zur erkennung ob alles geklappt hat

                    Del.CommandType = CommandType.Text
                    Del.ExecuteNonQuery()

                Catch ex As Exception
                    Dim frmF As New Fehlermeldung(New StackTrace, ex, False, "")
                Finally
                    If Not Del Is Nothing Then
                        Del.Dispose()
                    End If
                End Try

            End If

        End If

        '-----------------------------------------------

        Dim frm As KABGO115

        frm = New KABGO115()

        frm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            frm.ShowDialog()
            ' The dispose is reached only when ShowDialog returns normally.
            frm.Dispose()

        Catch ex As Exception
            ' As in the other handlers, an error from KABGO115 is reported and 115 is not
            ' recorded as the last variant.
            Dim frmF As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        ' This is reached only when the dialog returned without an exception.
        BAR_Global.LetzteVariante = 115

        ' The tooltip text is built from LetzteVariante, which was just set to 115.
        Me.tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & CStr(BAR_Global.LetzteVariante)
        Me.H_NUMMER.Focus()

    End Sub
    ''' <summary>
    ''' Opens KABGM300 with the same prompt, delete and dialog steps. It records 300 as the last
    ''' variant and calls L_ANZ_PRO, but does not set LetztesDruckProgramm. That value therefore
    ''' keeps what an earlier handler stored, for example "KAL268".
    ''' </summary>
    Private Sub tsm_KABGM300_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABGM300.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If Me.ebene = 2 Then
            Me.F8.PerformClick()
        End If

        'wenn der Vorgabesatz gelöscht werden soll
        If Me.tsm_Programmauswahl.Checked = True Then
            '-----------------------------------------------
            'Parameter setzen für den Fehlerfall
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Das Programm 'KABGM300' wird jetzt aktiv!")
            PutItemID(BAR_Global.ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(BAR_Global.ASKText, "T2", "für den Benutzer '" & Me.AppVar.BENUTZER & "' löschen!")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "Nein")
            PutItemID(BAR_Global.ASKText, "B1", "Ja (Löschen)")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            '-----------------------------------------------
            BAR_Global.DollarStatus = 0
            ' DollarStatus was reset just before this call, so the delete depends on this prompt's
            ' answer alone.
            Call BAR_Subs.ASK()
            '-----------------------------------------------
            'Kontrolle:
            If BAR_Global.DollarStatus = 2 Then
                'Vorgabesatz löschen
                Dim Del As New System.Data.Odbc.OdbcCommand

                Try
                    Del.Connection = cnnPGMKAIBS
                    Del.Parameters.Clear()
                    Del.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                    Del.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                    ' This removes the KAVOR row for the current user and "KABGM300", if one
                    ' exists.
                    Del.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABGM300"          'Name zur erkennung ob alles geklappt hat

                    Del.CommandType = CommandType.Text
                    Del.ExecuteNonQuery()

                Catch ex As Exception
                    Dim frmF As New Fehlermeldung(New StackTrace, ex, False, "")
                Finally
                    If Not Del Is Nothing Then
                        Del.Dispose()
                    End If
                End Try

            End If

        End If

        '-----------------------------------------------

        Dim frm As KABGM300

        frm = New KABGM300()

        frm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            ' The error is passed to Fehlermeldung. Exit Sub then skips the recording of 300,
            ' after Finally has re-enabled the form.
            Dim frmF As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        ' After a run of KABGM300, LetzteVariante is 300, while LetztesDruckProgramm still holds
        ' the name stored by an earlier handler.
        BAR_Global.LetzteVariante = 300

        Me.tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & CStr(BAR_Global.LetzteVariante)

        ' Unlike the KABGO115 handler, this one refreshes through L_ANZ_PRO after its dialog
        ' closes.
        Me.L_ANZ_PRO(Me.H_NUMMER.Value)
        Me.H_NUMMER.Focus()

    End Sub
    ''' <summary>
    ''' Opens KABTM305. The steps match the KABGM300 handler, including leaving LetztesDruckProgramm
    ''' unchanged, with 305 as the recorded variant.
    ''' </summary>
    Private Sub tsm_KABTM305_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABTM305.Click

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If Me.ebene = 2 Then
            Me.F8.PerformClick()
        End If

        'wenn der Vorgabesatz gelöscht werden soll
        If Me.tsm_Programmauswahl.Checked = True Then
            '-----------------------------------------------
            'Parameter setzen für den Fehlerfall
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Das Programm 'KABTM305' wird jetzt aktiv!")
            PutItemID(BAR_Global.ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(BAR_Global.ASKText, "T2", "für den Benutzer '" & Me.AppVar.BENUTZER & "' löschen!")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "Nein")
            PutItemID(BAR_Global.ASKText, "B1", "Ja (Löschen)")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            '-----------------------------------------------
            BAR_Global.DollarStatus = 0
            ' Only a DollarStatus of 2 after this call deletes the KABTM305 default record.
            ' Otherwise the delete is skipped.
            Call BAR_Subs.ASK()
            '-----------------------------------------------
            'Kontrolle:
            If BAR_Global.DollarStatus = 2 Then
                'Vorgabesatz löschen
                Dim Del As New System.Data.Odbc.OdbcCommand

                Try
                    Del.Connection = cnnPGMKAIBS
                    Del.Parameters.Clear()
                    Del.CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                    Del.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                    ' The PROGRAMM value "KABTM305" limits the delete to this program's row for
                    ' the current user.
                    Del.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABTM305"          'Name zur erkennung ob alles geklappt hat

                    Del.CommandType = CommandType.Text
                    Del.ExecuteNonQuery()

                Catch ex As Exception
                    Dim frmF As New Fehlermeldung(New StackTrace, ex, False, "")
                Finally
                    If Not Del Is Nothing Then
                        Del.Dispose()
                    End If
                End Try

            End If

        End If

        '-----------------------------------------------

        Dim frm As KABTM305

        frm = New KABTM305()

        frm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            ' While KABTM305 is open, this form cannot be used, because it was disabled on the
            ' line above.
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            Dim frmF As New Fehlermeldung(New StackTrace, ex, False, "")
            ' Because of Exit Sub, an exception from KABTM305 leaves LetzteVariante and the
            ' tooltip unchanged. Finally still re-enables the form.
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        ' After a run without an exception, 305 replaces the previous variant, and the tooltip
        ' below shows "= 305".
        BAR_Global.LetzteVariante = 305

        Me.tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & CStr(BAR_Global.LetzteVariante)

        ' H_NUMMER's current value is passed to L_ANZ_PRO, and focus then goes back to H_NUMMER.
        Me.L_ANZ_PRO(Me.H_NUMMER.Value)
        Me.H_NUMMER.Focus()

    End Sub
End Class
