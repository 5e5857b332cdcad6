' Code-behind for a form whose menu items open other dialogs modally, keep this form disabled
' while they are open, and then reload the OZ list and focus the OZANZ grid. The current user's
' KAVOR row for program "KABPO113" holds an RTF setting that L_HOLE_RTF turns into one of eight
' font flags, and L_RTF_NORM then rewrites font names and size tags in RTF_TEXT.Content to match.
' L_ANMELDEN treats "210START" rows in KAVOR as per-user markers of the open project: it warns
' when another user has the same PROJEKT_NR, can delete that user's marker through L_ABMELDEN, and
' then inserts or updates the current user's own marker. Other handlers stop the modal form from
' being minimized, give two buttons a bold hover font, and route F1, F2 and menu items to the RTF
' editor or the grid.
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors

Partial Public Class KABSK210
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Each of the five tsm_..._Click handlers follows the same order: show a wait cursor, open its
    ''' dialog with ShowDialog while this form is disabled, dispose the dialog, then reload the list
    ''' with L_OZ_LIST and focus OZANZ.
    ''' </summary>
    Private Sub tsm_KABKO113_Click(sender As Object, e As EventArgs) Handles tsm_KABKO113.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmMasknLogik As New KABPO113
        frmMasknLogik.ShowInTaskbar = False
        Try
            ' The form stays disabled while the dialog is open. Finally sets Enabled back to True
            ' whether or not ShowDialog throws.
            Enabled = False
            frmMasknLogik.ShowDialog()
            frmMasknLogik.Dispose()

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ex, False, "")
            ' Exit Sub still runs Finally, so the form is re-enabled, but the list reload and
            ' focus below are skipped after an error.
            Exit Sub

        Finally
            Enabled = True
        End Try

        ' This is reached only after the dialog closed without an exception, so the OZ list is
        ' reloaded after every normal close.
        L_OZ_LIST()
        OZANZ.Focus()
    End Sub
    ''' <summary>
    ''' Same sequence as tsm_KABKO113_Click, with KABUP113 as the dialog.
    ''' </summary>
    Private Sub tsm_KABUP113_Click(sender As Object, e As EventArgs) Handles tsm_KABUP113.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmMasknLogik As New KABUP113
        frmMasknLogik.ShowInTaskbar = False
        Try
            Enabled = False
            frmMasknLogik.ShowDialog()
            frmMasknLogik.Dispose()

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ex, False, "")
            Exit Sub

        Finally
            Enabled = True
        End Try

        L_OZ_LIST()
        OZANZ.Focus()
    End Sub
    ''' <summary>
    ''' Same sequence as tsm_KABKO113_Click, with KABGL113 as the dialog.
    ''' </summary>
    Private Sub tsm_KABGL113_Click(sender As Object, e As EventArgs) Handles tsm_KABGL113.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmMasknLogik As New KABGL113
        frmMasknLogik.ShowInTaskbar = False
        Try
            Enabled = False
            frmMasknLogik.ShowDialog()
            frmMasknLogik.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try

        L_OZ_LIST()
        OZANZ.Focus()
    End Sub
    ''' <summary>
    ''' Same sequence as tsm_KABKO113_Click, with KABSA113 as the dialog.
    ''' </summary>
    Private Sub tsm_KABSA113_Click(sender As Object, e As EventArgs) Handles tsm_KABSA113.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmMasknLogik As New KABSA113
        frmMasknLogik.ShowInTaskbar = False
        Try
            Enabled = False
            frmMasknLogik.ShowDialog()
            frmMasknLogik.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try

        L_OZ_LIST()
        OZANZ.Focus()
    End Sub
    ''' <summary>
    ''' Same sequence as tsm_KABKO113_Click, with KAL113 as the dialog.
    ''' </summary>
    Private Sub tsm_KAL113N_Click(sender As Object, e As EventArgs) Handles tsm_KAL113N.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmMasknLogik As New KAL113
        frmMasknLogik.ShowInTaskbar = False
        Try
            Enabled = False
            frmMasknLogik.ShowDialog()
            frmMasknLogik.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try

        L_OZ_LIST()
        OZANZ.Focus()
    End Sub
    ''' <summary>
    ''' Reads the current user's KAVOR row for program "KABPO113", takes the "tsm_RTF" item from its
    ''' DRVOR string and sets the matching RTF_ flag that L_RTF_NORM reads. This method only sets
    ''' flags to True and never clears one that is already set.
    ''' </summary>
    Private Sub L_HOLE_RTF()
        Dim cmdKAVOR As New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = ("SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?")
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABPO113"
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete commands from the select just run, and
            ' passing True names their parameters after the source columns.
            Dim cmr As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmr.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmr.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmr.GetDeleteCommand(True)

            Dim _DRVOR As String = ""

            ' With no stored row for this user, no flag is set and the Finally block still
            ' disposes the command.
            If dtKAVOR.Rows.Count = 0 Then Exit Sub

            ' Only the first returned row is used.
            _DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            ' The code is matched exactly after iBSStr. For example, a "tsm_RTF" item of "C10"
            ' sets only RTF_COURIER_10, and a value not in the list leaves every flag unchanged.
            If iBSStr(GetItemID(_DRVOR, "tsm_RTF")) = "A09" Then
                RTF_ARIAL_09 = True
            ElseIf iBSStr(GetItemID(_DRVOR, "tsm_RTF")) = "A10" Then
                RTF_ARIAL_10 = True
            ElseIf iBSStr(GetItemID(_DRVOR, "tsm_RTF")) = "A11" Then
                RTF_ARIAL_11 = True
            ElseIf iBSStr(GetItemID(_DRVOR, "tsm_RTF")) = "A12" Then
                RTF_ARIAL_12 = True
            ElseIf iBSStr(GetItemID(_DRVOR, "tsm_RTF")) = "C09" Then
                RTF_COURIER_09 = True
            ElseIf iBSStr(GetItemID(_DRVOR, "tsm_RTF")) = "C10" Then
                RTF_COURIER_10 = True
            ElseIf iBSStr(GetItemID(_DRVOR, "tsm_RTF")) = "C11" Then
                RTF_COURIER_11 = True
            ElseIf iBSStr(GetItemID(_DRVOR, "tsm_RTF")) = "C12" Then
                RTF_COURIER_12 = True
            End If

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ex, False, "")
            Exit Sub

        Finally
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites the RTF text by plain string replacement, so that one font name and one size are
    ''' used. RTF sizes are half-points: fs18 is 9 pt, fs20 is 10 pt, fs22 is 11 pt and fs24 is 12
    ''' pt. Each branch maps the other three of these sizes to its own size, and sizes outside 18 to
    ''' 24 stay as they are. The empty Catch ignores any exception, and the content keeps the
    ''' replacements already made before it.
    ''' </summary>
    Sub L_RTF_NORM()

        Try

            ' The first True flag in this order decides which branch runs. With no flag set, the
            ' content is left unchanged.
            If RTF_ARIAL_09 Then

                ' Each of the other source fonts found in the text is replaced.
                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                End If
                If RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                End If
                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    ' Every other size found is replaced. For example, text with fs24 and fs20
                    ' ends up as fs18 only under Arial 9.
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs18")
                End If
                If RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs18")
                End If
                If RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs18")
                End If
            ElseIf RTF_ARIAL_10 Then

                ' Arial 10 targets fs20, so a 12 pt (fs24) run becomes 10 pt.
                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                End If
                If RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                End If
                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs20")
                End If
                If RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs20")
                End If
                If RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs20")
                End If
            ElseIf RTF_ARIAL_11 Then

                ' Arial 11 targets fs22, so fs24, fs20 and fs18 all become fs22.
                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                End If
                If RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                End If
                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs22")
                End If
                If RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs22")
                End If
                If RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs22")
                End If
            ElseIf RTF_ARIAL_12 Then

                ' Arial 12 targets fs24, so all three smaller sizes are raised to it.
                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                End If
                If RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                End If
                If RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs24")
                End If
                If RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs24")
                End If
                If RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs24")
                End If
            ElseIf RTF_COURIER_09 Then

                ' For Courier targets, "Microsoft Sans Serif" and "Arial" are the names replaced
                ' by "Courier New".
                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                End If
                If RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                End If
                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs18")
                End If
                If RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs18")
                End If
                If RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs18")
                End If
            ElseIf RTF_COURIER_10 Then

                ' Courier 10 targets fs20, as in the Arial 10 branch.
                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                End If
                If RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                End If
                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs20")
                End If
                If RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs20")
                End If
                If RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs20")
                End If
            ElseIf RTF_COURIER_11 Then

                ' Courier 11 targets fs22.
                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                End If
                If RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                End If
                If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs22")
                End If
                If RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs22")
                End If
                If RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs22")
                End If
            ElseIf RTF_COURIER_12 Then

                ' Courier 12 targets fs24.
                If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                End If
                If RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                End If
                If RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs24")
                End If
                If RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs24")
                End If
                If RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                    RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs24")
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Runs in two phases. The first looks at all "210START" markers to find another user in the
    ''' same project. The second writes the current user's own marker with the current PROJEKT_NR.
    ''' </summary>
    Private Sub L_ANMELDEN()
        ' DollarStatus is reset so that a value left over from an earlier dialog cannot trigger
        ' the logoff below.
        DollarStatus = 0

        Dim _KAVOR As String = ""

        Dim cmdKAVOR As New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            ' Reads every user's "210START" marker, ordered by BENUTZER.
            cmdKAVOR.CommandText = ("SELECT * FROM KAVOR WHERE PROGRAMM = ? ORDER BY BENUTZER")
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The loop runs only when this Fill call returns a row count above zero.
            If daKAVOR.Fill(dtKAVOR) > 0 Then
                For i As Integer = 0 To dtKAVOR.Rows.Count - 1
                    _KAVOR = dtKAVOR.Rows(i).Item("DRVOR")
                    ' A row counts as a conflict when the PROJEKT_NR item inside its DRVOR equals
                    ' this form's PROJEKT_NR and it belongs to a different user. Both values are
                    ' trimmed before they are compared.
                    If PROJEKT_NR = iBSStr(GetItemID(_KAVOR, "PROJEKT_NR")).Trim And
                            AppVar.BENUTZER <> iBSStr(dtKAVOR.Rows(i).Item("BENUTZER")).Trim Then
                        ' ASKText is built as an item string holding text lines T0 to T5 and
                        ' buttons B0 to B5. The other user's name is shown, and the second button
                        ' offers to log that user off. Unused slots are set to empty strings.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "In einem Kalkulationsprogramm [210, 213, 215 oder 220] arbeitet der Anwender:")
                        PutItemID(ASKText, "T1", "'" & iBSStr(dtKAVOR.Rows(i).Item("BENUTZER")).Trim & "'")
                        PutItemID(ASKText, "T2", "ebenfalls in diesem Projekt [" & PROJEKT_NR & "]!")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Benutzer '" & iBSStr(dtKAVOR.Rows(i).Item("BENUTZER")).Trim & "' abmelden.")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "I")

                        DollarStatus = 0
                        ASK()

                        ' Only when ASK leaves DollarStatus at 2 is the other user's marker
                        ' deleted.
                        If DollarStatus = 2 Then
                            L_ABMELDEN(iBSStr(dtKAVOR.Rows(i).Item("BENUTZER")).Trim)
                        End If
                        ' Only the first conflicting user found is reported, even if several share
                        ' the project.
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ex, False, "")
        End Try

        ' This part runs even if the check above failed; that error is only reported.
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = ("SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?")
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' These write commands are what the daKAVOR.Update calls below use to insert or change
            ' the marker row.
            Dim cmr As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmr.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmr.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmr.GetDeleteCommand(True)

            ' A marker is added when this user has none. An existing row gets the current
            ' PROJEKT_NR.
            If daKAVOR.Fill(dtKAVOR) = 0 Then

                Dim newRow As DataRow = dtKAVOR.NewRow
                ' The new DRVOR starts empty. PutItemID sets only PROJEKT_NR in it.
                _KAVOR = ""
                ' For example, with PROJEKT_NR "4711" the new DRVOR holds just a PROJEKT_NR item
                ' of "4711".
                PutItemID(_KAVOR, "PROJEKT_NR", PROJEKT_NR)
                newRow.Item("DRVOR") = _KAVOR
                newRow.Item("PROGRAMM") = "210START"
                newRow.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(newRow)
                ' Update writes the added row with the builder's insert command.
                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first returned row is changed. The PROJEKT_NR item is written into its
                ' existing DRVOR string, and Update saves it.
                _KAVOR = iBSStr(dtKAVOR.Rows(0).Item("DRVOR"))
                PutItemID(_KAVOR, "PROJEKT_NR", PROJEKT_NR)
                dtKAVOR.Rows(0).Item("DRVOR") = _KAVOR
                daKAVOR.Update(dtKAVOR)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ex, False, "")
        End Try

    End Sub
    ''' <summary>
    ''' Deletes directly with ExecuteNonQuery instead of through daKAVOR, so the rows already loaded
    ''' in dtKAVOR are not changed.
    ''' </summary>
    Private Sub L_ABMELDEN(ByVal _user As String)
        Dim cmdKAVOR As New Odbc.OdbcCommand
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.Parameters.Clear()
            ' This removes every "210START" marker of that user, whatever the project. Failures
            ' are reported and end the method.
            cmdKAVOR.CommandText = ("DELETE FROM KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?")
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = _user
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
            cmdKAVOR.CommandType = CommandType.Text
            cmdKAVOR.ExecuteNonQuery()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Applies only when the form is shown modally. A minimize attempt shows a notice and then
    ''' restores the window.
    ''' </summary>
    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If Not Me.Modal Then Exit Sub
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
            ' Setting WindowState here raises SizeChanged again, but the state is now Normal, so
            ' the notice is not shown a second time.
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is True, changes to the check state do not run L_SCHRIST.
        If StartMerker Then Exit Sub
        L_SCHRIST()

        ' The options menu is reopened after the toggle so that it stays visible.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The menu item and the toolbar button share one code path through PerformClick.
    ''' </summary>
    Private Sub tsm_POSUCH_Click(sender As Object, e As EventArgs) Handles tsm_POSUCH.Click
        tsb_POSUCH.PerformClick()
    End Sub

    Private Sub tsb_POSUCH_Click(sender As Object, e As EventArgs) Handles tsb_POSUCH.Click
        'Positionssuche
        Cursor.Current = Cursors.WaitCursor
        Dim frmMaskenLogik As New POSUCH
        frmMaskenLogik.ShowInTaskbar = False
        ' Both values are set before the dialog opens, and PROJEKT_ANZ takes the current value of
        ' A_PROJEKT.
        PROZUF_NR = "PROZUF_NR"
        PROJEKT_ANZ = A_PROJEKT.Value
        Try
            ' The search dialog cannot be minimized.
            frmMaskenLogik.MinimizeBox = False
            Enabled = False
            frmMaskenLogik.ShowDialog()
            frmMaskenLogik.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ff As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try

        L_OZ_LIST()
        OZANZ.Focus()
    End Sub

    ''' <summary>
    ''' Created on the first hover and then reused, so repeated hovering does not create a new Font
    ''' each time.
    ''' </summary>
    Private B_FONT_HoverFont As Font

    ''' <summary>
    ''' Hovering shows the button in FTAbs colour with a bold 8-point FTAfx font and moves focus to
    ''' it. MouseLeave restores FTAbi and FTAf0.
    ''' </summary>
    Private Sub B_FONT_MouseEnter(sender As Object, e As EventArgs) Handles B_FONT.MouseEnter
        B_FONT.ForeColor = FTAbs
        If B_FONT_HoverFont Is Nothing Then B_FONT_HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        B_FONT.Font = B_FONT_HoverFont
        B_FONT.Focus()
    End Sub
    Private Sub B_FONT_MouseLeave(sender As Object, e As EventArgs) Handles B_FONT.MouseLeave
        B_FONT.ForeColor = FTAbi
        B_FONT.Font = FTAf0
    End Sub
    Private F7_HoverFont As Font

    ''' <summary>
    ''' Same hover behaviour as B_FONT, with its own cached font in F7_HoverFont.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        If F7_HoverFont Is Nothing Then F7_HoverFont = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Font = F7_HoverFont
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    ''' <summary>
    ''' Checking either option reopens the tsm_OPTIONEN_LT dropdown so that it stays open.
    ''' </summary>
    Private Sub tsm_MIT_Click(sender As Object, e As EventArgs) Handles tsm_MIT.Click
        tsm_OPTIONEN_LT.ShowDropDown()
    End Sub
    Private Sub tsm_OHNE_Click(sender As Object, e As EventArgs) Handles tsm_OHNE.Click
        tsm_OPTIONEN_LT.ShowDropDown()
    End Sub
    ''' <summary>
    ''' If tsm_MIT is not yet checked, it is checked first, and the active grid row is shown again
    ''' through L_OZ_ANZ using its OZ cell. With no active row, only the check is set. Focus then
    ''' moves to the RTF editor.
    ''' </summary>
    Private Sub tsm_RTF_Click(sender As Object, e As EventArgs) Handles tsm_RTF.Click
        If Not tsm_MIT.Checked Then
            tsm_MIT.Checked = True
            If OZANZ.ActiveRow IsNot Nothing Then L_OZ_ANZ(OZANZ.ActiveRow.Cells("OZ").Value)
        End If
        RTF_TEXT.Focus()
    End Sub
    Private Sub tsm_SOL_Click(sender As Object, e As EventArgs) Handles tsm_SOL.Click
        OZANZ.Focus()
    End Sub
    ''' <summary>
    ''' F1 runs the same code as the RTF menu item.
    ''' </summary>
    Private Sub F1_Click(sender As Object, e As EventArgs) Handles F1.Click
        tsm_RTF.PerformClick()
    End Sub

    ''' <summary>
    ''' F2 runs the same code as tsm_SOL, which moves focus to the OZANZ grid.
    ''' </summary>
    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        tsm_SOL.PerformClick()
    End Sub

End Class
