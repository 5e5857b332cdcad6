' Drives part of a project form. Menu entries open other program forms as modal dialogs and then
' refresh the list via L_OZ_LIST. L_HOLE_RTF reads a per-user font choice from the KAVOR row
' stored for KABPO113 and sets one RTF_* flag, which L_RTF_NORM then uses to rewrite font names
' and size codes in RTF_TEXT. L_ANMELDEN treats the KAVOR rows stored under 210START as a register
' of which user works in which project: it warns about another user in the same project, can
' remove that user's entry through L_ABMELDEN, and then writes the current project into the
' current user's entry. The remaining handlers stop the form from being minimized while modal,
' style buttons on hover, and forward menu entries and key buttons to each other.
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports combit.Reporting
Imports combit.Reporting.RenderingText.RTF
Imports combit.Reporting.RenderingText.HTML
Imports System.Security.Cryptography
Partial Public Class KABTP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '###########################################################################################################

    Private Sub tsm_KABKO113_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABKO113.Click

        ' Each dialog handler here follows one pattern. This form is disabled while the dialog
        ' runs, and the dialog is disposed after it closes. The list is then reloaded through
        ' L_OZ_LIST before focus returns to OZANZ, so changes made in the dialog show up at once.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The menu entry named KABKO113 opens a KABPO113 form, which is the program name under
        ' which L_HOLE_RTF looks up this user's RTF font choice.
        Dim KABKO113 As New KABPO113

        KABKO113.ShowInTaskbar = False

        Try

            ' Disabling the owner blocks input to it while the dialog is open; Finally re-enables
            ' it on both the normal and the error path.
            Me.Enabled = False
            KABKO113.ShowDialog()
            KABKO113.Dispose()

        Catch ex As Exception
            Dim StackTraceErrorText As Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim Fehlermeldung As GL.Fehlermeldung
            Fehlermeldung = New GL.Fehlermeldung(StackTraceErrorText, ex, False)
            ' On an error the report goes through GL.Fehlermeldung and the method leaves early.
            ' The list reload and focus change below are skipped, while Finally still re-enables
            ' the form.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' Reloading after the dialog makes whatever it changed visible in OZANZ.
        Call L_OZ_LIST()

        OZANZ.Focus()

    End Sub

    ''' <summary>
    ''' Same modal pattern as above, for the KABUP113 form.
    ''' </summary>
    Private Sub tsm_KABUP113_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABUP113.Click

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim KABUP113 As New KABUP113

        KABUP113.ShowInTaskbar = False

        Try

            Me.Enabled = False
            KABUP113.ShowDialog()
            KABUP113.Dispose()

        Catch ex As Exception
            Dim StackTraceErrorText As Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim Fehlermeldung As GL.Fehlermeldung
            Fehlermeldung = New GL.Fehlermeldung(StackTraceErrorText, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        Call L_OZ_LIST()

        OZANZ.Focus()

    End Sub

    ''' <summary>
    ''' Same modal pattern, for the KABGL113 form.
    ''' </summary>
    Private Sub tsm_KABGL113_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABGL113.Click

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim KABGL113 As New KABGL113

        KABGL113.ShowInTaskbar = False

        Try

            Me.Enabled = False
            KABGL113.ShowDialog()
            KABGL113.Dispose()

        Catch ex As Exception
            Dim StackTraceErrorText As Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim Fehlermeldung As GL.Fehlermeldung
            Fehlermeldung = New GL.Fehlermeldung(StackTraceErrorText, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        Call L_OZ_LIST()

        OZANZ.Focus()

    End Sub

    ''' <summary>
    ''' Same modal pattern, for the KABSA113 form.
    ''' </summary>
    Private Sub tsm_KABSA113_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABSA113.Click

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim KABSA113 As New KABSA113

        KABSA113.ShowInTaskbar = False

        Try

            Me.Enabled = False
            KABSA113.ShowDialog()
            KABSA113.Dispose()

        Catch ex As Exception
            Dim StackTraceErrorText As Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim Fehlermeldung As GL.Fehlermeldung
            Fehlermeldung = New GL.Fehlermeldung(StackTraceErrorText, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        Call L_OZ_LIST()

        OZANZ.Focus()

    End Sub
    ''' <summary>
    ''' Same modal pattern, for the KAL113 form.
    ''' </summary>
    Private Sub tsm_KAL113N_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KAL113N.Click

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim KAL113 As New KAL113

        KAL113.ShowInTaskbar = False

        Try

            Me.Enabled = False
            KAL113.ShowDialog()
            KAL113.Dispose()

        Catch ex As Exception
            Dim StackTraceErrorText As Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim Fehlermeldung As GL.Fehlermeldung
            Fehlermeldung = New GL.Fehlermeldung(StackTraceErrorText, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        Call L_OZ_LIST()

        OZANZ.Focus()

    End Sub
    ''' <summary>
    ''' Loads the current user's KAVOR row for program KABPO113 and turns its tsm_RTF item into one
    ''' of the eight RTF_* flags that L_RTF_NORM reads. Flags are only set to True here, never
    ''' cleared. A missing row or an unknown code leaves them as they were.
    ''' </summary>
    Private Sub L_HOLE_RTF()

        Dim cmdKAVOR As New Odbc.OdbcCommand

        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS

            cmdKAVOR.CommandText = "SELECT * FROM KAVOR" _
                                 & " WHERE PROGRAMM = ?" _
                                 & " and BENUTZER = ?"

            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABPO113"
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

            cmdKAVOR.CommandType = Data.CommandType.Text

            ' daKAVOR and dtKAVOR are shared with L_ANMELDEN, so whichever method ran last decides
            ' which query and rows they hold.
            daKAVOR.SelectCommand = cmdKAVOR

            ' Clearing first keeps rows from an earlier query out of the table.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete commands from this SELECT, so a later
            ' daKAVOR.Update writes changes back to KAVOR. Passing True names the parameters after
            ' the columns.
            Dim sqlCommandBuilder As New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = sqlCommandBuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = sqlCommandBuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = sqlCommandBuilder.GetDeleteCommand(True)

            Dim DRVOR As String = ""

            ' With no stored settings for this user, the current flags are kept.
            If dtKAVOR.Rows.Count = 0 Then
                Exit Sub
            End If

            ' Only the first matching row is used; DRVOR holds several keyed items that GetItemID
            ' reads by name.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            ' For example, 'A10' sets RTF_ARIAL_10 and 'C12' sets RTF_COURIER_12. Any other value,
            ' including an empty item, sets no flag.
            If iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "A09" Then
                RTF_ARIAL_09 = True
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "A10" Then
                RTF_ARIAL_10 = True
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "A11" Then
                RTF_ARIAL_11 = True
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "A12" Then
                RTF_ARIAL_12 = True
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "C09" Then
                RTF_COURIER_09 = True
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "C10" Then
                RTF_COURIER_10 = True
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "C11" Then
                RTF_COURIER_11 = True
            ElseIf iBSStr(GetItemID(DRVOR, "tsm_RTF")) = "C12" Then
                RTF_COURIER_12 = True
            End If


        Catch ex As Exception


            ' Errors are reported through GL.Fehlermeldung; the command is still disposed in
            ' Finally.
            Dim stacktraceErrortext As Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim Fehlermeldung As GL.Fehlermeldung
            Fehlermeldung = New GL.Fehlermeldung(stacktraceErrortext, ex, False)
            Exit Sub

        Finally
            If cmdKAVOR IsNot Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites RTF_TEXT.Content by plain string replacement, following the first RTF_* flag that
    ''' is True, checked in the order Arial 9 to 12 and then Courier 9 to 12. The fs codes are RTF
    ''' font sizes in half points, so fs18 is 9 pt, fs20 is 10 pt, fs22 is 11 pt and fs24 is 12 pt.
    ''' With no flag set, the content is left untouched.
    ''' </summary>
    Sub L_RTF_NORM()

        Try

            If RTF_ARIAL_09 = True Then

                ' Only the first font name found is replaced. If the content holds both Microsoft
                ' Sans Serif and Courier New, only Microsoft Sans Serif becomes Arial.
                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                End If

                ' Likewise, only one size is changed: the first of fs24, fs22 and fs20 found in
                ' that order becomes fs18. Content with both fs24 and fs20 therefore keeps its
                ' fs20 entries. Example: a 12 pt run (fs24) becomes 9 pt (fs18).
                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs18")
                ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs18")
                ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs18")
                End If

            ElseIf RTF_ARIAL_10 = True Then

                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                End If

                ' Target 10 pt: fs24, fs22 or fs18 becomes fs20, again only the first one found.
                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs20")
                ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs20")
                ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs20")
                End If

            ElseIf RTF_ARIAL_11 = True Then

                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                End If

                ' Target 11 pt, so for example fs20 (10 pt) becomes fs22.
                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs22")
                ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs22")
                ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs22")
                End If

            ElseIf RTF_ARIAL_12 = True Then

                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                End If

                ' Target 12 pt. Content that already uses only fs24 matches none of these tests
                ' and stays as it is.
                If RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs24")
                ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs24")
                ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs24")
                End If

            ElseIf RTF_COURIER_09 = True Then

                ' The Courier branches swap Arial for Courier New instead of the reverse; sizes
                ' follow the same scheme as the Arial branches.
                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                End If


                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs18")
                ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs18")
                ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs18")
                End If

            ElseIf RTF_COURIER_10 = True Then

                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                End If

                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs20")
                ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs20")
                ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs20")
                End If


            ElseIf RTF_COURIER_11 = True Then

                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                End If

                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs22")
                ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs22")
                ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs22")
                End If


            ElseIf RTF_COURIER_12 = True Then

                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                End If


                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs24")
                ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs24")
                ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs24")
                ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs24")
                End If

            End If

        Catch ex As Exception
            ' Any error ends the method without a report, and replacements already assigned to
            ' Content stay in place.
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Registers the current user's project under program 210START in KAVOR, after warning about
    ''' the first other user found there with the same PROJEKT_NR. Both steps swallow their errors,
    ''' so a failed query simply skips the warning or the registration.
    ''' </summary>
    Private Sub L_ANMELDEN()

        ' Anmeldung an 210START

        DollarStatus = 0

        Dim KAVOR_D As String = ""

        Dim cmdKAVOR As New Odbc.OdbcCommand

        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS

            ' The first pass reads every user's 210START row, ordered by user, to find someone
            ' else in the same project.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR" _
                                 & " WHERE PROGRAMM = ?" _
                                 & " ORDER BY BENUTZER"

            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"

            cmdKAVOR.CommandType = Data.CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            If daKAVOR.Fill(dtKAVOR) > 0 Then
                For index = 0 To dtKAVOR.Rows.Count - 1
                    KAVOR_D = dtKAVOR.Rows(index).Item("DRVOR")

                    ' DRVOR carries the project as item PROJEKT_NR. Both that value and the stored
                    ' user name are trimmed, so trailing blanks do not cause a mismatch, and the
                    ' current user's own row is skipped.
                    If PROJEKT_NR = iBSStr(GetItemID(KAVOR_D, "PROJEKT_NR")).Trim And
                    AppVar.BENUTZER <> iBSStr(dtKAVOR.Rows(index).Item("BENUTZER")).Trim Then

                        ' The message fills texts T0 to T2 and offers button B0 OK and button B1
                        ' to log the other user off; T3 to T5 and B2 to B5 are set empty.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "In einem Kalkulationsprogramm [210, 213, 215 oder 220] arbeitet der Anwender:")
                        PutItemID(ASKText, "T1", "'" & iBSStr(dtKAVOR.Rows(index).Item("BENUTZER")).Trim & "'")
                        PutItemID(ASKText, "T2", "ebenfalls in diesem Projekt [" & PROJEKT_NR & "]!")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Benutzer '" & iBSStr(dtKAVOR.Rows(index).Item("BENUTZER")).Trim & "' abmelden.")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "!")

                        ' DollarStatus is reset so that a value left over from an earlier ASK call
                        ' cannot trigger the logoff.
                        DollarStatus = 0
                        ASK()

                        ' A status of 2 after ASK deletes the other user's 210START row; any other
                        ' answer leaves that row in place.
                        If DollarStatus = 2 Then
                            L_ABMELDEN(iBSStr(dtKAVOR.Rows(index).Item("BENUTZER")).Trim)
                        End If
                        ' Only the first conflicting user is reported, even if several users share
                        ' the project.
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
        Finally
        End Try

        ' The second pass reuses the command, so its old parameters must be cleared before the two
        ' new ones are added.
        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS

            cmdKAVOR.CommandText = "SELECT * FROM KAVOR" _
                                 & " WHERE PROGRAMM = ?" _
                                 & " and BENUTZER = ?"

            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

            cmdKAVOR.CommandType = Data.CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' Commands derived from this per-user SELECT let daKAVOR.Update insert or change
            ' exactly this user's row.
            Dim sqlCommandBuilder As New OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = sqlCommandBuilder.GetInsertCommand(True)
            daKAVOR.UpdateCommand = sqlCommandBuilder.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = sqlCommandBuilder.GetDeleteCommand(True)

            ' A row is added when this user has no 210START row yet. An existing row gets the
            ' current project.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                ' For a new entry, DRVOR starts empty and gets only the PROJEKT_NR item.
                Dim newRow As DataRow
                newRow = dtKAVOR.NewRow()

                KAVOR_D = ""
                PutItemID(KAVOR_D, "PROJEKT_NR", PROJEKT_NR)

                newRow("DRVOR") = KAVOR_D
                newRow("PROGRAMM") = "210START"
                newRow("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(newRow)

                daKAVOR.Update(dtKAVOR)
            Else
                ' For an existing entry, PutItemID replaces only the PROJEKT_NR item, so other
                ' items already in DRVOR are kept.
                KAVOR_D = iBSStr(dtKAVOR.Rows(0).Item("DRVOR"))
                PutItemID(KAVOR_D, "PROJEKT_NR", PROJEKT_NR)
                dtKAVOR.Rows(0).Item("DRVOR") = KAVOR_D
                daKAVOR.Update(dtKAVOR)

            End If

        Catch ex As Exception
        Finally
            If cmdKAVOR IsNot Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Deletes the 210START row of the given user, which removes that user from the project
    ''' register read by L_ANMELDEN. Other KAVOR rows of that user are untouched, and errors are
    ''' ignored.
    ''' </summary>
    Private Sub L_ABMELDEN(ByVal _user As String)

        Dim ODBCcommand As New Odbc.OdbcCommand

        Try
            ODBCcommand.Connection = cnnPGMKAIBS

            ODBCcommand.Parameters.Clear()
            ODBCcommand.CommandText = "DELETE FROM KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
            ODBCcommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = _user
            ODBCcommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            ODBCcommand.CommandType = Data.CommandType.Text

            ODBCcommand.ExecuteNonQuery()

        Catch ex As Exception
        Finally
            If ODBCcommand IsNot Nothing Then
                ODBCcommand.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' When the form runs as a modal dialog, minimizing is refused: the user gets an info message
    ''' and the window is set back to Normal. A non-modal form can be minimized freely.
    ''' </summary>
    Private Sub ME_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        If Me.Modal Then

            If Me.WindowState = FormWindowState.Minimized Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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

                ' If restoring raises SizeChanged again, the state is then Normal, so no second
                ' message follows.
                Me.WindowState = FormWindowState.Normal

            End If

        End If

    End Sub

    ''' <summary>
    ''' While StartMerker is True, the change is ignored and L_SCHRIST does not run.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged

        If StartMerker Then Exit Sub

        Call L_SCHRIST()

        ' Reopening the Options menu keeps it visible after the check box toggles, so several
        ' options can be set in one go.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' The menu entry reuses the toolbar button's handler.
    ''' </summary>
    Private Sub tsm_POSUCH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_POSUCH.Click
        tsb_POSUCH.PerformClick()
    End Sub

    Private Sub tsb_POSUCH_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_POSUCH.Click

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim POSUCH As New POSUCH

        POSUCH.ShowInTaskbar = False

        ' PROZUF_NR and PROJEKT_ANZ are set before the dialog opens, with PROJEKT_ANZ taken from
        ' the A_PROJEKT control.
        PROZUF_NR = "PROZUF_NR"
        PROJEKT_ANZ = A_PROJEKT.Value

        Try

            Me.Enabled = False
            ' The search dialog gets no minimize button.
            POSUCH.MinimizeBox = False
            POSUCH.ShowDialog()
            POSUCH.Dispose()

        Catch ex As Exception
            Dim StackTraceErrorText As Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim Fehlermeldung As GL.Fehlermeldung
            Fehlermeldung = New GL.Fehlermeldung(StackTraceErrorText, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        Call L_OZ_LIST()

        OZANZ.Focus()

    End Sub

    ''' <summary>
    ''' Hover highlight: bold 8 pt in FTAfx with colour FTAbs, plus keyboard focus. MouseLeave
    ''' restores FTAbi and FTAf0. A new Font object is created on every enter.
    ''' </summary>
    Private Sub B_FONT_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_FONT.MouseEnter
        B_FONT.ForeColor = FTAbs
        B_FONT.Font = New Font(FTAfx, 8, FontStyle.Bold)
        B_FONT.Focus()
    End Sub

    Private Sub B_FONT_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_FONT.MouseLeave
        B_FONT.ForeColor = FTAbi
        B_FONT.Font = FTAf0
    End Sub
    ''' <summary>
    ''' Same hover styling for the F7 button.
    ''' </summary>
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    ''' <summary>
    ''' Reopens tsm_OPTIONEN_LT so the menu stays open after MIT or OHNE is chosen.
    ''' </summary>
    Private Sub tsm_MIT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_MIT.Click

        tsm_OPTIONEN_LT.ShowDropDown()

    End Sub

    Private Sub tsm_OHNE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_OHNE.Click

        tsm_OPTIONEN_LT.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Switches to the RTF view. If tsm_MIT is unchecked and a row is active, tsm_MIT is checked
    ''' and L_OZ_ANZ loads the active row's OZ value; then focus moves to RTF_TEXT. With no active
    ''' row, only the focus changes.
    ''' </summary>
    Private Sub tsm_RTF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_RTF.Click

        If tsm_MIT.Checked = False AndAlso OZANZ.ActiveRow IsNot Nothing Then
            tsm_MIT.Checked = True
            Call L_OZ_ANZ(OZANZ.ActiveRow.Cells("OZ").Value)

        End If

        RTF_TEXT.Focus()

    End Sub

    Private Sub tsm_SOL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SOL.Click

        OZANZ.Focus()

    End Sub

    ''' <summary>
    ''' Key button F1 acts like the RTF menu entry.
    ''' </summary>
    Private Sub F1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F1.Click

        tsm_RTF.PerformClick()

    End Sub

    ''' <summary>
    ''' Key button F2 acts like tsm_SOL and returns focus to OZANZ.
    ''' </summary>
    Private Sub F2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.Click

        tsm_SOL.PerformClick()

    End Sub
End Class
